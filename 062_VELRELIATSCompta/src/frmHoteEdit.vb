' Produces three printed reports on hosts' bank details: a list of hosts with bank details, a list
' of hosts without them, and a letter requesting them. ChargeFeuille prepares the filter controls,
' the sort combos and the printer list, then restores the last saved selection from an XML file.
' cmdImprimer_Click saves the selection back to that file and runs the query for the chosen
' option. It writes the resulting DataSet to EditionDir as "<report number>.xml" and opens it in
' frmCrystal. Config_NormeSepa_IBANBIC switches labels, titles and WHERE clauses between IBAN/BIC
' and RIB. Appli must be set before ChargeFeuille, because InitFilter builds the filter file paths
' from it.
Imports System.IO

Imports VELRELIA.Global
Imports VELRELIA.Ressources

Public Class frmHoteEdit
    Inherits VELRELIA.Forms.FormTS

    ' Declaration Resource
    Private rmMessage As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Supplies the host-type labels that the queries paste as string literals into their SQL CASE
    ''' expressions.
    ''' </summary>
    Private rmTypeHote As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.TypeHote", GetType(Ressources.Ressources).Assembly)
    Private rmMode As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(Ressources.Ressources).Assembly)

#Region "Variables et Propriétés"
    ''' <summary>
    ''' Compta is the default. ELRETRA stores filter files and saved selections under a "\ELRETRA" subfolder
    ''' of FilterDir instead of its root.
    ''' </summary>
    Private _Appli As [Global].Appli = [Global].Appli.Compta
    ''' <summary>
    ''' Read when the form loads, to place the filter files, and again on each print to place the
    ''' selection file; changing it after load leaves the filter controls pointing at the folder
    ''' computed at load.
    ''' </summary>
    Public Property Appli() As [Global].Appli
        Get
            Return _Appli
        End Get
        Set(ByVal Value As [Global].Appli)
            _Appli = Value
        End Set
    End Property

#End Region

#Region "Commandes"

    ''' <summary>
    ''' Each print runs the same sequence: save the selection, query for the chosen option, write
    ''' the XML file, then preview through Crystal. The wait cursor is restored at the end even when
    ''' the query is empty or an exception is caught.
    ''' </summary>
    Private Sub cmdImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click

        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attendre)

        ' XMLEdit du filtrage
        Dim sDir As String = Variables.EditionDir & "\"
        ' Writes the current grpEdition choices to the same file that ChargeFeuille reads, so the
        ' next opening restores them.
        Dim editXML As Edition.XMLEdit = New Edition.XMLEdit(Variables.FilterDir & IIf(_Appli = [Global].Appli.ELRETRA, "\ELRETRA", "\") & Edition.TS_Compta.TSCompta)
        editXML.WriteSelect(grpEdition, False)

        ' Récupération de la DataTable
        Dim ds As System.Data.DataSet = Nothing

        Dim sInfoTri As String = String.Empty
        Dim numEtat As Integer
        Dim oCtlTri As ControlsLook.TS_ComboTri = Nothing
        Dim sInfoFilter As String = String.Empty
        Dim htForm As Hashtable = Nothing

        ' An option value matching none of these cases leaves ds Nothing and numEtat 0, so only
        ' the "no data" message appears.
        Select Case optEdition.Value.ToString()
            Case "HoteRib"
                ds = EditionHoteRib()
                ' Both host lists print through report 2006 and differ only in their data and
                ' title text; 2007 is the request letter.
                numEtat = 2006
                If Variables.ConfigGeneral.Config_NormeSepa_IBANBIC = True Then
                    sInfoTri = "Liste des hôtes avec IBAN"
                Else
                    sInfoTri = "Liste des hôtes avec RIB"
                End If
                oCtlTri = Me.triHoteRib
                sInfoFilter = Me.filterHoteRib.WhereValueToText
                ' A division sort adds a second title line, e.g. "Liste des hôtes avec IBAN" +
                ' CrLf + "Triée par division ".
                If oCtlTri.DataValue = [Global].Tri.Division Then
                    sInfoTri &= ControlChars.CrLf & "Triée par division "
                End If
            Case "HoteSansRib"
                ds = EditionHoteSansRib()
                numEtat = 2006
                If Variables.ConfigGeneral.Config_NormeSepa_IBANBIC = True Then
                    sInfoTri = "Liste des hôtes sans IBAN"
                Else
                    sInfoTri = "Liste des hôtes sans RIB"
                End If
                oCtlTri = Me.triHoteSansRib
                sInfoFilter = Me.filterHoteSansRib.WhereValueToText
                If oCtlTri.DataValue = [Global].Tri.Division Then
                    sInfoTri &= ControlChars.CrLf & "Triée par division "
                End If
            Case "DemandeRib"
                ds = EditionDemandeRib()
                numEtat = 2007
                If Variables.ConfigGeneral.Config_NormeSepa_IBANBIC = True Then
                    sInfoTri = "DEMANDE DE I.B.A.N."
                Else
                    sInfoTri = "DEMANDE DE R.I.B."
                End If
                oCtlTri = Me.triDemandeRib
                ' The letter passes no filter description to the report.
                sInfoFilter = ""

                ' The letter body comes from the RTF file 2007.rtf in EditionDir, the same file
                ' cmdEditerRTFDemandeRIB opens for editing. It is handed to the report under the
                ' key "Content_Rtf".
                Dim fic As VELRELIA.IO.FileRW = New VELRELIA.IO.FileRW(sDir & "\" & numEtat & ".rtf")
                htForm = New Hashtable
                htForm.Add("Content_Rtf", fic.ReadText())
        End Select

        ' From here sDir is the data file path, e.g. EditionDir\2006.xml.
        sDir = sDir & numEtat.ToString & ".xml"

        ' The query methods already return Nothing on failure or zero rows, so both cases end in
        ' this message.
        If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
            MessageBox.Show(CStr(rmMessage.GetObject(Me.Name & ".MsgBoxAucuneDonnee")), _
                    System.Windows.Forms.Application.ProductName, _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Information)
        Else
            Try
                ' The previous run's file is deleted first, so the report reads only this run's
                ' rows; the schema is written along with the data.
                If File.Exists(sDir) Then
                    File.Delete(sDir)
                End If
                ds.WriteXml(sDir, XmlWriteMode.WriteSchema)
                Dim form As VELRELIA.Crystal.frmCrystal = New VELRELIA.Crystal.frmCrystal(cboImprimante.PrinterName)
                ' A blank sort choice gives a Nothing DataValue, and the report then receives
                ' Croissant.
                If oCtlTri Is Nothing OrElse oCtlTri.DataValue Is Nothing Then
                    form.PrintEtat(numEtat, 1, sInfoTri, sInfoFilter, [Global].Tri.Croissant, htForm)
                Else
                    form.PrintEtat(numEtat, 1, sInfoTri, sInfoFilter, CType(oCtlTri.DataValue, [Global].Tri), htForm)
                End If

                ' ShowDialog blocks until the preview is closed, and only then is the form
                ' disposed.
                form.ShowDialog()
                form.Dispose()

            Catch exp As System.Exception
                MessageBox.Show(exp.Message, _
                       System.Windows.Forms.Application.ProductName, _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
            End Try
        End If

        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Flèche)
    End Sub

    ''' <summary>
    ''' Opens the letter template 2007.rtf in the editor under the local install path, which
    ''' defaults to C:\VELRELIA when sCheminLocal is not configured. Edits take effect on the next
    ''' letter print.
    ''' </summary>
    Private Sub cmdEditerRTFDemandeRIB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerRTFDemandeRIB.Click
        Try
            Dim FileApp As String = Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\Bin\EditeurRTF.exe"
            IO.File.OpenRTF(FileApp, Variables.EditionDir & "\" & CStr(2007) & ".rtf")
        Catch exp As System.Exception
            MessageBox.Show(exp.Message, _
                   System.Windows.Forms.Application.ProductName, _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "Initialisation des Controles"

    ''' <summary>
    ''' Each filter control gets the application and its own saved-filter file under FilterDir, or
    ''' under its ELRETRA subfolder. Both host lists use report 2006, so the "without" list gets the
    ''' suffix "_2" to keep its saved filter apart from the "with" list.
    ''' </summary>
    Private Sub InitFilter()
        ' Init Catégorie Filter
        Me.filterHoteRib.Appli = _Appli
        Me.filterHoteSansRib.Appli = _Appli
        Me.filterDemandeRib.Appli = _Appli

        Dim DirFilter As String = Variables.FilterDir & IIf(_Appli = [Global].Appli.ELRETRA, "\ELRETRA", "\")
        Me.filterHoteRib.Fichier = DirFilter & CStr(2006)
        Me.filterHoteSansRib.Fichier = DirFilter & CStr(2006) & "_2"
        Me.filterDemandeRib.Fichier = DirFilter & CStr(2007)
    End Sub

    ''' <summary>
    ''' A single ValueList is shared by all three sort combos, with labels taken from the Tri
    ''' resource.
    ''' </summary>
    Private Sub InitTri()

        Dim lstTrie As Infragistics.Win.ValueList = New Infragistics.Win.ValueList
        Dim rmTri As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Tri", GetType(Ressources.Ressources).Assembly)

        ' The blank entry lets the user choose no sort; cmdImprimer then falls back to Croissant.
        lstTrie.ValueListItems.Add(CInt(-1), " ")
        lstTrie.ValueListItems.Add([Global].Tri.Croissant, rmTri.GetObject(CStr([Global].Tri.Croissant)))
        lstTrie.ValueListItems.Add([Global].Tri.Division, rmTri.GetObject(CStr([Global].Tri.Division)))

        Me.triHoteRib.ValueList = lstTrie
        Me.triHoteSansRib.ValueList = lstTrie
        Me.triDemandeRib.ValueList = lstTrie

    End Sub

#End Region

#Region "Formulaire"

    ''' <summary>
    ''' These two wrappers select between the two host lists through the flag on the shared query
    ''' builder.
    ''' </summary>
    Private Function EditionHoteRib() As DataSet
        Return EditionHoteRib(False)
    End Function
    Private Function EditionHoteSansRib() As DataSet
        Return EditionHoteRib(True)
    End Function

    ''' <summary>
    ''' Builds and runs the SQL for both host lists. The flag chooses the join type, the bank-detail
    ''' condition and which filter and sort controls apply.
    ''' </summary>
    Private Function EditionHoteRib(ByVal bSeulementSansRIB As Boolean) As DataSet

        Dim sReq As String = String.Empty
        Dim whereOrderBy As String
        Dim jointureMode As String = String.Empty
        Dim filter As ControlsActif.TS_Filtrer = Nothing
        Dim triBy As ControlsLook.TS_ComboTri = Nothing

        Dim data As DataSet = New DataSet
        sReq = "SELECT TSF_Hote.Hote_ID, "
        sReq &= "TSF_Hote.Hote_EleNom, "
        sReq &= "TSF_Hote.Hote_ElePre, "
        sReq &= "TSF_Hote.Hote_Carte, "
        sReq &= "CASE TSF_Hote.Hote_EleCom "
        ' Converts the stored numeric type into its resource label inside the SQL, so the report
        ' receives text instead of the enum value.
        sReq &= "WHEN " & CInt(VELRELIA.Global.TypeHote.H) & " THEN '" & rmTypeHote.GetObject(CStr(VELRELIA.Global.TypeHote.H)) & "' "
        sReq &= "WHEN " & CInt(VELRELIA.Global.TypeHote.E) & " THEN '" & rmTypeHote.GetObject(CStr(VELRELIA.Global.TypeHote.E)) & "' "
        sReq &= "WHEN " & CInt(VELRELIA.Global.TypeHote.S) & " THEN '" & rmTypeHote.GetObject(CStr(VELRELIA.Global.TypeHote.S)) & "' "
        sReq &= "END AS Hote_EleCom, "
        sReq &= "CASE TSF_Hote.Hote_Mode "
        sReq &= "WHEN " & CInt([Global].Mode.Autonome) & " THEN '" & rmMode.GetObject(CStr([Global].Mode.Autonome)) & "' "
        sReq &= "WHEN " & CInt([Global].Mode.Reflexe) & " THEN '" & rmMode.GetObject(CStr([Global].Mode.Reflexe)) & "' "
        sReq &= "WHEN " & CInt([Global].Mode.OBF) & " THEN '" & rmMode.GetObject(CStr([Global].Mode.OBF)) & "' "
        sReq &= "END AS Hote_Mode, "
        sReq &= "TSF_Division.Division_DivCod, "
        sReq &= "TSF_Regime.Regime_Lib, "
        sReq &= "TSC_HoteRib.HoteRib_ID, "
        ' A 23-character RIB is split 5/5/11/2 with spaces, e.g. "AAAAA BBBBB CCCCCCCCCCC DD"; any
        ' other length is returned unchanged.
        sReq &= " CASE LENGTH(HoteRib_Rib) "
        sReq &= "   WHEN 23 THEN SUBSTRING(HoteRib_Rib FROM 1 FOR 5) || ' ' || SUBSTRING(HoteRib_Rib FROM 6 FOR 5) || ' ' || SUBSTRING(HoteRib_Rib FROM 11 FOR 11) || ' ' || SUBSTRING(HoteRib_Rib FROM 22 FOR 2) "
        sReq &= "   ELSE HoteRib_Rib "
        sReq &= " END AS HoteRib_Rib, "
        sReq &= " CASE LENGTH(HoteRib_Iban) "
        ' A 27-character IBAN is split into six groups of 4 and a final group of 3 (6×4+3 = 27);
        ' other lengths are left as stored.
        sReq &= "   WHEN 27 THEN SUBSTRING(HoteRib_Iban FROM 1 FOR 4) || ' ' || SUBSTRING(HoteRib_Iban FROM 5 FOR 4) || ' ' || SUBSTRING(HoteRib_Iban FROM 9 FOR 4) || ' ' || SUBSTRING(HoteRib_Iban FROM 13 FOR 4) || ' ' || SUBSTRING(HoteRib_Iban FROM 17 FOR 4) || ' ' || SUBSTRING(HoteRib_Iban FROM 21 FOR 4) || ' ' || SUBSTRING(HoteRib_Iban FROM 25 FOR 3) "
        sReq &= "   ELSE HoteRib_Iban "
        sReq &= " END AS HoteRib_Iban, "
        sReq &= " CASE LENGTH(HoteRib_Bic) "
        ' An 8-character BIC is split 4/2/2 and an 11-character BIC is split 4/2/2/3; other
        ' lengths pass through unchanged.
        sReq &= "   WHEN  8 THEN SUBSTRING(HoteRib_Bic FROM 1 FOR 4) || ' ' || SUBSTRING(HoteRib_Bic FROM 5 FOR 2) || ' ' || SUBSTRING(HoteRib_Bic FROM 7 FOR 2) "
        sReq &= "   WHEN 11 THEN SUBSTRING(HoteRib_Bic FROM 1 FOR 4) || ' ' || SUBSTRING(HoteRib_Bic FROM 5 FOR 2) || ' ' || SUBSTRING(HoteRib_Bic FROM 7 FOR 2) || ' ' || SUBSTRING(HoteRib_Bic FROM 9 FOR 3) "
        sReq &= "   ELSE HoteRib_Bic "
        sReq &= " END AS HoteRib_Bic, "
        sReq &= "TSC_HoteRib.HoteRib_Titulaire, "
        sReq &= "TSC_EtabPayeur.EtabPayeur_Lib, "
        sReq &= "TSC_LieuCompens.LieuCompens_Lib, "
        sReq &= "TSC_HoteRib.HoteRib_Rib_Principal "
        sReq &= "FROM TSF_Hote "
        sReq &= "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        sReq &= "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "

        ' LEFT joins keep hosts with no bank row, whose TSC_HoteRib columns then come back null.
        ' INNER joins keep only hosts whose bank row also has a matching payer and clearing place.
        ' With either join, a host with several bank rows appears once per row.
        If bSeulementSansRIB Then
            jointureMode = "LEFT "
            filter = filterHoteSansRib
            triBy = triHoteSansRib
        Else
            jointureMode = "INNER "
            filter = filterHoteRib
            triBy = triHoteRib
        End If

        sReq = sReq & jointureMode & " JOIN TSC_HoteRib ON TSF_Hote.Hote_Id = TSC_HoteRib.Hote_Id "
        sReq = sReq & jointureMode & " JOIN TSC_EtabPayeur ON TSC_HoteRib.EtabPayeur_Id = TSC_EtabPayeur.EtabPayeur_Id "
        sReq = sReq & jointureMode & " JOIN TSC_LieuCompens ON TSC_HoteRib.LieuCompens_Id = TSC_LieuCompens.LieuCompens_Id "

        ' The condition is wrapped in parentheses so that the AND clauses added afterwards apply
        ' to the whole OR.
        sReq &= "WHERE ("
        ' "Without" means either no bank row at all, or a row with an empty IBAN or an empty BIC
        ' (SEPA mode), or a row with an empty RIB.
        If bSeulementSansRIB Then
            If Variables.ConfigGeneral.Config_NormeSepa_IBANBIC = True Then
                sReq &= " TSC_HoteRib.Hote_Id IS NULL  "
                sReq &= " OR (TSC_HoteRib.Hote_Id IS NOT NULL"
                sReq &= "   AND (HoteRib_Iban = '' OR HoteRib_Bic = '')) "
            Else
                sReq &= " TSC_HoteRib.Hote_Id IS NULL  "
                sReq &= " OR (TSC_HoteRib.Hote_Id IS NOT NULL"
                sReq &= "   AND (HoteRib_Rib = '')) "
            End If
        Else
            If Variables.ConfigGeneral.Config_NormeSepa_IBANBIC = True Then
                sReq &= " HoteRib_Iban <> '' "
            Else
                sReq &= " HoteRib_Rib <> '' "
            End If
        End If
        sReq &= " ) "

        ' With the filter unchecked, default restrictions apply. Deleted, hidden and blocked hosts
        ' are excluded. Trainees are excluded unless UseStagiaire is set, and hosts in outgoing
        ' divisions are excluded unless bVisuDivisionSortante is set. Establishments are limited
        ' to those returned by Autorisation.GetListEtab. When the filter is checked, its
        ' WhereValue replaces all of these and is appended exactly as it is.
        If filter.Checked = False Then
            sReq &= "AND TSF_Hote.Hote_Supprime = False "
            sReq &= "AND TSF_Hote.Hote_Cache = False "
            sReq &= "AND TSF_Hote.Hote_Fiche_Bloque = False "
            If CBool(Variables.ListParametre.Item("UseStagiaire").Parametre_Valeur) = False Then
                sReq &= "AND TSF_Hote.Hote_Elecom <> " & CInt(VELRELIA.Global.TypeHote.S) & " "
            End If
            If Variables.ConfigTS.Value("bVisuDivisionSortante", False) = False Then
                ' Hosts without a division are kept; only those in a division flagged as outgoing
                ' are removed.
                sReq &= "AND ((TSF_Hote.Division_Id IS NOT Null "
                sReq &= "	AND TSF_Division.Division_Sortante = False) "
                sReq &= "	OR TSF_Hote.Division_Id IS Null) "
            End If
            sReq &= "	AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        Else
            sReq &= filter.WhereValue & " "
        End If


        ' With a division sort, rows are ordered by division code in the chosen direction, then by
        ' last name and first name in default order. Otherwise last name follows the chosen
        ' direction and first name is the tie-breaker.
        If CType(triBy.DataValue, VELRELIA.Global.Tri) = VELRELIA.Global.Tri.Division Then
            whereOrderBy = "ORDER BY " _
            & "TSF_Division.Division_Divcod" & " " _
            & triBy.Ordre.ToString & ", " _
            & "TSF_Hote.Hote_EleNom" & ", " _
            & "TSF_Hote.Hote_ElePre" & " "
        Else
            whereOrderBy = "ORDER BY " _
            & "TSF_Hote.Hote_EleNom" & " " _
            & triBy.Ordre.ToString & ", " _
            & "TSF_Hote.Hote_ElePre" & " "
        End If

        sReq = sReq & whereOrderBy

        ' A failed query and an empty result both return Nothing.
        If Not Variables.BDD.ExecuteSelect(sReq, "HoteRib", data) OrElse data.Tables.Item(0).Rows.Count = 0 Then Return Nothing
        Return data
    End Function

    ''' <summary>
    ''' Gathers the letter data: each host with its establishment's name and address, and the
    ''' TSF_HoteInfos fields. The INNER joins drop hosts that lack an HoteInfos, Etab or EtabInfos
    ''' row.
    ''' </summary>
    Private Function EditionDemandeRib() As DataSet

        Dim sReq As String = String.Empty
        Dim whereOrderBy As String

        Dim data As DataSet = New DataSet
        sReq = "SELECT TSF_Hote.Hote_ID, "
        sReq &= "TSF_Etab.Etab_Nom, "
        sReq &= "TSF_EtabInfos.EtabInfos_Adr1, "
        sReq &= "TSF_EtabInfos.EtabInfos_Adr2, "
        sReq &= "TSF_EtabInfos.EtabInfos_Cp, "
        sReq &= "TSF_EtabInfos.EtabInfos_Ville, "
        sReq &= "TSF_Hote.Hote_EleNom, "
        sReq &= "TSF_Hote.Hote_ElePre, "
        sReq &= "TSF_Hote.Hote_Carte, "
        sReq &= "CASE TSF_Hote.Hote_EleCom "
        sReq &= "WHEN " & CInt(VELRELIA.Global.TypeHote.H) & " THEN '" & rmTypeHote.GetObject(CStr(VELRELIA.Global.TypeHote.H)) & "' "
        sReq &= "WHEN " & CInt(VELRELIA.Global.TypeHote.E) & " THEN '" & rmTypeHote.GetObject(CStr(VELRELIA.Global.TypeHote.E)) & "' "
        sReq &= "WHEN " & CInt(VELRELIA.Global.TypeHote.S) & " THEN '" & rmTypeHote.GetObject(CStr(VELRELIA.Global.TypeHote.S)) & "' "
        sReq &= "END AS Hote_EleCom, "
        sReq &= "CASE TSF_Hote.Hote_Mode "
        sReq &= "WHEN " & CInt([Global].Mode.Autonome) & " THEN '" & rmMode.GetObject(CStr([Global].Mode.Autonome)) & "' "
        sReq &= "WHEN " & CInt([Global].Mode.Reflexe) & " THEN '" & rmMode.GetObject(CStr([Global].Mode.Reflexe)) & "' "
        sReq &= "WHEN " & CInt([Global].Mode.OBF) & " THEN '" & rmMode.GetObject(CStr([Global].Mode.OBF)) & "' "
        sReq &= "END AS Hote_Mode, "
        sReq &= "TSF_Division.Division_DivCod, "
        sReq &= "TSF_Regime.Regime_Lib, "
        sReq &= "TSF_HoteInfos.HoteInfos_erenom, "
        sReq &= "TSF_HoteInfos.HoteInfos_erepre, "
        sReq &= "TSF_HoteInfos.HoteInfos_ereadr1, "
        sReq &= "TSF_HoteInfos.HoteInfos_ereadr2, "
        sReq &= "TSF_HoteInfos.HoteInfos_erecld, "
        sReq &= "TSF_HoteInfos.HoteInfos_erelcom "
        sReq &= "FROM TSF_Hote "
        sReq &= "INNER JOIN TSF_HoteInfos ON ( TSF_HoteInfos.HoteInfos_ID = TSF_Hote.HoteInfos_ID ) "
        sReq &= "INNER JOIN TSF_Etab ON ( TSF_Etab.Etab_ID = TSF_Hote.Etab_ID ) "
        sReq &= "INNER JOIN TSF_EtabInfos ON ( TSF_Etab.EtabInfos_ID = TSF_EtabInfos.EtabInfos_ID ) "
        sReq &= "LEFT JOIN TSF_Division ON TSF_Hote.Division_ID = TSF_Division.Division_ID "
        sReq &= "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_ID = TSF_Regime.Regime_ID "

        sReq &= "WHERE "
        ' Excludes hosts that already have a principal bank row not flagged HoteRib_Cmc7 and
        ' filled in: IBAN and BIC in SEPA mode, RIB otherwise. COALESCE makes null count as empty.
        ' A host whose only complete row is not principal therefore still receives a letter.
        sReq &= " TSF_Hote.Hote_Id NOT IN (SELECT DISTINCT Hote_Id FROM TSC_HoteRib WHERE HoteRib_Rib_Principal AND NOT HoteRib_Cmc7 "

        If Variables.ConfigGeneral.Config_NormeSepa_IBANBIC = True Then
            sReq &= "   AND (LENGTH(COALESCE(HoteRib_Iban,''))>0 AND LENGTH(COALESCE(HoteRib_Bic,''))>0 ) "
        Else
            sReq &= "   AND (LENGTH(COALESCE(HoteRib_Rib,''))>0) "
        End If
        sReq &= " ) "


        ' Applies the same default restrictions as the host lists when the filter is unchecked, or
        ' the filter's own clause otherwise.
        If filterDemandeRib.Checked = False Then
            sReq &= "AND TSF_Hote.Hote_Supprime = False "
            sReq &= "AND TSF_Hote.Hote_Cache = False "
            sReq &= "AND TSF_Hote.Hote_Fiche_Bloque = False "
            If CBool(Variables.ListParametre.Item("UseStagiaire").Parametre_Valeur) = False Then
                sReq &= "AND TSF_Hote.Hote_Elecom <> " & CInt(VELRELIA.Global.TypeHote.S) & " "
            End If
            If Variables.ConfigTS.Value("bVisuDivisionSortante", False) = False Then
                sReq &= "AND ((TSF_Hote.Division_Id IS NOT Null "
                sReq &= "	AND TSF_Division.Division_Sortante = False) "
                sReq &= "	OR TSF_Hote.Division_Id IS Null) "
            End If
            sReq &= "	AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        Else
            sReq &= filterDemandeRib.WhereValue & " "
        End If

        ' Uses the same ordering rule as the host lists, driven by the letter's sort combo.
        If CType(triDemandeRib.DataValue, VELRELIA.Global.Tri) = VELRELIA.Global.Tri.Division Then
            whereOrderBy = "ORDER BY " _
            & "TSF_Division.Division_Divcod" & " " _
            & triDemandeRib.Ordre.ToString & ", " _
            & "TSF_Hote.Hote_EleNom" & ", " _
            & "TSF_Hote.Hote_ElePre" & " "
        Else
            whereOrderBy = "ORDER BY " _
            & "TSF_Hote.Hote_EleNom" & " " _
            & triDemandeRib.Ordre.ToString & ", " _
            & "TSF_Hote.Hote_ElePre" & " "
        End If

        sReq = sReq & whereOrderBy

        If Not Variables.BDD.ExecuteSelect(sReq, "DemandeRib", data) OrElse data.Tables.Item(0).Rows.Count = 0 Then Return Nothing
        Return data
    End Function

#End Region

#Region "Constructeur du Formulaire"

    Public Sub New()
        InitializeComponent()
    End Sub


#End Region

#Region "Overrides"

    ''' <summary>
    ''' The form stays hidden while it is set up. Filters and sort lists are configured before
    ''' ReadSelect, so the restored selection is applied to controls that are already prepared.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        Me.Visible = False
        InitFilter()
        InitTri()
        cboImprimante.Charger()
        Dim editXML As Edition.XMLEdit = New Edition.XMLEdit(Variables.FilterDir & IIf(_Appli = [Global].Appli.ELRETRA, "\ELRETRA", "\") & Edition.TS_Compta.TSCompta)
        editXML.ReadSelect(grpEdition)

        ' The edit button's access rights are only applied in ELRETRA.
        If _Appli = [Global].Appli.ELRETRA Then
            cmdEditerRTFDemandeRIB.AccesBoutons([Global].Droit.CreationModif)
        End If

        ' The three option labels follow the SEPA setting, matching the titles that cmdImprimer
        ' prints.
        If Variables.ConfigGeneral.Config_NormeSepa_IBANBIC = True Then
            optEdition.Items.Item(0).DisplayText = "Liste des hôtes avec IBAN"
            optEdition.Items.Item(1).DisplayText = "Liste des hôtes sans IBAN"
            optEdition.Items.Item(2).DisplayText = "Lettre de demande d'IBAN"
        Else
            optEdition.Items.Item(0).DisplayText = "Liste des hôtes avec RIB"
            optEdition.Items.Item(1).DisplayText = "Liste des hôtes sans RIB"
            optEdition.Items.Item(2).DisplayText = "Lettre de demande de RIB"
        End If
        Me.Visible = True
        Me.Focus()

    End Sub
#End Region

End Class
