' Prints notices titled "AVIS DE RETARD" for rows of RTD_Retard whose Retard_Acquitte is null and
' whose date falls in the chosen period. The rows can be for the single Hote_Id or for a comma
' list picked in frmHoteSelect. Load fills the period with today, labels the first option with
' that Hote_Id's names and loads the printers, so Hote_Id should be set before the form is shown.
' The chosen option and sLstHote decide the IN list used by EditionAvisRetard, and lblQuantiteHote
' holds the row count that enables cmdImprimer. Printing writes the query result to 5414.xml
' beside the 5414.rtf template and then opens frmCrystal on the chosen printer.
Option Explicit On

Imports VELRELIA.Global
Imports VELRELIA.ControlsActif
Imports VELRELIA.Forms
Imports VELRELIA.Graphisme
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Config
Imports VELRELIA.Edition.Classes
Imports VELRELIA.Crystal
Imports VELRELIA.IO
Imports VELRELIA.DateTime.Classes
Imports VELRELIA.Conversion

Public Class frmAvisRetard

    ''' <summary>
    ''' Both ids stay -1 until the caller sets them; _Hote_Id is concatenated straight into the SQL
    ''' of SelectHote and EditionAvisRetard.
    ''' </summary>
    Private _Hote_Id As Integer = -1
    Private _Etab_Id As Integer = -1

    <System.ComponentModel.Browsable(False)> Public Property Hote_Id() As Integer
        Get
            Hote_Id = _Hote_Id
        End Get
        Set(ByVal Value As Integer)
            _Hote_Id = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> Public Property Etab_Id() As Integer
        Get
            Etab_Id = _Etab_Id
        End Get
        Set(ByVal Value As Integer)
            _Etab_Id = Value
        End Set
    End Property

    ''' <summary>
    ''' Message texts are looked up by form name plus a suffix, e.g.
    ''' "frmAvisRetard.MsgBoxPasRetard".
    ''' </summary>
    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSRetard", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Comma-separated value returned by frmHoteSelect.Valeur, or empty after a cancel; it is
    ''' placed unchanged inside the IN clause of EditionAvisRetard.
    ''' </summary>
    Private sLstHote As String

#Region "Forms"

    Private Sub frmAvisRetard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Order matters: SelectHote reads _Hote_Id, so the id must already be assigned when Load
        ' runs.
        Me.Image = VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.ecrire3.png")

        'Périodes'
        tsPeriodeAvis.InitPeriode(VELRELIA.ControlsLook.TS_Periode.InitDate.Aujourdhui)

        SelectHote()

        'Charger les imprimantes'
        cboImprimante.Charger()

    End Sub

    ''' <summary>
    ''' Escape closes the form without printing.
    ''' </summary>
    Private Sub frmAvisRetard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode

            Case Keys.Escape
                Me.Close()

        End Select

    End Sub

#End Region

#Region "Etape 2"

    Private Sub optSelectHote_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSelectHote.ValueChanged

        ' The "Selection" value enables the picker button; any other value means the single
        ' _Hote_Id.
        cmdSelectHote.Enabled = "Selection".Equals(optSelectHote.Value.ToString)

        ' The count starts at 0 for "Selection", which keeps printing disabled until cmdSelectHote
        ' returns a list, and at 1 for the single Hote_Id.
        lblQuantiteHote.Text = CStr(IIf("Selection".Equals(optSelectHote.Value.ToString), 0, 1))

        If CDbl(lblQuantiteHote.Text) = 0 Then
            cmdImprimer.Enabled = False
        Else
            cmdImprimer.Enabled = True
        End If

    End Sub

    Private Sub cmdEditerRTF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerRTF.Click

        Try

            ' The executable path comes from the sCheminLocal setting, defaulting to
            ' "C:\VELRELIA", plus \Bin\EditeurRTF.exe.
            Dim strExePath As String = CStr(Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA")) & "\Bin\EditeurRTF.exe"

            ' Opens the same 5414.rtf template that cmdImprimer_Click reads, so edits made here
            ' change the printed notice.
            Call IO.File.OpenRTF(strExePath, Variables.EditionDir & "\" & CStr(5414) & ".rtf")

        Catch ex As Exception

            Windows.Forms.MessageBox.Show(ex.Message, Windows.Forms.Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)

        End Try
    End Sub

    Private Sub cmdSelectHote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectHote.Click

        Dim frm As New frmHoteSelect
        'Le formulaire des hôtes sélectionnables sera appelé avec comme filtre
        'supplémentaire que l'hôte soit non bloqué, non caché et non supprimé
        frm.FiltreFicheBloque = False
        frm.FiltreFicheCache = False
        frm.FiltreFicheSupprime = False
        ' Only an OK result keeps the picked list; any other result clears sLstHote.
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            sLstHote = frm.Valeur
        Else
            sLstHote = ""
        End If
        frm.Dispose()
        frm = Nothing

        If sLstHote <> "" Then
            ' The count is the number of comma-separated items, e.g. "3,7,12" gives 3.
            lblQuantiteHote.Text = CType(sLstHote.Split(CChar(",")).Length, String)
        Else
            lblQuantiteHote.Text = CType(0, String)
        End If

        If CDbl(lblQuantiteHote.Text) > 0 Then
            cmdImprimer.Enabled = True
        Else
            cmdImprimer.Enabled = False
        End If

    End Sub

#End Region

#Region "Evènements"

    Private Sub cmdImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click

        Cursor.Current = Curseur(Curseurs.Attendre)

        Dim strDossierEdition As String = CStr(Variables.EditionDir) & "\" 'avec le \
        Dim dstEdition As DataSet = Nothing

        Dim strTitre As String = String.Empty
        Dim strSqlWhere As String = String.Empty
        Dim htParams As Collections.Hashtable = Nothing
        Dim etatRTF As Integer

        dstEdition = EditionAvisRetard()
        etatRTF = 5414
        strTitre = "AVIS DE RETARD"

        ' The template text is read before the query result is checked and is passed to PrintEtat
        ' under the key "Content_Rtf".
        Dim frw As New IO.FileRW(strDossierEdition & "\" & CStr(etatRTF) & ".rtf")

        Dim ht As Collections.Hashtable = Nothing

        ht = New Collections.Hashtable
        ht.Add("Content_Rtf", frw.ReadText)
        ' strDossierEdition is reused as the XML data path EditionDir\5414.xml.
        strDossierEdition = strDossierEdition & etatRTF.ToString & ".xml"

        ' Nothing means the SELECT failed, but it shows the same information message as an empty
        ' result.
        If dstEdition Is Nothing OrElse dstEdition.Tables(0).Rows.Count = 0 Then

            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxPasRetard"), Windows.Forms.Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)

        Else

            Try
                ' The old file is deleted and the new one is written with its schema, so the
                ' report reads this run's rows and column types.
                If System.IO.File.Exists(strDossierEdition) Then System.IO.File.Delete(strDossierEdition)
                dstEdition.WriteXml(strDossierEdition, XmlWriteMode.WriteSchema)

                'Affichage Etat'
                Dim frmCry As New frmCrystal(cboImprimante.PrinterName)

                ' PrintEtat gets the report number, _Etab_Id, the title and the RTF table;
                ' ShowDialog then blocks until the preview is closed.
                frmCry.PrintEtat(etatRTF, _Etab_Id, strTitre, ht)
                frmCry.ShowDialog()
                frmCry.Dispose()

            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            End Try

        End If

        Cursor.Current = Curseur(Curseurs.Defaut)

    End Sub

#End Region

#Region "Fonctions & Sub"

    Private Sub SelectHote()

        Dim ds As New DataSet
        Cursor.Current = Curseur(Curseurs.Attendre)

        ' Fetches only the names of _Hote_Id for the option label.
        Dim Query As String = "SELECT Hote_Elenom, Hote_Elepre "
        Query += "FROM TSF_Hote "
        Query += "WHERE Hote_Id = " & CStr(_Hote_Id) & " "

        If Not Variables.BDD.ExecuteSelect(Query, "Hote", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        Else

            If ds.Tables("Hote").Rows.Count > 0 Then
                ' A DBNull name part becomes an empty string, so a missing first name gives "NAME
                ' " with a trailing space.
                optSelectHote.Items(0).DisplayText = CStr(Conversion.Convert.SiDbNull(ds.Tables("Hote").Rows(0).Item("Hote_Elenom"), Conversion.Convert.RetourDbNull.RetChaineVide) & " " & Conversion.Convert.SiDbNull(ds.Tables("Hote").Rows(0).Item("Hote_Elepre"), Conversion.Convert.RetourDbNull.RetChaineVide))
            End If

        End If

        Cursor.Current = Curseur(Curseurs.Defaut)

    End Sub

    Private Function EditionAvisRetard() As DataSet

        Dim strWhereHote As String
        Dim strxmlFileSchema As String
        Dim strSQL As String = String.Empty
        Dim ds As New DataSet

        strxmlFileSchema = Variables.EditionDir & "\" & CStr(5414) & ".xml"

        ' Chooses the IN list: the picked ids in "Selection" mode, otherwise the single _Hote_Id,
        ' e.g. "12".
        If "Selection".Equals(optSelectHote.Value.ToString) Then
            strWhereHote = sLstHote
        Else
            strWhereHote = _Hote_Id.ToString
        End If

        'Exécution de la requête'
        strSQL = "SELECT "
        strSQL += "	TSF_Hote.Hote_Id, "
        strSQL += "	TSF_Hote.Hote_EleCom, "
        strSQL += "	RTD_Retard.Retard_Date_Heure, "
        strSQL += "	RTD_Retard.RetardMotif_Lib, "
        strSQL += "	TSF_Hote.Hote_Elenom, TSF_Hote.Hote_ElePre, "
        strSQL += "	TSF_Division.Division_DivCod, "
        strSQL += "	TSF_Hote.Hote_Carte, TSF_Hote.Hote_Carte2, "
        strSQL += "	TSF_HoteInfos.HoteInfos_EreNom, "
        strSQL += "	TSF_HoteInfos.HoteInfos_ErePre, "
        strSQL += "	TSF_HoteInfos.HoteInfos_EreAdr1, "
        strSQL += "	TSF_HoteInfos.HoteInfos_EreAdr2, "
        strSQL += "	TSF_HoteInfos.HoteInfos_EreCld, "
        strSQL += "	TSF_HoteInfos.HoteInfos_ErelCom, "
        strSQL += "	TSF_Regime.Regime_Lib "
        strSQL += "FROM RTD_Retard "
        strSQL += "	LEFT JOIN TSF_Hote ON RTD_Retard.Hote_Id = TSF_Hote.Hote_Id "
        strSQL += "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        strSQL += "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        strSQL += "	LEFT JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        ' Only rows with no Retard_Acquitte value are included.
        strSQL += "WHERE RTD_Retard.Retard_Acquitte IS Null "
        ' Filtering on TSF_Hote.Hote_Id drops RTD_Retard rows that have no matching TSF_Hote row,
        ' even though the join is LEFT.
        strSQL += "	AND TSF_Hote.Hote_Id IN (" & strWhereHote & ") "
        strSQL += "	AND RTD_Retard.Retard_Date_Heure >= " & Conversion.Convert.ToDateBDD(tsPeriodeAvis.DateDebut.ToString) & " "
        ' Adding one day to DateFin and using < keeps the whole last day, e.g. a period from the
        ' 3rd to the 5th yields >= 3rd and < 6th.
        strSQL += "	AND RTD_Retard.Retard_Date_Heure < " & Conversion.Convert.ToDateBDD(tsPeriodeAvis.DateFin.AddDays(1).ToString) & " "
        ' Rows are grouped by Hote_Elenom and Hote_ElePre, in date order inside each group.
        strSQL += "ORDER BY TSF_Hote.Hote_EleNom ASC, TSF_Hote.Hote_ElePre, RTD_Retard.Retard_Date_Heure, TSF_Division.Division_DivCod "

        ' Returns Nothing on a database error; the caller treats this like an empty result.
        If Not Variables.BDD.ExecuteSelect(strSQL, "AvisRetard", ds) Then
            Return Nothing
        Else
            Return ds
        End If

    End Function

#End Region

End Class
