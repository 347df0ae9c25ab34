' Lets the user pick one of the EVROTEC*.cfg configuration files in the configuration folder,
' either to load it or to choose where to save the current settings. The constructor fixes the
' mode and the current file name, Load shows the buttons for that mode, and
' SelectListeFichiersEVROTEC reads each matching file into a DataTable bound to the grid. Each
' accepting button stores a name without extension in FichierEVROTEC and closes with
' DialogResult.OK, which the caller reads after ShowDialog. Closing through cmdFermer gives
' DialogResult.Cancel and leaves FichierEVROTEC at the value passed in.
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.Ressources

Public Class frmChoixEVROTEC
    ''' <summary>
    ''' Both resource managers read from the assembly that holds Ressources, and every key is
    ''' prefixed with the form's Name, so renaming the form breaks message and caption lookups.
    ''' </summary>
    Dim rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_EVROTEC", System.Reflection.Assembly.GetAssembly(GetType(Ressources)))
    Dim rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_EVROTEC", System.Reflection.Assembly.GetAssembly(GetType(Ressources)))
    Dim _bSauvegarder As Boolean = False
    ''' <summary>
    ''' Holds the current file on input and the chosen file on output; the constructor always
    ''' overwrites the "EVROTEC" initial value.
    ''' </summary>
    Public FichierEVROTEC As String = "EVROTEC"
    Dim _AllFileVisible As Boolean = True

    Public Sub New(ByVal bSauvegarder As Boolean, ByVal CurrentFileEVROTEC As String)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        _bSauvegarder = bSauvegarder
        FichierEVROTEC = CurrentFileEVROTEC

    End Sub

    ''' <summary>
    ''' Must be set before the form is shown, because the list is built only once, during Load.
    ''' </summary>
    Public WriteOnly Property AllFileVisible() As Boolean
        Set(ByVal value As Boolean)
            _AllFileVisible = value
        End Set
    End Property

    Private Sub frmChoixEVROTEC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Save mode shows Sauver and Ajouter and hides Charger; load mode does the opposite.
        ' cmdRaccourci and cmdFermer stay as designed in both modes.
        cmdSauver.Visible = _bSauvegarder
        cmdAjouter.Visible = _bSauvegarder
        cmdCharger.Visible = Not _bSauvegarder
        ' Paints the form before the folder scan, which may take a while when there are many
        ' files.
        Me.Refresh()
        SelectListeFichiersEVROTEC()
    End Sub

    Private Sub cmdSauver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSauver.Click
        If grdEVROTEC.Selected.Rows.Count = 0 Then
            MessageBox.Show(CStr(rmMessage.GetObject(Name & ".MsgBoxSelectEVROTEC")), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' FichierEVROTEC gets the file name without extension (for example "EVROTEC2"), not the full path.
        Dim CheminFichierOrig As String = CStr(grdEVROTEC.Selected.Rows(0).Cells("Fichier").Value)
        ' Only Yes goes on; No and Cancel both keep the dialog open. The [EVROTEC] placeholder in
        ' the message is replaced with the selected name, for example "EVROTEC2".
        If MessageBox.Show(rmMessage.GetObject(Name & ".MsgBoxConfirmSauver").ToString.Replace("[EVROTEC]", CheminFichierOrig), Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If
        FichierEVROTEC = CheminFichierOrig
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub cmdAjouter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAjouter.Click
        ' The free name is computed before confirmation, so it is only offered and nothing is
        ' created here.
        Dim CheminFichierDest As String = GetProchainEVROTECDispo()
        If MessageBox.Show(rmMessage.GetObject(Name & ".MsgBoxConfirmAjouter").ToString.Replace("[EVROTEC]", CheminFichierDest), Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If
        FichierEVROTEC = CheminFichierDest
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub cmdRaccourci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRaccourci.Click
        If grdEVROTEC.Selected.Rows.Count = 0 Then
            MessageBox.Show(CStr(rmMessage.GetObject(Name & ".MsgBoxSelectEVROTEC")), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' Passes the full path from the hidden Chemin column, unlike the other buttons, which
        ' return the bare name.
        Dim Form As New frmCreationRaccourci(CStr(grdEVROTEC.Selected.Rows(0).Cells("Chemin").Value))
        Form.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Also runs on a grid double-click, even in save mode where the Charger button is hidden, so a
    ''' double-click there returns the selected name without the overwrite confirmation.
    ''' </summary>
    Private Sub cmdCharger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCharger.Click, grdEVROTEC.DoubleClick
        If grdEVROTEC.Selected.Rows.Count = 0 Then
            MessageBox.Show(CStr(rmMessage.GetObject(Name & ".MsgBoxSelectEVROTEC")), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        FichierEVROTEC = CStr(grdEVROTEC.Selected.Rows(0).Cells("Fichier").Value)
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub


    Private Sub SelectListeFichiersEVROTEC()
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)
        Dim DtEVROTEC As New DataTable
        Dim Rowt As DataRow
        DtEVROTEC.Columns.Add("Chemin", GetType(String))
        DtEVROTEC.Columns.Add("Fichier", GetType(String))
        DtEVROTEC.Columns.Add("DerniereModif", GetType(String))
        DtEVROTEC.Columns.Add("Serveur", GetType(String))
        DtEVROTEC.Columns.Add("Self", GetType(String))
        DtEVROTEC.Columns.Add("Centrale", GetType(String))
        DtEVROTEC.Columns.Add("Cafet", GetType(String))
        DtEVROTEC.Columns.Add("Kiosk", GetType(String))
        DtEVROTEC.Columns.Add("CodageCarte", GetType(String))


        ' Only the top level of Variables.ConfigDir is searched, and the wildcard is refined by
        ' the regex tests below.
        Dim ListeFichiers As String() = System.IO.Directory.GetFiles(Variables.ConfigDir, "EVROTEC*.cfg", IO.SearchOption.TopDirectoryOnly)
        Dim ConfigXML As VELRELIA.Config.XMLConfig
        Dim ex As Exception

        For Each FichierXMLIPK As String In ListeFichiers
            ' Accepts EVROTEC.cfg with no number, EVROTEC followed by digits 1-9 (EVROTEC3.cfg), or a
            ' multi-digit number not starting with 0 (EVROTEC12.cfg); EVROTEC0.cfg and EVROTEC05.cfg are
            ' skipped. The test runs on the upper-cased full path.
            If System.Text.RegularExpressions.Regex.IsMatch(FichierXMLIPK.ToUpper, "EVROTEC([1-9]*).CFG") OrElse System.Text.RegularExpressions.Regex.IsMatch(FichierXMLIPK.ToUpper, "EVROTEC([1-9][0-9]+).CFG") Then
                Rowt = DtEVROTEC.NewRow
                Rowt("Chemin") = FichierXMLIPK
                Rowt("Fichier") = System.IO.Path.GetFileNameWithoutExtension(FichierXMLIPK)
                ' Date and time use the current culture's short formats and are stored as text, so
                ' the column sorts as strings, not by date.
                Rowt("DerniereModif") = System.IO.File.GetLastWriteTime(FichierXMLIPK).ToShortDateString & " " & System.IO.File.GetLastWriteTime(FichierXMLIPK).ToShortTimeString
                ' If the file cannot be parsed, the row is still listed, with the error marker
                ' appended to Serveur and any columns not yet filled left empty.
                Try
                    ConfigXML = New VELRELIA.Config.XMLConfig(FichierXMLIPK)
                    If ConfigXML.Value("bCheminReseau", False) Then
                        Rowt("Serveur") = "Serveur : " & ConfigXML.Value("sIpReseau")
                    Else
                        Rowt("Serveur") = "Ce PC est le serveur LorbeVo"
                    End If
                    ' Each port number is shown with a COM prefix, for example a stored 3 appears
                    ' as COM3.
                    Rowt("Self") = "COM" & ConfigXML.Value("IPORTCOMSELF", 1)
                    Rowt("Centrale") = "COM" & ConfigXML.Value("IPORTCOMMULTISERVICE", 1)
                    Rowt("Cafet") = "COM" & ConfigXML.Value("IPORTCOMCAFET", 1)
                    Rowt("Kiosk") = "COM" & ConfigXML.Value("IPORTCOMKIOSK", 1)
                    Rowt("CodageCarte") = ConfigXML.Value("IPROG", "")
                Catch ex
                    Rowt("Serveur") &= "***** Erreur de lecture *****"
                End Try
                ' When AllFileVisible is False, the row for the current file is hidden, compared
                ' case-insensitively by name without extension; CurrentFileEVROTEC must then not be
                ' Nothing.
                If _AllFileVisible OrElse Rowt("Fichier").ToString.ToLower <> FichierEVROTEC.ToLower Then
                    DtEVROTEC.Rows.Add(Rowt)
                End If
            End If
        Next

        ' Painting stays suspended while the grid is rebound and its columns are configured;
        ' ModifGridFichiersEVROTEC has to run after DataSource is set, because the columns only
        ' exist once the table is bound.
        grdEVROTEC.BeginUpdate()
        grdEVROTEC.DataSource = DtEVROTEC
        ModifGridFichiersEVROTEC()
        grdEVROTEC.EndUpdate()

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
    End Sub

    Private Sub ModifGridFichiersEVROTEC()
        Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = grdEVROTEC.Bands(0)
        ' Captions come from the resource key "<form name>.<column key>", so the column keys must
        ' match the table built in SelectListeFichiersEVROTEC.
        For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In grdEVROTEC.Bands(0).Columns
            column.Header.Caption = rmLibelle.GetString(Me.Name & "." & column.Key)
        Next

        ' Chemin is hidden but stays in the band, because cmdRaccourci_Click reads the full path
        ' from it.
        Band.Columns("Chemin").Hidden = True
        Band.Columns("Fichier").Width = 50
        Band.Columns("DerniereModif").Width = 90
        Band.Columns("Serveur").Width = 170
        Band.Columns("Self").Width = 55
        Band.Columns("Cafet").Width = 55
        Band.Columns("Centrale").Width = 55
        Band.Columns("Kiosk").Width = 55
        Band.Columns("CodageCarte").Width = 40

        Band.Columns("Self").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        Band.Columns("Cafet").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        Band.Columns("Centrale").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        Band.Columns("Kiosk").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        Band.Columns("CodageCarte").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

        grdEVROTEC.Pyjama()

    End Sub

    ''' <summary>
    ''' Returns the lowest free number from 1, without extension: with EVROTEC1, EVROTEC2 and EVROTEC4 present
    ''' it returns "EVROTEC3", so gaps are reused.
    ''' </summary>
    Private Function GetProchainEVROTECDispo() As String
        ' Numbering starts at 1, so the unnumbered EVROTEC.cfg never counts as taken.
        Dim i As Integer = 1
        Dim ListeFichiers As String() = System.IO.Directory.GetFiles(Variables.ConfigDir, "EVROTEC*.cfg", IO.SearchOption.TopDirectoryOnly)
        Do
            ' Tests each candidate path directly, so the loop stops at the first number with no
            ' file; with EVROTEC1.cfg missing it returns "EVROTEC1" at once.
            If Not System.IO.File.Exists(Variables.ConfigDir & "\EVROTEC" & i & ".cfg") Then
                Return "EVROTEC" & i
            End If
            i += 1
        Loop While True
    End Function

End Class
