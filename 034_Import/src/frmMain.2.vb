' Sets up the import wizard's main page and reacts to the user's choices on it. On load, data
' types and import types are removed when the Sanitaire, Accueil or Restauration module is
' inactive or variable subsidies are off. Choosing a source then creates a fresh ImportData and
' fills in its TypeFile and, for file-based types, its FileName. Any change to the path, the
' OMT/LVS web-service fields or the file type sets ATraiter on Step1 to Step4, so later steps run
' again on the new input.
Option Explicit On
Imports System.IO
Imports VELRELIA.Global
Imports VELRELIA.Message
Imports VELRELIA.Data
Imports VELRELIA.Passe
Imports VELRELIA.Config
Imports VELRELIA.ControlsLook

Partial Public Class frmMain
    Inherits VELRELIA.Forms.frmWizard

	Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Me.InitStep()

		'Multi établissement
		cboEtab.Init(True)

		'Type de données optionnelles
		If ListAppli(eAppli.Sanitaire).IsActivate = False Then
			' Without the Sanitaire module, the Bourse, AideELRETRA and RevenuELRETRA data types are
			' hidden.
			For Each oItem As Infragistics.Win.ValueListItem In optTypeDonnees.Items
				' Items are matched on DataValue, not on the caption shown, so renaming a caption
				' does not change this filtering.
				If oItem.DataValue = "Bourse" OrElse _
					oItem.DataValue = "AideELRETRA" OrElse _
					oItem.DataValue = "RevenuELRETRA" Then
					optTypeDonnees.Items.Remove(oItem)
				End If
			Next
		End If
		'Mant - Paramètre Activer subvention variable
		If ELRETRA.Config_bUseSubventionVar = False Then
			' RevenuELRETRA is also hidden when variable subsidies are off, so either condition alone
			' removes it.
			For Each oItem As Infragistics.Win.ValueListItem In optTypeDonnees.Items
				If oItem.DataValue = "RevenuELRETRA" Then
					optTypeDonnees.Items.Remove(oItem)
				End If
			Next
		End If
		'Mnt - Grains
		If ListAppli(eAppli.Accueil).IsActivate = False Then
			' The "Revenu" data type is kept only when the Accueil module is active.
			For Each oItem As Infragistics.Win.ValueListItem In optTypeDonnees.Items
				If oItem.DataValue = "Revenu" Then
					optTypeDonnees.Items.Remove(oItem)
				End If
			Next
		End If
		If ListAppli(eAppli.Restauration).IsActivate = False Then
			For Each oItem As Infragistics.Win.ValueListItem In optTypeImport.Items
				If oItem.DataValue = "IDENTIFIANTS_OMT_LVS" Then
					optTypeImport.Items.Remove(oItem)
					' Each removed option shrinks the control by 23 pixels, so the option set
					' leaves no empty space.
					optTypeImport.Height = optTypeImport.Height - 23
				End If
			Next
		End If
		ChargerConfigOmtLvs()

		Application.EnableVisualStyles()
		Application.DoEvents()
	End Sub

    Private Sub frmMain_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' EscapeDown is True only after Escape is released and goes back to False when any other
        ' key is released.
        EscapeDown = (e.KeyCode = Keys.Escape)
        Select Case e.KeyCode
            Case Keys.F1
                cmdAide.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' Opens the user guide PDF with the program the system associates with that file type. If the
    ''' file is not found, the frmLigneDeCommande dialog is shown. Any error is reported together
    ''' with the path that was tried.
    ''' </summary>
    Private Sub cmdAide_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAide.Click
        ' If sCheminLocal is not configured, the help file is looked for under C:\VELRELIA.
        Dim sFichierAide As String = ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\Doc\Import LorbeVo - Guide Utilisateur.pdf"
        Try
            If System.IO.File.Exists(sFichierAide) Then
                System.Diagnostics.Process.Start(sFichierAide)
            Else
                Dim bForm As New frmLigneDeCommande
                bForm.ShowDialog()
            End If
        Catch ex As System.Exception
            MessageBox.Show(ex.Message & vbCrLf & "(" & sFichierAide & ")", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txtChemin_EditorButtonClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtChemin.EditorButtonClick
        ' With no import type checked, the warning is shown and the handler ends before oImport is
        ' replaced.
        If (Me.optTypeImport.Value Is Nothing) Then
            MessageBox.Show( _
             rmMessage.GetString(Me.Name & ".MsgBoxSelectionTypeImport"), _
             Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Dim oOpenFile As OpenFileDialog
        Dim filtre As String = String.Empty
        ' A new ImportData is created on every click, so the type and file chosen earlier are
        ' discarded.
        oImport = New ImportData
        Select Case CStr(optTypeImport.Items(optTypeImport.CheckedIndex).DataValue)
            ' GEP and ARD take a folder, not a file. filtre stays empty, so the file dialog at the
            ' end is skipped. Suivant is enabled from FileExist on a required file in the chosen
            ' folder (F_ELE.dbf for GEP, RESPONSABLES.txt for ARD).
            Case "GEP"
                Dim bFolder As New FolderBrowserDialog
                bFolder.RootFolder = Environment.SpecialFolder.MyComputer
                bFolder.SelectedPath = "C:\Incbw"
                bFolder.ShowNewFolderButton = False
                If (bFolder.ShowDialog = Windows.Forms.DialogResult.OK) Then
                    oImport.TypeFile = TypeImport.GEP
                    EnabledSuivant = FileExist(bFolder.SelectedPath, "F_ELE.dbf")
                    pnlTypeFichier.Visible = False
                    ClearATraiter()
                End If

            Case "SCONET"
                oImport.TypeFile = TypeImport.SCONET
                filtre = "Fichiers Sconet/Siècle (*.csv)|*.csv"

            Case "APLON"
                filtre = "Fichiers texte (*.txt)|*.txt|Fichiers CSV (*.csv)|*.csv"
                oImport.TypeFile = TypeImport.APLON

            Case "ARD"
                Dim bFolder As New FolderBrowserDialog
                bFolder.RootFolder = Environment.SpecialFolder.MyComputer
                bFolder.SelectedPath = "C:\Velrelia"
                bFolder.ShowNewFolderButton = False
                If (bFolder.ShowDialog = Windows.Forms.DialogResult.OK) Then
                    oImport.TypeFile = TypeImport.ARD
                    EnabledSuivant = FileExist(bFolder.SelectedPath, "RESPONSABLES.txt")
                    pnlTypeFichier.Visible = False
                    ClearATraiter()
                    ' The module-level flag is set to False each time a new ARD folder is
                    ' accepted.
                    modFunctions._InsertionCategoriesARD_faite = False
                End If

            Case "OMT"
                filtre = "Fichiers texte (*.txt)|*.txt|Fichiers CSV (*.csv)|*.csv"
                oImport.TypeFile = TypeImport.OMT

            Case "CHARLEMAGNE"
                filtre = "Fichiers XML (*.xml)|*.xml"
                oImport.TypeFile = TypeImport.CHARLEMAGNE

            Case "IDENTIFIANTS_PRONOTE"
                filtre = "Fichiers texte (*.txt)|*.txt"
                oImport.TypeFile = TypeImport.IDENTIFIANTS_PRONOTE

            Case "IDENTIFIANTS_OMT_LVS"
                filtre = "Fichiers texte (*.txt)|*.txt"
                oImport.TypeFile = TypeImport.IDENTIFIANTS_OMT_LVS

            Case "IDENTIFIANTS_CHARLEMAGNE"
                filtre = "Fichiers texte (*.txt)|*.txt"
                oImport.TypeFile = TypeImport.IDENTIFIANTS_CHARLEMAGNE
            Case "ABSENCES_CHARLEMAGNE"
                filtre = "Fichiers texte (*.txt)|*.txt"
                oImport.TypeFile = TypeImport.ABSENCES_CHARLEMAGNE

            ' Any other import type becomes AUTRE. The combined "Tous" filter comes first, so it
            ' is the one the dialog starts with.
            Case Else
                filtre = "Tous (*.txt,*.csv,*.dbf)|*.txt;*.csv;*.dbf"
                filtre &= "|Fichiers texte (*.txt)|*.txt"
                filtre &= "|Fichiers CSV (*.csv)|*.csv"
                filtre &= "|dBase IV (*.dbf)|*.dbf"
                oImport.TypeFile = TypeImport.AUTRE
        End Select
        ' Only file-based types reach this dialog. With CheckFileExists set, the dialog accepts
        ' only a file that exists, and Suivant is enabled once one is picked.
        If filtre.Length > 0 Then
            oOpenFile = New OpenFileDialog
            oOpenFile.Filter = filtre
            oOpenFile.CheckFileExists = True
            If (oOpenFile.ShowDialog = Windows.Forms.DialogResult.OK) Then
                txtChemin.Text = oOpenFile.FileName
                oImport.FileName = txtChemin.Text
                EnabledSuivant = True
                InitFileExtension(txtChemin.Text)
                ' The file-type panel is shown only when InitFileExtension sets the extension to
                ' TXT or CSV. For example, a .dbf path hides the panel.
                pnlTypeFichier.Visible = (oImport.FileExt = TypeExt.TXT Or oImport.FileExt = TypeExt.CSV)
                ClearATraiter()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clicking an import type clears both the path box and oImport.FileName, so the source has to
    ''' be chosen again.
    ''' </summary>
    Private Sub optTypeImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTypeImport.Click
        txtChemin.Text = String.Empty
        oImport.FileName = String.Empty
    End Sub

    Private Sub optTypeImport_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTypeImport.ValueChanged
        ' Visibility depends on position: the panel shows only when the third option (index 2) is
        ' checked.
        pnlTypeFichier.Visible = (optTypeImport.CheckedIndex = 2)
        ' The web-service settings group is shown only for IDENTIFIANTS_OMT_LVS, and Etape0 then
        ' runs again for the new type.
        Me.grpOmtLvsConfigWebService.Visible = (CStr(optTypeImport.Items(optTypeImport.CheckedIndex).DataValue) = "IDENTIFIANTS_OMT_LVS")
        Me.Etape0()
    End Sub

    ''' <summary>
    ''' A new path sets ATraiter on all four steps, so each of them is processed again before the
    ''' wizard moves on.
    ''' </summary>
    Private Sub txtChemin_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtChemin.ValueChanged
        Step1.ATraiter = True
        Step2.ATraiter = True
        Step3.ATraiter = True
        Step4.ATraiter = True
        Etape0()
    End Sub

    ''' <summary>
    ''' Changing the login, password or establishment URL for OMT/LVS also sets ATraiter on all four
    ''' steps.
    ''' </summary>
    Private Sub ChampsOmtLvs_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOmtLvsLogin.TextChanged, txtOmtLvsPwd.TextChanged, txtOmtLvsUrlEtab.TextChanged
        Step1.ATraiter = True
        Step2.ATraiter = True
        Step3.ATraiter = True
        Step4.ATraiter = True
        Etape0()
    End Sub

    ''' <summary>
    ''' Unlike the path and OMT/LVS handlers, this one sets the steps to process again without
    ''' calling Etape0.
    ''' </summary>
    Private Sub cboTypeFichier_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTypeFichier.ValueChanged
        Step1.ATraiter = True
        Step2.ATraiter = True
        Step3.ATraiter = True
        Step4.ATraiter = True
    End Sub


End Class
