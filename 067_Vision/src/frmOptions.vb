' Options dialog that fills its controls from ConfigVision when it loads, lets the user edit the
' database address, display flags, colors and an update-inhibit time window, and writes everything
' back when OK is pressed. On OK, IsSaisieValide runs first, then SaveConfig, which stores and
' saves the keys and then calls AutoStart to add or remove the Windows startup shortcut. Cancel
' closes without writing anything. Colors are kept as ARGB integers, and every value is written
' back as text.
Imports VELRELIA.Affichage
Imports VELRELIA.Graphisme
Imports VELRELIA.Validation
Imports VELRELIA.Global.Variables
Imports VELRELIA.Environnement

Partial Public Class frmOptions

    ''' <summary>
    ''' Message texts are looked up by the form's Name plus a suffix, so renaming the form changes
    ''' the resource key used.
    ''' </summary>
    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_Vision", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private AppDir As String = Application.StartupPath
    ''' <summary>
    ''' These defaults serve both as fallbacks in ChargeConfig and as the values
    ''' cmdRestaureDefautColor applies, so a restore gives the same colors as a fresh configuration.
    ''' </summary>
    Private BACKCOLOR_PENDULE As Color = Color.Lavender
    Private BACKCOLOR_REPAS As Color = Color.AliceBlue
    Private BACKCOLOR_RESERV As Color = Color.LightYellow

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "FORM - LOAD"

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Cursor.Current = Cursors.WaitCursor

        Me.Image = VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.vision.png")

        ' The controls are filled before the form is first shown, so the user sees the stored
        ' settings.
        ChargeConfig()

        Cursor.Current = Cursors.Default
    End Sub

#End Region

#Region "BOUTONS"

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' When validation fails, the dialog stays open with an error marker on the first bad field
        ' and nothing is saved.
        If Not IsSaisieValide() Then Exit Sub

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.WaitCursorWindowsXP)
        SaveConfig()
        Cursor.Current = Cursors.Default

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub cmdAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub cmdTestConnexion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestConnexion.Click
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Attente)
        ' The test uses the text currently typed, not the saved values, so a server can be tried
        ' before pressing OK. This handler only shows a message on success.
        If VELRELIA.Global.GlobalInit.InitConnexionBDD(Me.txtIpServerBDD.Text, Me.txtPortServerBDD.Text) Then
            MessageBox.Show(CStr(rmMessage.GetObject(Me.Name & ".MsgBoxConnexionOk")), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Defaut)
    End Sub

    Private Sub cmdReservFond_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReservFond.Click
        ' GetColor presets the dialog with the current color and ignores the dialog result, so
        ' cancelling hands back the color the dialog held.
        lblColorReserv.BackColor = GetColor(lblColorReserv.BackColor)
    End Sub

    Private Sub cmdReservText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReservText.Click
        lblColorReserv.ForeColor = GetColor(lblColorReserv.ForeColor)
    End Sub

    Private Sub cmdPenduleFond_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPenduleFond.Click
        lblColorPendule.BackColor = GetColor(lblColorPendule.BackColor)
    End Sub

    Private Sub cmdPenduleText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPenduleText.Click
        lblColorPendule.ForeColor = GetColor(lblColorPendule.ForeColor)
    End Sub

    Private Sub cmdRepasFond_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRepasFond.Click
        lblColorRepas.BackColor = GetColor(lblColorRepas.BackColor)
    End Sub

    Private Sub cmdRepasText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRepasText.Click
        lblColorRepas.ForeColor = GetColor(lblColorRepas.ForeColor)
    End Sub

    Private Sub chkInhibeMaj_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkInhibeMaj.CheckedChanged
        ' The start and end times are editable only while update inhibition is checked.
        Me.txtDebutMaj.Enabled = chkInhibeMaj.Checked
        Me.txtFinMaj.Enabled = chkInhibeMaj.Checked
    End Sub

    ''' <summary>
    ''' One handler serves three checkboxes. It enables or disables every sibling in the checkbox's
    ''' parent container except the checkbox itself, so each checkbox must share its container only
    ''' with its own settings. It reads Parent, Name and Checked through late binding on sender.
    ''' </summary>
    Private Sub chkAffichePendule_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAffichePendule.CheckedChanged, chkAfficheReserv.CheckedChanged, chkAfficheRepas.CheckedChanged
        For Each t As Control In sender.Parent.Controls
            If t.Name <> sender.Name Then t.Enabled = sender.Checked
        Next
    End Sub

    ''' <summary>
    ''' Only the labels change here; the defaults are stored only if OK is pressed afterwards.
    ''' </summary>
    Private Sub cmdRestaureDefautColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRestaureDefautColor.Click
        lblColorPendule.BackColor = BACKCOLOR_PENDULE
        lblColorPendule.ForeColor = Color.Black
        lblColorReserv.BackColor = BACKCOLOR_RESERV
        lblColorReserv.ForeColor = Color.Black
        lblColorRepas.BackColor = BACKCOLOR_REPAS
        lblColorRepas.ForeColor = Color.Black
    End Sub
#End Region

#Region "FONCTIONS PRIVEES"

    ''' <summary>
    ''' Each key has a fallback used when it is absent. Colors are read as ARGB integers: for
    ''' example, Color.Black.ToArgb gives -16777216, which SaveConfig writes as "-16777216" and
    ''' Color.FromArgb turns back into black.
    ''' </summary>
    Private Sub ChargeConfig()
        Me.txtIpServerBDD.Text = ConfigVision.Value("sIpServerBDD", "127.0.0.1")
        Me.txtPortServerBDD.Text = CStr(ConfigVision.Value("sPortServerBDD", 5432))
        Me.chkAutoStart.Checked = CBool(ConfigVision.Value("bAutoStart", False))
        Me.chkAffichePendule.Checked = CBool(ConfigVision.Value("bAffichePendule", True))
        Me.lblColorPendule.BackColor = Color.FromArgb(ConfigVision.Value("BackColorPendule", BACKCOLOR_PENDULE.ToArgb))
        Me.lblColorPendule.ForeColor = Color.FromArgb(ConfigVision.Value("ForeColorPendule", Color.Black.ToArgb))
        Me.chkAfficheReserv.Checked = CBool(ConfigVision.Value("bAfficheReserv", False))
        Me.lblColorReserv.BackColor = Color.FromArgb(ConfigVision.Value("BackColorReserv", BACKCOLOR_RESERV.ToArgb))
        Me.lblColorReserv.ForeColor = Color.FromArgb(ConfigVision.Value("ForeColorReserv", Color.Black.ToArgb))
        Me.chkReservDetailBorne.Checked = CBool(ConfigVision.Value("bReservDetailBorne", True))
        Me.chkInclureDispense.Checked = CBool(ConfigVision.Value("bInclureDispense", False))
        Me.chkAfficheRepas.Checked = CBool(ConfigVision.Value("bAfficheRepas", True))
        Me.lblColorRepas.BackColor = Color.FromArgb(ConfigVision.Value("BackColorRepas", BACKCOLOR_REPAS.ToArgb))
        Me.lblColorRepas.ForeColor = Color.FromArgb(ConfigVision.Value("ForeColorRepas", Color.Black.ToArgb))
        Me.chkRepasDetailBorne.Checked = CBool(ConfigVision.Value("bRepasDetailBorne", True))
        Me.chkEleves.Checked = ConfigVision.Value("bEleves", True)
        Me.chkCommensaux.Checked = ConfigVision.Value("bCommensaux", True)
        Me.chkStagiaires.Checked = ConfigVision.Value("bStagiaires", True)
        Me.chkCJ.Checked = ConfigVision.Value("bCJ", True)
        Me.chkInhibeMaj.Checked = CBool(ConfigVision.Value("bInhibeMaj", False))
        ' An empty stored time means no time, so the control receives DBNull and shows nothing.
        Dim sHeure As String = ConfigVision.Value("sDebutMaj", "")
        Me.txtDebutMaj.Value = IIf(sHeure = "", DBNull.Value, sHeure)
        sHeure = ConfigVision.Value("sFinMaj", "")
        Me.txtFinMaj.Value = IIf(sHeure = "", DBNull.Value, sHeure)
        ' Setting Checked raises CheckedChanged only when the value actually changes, so the
        ' handler is called directly to make the Enabled state of the time fields match the loaded
        ' value.
        chkInhibeMaj_CheckedChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Returns the color the user picked, starting from the color passed in.
    ''' </summary>
    Private Function GetColor(ByVal couleurActuelle As Color) As Color
        Dim dColor As New ColorDialog
        dColor.AllowFullOpen = True
        dColor.AnyColor = True
        dColor.Color = couleurActuelle
        dColor.ShowDialog()
        Return dColor.Color
    End Function

    ''' <summary>
    ''' Booleans are written as "True" or "False" and colors as the decimal text of ToArgb, matching
    ''' how ChargeConfig reads them back.
    ''' </summary>
    Private Sub SaveConfig()
        Try
            ConfigVision.Value("sIpServerBDD") = Me.txtIpServerBDD.Text
            ConfigVision.Value("sPortServerBDD") = Me.txtPortServerBDD.Text
            ConfigVision.Value("bAutoStart") = CStr(Me.chkAutoStart.Checked)
            ConfigVision.Value("bAffichePendule") = CStr(Me.chkAffichePendule.Checked)
            ConfigVision.Value("BackColorPendule") = Me.lblColorPendule.BackColor.ToArgb.ToString
            ConfigVision.Value("ForeColorPendule") = Me.lblColorPendule.ForeColor.ToArgb.ToString
            ConfigVision.Value("bAfficheReserv") = CStr(Me.chkAfficheReserv.Checked)
            ConfigVision.Value("BackColorReserv") = Me.lblColorReserv.BackColor.ToArgb.ToString
            ConfigVision.Value("ForeColorReserv") = Me.lblColorReserv.ForeColor.ToArgb.ToString
            ConfigVision.Value("bReservDetailBorne") = CStr(Me.chkReservDetailBorne.Checked)
            ConfigVision.Value("bInclureDispense") = CStr(Me.chkInclureDispense.Checked)
            ConfigVision.Value("bAfficheRepas") = CStr(Me.chkAfficheRepas.Checked)
            ConfigVision.Value("BackColorRepas") = Me.lblColorRepas.BackColor.ToArgb.ToString
            ConfigVision.Value("ForeColorRepas") = Me.lblColorRepas.ForeColor.ToArgb.ToString
            ConfigVision.Value("bRepasDetailBorne") = CStr(Me.chkRepasDetailBorne.Checked)
            ConfigVision.Value("bEleves") = CType(Me.chkEleves.Checked, String)
            ConfigVision.Value("bCommensaux") = CType(Me.chkCommensaux.Checked, String)
            ConfigVision.Value("bStagiaires") = CType(Me.chkStagiaires.Checked, String)
            ConfigVision.Value("bCJ") = CType(Me.chkCJ.Checked, String)
            ConfigVision.Value("bInhibeMaj") = CStr(Me.chkInhibeMaj.Checked)
            ' The time is stored as a short time string only while inhibition is checked;
            ' otherwise an empty string is stored. If the value cannot be converted to a date, the
            ' inner Catch leaves this key unchanged and saving goes on.
            Try
                ConfigVision.Value("sDebutMaj") = CStr(IIf(Me.chkInhibeMaj.Checked, CDate(Me.txtDebutMaj.Value).ToShortTimeString, ""))
            Catch
            End Try
            Try
                ConfigVision.Value("sFinMaj") = CStr(IIf(Me.chkInhibeMaj.Checked, CDate(Me.txtFinMaj.Value).ToShortTimeString, ""))
            Catch
            End Try
            ' Save sits inside the outer Try, so an error in any earlier assignment skips the save
            ' without any message.
            ConfigVision.Save()
        Catch
        End Try
        ' The startup shortcut is updated even when the save failed.
        AutoStart()

    End Sub

    ''' <summary>
    ''' Fields are checked in order: IP address, start time, end time. The function returns at the
    ''' first failure after focusing that field, so fields after it keep whatever error marker they
    ''' had before.
    ''' </summary>
    Private Function IsSaisieValide() As Boolean
        'VERIFICATION DU TEXT BOX adresse IP SERVEUR BASE DE DONNEES
        If Not VELRELIA.Validation.Validate.IsValidIP(Me.txtIpServerBDD.Text) Then
            ErrorProvider.SetError(Me.txtIpServerBDD, "!")
            Me.txtIpServerBDD.Focus()
            Return False
        Else
            ErrorProvider.SetError(Me.txtIpServerBDD, "")
        End If

        ' DBNull.ToString gives an empty string, so an empty control is caught here. Both time
        ' checks apply only while inhibition is checked; otherwise their markers are cleared.
        If chkInhibeMaj.Checked Then
            If Me.txtDebutMaj.Value.ToString = "" Then
                ErrorProvider.SetError(txtDebutMaj, "Veuillez rentrer une heure valide.")
                txtDebutMaj.Select()
                Return False
            Else
                ErrorProvider.SetError(txtDebutMaj, "")
            End If
        Else
            ErrorProvider.SetError(txtDebutMaj, "")
        End If

        If chkInhibeMaj.Checked Then
            If Me.txtFinMaj.Value.ToString = "" Then
                ErrorProvider.SetError(Me.txtFinMaj, "Veuillez rentrer une heure valide.")
                Me.txtFinMaj.Select()
                Return False
            Else
                ErrorProvider.SetError(Me.txtFinMaj, "")
            End If
        Else
            ErrorProvider.SetError(Me.txtFinMaj, "")
        End If

        Return True

    End Function

    ''' <summary>
    ''' Each save either adds or removes the startup shortcut for Vision.exe in the application
    ''' folder, so the Windows startup state follows the checkbox.
    ''' </summary>
    Private Sub AutoStart()
        If chkAutoStart.Checked Then
            Environnement.StartUpAppliWithWindows(AppDir & "\Vision.exe", Environnement.ShortCut.Ajouter)
        Else
            Environnement.StartUpAppliWithWindows(AppDir & "\Vision.exe", Environnement.ShortCut.Supprimer)
        End If
    End Sub

#End Region

End Class
