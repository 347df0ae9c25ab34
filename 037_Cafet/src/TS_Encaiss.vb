''' <summary>
''' Encaissement du ticket en espèces (cmdEncaisser) : montant du ticket, somme remise par le
''' convive et monnaie à rendre. Valider lève Ok avec le passage en cours (frmMain le force alors
''' sans débiter le solde), Annuler lève Close.
''' </summary>
Public Class TS_Encaiss
    Inherits System.Windows.Forms.UserControl

    Public Event Close()
    Public Event Ok(ByVal P As PassageCafet)

    Private _MntTotal As Integer
    Private _Passage As PassageCafet

    Private lblTotal As New Label
    Private WithEvents txtRecu As New TextBox
    Private lblRendu As New Label
    Private WithEvents cmdOk As New Button
    Private WithEvents cmdAnnuler As New Button

    ''' <summary>Montant du ticket, en centimes.</summary>
    Public Property MntTotal() As Integer
        Get
            Return _MntTotal
        End Get
        Set(ByVal Value As Integer)
            _MntTotal = Value
            lblTotal.Text = "Total : " & (Value / 100).ToString("0.00") & " €"
            txtRecu.Text = ""
            AfficheRendu()
        End Set
    End Property

    Public Property Passage() As PassageCafet
        Get
            Return _Passage
        End Get
        Set(ByVal Value As PassageCafet)
            _Passage = Value
        End Set
    End Property

    Public Sub Init()
        Me.BackColor = Color.White
        Me.Font = New Font("Verdana", 14.0!)
        lblTotal.SetBounds(20, 20, 400, 35)
        Dim lblRecu As New Label With {.Text = "Reçu :"}
        lblRecu.SetBounds(20, 70, 120, 35)
        txtRecu.SetBounds(140, 68, 160, 35)
        lblRendu.SetBounds(20, 120, 400, 35)
        cmdOk.Text = rmMessage.GetString("ok")
        cmdOk.SetBounds(20, 170, 140, 50)
        cmdAnnuler.Text = "Annuler"
        cmdAnnuler.SetBounds(180, 170, 140, 50)
        Me.Controls.AddRange(New Control() {lblTotal, lblRecu, txtRecu, lblRendu, cmdOk, cmdAnnuler})
    End Sub

    ''' <summary>
    ''' Fills the parent from its top-left corner, above sibling controls.
    ''' </summary>
    Public Overloads Sub Show(ByVal ctrlSize As Size)
        Me.Location = New Point(0, 0)
        Me.Size = ctrlSize
        Me.BringToFront()
        Me.Visible = True
        txtRecu.Focus()
    End Sub

    Private Function MntRecu() As Integer
        Dim d As Decimal
        If Not Decimal.TryParse(txtRecu.Text.Replace(".", ","), Globalization.NumberStyles.Number, Globalization.CultureInfo.GetCultureInfo("fr-FR"), d) Then Return -1
        Return CInt(d * 100)
    End Function

    Private Sub AfficheRendu()
        Dim recu As Integer = MntRecu()
        cmdOk.Enabled = recu >= _MntTotal
        lblRendu.Text = If(recu >= _MntTotal, "Rendu : " & ((recu - _MntTotal) / 100).ToString("0.00") & " €", "")
    End Sub

    Private Sub txtRecu_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtRecu.TextChanged
        AfficheRendu()
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
        Me.Visible = False
        RaiseEvent Ok(_Passage)
    End Sub

    Private Sub cmdAnnuler_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnuler.Click
        Me.Visible = False
        RaiseEvent Close()
    End Sub

End Class
