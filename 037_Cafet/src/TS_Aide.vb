''' <summary>
''' Shows a shortcut-help panel that covers the area it is given, where clicking a listed key acts
''' as if that key had been pressed in the main form. Label clicks build a matching KeyEventArgs and
''' pass it to fMain.frmMain_KeyDown, and a key pressed on the panel itself is forwarded the same
''' way. Every label and key handler ends with cmdFermer.PerformClick, which hides the panel and
''' raises Close so its owner can react.
''' </summary>
Public Class TS_Aide

  Public Event Close()

  Private Sub cmdFermer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
    ' Hiding before raising Close means listeners already see the panel as not visible.
    Me.Hide()
    RaiseEvent Close()
  End Sub

  Private Sub frmFonction_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
    ' Any key is forwarded before closing, so pressing any key both acts on the main form and
    ' dismisses the help.
    fMain.frmMain_KeyDown(sender, e)
    cmdFermer.PerformClick()
  End Sub

  Private Sub lblTitreF2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitreF2.Click, lblF2.Click
    cmdFermer.PerformClick()
  End Sub

  Private Sub lblTitreF3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitreF3.Click, lblF3.Click
    cmdFermer.PerformClick()
  End Sub

  Private Sub lblTitreF5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitreF5.Click, lblF5.Click
    fMain.frmMain_KeyDown(Nothing, New KeyEventArgs(Keys.F5))
    cmdFermer.PerformClick()
  End Sub

  Private Sub lblTitreF8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitreF8.Click, lblF8.Click
    cmdFermer.PerformClick()
  End Sub

  Private Sub lblTitreCTRL_F8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitreCTRL_F8.Click, lblCTRL_F8.Click
    cmdFermer.PerformClick()
  End Sub

  Private Sub lblTitreCTRL_B_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitreCTRL_B.Click, lblCTRL_B.Click
    ' Or-ing the key code with Keys.Control sets the modifier in KeyData, so the handler receives
    ' Ctrl+B rather than a plain B.
    fMain.frmMain_KeyDown(Nothing, New KeyEventArgs(Keys.B Or Keys.Control))
    cmdFermer.PerformClick()
  End Sub

  Private Sub lblTitreCTRL_I_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitreCTRL_I.Click, lblCTRL_I.Click
    fMain.frmMain_KeyDown(Nothing, New KeyEventArgs(Keys.I Or Keys.Control))
    cmdFermer.PerformClick()
  End Sub

  Private Sub lblTitreCTRL_K_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitreCTRL_K.Click, lblCTRL_K.Click
    fMain.frmMain_KeyDown(Nothing, New KeyEventArgs(Keys.K Or Keys.Control))
    cmdFermer.PerformClick()
  End Sub

  Private Sub lblTitreCTRL_M_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTitreCTRL_M.Click, lblCTRL_M.Click
    fMain.frmMain_KeyDown(Nothing, New KeyEventArgs(Keys.M Or Keys.Control))
    cmdFermer.PerformClick()
  End Sub

  Public Sub Show(ByVal ctrlSize As Size)
    ' Placed at the parent's origin and given the caller's size, the panel covers that whole area.
    Me.Location = New Point(0, 0)
    Me.Size = ctrlSize
    Me.BringToFront()
    Me.Visible = True
  End Sub

  Public Sub Init()

  End Sub

End Class
