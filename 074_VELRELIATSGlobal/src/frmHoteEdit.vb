Imports VELRELIA.Global
Imports VELRELIA.Global.Variables

Public Class frmHoteEdit

#Region "Propertys"
    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSGlobal", GetType(Ressources.Ressources).Assembly)
    Private rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSGlobal", GetType(Ressources.Ressources).Assembly)
    Private rmMode As New Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(Ressources.Ressources).Assembly)
    Private rmTypeHote As New Resources.ResourceManager("VELRELIA.Ressources.TypeHote", GetType(Ressources.Ressources).Assembly)
    Private rmUsage As New Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(Ressources.Ressources).Assembly)
    Property Appli() As VELRELIA.Global.Appli = VELRELIA.Global.Appli.TSCantine
#End Region

#Region "EvenementForm"
    ''' <summary>
    ''' Closing also disposes the form, so it cannot be shown again.
    ''' </summary>
    Private Sub frmHoteEdit_Ferme() Handles Me.Ferme
        Me.Close()
        Me.Dispose()
    End Sub
    Private Sub cmdRTFLibre1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRTFLibre1.Click
        Try
            Dim EditeurRTF As String = ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\Bin\EditeurRTF.exe"
            ' This file name is the one Impression reads for Libre1.
            VELRELIA.IO.File.OpenRTF(EditeurRTF, EditionDir & "\" & 5019 & "-1.rtf")
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmdRTFLibre2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRTFLibre2.Click
        Try
            Dim EditeurRTF As String = ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\Bin\EditeurRTF.exe"
            VELRELIA.IO.File.OpenRTF(EditeurRTF, EditionDir & "\" & 5019 & "-2.rtf")
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The usage list depends on the application, and its first entry is selected again on every
    ''' change.
    ''' </summary>
    Private Sub cboAppliJourPassage_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAppliJourPassage.ValueChanged
        VELRELIA.Global.Controls.RempliCombo(Liste.ListeUsage(CInt(cboAppliJourPassage.Value)), cboUsageJourPassage)
        cboUsageJourPassage.SelectedIndex = 0

        ' The detailed grid reads TSCantine rights only.
        chkJourPassageDetail.Enabled = (cboAppliJourPassage.Value = Appli.TSCantine)
    End Sub

    Private Sub chkJourPassageDetail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkJourPassageDetail.CheckedChanged
        ' The detailed grid query does not use the exclusion option.
        chkExclureForfaitModuleJourArgent.Enabled = Not chkJourPassageDetail.Checked
    End Sub

    Private Sub optEdition_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optEdition.ValueChanged
        ' These settings are used by the passage-day report only.
        cboAppliJourPassage.Enabled = (optEdition.Value = "JourPassage")
        cboUsageJourPassage.Enabled = (optEdition.Value = "JourPassage")
        cboSemaine.Enabled = (optEdition.Value = "JourPassage")
    End Sub

    Private Sub cmdImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        ' Démarre le thread de la progressBar et le thread d'edition
        StartTraitement(AddressOf Impression, fMain.ProgressBar)
    End Sub
#End Region

#Region "CHARGEMENT"
    Private Sub InitFilter()
        filterSimple.Appli = _Appli
        filterDetail.Appli = _Appli
        filterRedoublant.Appli = _Appli
        filterLibre1.Appli = _Appli
        filterLibre2.Appli = _Appli
        filterSimpleCodeBarre.Appli = _Appli
        filterBiometrie.Appli = _Appli
        filterJourPassage.Appli = _Appli

        ' Filter files are named by report code, and ELRETRA uses a different path prefix.
        Dim strPath As String = FilterDir & IIf(_Appli = Appli.ELRETRA, "\ELRETRA", "\")
        filterSimple.Fichier = strPath & Edition.GeneralTS.Simple
        filterDetail.Fichier = strPath & Edition.GeneralTS.Detail
        filterRedoublant.Fichier = strPath & Edition.GeneralTS.Redoublant
        ' Libre1 and Libre2 share code 5019; the -1 and -2 suffixes keep their filter files apart.
        filterLibre1.Fichier = strPath & 5019 & "-1"
        filterLibre2.Fichier = strPath & 5019 & "-2"
        filterSimpleCodeBarre.Fichier = strPath & Edition.GeneralTS.SimpleCodeBarre
        filterBiometrie.Fichier = strPath & Edition.GeneralTS.Biometrie
        filterJourPassage.Fichier = strPath & Edition.GeneralTS.JourPassage
    End Sub
    Private Sub InitTri()
        Dim vlTri As New Infragistics.Win.ValueList
        Dim rmTri As New Resources.ResourceManager("VELRELIA.Ressources.Tri", GetType(Ressources.Ressources).Assembly)

        vlTri.ValueListItems.Add(-1, " ")
        vlTri.ValueListItems.Add(Tri.Nom, rmTri.GetString(Tri.Nom))
        vlTri.ValueListItems.Add(Tri.Division, rmTri.GetString(Tri.Division))
        vlTri.ValueListItems.Add(Tri.Carte, rmTri.GetString(Tri.Carte))

        triSimple.ValueList = vlTri
        triDetail.ValueList = vlTri
        triRedoublant.ValueList = vlTri
        triLibre1.ValueList = vlTri
        triLibre2.ValueList = vlTri
        triSimpleCodeBarre.ValueList = vlTri
        triBiometrie.ValueList = vlTri
        triJourPassage.ValueList = vlTri

        vlTri.ValueListItems.Add(Tri.Bareme, CStr(rmTri.GetObject(Tri.Bareme)))
        ' Only triSimple receives the list after Bareme is added, as a clone. EditionSimple is the
        ' only query with a Tri.Bareme case; the others fall back to name order.
        triSimple.ValueList = vlTri.Clone()
    End Sub
#End Region

#Region "Edition"
    Private Sub Impression()
        Dim ds As DataSet
        Dim xmlEdit As Edition.XMLEdit
        Dim hTab As Hashtable
        Dim Code_Edition As Integer
        Dim triEdition As VELRELIA.ControlsLook.TS_ComboTri
        Dim FicXML, strTitre, strLibSelect As String

        FicXML = EditionDir & "\"
        ' This is the same header file that ChargeFeuille reads with ReadSelect, so the choices in
        ' grpEdition come back the next time the form opens.
        xmlEdit = New Edition.XMLEdit(FilterDir & IIf(_Appli = Appli.ELRETRA, "\ELRETRA", "\") & Edition.GeneralTS.ENTete)
        xmlEdit.WriteSelect(Me.grpEdition, False)

        ds = New DataSet
        strTitre = String.Empty
        triEdition = Nothing
        strLibSelect = String.Empty
        hTab = New Hashtable()
        ' These labels must match the DataValue strings of the optEdition items set in the
        ' designer.
        Select Case optEdition.Value.ToString
            Case "Simple"
                ds = EditionSimple(hTab)

                Code_Edition = Edition.GeneralTS.Simple
                strTitre = "LISTE DES HOTES "
                triEdition = triSimple
                strLibSelect = filterSimple.WhereValueToText

            Case "Detail"
                ds = EditionDetail()

                Code_Edition = Edition.GeneralTS.Detail
                triEdition = triDetail
                strLibSelect = filterDetail.WhereValueToText

            Case "Redoublant"
                ds = EditionRedoublant(hTab)

                ' The repeater list is printed with the simple list's report code, so its table is
                ' renamed to the name that report reads. It also writes the same XML file as the
                ' simple list.
                Code_Edition = Edition.GeneralTS.Simple
                If Not ds Is Nothing Then
                    ds.Tables(0).TableName = "EditionSimple"
                End If
                triEdition = triRedoublant
                strLibSelect = filterRedoublant.WhereValueToText
                strTitre = "LISTE DES HOTES : REDOUBLANTS "

            Case "Libre1"
                ds = EditionLibre(filterLibre1, triLibre1)

                ' Libre1 and Libre2 share report 5019 and the file 5019.xml. Only the RTF passed
                ' as Content_Rtf differs, read from the same -1 and -2 files that the Editer
                ' buttons open.
                Code_Edition = 5019
                triEdition = triLibre1
                strLibSelect = filterLibre1.WhereValueToText
                strTitre = "LISTE DES HOTES"

                Dim fichier As New VELRELIA.IO.FileRW(FicXML & Code_Edition & "-1.rtf")
                hTab.Add("Content_Rtf", fichier.ReadText)

            Case "Libre2"
                ds = EditionLibre(filterLibre2, triLibre2)

                Code_Edition = 5019
                triEdition = triLibre2
                strLibSelect = filterLibre2.WhereValueToText
                strTitre = "LISTE DES HOTES"

                Dim fichier As New VELRELIA.IO.FileRW(FicXML & Code_Edition & "-2.rtf")
                hTab.Add("Content_Rtf", fichier.ReadText)

            Case "SimpleCodeBarre"
                ds = EditionSimpleCodeBarre()

                Code_Edition = Edition.GeneralTS.SimpleCodeBarre
                strTitre = "LISTE DES HOTES "
                triEdition = triSimpleCodeBarre
                strLibSelect = filterSimpleCodeBarre.WhereValueToText

            Case "Biometrie"
                ds = EditionBiometrie()

                Code_Edition = Edition.GeneralTS.Biometrie
                strTitre = "GABARITS BIOMETRIQUES MANQUANTS"
                triEdition = triBiometrie
                strLibSelect = filterBiometrie.WhereValueToText

            Case "JourPassage"
                If chkJourPassageDetail.Checked Then
                    ds = EditionDetailGrillePassage()

                    Code_Edition = Edition.GeneralTS.JourPassageDetail
                    strTitre = "LISTE DES GRILLES D'ACCES ATTRIBUÉES"
                    strTitre &= ControlChars.CrLf & "Pour l'application '" & cboAppliJourPassage.Text & "'"
                    strTitre &= " du " & cboUsageJourPassage.Text.ToLower
                    ' The week line is added only when more than one week is configured, the same
                    ' rule that shows cboSemaine.
                    If ConfigGeneral.Config_Nb_Semaine > 1 Then
                        strTitre &= ControlChars.CrLf & "En semaine '" & cboSemaine.Text & "'"
                    End If
                    triEdition = triJourPassage
                    strLibSelect = filterJourPassage.WhereValueToText
                Else
                    ds = EditionJourPassage()

                    Code_Edition = Edition.GeneralTS.JourPassage
                    strTitre = "LISTE DES JOURS DE PASSAGE"
                    strTitre &= ControlChars.CrLf & "Pour l'application '" & cboAppliJourPassage.Text & "'"
                    If ConfigGeneral.Config_Nb_Semaine > 1 Then
                        strTitre &= ControlChars.CrLf & "En semaine '" & cboSemaine.Text & "'"
                    End If
                    If chkExclureForfaitModuleJourArgent.Checked Then
                        strTitre &= ControlChars.CrLf & "Sans les jours hors forfait des forfaits modulés"
                    End If

                    triEdition = triJourPassage
                    strLibSelect = filterJourPassage.WhereValueToText
                    ' Only the non-detailed passage report receives this parameter.
                    hTab.Add("bUseStagiaire", CBool(ListParametre.Item("UseStagiaire").Parametre_Valeur))
                End If

        End Select

        ' Cancellation is checked after the query and before any file is written.
        If TraitementAnnule Then Exit Sub
        FicXML = FicXML & Code_Edition.ToString & ".xml"
        ' Query failures also return Nothing, so the no-data message follows the error message.
        If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
            ' Affichage d'un message comme quoi rien n'a été trouvé.
            StopTraitement()
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Try
                StopAnnulation()
                ' This removes the previous output for the same report code. The simple and
                ' repeater lists share one file.
                If System.IO.File.Exists(FicXML) Then
                    System.IO.File.Delete(FicXML)
                End If
                ' WriteSchema stores the column types along with the data.
                ds.WriteXml(FicXML, XmlWriteMode.WriteSchema)

                Dim crPreview As New Crystal.frmCrystal(cboImprimante.PrinterName)
                ' No sort key is passed when the list has no sort combo or nothing is selected in
                ' it.
                If triEdition Is Nothing OrElse triEdition.DataValue Is Nothing Then
                    crPreview.PrintEtat(Code_Edition, 1, strTitre, strLibSelect, hTab)
                Else
                    crPreview.PrintEtat(Code_Edition, 1, strTitre, strLibSelect, CType(triEdition.DataValue, Tri), hTab)
                End If

                ' Progress is stopped before the preview opens, because ShowDialog blocks until
                ' the preview is closed.
                StopTraitement()
                crPreview.ShowDialog()
                crPreview.Dispose()
            Catch ex As Exception
                StopTraitement()
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

    End Sub
    Private Function EditionSimple(ByRef hTab As Hashtable) As DataSet
        Dim ds As New DataSet
        Dim tsql, strTri As String
        Dim baremeutilise As Boolean

        ' DISTINCT removes duplicate rows produced by the joins.
        tsql = "SELECT DISTINCT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, "
        tsql += vbTab & "TSF_Hote.Hote_Carte, TSF_Hote.Hote_Elecom As Hote_Elecom_Id, "
        tsql += vbTab & "CASE TSF_Hote.Hote_EleCom "
        tsql += vbTab & vbTab & "WHEN " & TypeHote.Client & " THEN '" & rmTypeHote.GetString(TypeHote.Client) & "' "
        tsql += vbTab & vbTab & "WHEN " & TypeHote.Personnel & " THEN '" & rmTypeHote.GetString(TypeHote.Personnel) & "' "
        tsql += vbTab & vbTab & "WHEN " & TypeHote.Stagiaire & " THEN '" & rmTypeHote.GetString(TypeHote.Stagiaire) & "' "
        tsql += vbTab & "END AS Hote_EleCom, "
        tsql += vbTab & "CASE TSF_Hote.Hote_Mode "
        tsql += vbTab & vbTab & "WHEN " & Mode.Externe & " THEN '" & rmMode.GetString(Mode.Externe) & "' "
        tsql += vbTab & vbTab & "WHEN " & Mode.Interne & " THEN '" & rmMode.GetString(Mode.Interne) & "' "
        tsql += vbTab & vbTab & "WHEN " & Mode.SansObjet & " THEN '" & rmMode.GetString(Mode.SansObjet) & "' "
        tsql += vbTab & "END AS Hote_Mode, "
        tsql += vbTab & "TSF_Division.Division_DivCod, TSF_Regime.Regime_Lib, TSC_Bareme.Bareme_Lib "
        tsql += "FROM TSF_Hote "
        tsql += vbTab & "INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        tsql += vbTab & "LEFT JOIN TSC_Bareme ON TSC_Bareme.Bareme_Id = TSF_HoteInfos.Bareme_Id "
        tsql += vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        tsql += vbTab & "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        ' WHERE True lets every later condition start with AND.
        tsql += "WHERE True "
        ' Leaving divisions are hidden unless bVisuDivisionSortante is set. The IS Null test keeps
        ' hosts with no division, since the join is a LEFT JOIN.
        If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
            tsql += vbTab & "AND (TSF_Division.Division_Sortante = False "
            tsql += vbTab & vbTab & "OR TSF_Division.Division_Sortante IS Null) "
        End If
        tsql += vbTab & "AND TSF_Hote.Hote_Supprime = False "
        tsql += vbTab & "AND TSF_Hote.Hote_Cache = False "
        tsql += vbTab & "AND TSF_Hote.Hote_Fiche_Bloque = False "
        ' Trainees are excluded unless the UseStagiaire parameter is true.
        If Not CBool(ListParametre.Item("UseStagiaire").Parametre_Valeur) Then
            tsql += vbTab & "AND TSF_Hote.Hote_Elecom <> " & TypeHote.Stagiaire & " "
        End If
        ' Only hosts of the establishments returned by GetListEtab are listed.
        tsql += " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        If filterSimple.Checked Then
            ' The filter text is appended as is after the fixed conditions.
            tsql += filterSimple.WhereValue & " "
        End If

        ' Name and first name are secondary keys, which keeps the order stable among equal primary
        ' keys.
        Select Case CType(triSimple.DataValue, Tri)
            Case Tri.Division
                strTri = "ORDER BY TSF_Division.Division_Divcod " & If(triSimple.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
            Case Tri.Carte
                strTri = "ORDER BY TSF_Hote.Hote_Carte " & If(triSimple.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
            Case Tri.Bareme
                strTri = "ORDER BY TSC_Bareme.Bareme_Lib " & If(triSimple.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
            Case Else
                strTri = "ORDER BY TSF_Hote.Hote_EleNom " & If(triSimple.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_ElePre "
        End Select
        tsql += strTri
        If Not BDD.ExecuteSelect(tsql, "EditionSimple", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        ' This is evaluated before the empty-table test, so hTab gets bAfficherTranche even when
        ' the function returns Nothing. The report receives it as bAfficherTranche.
        baremeutilise = Bareme.IsBaremeLibUtiliseEtNettoyage(ds.Tables("EditionSimple"), False)
        hTab.Add("bAfficherTranche", baremeutilise)
        If ds.Tables(0).Rows.Count = 0 Then Return Nothing
        If TraitementAnnule Then Return Nothing

        Return ds
    End Function
    Private Function EditionDetail() As DataSet
        Dim tsql, strTri As String
        Dim ds As DataSet

        ds = New DataSet

        tsql = "SELECT TSF_Hote.Hote_Id, "
        tsql += "TSF_Hote.Hote_EleNom, "
        tsql += "TSF_Hote.Hote_ElePre, "
        tsql += "TSF_Hote.Hote_Carte, "
        tsql += "TSF_Hote.Hote_Elecom As Hote_Elecom_Id, "
        tsql += "CASE TSF_Hote.Hote_EleCom "
        tsql += "WHEN " & TypeHote.Client & " THEN '" & rmTypeHote.GetString(TypeHote.Client) & "' "
        tsql += "WHEN " & TypeHote.Personnel & " THEN '" & rmTypeHote.GetString(TypeHote.Personnel) & "' "
        tsql += "WHEN " & TypeHote.Stagiaire & " THEN '" & rmTypeHote.GetString(TypeHote.Stagiaire) & "' "
        tsql += "END AS Hote_EleCom, "
        tsql += "CASE TSF_Hote.Hote_Mode "
        tsql += "WHEN " & Mode.Externe & " THEN '" & rmMode.GetString(Mode.Externe) & "' "
        tsql += "WHEN " & Mode.Interne & " THEN '" & rmMode.GetString(Mode.Interne) & "' "
        tsql += "WHEN " & Mode.SansObjet & " THEN '" & rmMode.GetString(Mode.SansObjet) & "' "
        tsql += "END AS Hote_Mode, "
        tsql += "TSF_Division.Division_DivCod, "
        tsql += "TSF_Regime.Regime_Lib, "
        tsql += "TSF_Hote.Hote_Carte2, "
        tsql += "TSF_Hote.Hote_Carte_Pass, "
        tsql += "TSF_Hote.Hote_Naissance, "
        tsql += "TSF_HoteInfos.* "
        tsql += "FROM TSF_Hote INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        tsql += "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        tsql += "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        tsql += "WHERE True "
        If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
            tsql += "AND (TSF_Division.Division_Sortante = False "
            tsql += "OR TSF_Division.Division_Sortante IS Null) "
        End If
        tsql += "AND TSF_Hote.Hote_Supprime = False "
        tsql += "AND TSF_Hote.Hote_Cache = False "
        tsql += "AND TSF_Hote.Hote_Fiche_Bloque = False "
        If Not CBool(ListParametre.Item("UseStagiaire").Parametre_Valeur) Then
            tsql += "AND TSF_Hote.Hote_Elecom <> " & TypeHote.Stagiaire & " "
        End If
        tsql += " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        If filterDetail.Checked Then
            tsql += filterDetail.WhereValue & " "
        End If

        Select Case CType(triDetail.DataValue, Tri)
            Case Tri.Division
                strTri = "ORDER BY TSF_Division.Division_Divcod " & If(triDetail.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
            Case Tri.Carte
                strTri = "ORDER BY TSF_Hote.Hote_Carte " & If(triDetail.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
            Case Else
                strTri = "ORDER BY TSF_Hote.Hote_EleNom " & If(triDetail.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_ElePre "
        End Select
        tsql += strTri
        If Not BDD.ExecuteSelect(tsql, "EditionDetail", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        If ds.Tables(0).Rows.Count = 0 Then Return Nothing
        If TraitementAnnule Then Return Nothing

        Return ds
    End Function
    Private Function EditionRedoublant(ByRef hTab As Hashtable) As DataSet
        Dim ds As New DataSet
        Dim tsql, strTri As String
        Dim baremeutilise As Boolean

        tsql = "SELECT DISTINCT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, "
        tsql += vbTab & "TSF_Hote.Hote_Carte, TSF_Hote.Hote_Elecom AS Hote_Elecom_Id, "
        tsql += vbTab & "CASE TSF_Hote.Hote_EleCom "
        tsql += vbTab & vbTab & "WHEN " & TypeHote.Client & " THEN '" & rmTypeHote.GetString(TypeHote.Client) & "' "
        tsql += vbTab & vbTab & "WHEN " & TypeHote.Personnel & " THEN '" & rmTypeHote.GetString(TypeHote.Personnel) & "' "
        tsql += vbTab & vbTab & "WHEN " & TypeHote.Stagiaire & " THEN '" & rmTypeHote.GetString(TypeHote.Stagiaire) & "' "
        tsql += vbTab & "END AS Hote_EleCom, "
        tsql += vbTab & "CASE TSF_Hote.Hote_Mode "
        tsql += vbTab & vbTab & "WHEN " & Mode.Externe & " THEN '" & rmMode.GetString(Mode.Externe) & "' "
        tsql += vbTab & vbTab & "WHEN " & Mode.Interne & " THEN '" & rmMode.GetString(Mode.Interne) & "' "
        tsql += vbTab & vbTab & "WHEN " & Mode.SansObjet & " THEN '" & rmMode.GetString(Mode.SansObjet) & "' "
        tsql += vbTab & "END AS Hote_Mode, "
        tsql += vbTab & "TSF_Division.Division_DivCod, TSF_Regime.Regime_Lib, TSC_Bareme.Bareme_Lib "
        tsql += "FROM TSF_Hote "
        tsql += vbTab & "INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        tsql += vbTab & "LEFT JOIN TSC_Bareme ON TSC_Bareme.Bareme_Id = TSF_HoteInfos.Bareme_Id "
        tsql += vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        tsql += vbTab & "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        ' This list keeps only hosts flagged as redoublant.
        tsql += "WHERE TSF_HoteInfos.HoteInfos_Redoublant = True "
        If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
            tsql += vbTab & "AND (TSF_Division.Division_Sortante = False "
            tsql += vbTab & vbTab & "OR TSF_Division.Division_Sortante IS Null) "
        End If
        tsql += vbTab & "AND TSF_Hote.Hote_Supprime = False "
        tsql += vbTab & "AND TSF_Hote.Hote_Cache = False "
        tsql += vbTab & "AND TSF_Hote.Hote_Fiche_Bloque = False "
        If Not CBool(ListParametre.Item("UseStagiaire").Parametre_Valeur) Then
            tsql += vbTab & "AND TSF_Hote.Hote_Elecom <> " & TypeHote.Stagiaire & " "
        End If
        tsql += " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        If filterRedoublant.Checked Then
            tsql += filterRedoublant.WhereValue & " "
        End If

        Select Case CType(triRedoublant.DataValue, Tri)
            Case Tri.Division
                strTri = "ORDER BY TSF_Division.Division_Divcod " & If(triRedoublant.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
            Case Tri.Carte
                strTri = "ORDER BY TSF_Hote.Hote_Carte " & If(triRedoublant.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
            Case Else
                strTri = "ORDER BY TSF_Hote.Hote_EleNom " & If(triRedoublant.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_ElePre "
        End Select
        tsql += strTri
        If Not BDD.ExecuteSelect(tsql, "EditionRedoublant", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        ' As in EditionSimple, the key is added before the empty-table test.
        baremeutilise = Bareme.IsBaremeLibUtiliseEtNettoyage(ds.Tables("EditionRedoublant"), False)
        hTab.Add("bAfficherTranche", baremeutilise)
        If ds.Tables(0).Rows.Count = 0 Then Return Nothing

        If TraitementAnnule Then Return Nothing
        Return ds
    End Function
    Private Function EditionLibre(ByVal filter As VELRELIA.ControlsActif.TS_Filtrer, ByVal comboTri As VELRELIA.ControlsLook.TS_ComboTri) As DataSet
        Dim ds As New DataSet
        Dim tsql, strTri As String

        tsql = "SELECT DISTINCT TSF_Hote.Hote_Id, "
        tsql += "TSF_Hote.Hote_EleNom, "
        tsql += "TSF_Hote.Hote_ElePre, "
        tsql += "TSF_Hote.Hote_Carte, "
        tsql += "TSF_Hote.Hote_Elecom As Hote_Elecom_Id, "
        tsql += "HoteInfos_Erenom, "
        tsql += "HoteInfos_Erepre, "
        tsql += "HoteInfos_Ereadr1, "
        tsql += "HoteInfos_Ereadr2, "
        tsql += "HoteInfos_Erelcom, "
        tsql += "HoteInfos_Erecld, "
        tsql += "HoteInfos_Erenom_bis, "
        tsql += "HoteInfos_Erepre_bis, "
        tsql += "HoteInfos_Ereadr1_bis, "
        tsql += "HoteInfos_Ereadr2_bis, "
        tsql += "HoteInfos_Erelcom_bis, "
        tsql += "HoteInfos_Erecld_bis, "
        tsql += "CASE TSF_Hote.Hote_EleCom "
        tsql += "WHEN " & TypeHote.Client & " THEN '" & rmTypeHote.GetString(TypeHote.Client) & "' "
        tsql += "WHEN " & TypeHote.Personnel & " THEN '" & rmTypeHote.GetString(TypeHote.Personnel) & "' "
        tsql += "WHEN " & TypeHote.Stagiaire & " THEN '" & rmTypeHote.GetString(TypeHote.Stagiaire) & "' "
        tsql += "END AS Hote_EleCom, "
        tsql += "CASE TSF_Hote.Hote_Mode "
        tsql += "WHEN " & Mode.Externe & " THEN '" & rmMode.GetString(Mode.Externe) & "' "
        tsql += "WHEN " & Mode.Interne & " THEN '" & rmMode.GetString(Mode.Interne) & "' "
        tsql += "WHEN " & Mode.SansObjet & " THEN '" & rmMode.GetString(Mode.SansObjet) & "' "
        tsql += "END AS Hote_Mode, "
        tsql += "TSF_Division.Division_DivCod, "
        tsql += "TSF_Regime.Regime_Lib "
        tsql += "FROM TSF_Hote "
        tsql += "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        tsql += "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        ' This is a LEFT JOIN here, so hosts without a TSF_HoteInfos row are still listed. The
        ' other lists use an INNER JOIN and drop them.
        tsql += "LEFT JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        tsql += "WHERE True "
        If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
            tsql += "AND (TSF_Division.Division_Sortante = False "
            tsql += "OR TSF_Division.Division_Sortante IS Null) "
        End If
        tsql += "AND TSF_Hote.Hote_Supprime = False "
        tsql += "AND TSF_Hote.Hote_Cache = False "
        tsql += "AND TSF_Hote.Hote_Fiche_Bloque = False "
        If Not CBool(ListParametre.Item("UseStagiaire").Parametre_Valeur) Then
            tsql += "AND TSF_Hote.Hote_Elecom <> " & TypeHote.Stagiaire & " "
        End If
        tsql += " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        If filter.Checked Then
            tsql += filter.WhereValue & " "
        End If

        Select Case CType(comboTri.DataValue, Tri)
            Case Tri.Division
                strTri = "ORDER BY TSF_Division.Division_Divcod " & If(comboTri.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
            Case Tri.Carte
                strTri = "ORDER BY TSF_Hote.Hote_Carte " & If(comboTri.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
            Case Else
                strTri = "ORDER BY TSF_Hote.Hote_EleNom " & If(comboTri.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_ElePre "
        End Select
        tsql += strTri
        If Not BDD.ExecuteSelect(tsql, "EditionLibre", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        If ds.Tables(0).Rows.Count = 0 Then Return Nothing
        If TraitementAnnule Then Return Nothing
        Return ds
    End Function
    Private Function EditionSimpleCodeBarre() As DataSet
        Dim ds As New DataSet
        Dim tsql, strTri As String

        tsql = "SELECT DISTINCT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, "
        tsql += vbTab & "TSF_Hote.Hote_Carte, "
        ' TO_CHAR pads the card to 8 digits with a leading sign space, which LTRIM removes, and
        ' the result is wrapped in asterisks. Example: 1234 gives '*00001234*'. A value longer
        ' than 8 digits comes out as '########'.
        tsql += " ('*' || LTRIM(TO_CHAR(TSF_Hote.Hote_Carte_Codee,'00000000')) || '*') AS Hote_Carte_Codee, "
        tsql += " TSF_Hote.Hote_Elecom As Hote_Elecom_Id, "
        tsql += vbTab & "TSF_Division.Division_DivCod, TSF_Regime.Regime_Lib, "
        tsql += vbTab & "CASE TSF_Hote.Hote_Mode "
        tsql += vbTab & vbTab & "WHEN " & Mode.Externe & " THEN '" & rmMode.GetString(Mode.Externe) & "' "
        tsql += vbTab & vbTab & "WHEN " & Mode.Interne & " THEN '" & rmMode.GetString(Mode.Interne) & "' "
        tsql += vbTab & vbTab & "WHEN " & Mode.SansObjet & " THEN '" & rmMode.GetString(Mode.SansObjet) & "' "
        tsql += vbTab & "END AS Hote_Mode "
        tsql += " FROM TSF_Hote "
        tsql += " INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "
        tsql += " INNER JOIN TSF_EtabInfos ON TSF_EtabInfos.EtabInfos_Id = TSF_Etab.EtabInfos_Id "
        tsql += vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        tsql += vbTab & "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        tsql += " WHERE True "
        If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
            tsql += vbTab & "AND (TSF_Division.Division_Sortante = False "
            tsql += vbTab & vbTab & "OR TSF_Division.Division_Sortante IS Null) "
        End If
        tsql += vbTab & "AND TSF_Hote.Hote_Supprime = False "
        tsql += vbTab & "AND TSF_Hote.Hote_Cache = False "
        tsql += vbTab & "AND TSF_Hote.Hote_Fiche_Bloque = False "
        If Not CBool(ListParametre.Item("UseStagiaire").Parametre_Valeur) Then
            tsql += vbTab & "AND TSF_Hote.Hote_Elecom <> " & TypeHote.Stagiaire & " "
        End If
        tsql += " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        If filterSimpleCodeBarre.Checked Then
            tsql += filterSimpleCodeBarre.WhereValue & " "
        End If

        Select Case CType(triSimpleCodeBarre.DataValue, Tri)
            Case Tri.Division
                strTri = "ORDER BY TSF_Division.Division_Divcod " & If(triSimpleCodeBarre.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
            Case Tri.Carte
                strTri = "ORDER BY Hote_Carte " & If(triSimpleCodeBarre.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
            Case Else
                strTri = "ORDER BY TSF_Hote.Hote_EleNom " & If(triSimpleCodeBarre.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_ElePre "
        End Select
        tsql += strTri
        If Not BDD.ExecuteSelect(tsql, "EditionSimpleCodeBarre", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        If ds.Tables(0).Rows.Count = 0 Then Return Nothing
        If TraitementAnnule Then Return Nothing

        Return ds
    End Function
    Private Function EditionBiometrie() As DataSet
        Dim ds As New DataSet
        Dim tsql, strTri As String

        tsql = "SELECT DISTINCT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, "
        tsql += vbTab & "TSF_Hote.Hote_Carte, "
        tsql += "   TSF_Hote.Hote_Elecom As Hote_Elecom_Id, "
        tsql += vbTab & "TSF_Division.Division_DivCod, TSF_Regime.Regime_Lib, "
        tsql += vbTab & "CASE TSF_Hote.Hote_Mode "
        tsql += vbTab & vbTab & "WHEN " & Mode.Externe & " THEN '" & rmMode.GetString(Mode.Externe) & "' "
        tsql += vbTab & vbTab & "WHEN " & Mode.Interne & " THEN '" & rmMode.GetString(Mode.Interne) & "' "
        tsql += vbTab & vbTab & "WHEN " & Mode.SansObjet & " THEN '" & rmMode.GetString(Mode.SansObjet) & "' "
        tsql += vbTab & "END AS Hote_Mode "
        tsql += " FROM TSF_Hote "
        tsql += "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "
        tsql += "   INNER JOIN TSF_EtabInfos ON TSF_EtabInfos.EtabInfos_Id = TSF_Etab.EtabInfos_Id "
        tsql += vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        tsql += vbTab & "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        ' This anti-join keeps only hosts whose card number has no BIO_Gabarit row.
        tsql += vbTab & "LEFT JOIN BIO_Gabarit ON BIO_Gabarit.Gabarit_Num = TSf_Hote.Hote_Carte "
        ' Hosts with card 0 or less have no card and are not listed.
        tsql += " WHERE TSF_Hote.Hote_Carte > 0 "
        tsql += "   AND BIO_Gabarit.Gabarit_Num IS NULL "
        ' Unlike the other lists, leaving divisions are always hidden here, whatever
        ' bVisuDivisionSortante says.
        tsql += vbTab & "AND (TSF_Division.Division_Sortante = False OR TSF_Division.Division_Sortante IS Null) "
        tsql += vbTab & "AND TSF_Hote.Hote_Supprime = False "
        tsql += vbTab & "AND TSF_Hote.Hote_Cache = False "
        tsql += vbTab & "AND TSF_Hote.Hote_Fiche_Bloque = False "
        If Not CBool(ListParametre.Item("UseStagiaire").Parametre_Valeur) Then
            tsql += vbTab & "AND TSF_Hote.Hote_Elecom <> " & TypeHote.Stagiaire & " "
        End If
        tsql += " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        If filterBiometrie.Checked Then
            tsql += filterBiometrie.WhereValue & " "
        End If

        Select Case CType(triBiometrie.DataValue, Tri)
            Case Tri.Division
                strTri = "ORDER BY TSF_Division.Division_Divcod " & If(triBiometrie.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
            Case Tri.Carte
                strTri = "ORDER BY Hote_Carte " & If(triBiometrie.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
            Case Else
                strTri = "ORDER BY TSF_Hote.Hote_EleNom " & If(triBiometrie.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_ElePre "
        End Select
        tsql += strTri
        If Not BDD.ExecuteSelect(tsql, "EditionBiometrie", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        If ds.Tables(0).Rows.Count = 0 Then Return Nothing
        If TraitementAnnule Then Return Nothing

        Return ds
    End Function
    Private Function EditionJourPassage() As DataSet
        Dim strModeExterne, strModeSansObjet As String
        Dim ValeurStrModeSansObjet, ValeurStrModeInterne, ValeurStrModeExterne As String
        Dim lintUsage As Integer
        Dim ds As New DataSet
        Dim tsql, strOrder As String

        tsql = "SELECT DISTINCT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, "
        tsql += vbTab & "TSF_Hote.Hote_Carte, "
        tsql += " TSF_Hote.Hote_Elecom As Hote_Elecom_Id, "
        tsql += vbTab & "TSF_Division.Division_DivCod, TSF_Regime.Regime_Lib, "
        tsql += vbTab & "CASE TSF_Hote.Hote_Mode "
        tsql += vbTab & vbTab & "WHEN " & Mode.Externe & " THEN '" & rmMode.GetString(Mode.Externe) & "' "
        tsql += vbTab & vbTab & "WHEN " & Mode.Interne & " THEN '" & rmMode.GetString(Mode.Interne) & "' "
        tsql += vbTab & vbTab & "WHEN " & Mode.SansObjet & " THEN '" & rmMode.GetString(Mode.SansObjet) & "' "
        tsql += vbTab & "END AS Hote_Mode, "
        ' A host without a tarif gets an empty label instead of NULL.
        tsql += " CASE TSC_Tarif.Tarif_Id IS Null "
        tsql += "   WHEN True  THEN '' "
        tsql += "   WHEN False THEN TSC_Tarif.Tarif_Num_Tarif || ' - ' || TSC_Tarif.Tarif_Lib "
        tsql += " END AS Tarif_Lib, "
        tsql += " CASE HotePlageHoraireUsage.Usage "
        ' There is one WHEN per Usage enum value; a usage outside the enum gets a NULL label.
        For Each lintUsage In System.Enum.GetValues(GetType(Usage))
            tsql += " WHEN " & lintUsage & " THEN '" & rmUsage.GetString(lintUsage) & "' "
        Next
        tsql += " END AS Usage, "
        tsql += vbTab & "HotePlageHoraireUsage.Semaine, "

        ' 'O' marks a day with passage and '-' a day without. 'A' marks a day flagged in the
        ' modulated-forfait mask.
        ValeurStrModeInterne = "O"
        ValeurStrModeExterne = "O"
        ValeurStrModeSansObjet = "O"
        strModeExterne = "A"
        strModeSansObjet = "-"

        ' The SUM runs over the rows grouped per host, usage, week and tarif. A day is marked as
        ' soon as one matching HotePlageHoraireUsage row has it True. Externe and Interne hosts
        ' always print 'O', and a mode not listed prints '?'.
        tsql += " CASE(SUM(CASE HotePlageHoraireUsage.Lundi    WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean"
        tsql += "   WHEN True  THEN (CASE TSF_Hote.Hote_Mode WHEN " & Mode.Externe & " THEN '" & ValeurStrModeExterne & "' WHEN " & Mode.Interne & " THEN '" & ValeurStrModeInterne & "' WHEN " & Mode.SansObjet & " THEN "
        ' HoteProfil_Forfait_Module holds one bit per day: Sunday 1, Monday 2, Tuesday 4,
        ' Wednesday 8, Thursday 16, Friday 32, Saturday 64. For a SansObjet host with a passage
        ' that day, a set bit prints 'A', or '-' when the exclusion box is ticked, and a clear bit
        ' prints 'O'. Example: mask 34 = 2 + 32 flags Monday and Friday.
        tsql &= "     (CASE HoteProfil_Forfait_Module &  2 WHEN  2 THEN '" & IIf(chkExclureForfaitModuleJourArgent.Checked, "-", strModeExterne) & "' ELSE '" & ValeurStrModeSansObjet & "' END) ELSE '?' END )"
        tsql += "   WHEN False THEN '" & strModeSansObjet & "' END As Lundi,"
        tsql += " CASE(SUM(CASE HotePlageHoraireUsage.Mardi    WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean"
        tsql += "   WHEN True  THEN (CASE TSF_Hote.Hote_Mode WHEN " & Mode.Externe & " THEN '" & ValeurStrModeExterne & "' WHEN " & Mode.Interne & " THEN '" & ValeurStrModeInterne & "' WHEN " & Mode.SansObjet & " THEN "
        tsql &= "     (CASE HoteProfil_Forfait_Module &  4 WHEN  4 THEN '" & IIf(chkExclureForfaitModuleJourArgent.Checked, "-", strModeExterne) & "' ELSE '" & ValeurStrModeSansObjet & "' END) ELSE '?' END )"
        tsql += "   WHEN False THEN '" & strModeSansObjet & "' END As Mardi,"
        tsql += " CASE(SUM(CASE HotePlageHoraireUsage.Mercredi WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean"
        tsql += "   WHEN True  THEN (CASE TSF_Hote.Hote_Mode WHEN " & Mode.Externe & " THEN '" & ValeurStrModeExterne & "' WHEN " & Mode.Interne & " THEN '" & ValeurStrModeInterne & "' WHEN " & Mode.SansObjet & " THEN "
        tsql &= "     (CASE HoteProfil_Forfait_Module &  8 WHEN  8 THEN '" & IIf(chkExclureForfaitModuleJourArgent.Checked, "-", strModeExterne) & "' ELSE '" & ValeurStrModeSansObjet & "' END) ELSE '?' END )"
        tsql += "   WHEN False THEN '" & strModeSansObjet & "' END As Mercredi,"
        tsql += " CASE(SUM(CASE HotePlageHoraireUsage.Jeudi    WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean"
        tsql += "   WHEN True  THEN (CASE TSF_Hote.Hote_Mode WHEN " & Mode.Externe & " THEN '" & ValeurStrModeExterne & "' WHEN " & Mode.Interne & " THEN '" & ValeurStrModeInterne & "' WHEN " & Mode.SansObjet & " THEN "
        tsql &= "     (CASE HoteProfil_Forfait_Module & 16 WHEN 16 THEN '" & IIf(chkExclureForfaitModuleJourArgent.Checked, "-", strModeExterne) & "' ELSE '" & ValeurStrModeSansObjet & "' END) ELSE '?' END )"
        tsql += "   WHEN False THEN '" & strModeSansObjet & "' END As Jeudi,"
        tsql += " CASE(SUM(CASE HotePlageHoraireUsage.Vendredi WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean"
        tsql += "   WHEN True  THEN (CASE TSF_Hote.Hote_Mode WHEN " & Mode.Externe & " THEN '" & ValeurStrModeExterne & "' WHEN " & Mode.Interne & " THEN '" & ValeurStrModeInterne & "' WHEN " & Mode.SansObjet & " THEN "
        tsql &= "     (CASE HoteProfil_Forfait_Module & 32 WHEN 32 THEN '" & IIf(chkExclureForfaitModuleJourArgent.Checked, "-", strModeExterne) & "' ELSE '" & ValeurStrModeSansObjet & "' END) ELSE '?' END )"
        tsql += "   WHEN False THEN '" & strModeSansObjet & "' END As Vendredi,"
        tsql += " CASE(SUM(CASE HotePlageHoraireUsage.Samedi   WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean"
        tsql += "   WHEN True  THEN (CASE TSF_Hote.Hote_Mode WHEN " & Mode.Externe & " THEN '" & ValeurStrModeExterne & "' WHEN " & Mode.Interne & " THEN '" & ValeurStrModeInterne & "' WHEN " & Mode.SansObjet & " THEN "
        tsql &= "     (CASE HoteProfil_Forfait_Module & 64 WHEN 64 THEN '" & IIf(chkExclureForfaitModuleJourArgent.Checked, "-", strModeExterne) & "' ELSE '" & ValeurStrModeSansObjet & "' END) ELSE '?' END )"
        tsql += "   WHEN False THEN '" & strModeSansObjet & "' END As Samedi,"
        tsql += " CASE(SUM(CASE HotePlageHoraireUsage.Dimanche WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean"
        tsql += "   WHEN True  THEN (CASE TSF_Hote.Hote_Mode WHEN " & Mode.Externe & " THEN '" & ValeurStrModeExterne & "' WHEN " & Mode.Interne & " THEN '" & ValeurStrModeInterne & "' WHEN " & Mode.SansObjet & " THEN "
        tsql &= "     (CASE HoteProfil_Forfait_Module &  1 WHEN  1 THEN '" & IIf(chkExclureForfaitModuleJourArgent.Checked, "-", strModeExterne) & "' ELSE '" & ValeurStrModeSansObjet & "' END) ELSE '?' END )"
        tsql += "   WHEN False THEN '" & strModeSansObjet & "' END As Dimanche "
        tsql += " FROM TSF_Hote "
        tsql += "   INNER JOIN TSF_HoteProfil ON TSF_Hote.Hote_Id = TSF_HoteProfil.Hote_Id "
        tsql += "   LEFT JOIN HotePlageHoraireUsage ON HotePlageHoraireUsage.Hote_Id = TSF_Hote.Hote_Id "
        tsql += vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        tsql += vbTab & "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "

        ' A value of 0 or less adds no application condition.
        If cboAppliJourPassage.Value > 0 Then
            ' The application condition sits inside the parenthesised join. A host with no tarif
            ' in that application keeps its row and gets an empty Tarif_Lib. Putting the condition
            ' in the WHERE clause would drop that host.
            tsql &= " LEFT JOIN (TSC_HoteTarif INNER JOIN TSC_Tarif ON TSC_HoteTarif.Tarif_Id = TSC_Tarif.Tarif_Id AND TSC_Tarif.Appli_Id = " & cboAppliJourPassage.Value & ") ON (TSC_HoteTarif.Hote_Id = TSF_Hote.Hote_Id) "
        Else
            ' With no application chosen, every tarif of the host is joined. Because Tarif_Id is
            ' in the GROUP BY, a host with two tarifs prints two rows.
            tsql &= " LEFT JOIN TSC_HoteTarif ON TSC_HoteTarif.Hote_Id = TSF_Hote.Hote_Id "
            tsql &= " LEFT JOIN TSC_Tarif ON TSC_HoteTarif.Tarif_Id = TSC_Tarif.Tarif_Id "
        End If

        tsql += " WHERE True "
        If cboAppliJourPassage.Value > 0 Then
            tsql &= " AND HotePlageHoraireUsage.Appli_Id = " & cboAppliJourPassage.Value
        End If
        ' No usage, or usage 0, means every usage.
        If Not cboUsageJourPassage.Value Is Nothing AndAlso cboUsageJourPassage.Value > 0 Then
            tsql &= " AND HotePlageHoraireUsage.Usage = " & cboUsageJourPassage.Value
        End If
        ' Week 1 is used when no week is selected. This condition is on the outer-joined table, so
        ' hosts with no HotePlageHoraireUsage row for that week are left out.
        tsql &= "   AND HotePlageHoraireUsage.Semaine = " & IIf(cboSemaine.Value Is Nothing, 1, cboSemaine.Value)
        If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
            tsql += vbTab & "AND (TSF_Division.Division_Sortante = False "
            tsql += vbTab & vbTab & "OR TSF_Division.Division_Sortante IS Null) "
        End If
        tsql += vbTab & "AND TSF_Hote.Hote_Supprime = False "
        tsql += vbTab & "AND TSF_Hote.Hote_Cache = False "
        tsql += vbTab & "AND TSF_Hote.Hote_Fiche_Bloque = False "
        If Not CBool(ListParametre.Item("UseStagiaire").Parametre_Valeur) Then
            tsql += vbTab & "AND TSF_Hote.Hote_Elecom <> " & TypeHote.Stagiaire & " "
        End If
        tsql += " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "

        If filterJourPassage.Checked Then
            tsql += filterJourPassage.WhereValue & " "
        End If
        ' Every selected column that is not aggregated must appear here. Usage and Semaine are
        ' part of the key, so each host gets one row per usage.
        tsql += " GROUP BY TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, "
        tsql += vbTab & "TSF_Hote.Hote_Carte, TSF_Hote.Hote_Elecom, TSF_Division.Division_DivCod, TSF_Regime.Regime_Lib, TSF_Hote.Hote_Mode, "
        tsql += " TSC_Tarif.Tarif_Id, TSC_Tarif.Tarif_Num_Tarif, TSC_Tarif.Tarif_Lib, "
        tsql += vbTab & "HotePlageHoraireUsage.Usage, HotePlageHoraireUsage.Semaine, HoteProfil_Forfait_Module "

        Select Case CType(triJourPassage.DataValue, Tri)
            Case Tri.Division
                strOrder = "ORDER BY TSF_Division.Division_Divcod " & If(triJourPassage.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
            Case Tri.Carte
                strOrder = "ORDER BY Hote_Carte " & If(triJourPassage.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
            Case Else
                strOrder = "ORDER BY TSF_Hote.Hote_EleNom " & If(triJourPassage.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_ElePre "
        End Select
        tsql = tsql & strOrder

        If Not BDD.ExecuteSelect(tsql, "editionjourpassage", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        If ds.Tables(0).Rows.Count = 0 Then Return Nothing
        If TraitementAnnule Then Return Nothing

        ' This second query gives totals per usage. The inner query yields one row per host and
        ' usage with a boolean per day, and the outer SUM counts the True values. Example: three
        ' hosts with Lundi True, False, True give NbLundi = 2. The result is added to the same
        ' DataSet, so the report receives both tables and Tables(0) stays the per-host list.
        tsql = " SELECT "
        tsql += " CASE MaTable.Usage "
        For Each lintUsage In System.Enum.GetValues(GetType(Usage))
            tsql &= " WHEN " & lintUsage & " THEN '" & rmUsage.GetString(lintUsage) & "' "
        Next
        tsql &= " END AS Usage, "
        tsql += " SUM(CASE MaTable.Lundi    WHEN True THEN 1 ELSE 0 END) AS NbLundi, "
        tsql += " SUM(CASE MaTable.Mardi    WHEN True THEN 1 ELSE 0 END) AS NbMardi, "
        tsql += " SUM(CASE MaTable.Mercredi WHEN True THEN 1 ELSE 0 END) AS NbMercredi, "
        tsql += " SUM(CASE MaTable.Jeudi    WHEN True THEN 1 ELSE 0 END) AS NbJeudi, "
        tsql += " SUM(CASE MaTable.Vendredi WHEN True THEN 1 ELSE 0 END) AS NbVendredi, "
        tsql += " SUM(CASE MaTable.Samedi   WHEN True THEN 1 ELSE 0 END) AS NbSamedi, "
        tsql += " SUM(CASE MaTable.Dimanche WHEN True THEN 1 ELSE 0 END) AS NbDimanche "
        tsql += " FROM ( "
        tsql += " SELECT DISTINCT TSF_Hote.Hote_Id, TSF_Hote.Hote_Elecom As Hote_Elecom_Id, HotePlageHoraireUsage.Usage, "
        If chkExclureForfaitModuleJourArgent.Checked Then
            ' This uses the same day bitmask as the host list, with Monday 2 through Saturday 64
            ' and Sunday 1. With the exclusion ticked, a SansObjet host whose bit is set for that
            ' day counts as not passing. Example: mask 6 = 2 + 4 drops Monday and Tuesday even
            ' where the plage says True.
            tsql += " CASE(SUM(CASE HotePlageHoraireUsage.Lundi    WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean"
            tsql += "   WHEN True  THEN (CASE TSF_Hote.Hote_Mode WHEN " & Mode.SansObjet & " THEN "
            tsql += "     (CASE HoteProfil_Forfait_Module &  2 WHEN  2 THEN False ELSE True END) ELSE True END )"
            tsql += "   WHEN False THEN False END As Lundi,"
            tsql += " CASE(SUM(CASE HotePlageHoraireUsage.Mardi    WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean"
            tsql += "   WHEN True  THEN (CASE TSF_Hote.Hote_Mode WHEN " & Mode.SansObjet & " THEN "
            tsql += "     (CASE HoteProfil_Forfait_Module &  4 WHEN  4 THEN False ELSE True END) ELSE True END )"
            tsql += "   WHEN False THEN False END As Mardi,"
            tsql += " CASE(SUM(CASE HotePlageHoraireUsage.Mercredi WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean"
            tsql += "   WHEN True  THEN (CASE TSF_Hote.Hote_Mode WHEN " & Mode.SansObjet & " THEN "
            tsql += "     (CASE HoteProfil_Forfait_Module &  8 WHEN  8 THEN False ELSE True END) ELSE True END )"
            tsql += "   WHEN False THEN False END As Mercredi,"
            tsql += " CASE(SUM(CASE HotePlageHoraireUsage.Jeudi    WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean"
            tsql += "   WHEN True  THEN (CASE TSF_Hote.Hote_Mode WHEN " & Mode.SansObjet & " THEN "
            tsql += "     (CASE HoteProfil_Forfait_Module & 16 WHEN 16 THEN False ELSE True END) ELSE True END )"
            tsql += "   WHEN False THEN False END As Jeudi,"
            tsql += " CASE(SUM(CASE HotePlageHoraireUsage.Vendredi WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean"
            tsql += "   WHEN True  THEN (CASE TSF_Hote.Hote_Mode WHEN " & Mode.SansObjet & " THEN "
            tsql += "     (CASE HoteProfil_Forfait_Module & 32 WHEN 32 THEN False ELSE True END) ELSE True END )"
            tsql += "   WHEN False THEN False END As Vendredi,"
            tsql += " CASE(SUM(CASE HotePlageHoraireUsage.Samedi   WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean"
            tsql += "   WHEN True  THEN (CASE TSF_Hote.Hote_Mode WHEN " & Mode.SansObjet & " THEN "
            tsql += "     (CASE HoteProfil_Forfait_Module & 64 WHEN 64 THEN False ELSE True END) ELSE True END )"
            tsql += "   WHEN False THEN False END As Samedi,"
            tsql += " CASE(SUM(CASE HotePlageHoraireUsage.Dimanche WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean"
            tsql += "   WHEN True  THEN (CASE TSF_Hote.Hote_Mode WHEN " & Mode.SansObjet & " THEN "
            tsql += "     (CASE HoteProfil_Forfait_Module &  1 WHEN  1 THEN False ELSE True END) ELSE True END )"
            tsql += "   WHEN False THEN False END As Dimanche "
        Else
            tsql += vbTab & "(SUM(CASE HotePlageHoraireUsage.Lundi    WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean As Lundi, "
            tsql += vbTab & "(SUM(CASE HotePlageHoraireUsage.Mardi    WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean As Mardi, "
            tsql += vbTab & "(SUM(CASE HotePlageHoraireUsage.Mercredi WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean As Mercredi, "
            tsql += vbTab & "(SUM(CASE HotePlageHoraireUsage.Jeudi    WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean As Jeudi, "
            tsql += vbTab & "(SUM(CASE HotePlageHoraireUsage.Vendredi WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean As Vendredi, "
            tsql += vbTab & "(SUM(CASE HotePlageHoraireUsage.Samedi   WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean As Samedi, "
            tsql += vbTab & "(SUM(CASE HotePlageHoraireUsage.Dimanche WHEN True THEN 1 WHEN False THEN 0 END) > 0)::boolean As Dimanche "
        End If
        tsql += " FROM TSF_Hote "
        tsql += " INNER JOIN TSF_HoteProfil ON TSF_Hote.Hote_Id = TSF_HoteProfil.Hote_Id "
        tsql += " LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        tsql += " LEFT JOIN HotePlageHoraireUsage ON HotePlageHoraireUsage.Hote_Id = TSF_Hote.Hote_Id "
        tsql += " WHERE True "
        If cboAppliJourPassage.Value > 0 Then
            tsql &= " AND HotePlageHoraireUsage.Appli_Id = " & cboAppliJourPassage.Value
        End If
        If Not cboUsageJourPassage.Value Is Nothing AndAlso cboUsageJourPassage.Value > 0 Then
            tsql &= " AND HotePlageHoraireUsage.Usage = " & cboUsageJourPassage.Value
        End If
        tsql &= "   AND HotePlageHoraireUsage.Semaine = " & IIf(cboSemaine.Value Is Nothing, 1, cboSemaine.Value)
        If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
            tsql += vbTab & "AND (TSF_Division.Division_Sortante = False "
            tsql += vbTab & vbTab & "OR TSF_Division.Division_Sortante IS Null) "
        End If
        tsql += vbTab & "AND TSF_Hote.Hote_Supprime = False "
        tsql += vbTab & "AND TSF_Hote.Hote_Cache = False "
        tsql += vbTab & "AND TSF_Hote.Hote_Fiche_Bloque = False "
        If Not CBool(ListParametre.Item("UseStagiaire").Parametre_Valeur) Then
            tsql += vbTab & "AND TSF_Hote.Hote_Elecom <> " & TypeHote.Stagiaire & " "
        End If
        tsql += " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "

        If filterJourPassage.Checked Then
            tsql += filterJourPassage.WhereValue & " "
        End If
        tsql += " GROUP BY TSF_Hote.Hote_Id, TSF_Hote.Hote_Elecom, "
        tsql += vbTab & "HotePlageHoraireUsage.Usage, HotePlageHoraireUsage.Semaine, "
        tsql += "   TSF_Hote.Hote_Mode, HoteProfil_Forfait_Module "
        tsql += " ) AS MaTable "
        tsql += " GROUP BY MaTable.Usage"
        tsql += " ORDER BY Usage "
        If Not BDD.ExecuteSelect(tsql, "EditionJourPassageTotalUsage", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        If ds.Tables(0).Rows.Count = 0 Then Return Nothing
        If TraitementAnnule Then Return Nothing

        Return ds
    End Function
    Private Sub SelectListeAppli()
        Dim ListAppli As New Infragistics.Win.ValueList
        Dim itemSemaine As Item
        Dim rmAppli As New Resources.ResourceManager("VELRELIA.Ressources.Appli", GetType(Ressources.Ressources).Assembly)
        Dim i As Integer
        Dim Array As ArrayList

        cboAppliJourPassage.Items.Clear()
        ListAppli = ListAppliReservation
        ' A clone is passed to the combo rather than the shared ListAppliReservation.
        VELRELIA.Global.Controls.RempliCombo(ListAppli.Clone, cboAppliJourPassage)
        ' Setting the index raises ValueChanged, which fills the usage combo.
        cboAppliJourPassage.SelectedIndex = 0

        lblSemaine.Visible = (ConfigGeneral.Config_Nb_Semaine > 1)
        cboSemaine.Visible = (ConfigGeneral.Config_Nb_Semaine > 1)

        Array = New ArrayList
        itemSemaine = New Item
        ' Weeks run from 1 to Config_Nb_Semaine, and both code and label are the week number. With
        ' 0 weeks the combo stays empty.
        For i = 1 To ConfigGeneral.Config_Nb_Semaine
            itemSemaine = New Item
            itemSemaine.Code = i
            itemSemaine.Libelle = i
            Array.Add(itemSemaine)
        Next

        VELRELIA.Global.Controls.RempliCombo(Array, cboSemaine)
        cboSemaine.Value = ConfigGeneral.Config_Semaine_Actuel
    End Sub

    ''' <summary>
    ''' This ORs two strings of digits character by character. Example: "0110" with "0011" gives
    ''' "0111". Each character is read as a number, so "1" with "2" gives "3". Both strings must
    ''' hold digits only, and the second must be at least as long as the first. When either string
    ''' is empty, the other one is returned trimmed.
    ''' </summary>
    Private Function SuperposeGrilles(ByVal Grille1 As String, ByVal Grille2 As String) As String
        Dim i As Integer
        Dim retour As String = String.Empty
        Dim Superpose As Integer = 0

        If Grille1.Trim.Length > 0 AndAlso Grille2.Trim.Length > 0 Then
            For i = 0 To Grille1.Length - 1
                Superpose = CLng(Grille2.Trim.Substring(i, 1)) Or CLng(Grille1.Trim.Substring(i, 1))
                retour &= Superpose.ToString
                Superpose = 0
            Next
        Else
            ' Each host starts from an empty string, so the first grid row is taken as it stands.
            retour = IIf(Grille1.Length = 0, Grille2.Trim, Grille1.Trim)
        End If

        Return retour
    End Function
    Private Function EditionDetailGrillePassage() As DataSet
        Dim Semaine As Integer
        Dim ds, dsGrille As New DataSet
        Dim strTri, tsql As String
        Dim hGrille As Hashtable
        Dim MesDataRowsGrille As DataRow()
        Dim MonNouveauDataRow, MonDataRowGrille As DataRow

        Semaine = IIf(cboSemaine.Value Is Nothing, 1, cboSemaine.Value)

        ' These empty VarChar columns give the DataTable string columns that the loop below fills
        ' in for each host.
        tsql = "SELECT ''::VarChar(168) As Grille_Lun, ''::VarChar(168) As Grille_Mar, ''::VarChar(168) As Grille_Mer,"
        tsql += "  ''::VarChar(168) As Grille_Jeu, ''::VarChar(168) As Grille_Ven, ''::VarChar(168) As Grille_Sam, ''::VarChar(168) As Grille_Dim,"
        tsql += "   TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, "
        tsql += vbTab & "TSF_Hote.Hote_Carte, "
        tsql += "   TSF_Hote.Hote_Elecom As Hote_Elecom_Id, "
        tsql += vbTab & "TSF_Division.Division_DivCod, TSF_Regime.Regime_Lib, "
        tsql += vbTab & "CASE TSF_Hote.Hote_Mode "
        tsql += vbTab & vbTab & "WHEN " & Mode.Externe & " THEN '" & rmMode.GetString(Mode.Externe) & "' "
        tsql += vbTab & vbTab & "WHEN " & Mode.Interne & " THEN '" & rmMode.GetString(Mode.Interne) & "' "
        tsql += vbTab & vbTab & "WHEN " & Mode.SansObjet & " THEN '" & rmMode.GetString(Mode.SansObjet) & "' "
        tsql += vbTab & "END AS Hote_Mode, "
        tsql += " CASE TSC_Tarif.Tarif_Id IS Null "
        tsql += "   WHEN True  THEN '' "
        tsql += "   WHEN False THEN TSC_Tarif.Tarif_Num_Tarif || ' - ' || TSC_Tarif.Tarif_Lib "
        tsql += " END AS Tarif_Lib "
        tsql += " FROM TSF_Hote "
        tsql += vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        tsql += vbTab & "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "

        If cboAppliJourPassage.Value > 0 Then
            tsql &= " LEFT JOIN (TSC_HoteTarif "
            tsql &= "   INNER JOIN TSC_Tarif ON TSC_HoteTarif.Tarif_Id = TSC_Tarif.Tarif_Id AND TSC_Tarif.Appli_Id = " & cboAppliJourPassage.Value & ") ON (TSC_HoteTarif.Hote_Id = TSF_Hote.Hote_Id) "
        Else
            tsql &= " LEFT JOIN TSC_HoteTarif ON TSC_HoteTarif.Hote_Id = TSF_Hote.Hote_Id "
            tsql &= " LEFT JOIN TSC_Tarif ON TSC_HoteTarif.Tarif_Id = TSC_Tarif.Tarif_Id "
        End If

        tsql += " WHERE True "
        If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
            tsql += " AND (TSF_Division.Division_Sortante = False "
            tsql += vbTab & "OR TSF_Division.Division_Sortante IS Null) "
        End If
        tsql += " AND TSF_Hote.Hote_Supprime = False "
        tsql += " AND TSF_Hote.Hote_Cache = False "
        tsql += " AND TSF_Hote.Hote_Fiche_Bloque = False "
        If Not CBool(ListParametre.Item("UseStagiaire").Parametre_Valeur) Then
            tsql += " AND TSF_Hote.Hote_Elecom <> " & TypeHote.Stagiaire & " "
        End If
        tsql += " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "

        If filterJourPassage.Checked Then
            tsql += filterJourPassage.WhereValue & " "
        End If
        Select Case CType(triJourPassage.DataValue, Tri)
            Case Tri.Division
                strTri = "ORDER BY TSF_Division.Division_Divcod " & If(triJourPassage.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
            Case Tri.Carte
                strTri = "ORDER BY Hote_Carte " & If(triJourPassage.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
            Case Else
                strTri = "ORDER BY TSF_Hote.Hote_EleNom " & If(triJourPassage.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_ElePre "
        End Select
        tsql += strTri
        If Not BDD.ExecuteSelect(tsql, "Hote", dsGrille) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        hGrille = New Hashtable()

        ' When no host is found, the grid query is skipped and an empty table is returned.
        ' Impression then shows the no-data message.
        If dsGrille.Tables("Hote").Rows.Count > 0 Then
            ' The first part takes grids attached directly to the host. The second part takes
            ' régime grids, but only for hosts that have no TSF_HoteDroitResto row at all, so any
            ' direct right replaces the régime rights. UNION drops identical rows. Only TSCantine
            ' rights in service are read, which is why the detailed option is enabled for
            ' TSCantine only.
            tsql = "SELECT TSF_HoteDroitResto.Hote_Id, TSF_DroitRestoGrille.*, TSF_DroitResto.DroitResto_Borne"
            tsql += " FROM TSF_HoteDroitResto"
            tsql += vbTab & "INNER JOIN TSF_DroitResto ON TSF_HoteDroitResto.DroitResto_Id = TSF_DroitResto.DroitResto_Id"
            tsql += vbTab & "INNER JOIN TSF_DroitRestoGrille ON TSF_DroitResto.DroitResto_Id = TSF_DroitRestoGrille.DroitResto_Id"
            tsql += " WHERE TSF_DroitResto.DroitResto_En_Service"
            tsql &= vbTab & "AND TSF_DroitResto.Appli_Id = " & CInt(Appli.TSCantine)
            If Not cboUsageJourPassage.Value Is Nothing AndAlso cboUsageJourPassage.Value > 0 Then
                tsql &= " AND TSF_DroitRestoGrille.DroitRestoGrille_Usage = " & cboUsageJourPassage.Value
            End If
            tsql &= " AND TSF_DroitRestoGrille.DroitRestoGrille_Semaine = " & Semaine
            tsql += " UNION "
            tsql += " SELECT TSF_Hote.Hote_Id, TSF_DroitRestoGrille.*, TSF_DroitResto.DroitResto_Borne"
            tsql += " FROM TSF_Hote"
            tsql += vbTab & "INNER JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id"
            tsql += vbTab & "INNER JOIN TSF_RegimeDroitResto ON TSF_Regime.Regime_Id = TSF_RegimeDroitResto.Regime_Id"
            tsql += vbTab & "INNER JOIN TSF_DroitResto ON TSF_RegimeDroitResto.DroitResto_Id = TSF_DroitResto.DroitResto_Id"
            tsql += vbTab & "INNER JOIN TSF_DroitRestoGrille ON TSF_DroitResto.DroitResto_Id = TSF_DroitRestoGrille.DroitResto_Id"
            tsql += "   LEFT JOIN TSF_HoteDroitResto ON TSF_Hote.Hote_Id = TSF_HoteDroitResto.Hote_Id"
            tsql += " WHERE TSF_DroitResto.DroitResto_En_Service"
            tsql &= vbTab & "AND TSF_DroitResto.Appli_Id = " & CInt(Appli.TSCantine)
            tsql += "   AND TSF_HoteDroitResto.Hote_Id Is NULL"
            If Not cboUsageJourPassage.Value Is Nothing AndAlso cboUsageJourPassage.Value > 0 Then
                tsql &= " AND TSF_DroitRestoGrille.DroitRestoGrille_Usage = " & cboUsageJourPassage.Value
            End If
            tsql &= " AND TSF_DroitRestoGrille.DroitRestoGrille_Semaine = " & Semaine

            ' This query is not limited to the hosts listed above. Rows are matched to each host
            ' in memory by Hote_Id.
            If Not BDD.ExecuteSelect(tsql, "Liste", ds) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return Nothing
            End If

            ' There is one entry per day. They are reset for each host below, so each host's grid
            ' is the OR of its own rows only.
            hGrille.Add(DayOfWeek.Monday, "")
            hGrille.Add(DayOfWeek.Tuesday, "")
            hGrille.Add(DayOfWeek.Wednesday, "")
            hGrille.Add(DayOfWeek.Thursday, "")
            hGrille.Add(DayOfWeek.Friday, "")
            hGrille.Add(DayOfWeek.Saturday, "")
            hGrille.Add(DayOfWeek.Sunday, "")
            For Each MonNouveauDataRow In dsGrille.Tables("Hote").Rows
                MesDataRowsGrille = ds.Tables("Liste").Select("Hote_Id = " & MonNouveauDataRow("Hote_Id"))
                hGrille.Item(DayOfWeek.Monday) = "" ' On Efface
                hGrille.Item(DayOfWeek.Tuesday) = "" ' On Efface
                hGrille.Item(DayOfWeek.Wednesday) = "" ' On Efface
                hGrille.Item(DayOfWeek.Thursday) = "" ' On Efface
                hGrille.Item(DayOfWeek.Friday) = "" ' On Efface
                hGrille.Item(DayOfWeek.Saturday) = "" ' On Efface
                hGrille.Item(DayOfWeek.Sunday) = "" ' On Efface
                For Each MonDataRowGrille In MesDataRowsGrille
                    hGrille.Item(DayOfWeek.Monday) = SuperposeGrilles(hGrille.Item(DayOfWeek.Monday), MonDataRowGrille("DroitRestoGrille_Lun"))
                    hGrille.Item(DayOfWeek.Tuesday) = SuperposeGrilles(hGrille.Item(DayOfWeek.Tuesday), MonDataRowGrille("DroitRestoGrille_Mar"))
                    hGrille.Item(DayOfWeek.Wednesday) = SuperposeGrilles(hGrille.Item(DayOfWeek.Wednesday), MonDataRowGrille("DroitRestoGrille_Mer"))
                    hGrille.Item(DayOfWeek.Thursday) = SuperposeGrilles(hGrille.Item(DayOfWeek.Thursday), MonDataRowGrille("DroitRestoGrille_Jeu"))
                    hGrille.Item(DayOfWeek.Friday) = SuperposeGrilles(hGrille.Item(DayOfWeek.Friday), MonDataRowGrille("DroitRestoGrille_Ven"))
                    hGrille.Item(DayOfWeek.Saturday) = SuperposeGrilles(hGrille.Item(DayOfWeek.Saturday), MonDataRowGrille("DroitRestoGrille_Sam"))
                    hGrille.Item(DayOfWeek.Sunday) = SuperposeGrilles(hGrille.Item(DayOfWeek.Sunday), MonDataRowGrille("DroitRestoGrille_Dim"))
                Next
                MonNouveauDataRow("Grille_Lun") = hGrille.Item(DayOfWeek.Monday)
                MonNouveauDataRow("Grille_Mar") = hGrille.Item(DayOfWeek.Tuesday)
                MonNouveauDataRow("Grille_Mer") = hGrille.Item(DayOfWeek.Wednesday)
                MonNouveauDataRow("Grille_Jeu") = hGrille.Item(DayOfWeek.Thursday)
                MonNouveauDataRow("Grille_Ven") = hGrille.Item(DayOfWeek.Friday)
                MonNouveauDataRow("Grille_Sam") = hGrille.Item(DayOfWeek.Saturday)
                MonNouveauDataRow("Grille_Dim") = hGrille.Item(DayOfWeek.Sunday)
            Next
        End If

        Return dsGrille
    End Function

#End Region

    Public Overrides Sub ChargeFeuille()
        ' The form stays hidden while options are removed and panels moved.
        Me.Visible = False

        cmdRTFLibre1.AccesBoutons(Droit.Modul)
        cmdRTFLibre2.AccesBoutons(Droit.Modul)

        InitFilter()
        InitTri()
        cboImprimante.Charger()

        SelectListeAppli()

        ' The barcode list is offered only when the TSHotel application is active.
        If Not ListAppli.Item(Appli.TSHotel).IsActivate() Then
            For Each MyOption As Infragistics.Win.ValueListItem In optEdition.Items
                If MyOption.DataValue = "SimpleCodeBarre" Then
                    optEdition.Items.Remove(MyOption)
                    Exit For
                End If
            Next
            ' The row step is |111 - 139| = 28 px. After removing SimpleCodeBarre, 7 options
            ' remain, so the height is 196. pnlBiometrie moves to 26 + 5×28 − 2 = 164, the slot of
            ' pnlSimpleCodeBarre, and pnlEdition moves to 26 + 6×28 − 2 = 192. This relies on
            ' Biometrie and JourPassage being the last two options.
            optEdition.Height = optEdition.Items.Count * Math.Abs(triLibre1.Top - triLibre2.Top)

            pnlBiometrie.Location = New Point(pnlBiometrie.Location.X, optEdition.Location.Y + (optEdition.Items.Count - 2) * Math.Abs(triLibre1.Top - triLibre2.Top) - 2)
            pnlEdition.Location = New Point(pnlEdition.Location.X, optEdition.Location.Y + (optEdition.Items.Count - 1) * Math.Abs(triLibre1.Top - triLibre2.Top) - 2)

            pnlSimpleCodeBarre.Visible = False
        Else
            pnlSimpleCodeBarre.Visible = True
        End If

        ' This compares against the literal "False", whereas other parameters go through CBool.
        ' Any other spelling keeps the option.
        If ListParametre.Item("UseBiometrie").Parametre_Valeur = "False" Then
            For Each MyOption As Infragistics.Win.ValueListItem In optEdition.Items
                If MyOption.DataValue = "Biometrie" Then
                    optEdition.Items.Remove(MyOption)
                    Exit For
                End If
            Next
            ' The current item count is used, so both removals add up. With both options removed,
            ' 6 remain and pnlEdition moves to 26 + 5×28 − 2 = 164.
            optEdition.Height = optEdition.Items.Count * Math.Abs(triLibre1.Top - triLibre2.Top)

            pnlEdition.Location = New Point(pnlEdition.Location.X, optEdition.Location.Y + (optEdition.Items.Count - 1) * Math.Abs(triLibre1.Top - triLibre2.Top) - 2)
            pnlBiometrie.Visible = False
        Else
            pnlBiometrie.Visible = True
        End If

        Dim xmlEdit As New Edition.XMLEdit(FilterDir & IIf(_Appli = Appli.ELRETRA, "\ELRETRA", "\") & Edition.GeneralTS.ENTete)
        ' Saved selections are restored only after options are removed and panels moved.
        xmlEdit.ReadSelect(Me.grpEdition)

        If CBool(ListParametre.Item("UseForfaitModule").Parametre_Valeur) Then
            chkExclureForfaitModuleJourArgent.Visible = True
        Else
            chkExclureForfaitModuleJourArgent.Visible = False
            ' The box is unchecked when hidden, so a state restored by ReadSelect cannot add the
            ' exclusion to the query or the title.
            chkExclureForfaitModuleJourArgent.Checked = False
        End If

        ' This runs after ReadSelect, so the current week takes priority over a saved one.
        cboSemaine.Value = ConfigGeneral.Config_Semaine_Actuel

        Me.Visible = True
        Me.Focus()
    End Sub

End Class
