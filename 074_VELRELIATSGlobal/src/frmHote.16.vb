' Holds the data operations behind one Hote record on this form: total or partial deletion, the
' INT_HoteEspaceNum flags, tariff removal, the dataset used to print the record, its photo, its
' change events and its groups. The routines build SQL by concatenating _Hote_Id or related ids
' into the text and show BDD.ErrorMessage in a message box whenever a BDD call returns False.
' MemoValueControl must run before WriteEvent, since WriteEvent compares the current control texts
' with the snapshot held in htOldValue. SelectListeGroupe fills grdGroupe before
' SelectListeGroupeHote ticks the Hote's groups, and ModifGridEvenFiche formats the grid
' SelectListeEvenFiche has just filled, so both pairs depend on that order.
Option Explicit On 

Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.Conversion
Imports System.Resources
Imports VELRELIA.Graphisme
Imports VELRELIA.Global.Data
Imports VELRELIA.Database
Imports VELRELIA.Ressources
Imports Infragistics.Win

Partial Public Class frmHote
    Inherits VELRELIA.Forms.FormTS

    ' -------------
    ' DECLARATIONS
    ' -------------

#Region "Declarations"

    '-------------------------------------------------------------------
    '	Objet		:	Déclarations
    '	Modifié le	:	06/12/2005
    '-------------------------------------------------------------------



#End Region

#Region "DeleteHote"

    '-------------------------------------------------------------------
    '	Objet		:	Supprime un Hote
    '	Modifié le	:	05/09/2006
    '                     19/07/2007
    '-------------------------------------------------------------------
    Private Sub DeleteHote(ByVal HoteSup As TypeSuppression)

        Dim sSQL As String

        ' The wait cursor set here is put back to the default at Sortie, which every path through
        ' the method reaches, including the GoTo jumps taken after a failed statement.
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        'Si la base n'est pas ouverte
        If Not BDD.Open() Then
            ' When the connection cannot be opened, nothing is deleted: the message is shown and
            ' control falls through to Sortie.
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            'Début de transaction
            If BDD.BeginTransaction() = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else

                ' Totale removes rows from four tables, while Partielle keeps the TSF_Hote row,
                ' blanks it and logs the cleared values. Any other TypeSuppression value matches
                ' no case, so an empty transaction is committed and the navigation step still
                ' runs.
                Select Case HoteSup
                    Case TypeSuppression.Totale

                        ' Profile links are keyed on _Hote_Id, while the memo and infos rows are
                        ' keyed on HoteMemo_Id and HoteInfos_Id. Those ids must already hold the
                        ' values of the loaded record.
                        sSQL = "DELETE "
                        sSQL &= "FROM TSF_HoteProfil "
                        sSQL &= "WHERE Hote_Id = " & _Hote_Id & " "
                        If BDD.ExecuteDelete(sSQL) = False Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            ' A failed delete skips the remaining deletes, the commit, the close
                            ' and the navigation step.
                            GoTo Sortie
                        End If

                        sSQL = "DELETE "
                        sSQL &= "FROM TSF_HoteMemo "
                        sSQL &= "WHERE HoteMemo_Id = " & HoteMemo_Id & " "
                        If BDD.ExecuteDelete(sSQL) = False Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            GoTo Sortie
                        End If

                        ' TSF_Hote holds HoteInfos_Id (see the join in EditionHoteEnCours), and
                        ' its row is removed before the TSF_HoteInfos row it points to.
                        sSQL = "DELETE "
                        sSQL &= "FROM TSF_Hote "
                        sSQL &= "WHERE Hote_Id = " & _Hote_Id & " "
                        If BDD.ExecuteDelete(sSQL) = False Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            GoTo Sortie
                        End If

                        sSQL = "DELETE "
                        sSQL &= "FROM TSF_HoteInfos "
                        sSQL &= "WHERE HoteInfos_Id = " & HoteInfos_Id & " "
                        If BDD.ExecuteDelete(sSQL) = False Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            GoTo Sortie
                        End If

                        ' Totale writes a single software-level event naming the record from the
                        ' form's name fields. Unlike Partielle, it writes no per-record event.
                        Evenement.SetEvenSoft(Acte.FicheModifiee, String.Format("Suppression totale de la fiche {0} {1}", txtEleNom.Text.Trim(), txtElePre.Text.Trim()))

                    Case TypeSuppression.Partielle

                        ' -------------------
                        ' Récupération des informations de l'hôte avant la suppression partielle
                        ' pour écrire des évènements avec les anciennes valeurs.
                        ' -------------------
                        Dim dsInfosAvantVidage As New DataSet
                        ' The division code and both card values are read before the UPDATE below
                        ' clears them, so the events written afterwards can quote the old values.
                        ' The LEFT JOIN keeps the row when Division_Id is null, and
                        ' Division_Divcod then comes back as DBNull.
                        sSQL = "  SELECT Division_Divcod, Hote_Carte, Hote_Carte2 "
                        sSQL &= " FROM TSF_Hote "
                        sSQL &= "   LEFT JOIN TSF_Division USING (Division_Id) "
                        sSQL &= " WHERE Hote_Id = " & Hote_Id & " "
                        If BDD.ExecuteSelect(sSQL, "InfosAvantVidage", dsInfosAvantVidage) = False Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            GoTo Sortie
                        End If

                        ' -----------------
                        ' Mise à jour de l'hôte
                        ' -----------------
                        sSQL = "UPDATE TSF_Hote "
                        ' The record is kept but flagged Hote_Supprime and detached: it loses its
                        ' division, both card numbers are reset to 0 and the second card is
                        ' cleared.
                        sSQL &= "SET "
                        sSQL &= vbTab & "Hote_Supprime = True, "
                        sSQL &= vbTab & "Division_Id = Null, "
                        sSQL &= vbTab & "Hote_Carte = 0, "
                        sSQL &= vbTab & "Hote_Carte_Codee = 0, "
                        sSQL &= vbTab & "Hote_Carte2 = '' "
                        sSQL &= "WHERE Hote_Id = " & Hote_Id & " "
                        If BDD.ExecuteUpdate(sSQL) = False Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            GoTo Sortie
                        End If

                        ' -------------------
                        ' Inscription des événements par rapport à la suppression partielle
                        ' -------------------
                        Evenement.SetEvenFiche(_Hote_Id, Acte.FicheModifiee, rmMessage.GetString("even_fiche_supprime"))
                        ' These two events are written whether or not the old-value read below
                        ' found a row.
                        Evenement.SetEvenSoft(Acte.FicheModifiee, String.Format("Suppression partielle de la fiche {0} {1}", txtEleNom.Text.Trim(), txtElePre.Text.Trim()))

                        ' Old values are logged only when the SELECT returned exactly one row.
                        ' With zero rows no value event is written, although the UPDATE and the
                        ' two events above have already run.
                        If dsInfosAvantVidage.Tables("InfosAvantVidage").Rows.Count = 1 Then

                            Dim drValeurAvantSuppression As DataRow = dsInfosAvantVidage.Tables("InfosAvantVidage").Rows(0)

                            ' A card is logged only when it is non-null and above 0, so a card
                            ' already at 0 produces no event. The detail is the resource prefix
                            ' followed by the old value, for example the prefix then 1234.
                            If IsDBNull(drValeurAvantSuppression("Hote_Carte")) = False AndAlso drValeurAvantSuppression("Hote_Carte") > 0 Then
                                Evenement.SetEvenFiche(_Hote_Id, Acte.ModifCarte, rmMessage.GetString("even_valeur_avant_suppression") & drValeurAvantSuppression("Hote_Carte"))
                            End If

                            ' The division code and the second card are logged only when they are
                            ' non-null and not blank after trimming. Each one uses its own Acte
                            ' code.
                            If IsDBNull(drValeurAvantSuppression("Division_Divcod")) = False AndAlso drValeurAvantSuppression("Division_Divcod").ToString.Trim.Length > 0 Then
                                Evenement.SetEvenFiche(_Hote_Id, Acte.ModifDivision, rmMessage.GetString("even_valeur_avant_suppression") & drValeurAvantSuppression("Division_Divcod"))
                            End If

                            If IsDBNull(drValeurAvantSuppression("Hote_Carte2")) = False AndAlso drValeurAvantSuppression("Hote_Carte2").ToString.Trim.Length > 0 Then
                                Evenement.SetEvenFiche(_Hote_Id, Acte.ModifCarteN, rmMessage.GetString("even_valeur_avant_suppression") & drValeurAvantSuppression("Hote_Carte2"))
                            End If

                        End If

                End Select

                'Commit de la transaction
                If BDD.CommitTransaction() = False Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    ' The connection is closed only after a successful commit. If Close fails, the
                    ' list is not refreshed.
                    If BDD.Close() = False Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else

                        'S'il existe d'autres hôtes
                        If NavBarHote.RecordCount > 1 Then
                            SelectListeHote(NavBarHote.GetNextId, False)
                        Else
                            SelectListeHote()
                            InitHote()
                        End If

                    End If
                End If
            End If
        End If
Sortie:

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)

    End Sub

#End Region

#Region "Espace Numérique"

    ''' <summary>
    ''' Writes both permission flags on the INT_HoteEspaceNum row of the current Hote. Each flag is
    ''' autoriseEspaceNum ANDed with the matching setting of the establishment selected in cboEtab,
    ''' so it is True only when both allow it. For example, True with an establishment that allows
    ''' payment but not reservation stores True and False.
    ''' </summary>
    Private Sub UpdateHoteEspaceNum(ByVal autoriseEspaceNum As Boolean)

        Dim ssql As String

        ' ----------------------------------------
        ' Ouverture de la base
        ' ----------------------------------------
        If BDD.Open = False Then

            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Else
            ' --------------------
            ' Mise à jour de l'hôte sur le connecteur de l'espace numérique
            ' --------------------
            ssql = "UPDATE INT_HoteEspaceNum "
            ssql &= "SET "
            ' Each Boolean result is concatenated as its text, True or False, and cboEtab.Value
            ' must be a key that ListEtabConfig holds.
            ssql &= vbTab & "HoteEspaceNum_AutorisePaiement = " & (autoriseEspaceNum And ListEtabConfig(cboEtab.Value).EtabEspaceNum_AutorisePaiement) & ", "
            ssql &= vbTab & "HoteEspaceNum_AutoriseReserv = " & (autoriseEspaceNum And ListEtabConfig(cboEtab.Value).EtabEspaceNum_AuroriseReserv)
            ' If no row exists for _Hote_Id, the UPDATE changes nothing; this method inserts no
            ' row.
            ssql &= " WHERE Hote_Id = " & _Hote_Id
            If BDD.ExecuteUpdate(ssql) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Sortie
            End If

            ' --------------------
            ' Fermeture de la base
            ' --------------------
            If BDD.Close = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Sortie
            End If

        End If
Sortie:

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)

    End Sub

#End Region

#Region "Desinscription à la Newsletter"

    ''' <summary>
    ''' Removes the Hote's TSC_HoteTarif links only for tariffs whose Appli_Id is Appli.Hotelière,
    ''' leaving links to other tariffs in place. The method neither opens nor closes BDD and starts
    ''' no transaction, so the caller must already have the connection open. A failure is shown here
    ''' but not returned.
    ''' </summary>
    Private Sub DeleteTarif()

        Dim ssql As String = String.Empty

        ssql = "DELETE FROM TSC_HoteTarif WHERE Hote_Id = " & _Hote_Id
        ssql &= " AND Tarif_id IN (SELECT Tarif_Id FROM TSC_Tarif WHERE Appli_Id = " & Appli.Hotelière & ")"

        If BDD.ExecuteDelete(ssql) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

#End Region

#Region "Edition d'une fiche hote en cours"

    '-------------------------------------------------------------------
    '	Objet		:	Edition d'une fiche hote en cours
    '             DbNull sur la photo si elle n'existe pas
    '	Modifié le	:	18/05/2005
    '
    '-------------------------------------------------------------------
    Private Function EditionHoteEnCours() As System.Data.DataSet
        ' Builds the single-row 'Hote' table used to print the current record. It joins the record
        ' with its infos, its memo, its regime label and its division code.
        Dim dsMyDataSet As New DataSet
        ' Mode labels are read from the Mode resource set through ResourceManager, which resolves
        ' them in the current UI culture, and are embedded in the SQL as quoted literals.
        Dim rmMode As ResourceManager = New ResourceManager("VELRELIA.Ressources.Mode", GetType(Ressources.Ressources).Assembly)

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        Dim sSQL As String
        sSQL = "SELECT TSF_Hote.*, TSF_HoteInfos.*, TSF_HoteMemo.*, TSF_Regime.Regime_Lib, TSF_Division.Division_Divcod, "
        ' The CASE maps each of the three Mode values of Hote_Mode to its label in Hote_Mode_Lib.
        ' Any other value gives NULL, since there is no ELSE.
        sSQL &= "CASE TSF_Hote.Hote_Mode "
        sSQL &= "WHEN " & VELRELIA.Global.Mode.Argent & " THEN '" & rmMode.GetString(VELRELIA.Global.Mode.Argent) & "' "
        sSQL &= "WHEN " & VELRELIA.Global.Mode.Forfait & " THEN '" & rmMode.GetString(VELRELIA.Global.Mode.Forfait) & "' "
        sSQL &= "WHEN " & VELRELIA.Global.Mode.ForfaitModule & " THEN '" & rmMode.GetString(VELRELIA.Global.Mode.ForfaitModule) & "' "
        sSQL &= "END AS Hote_Mode_Lib "
        sSQL &= "FROM TSF_Hote "
        ' The LEFT JOINs keep the record when a related row is missing, and that table's columns
        ' then come back as DBNull.
        sSQL &= "LEFT JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        sSQL &= "LEFT JOIN TSF_HoteMemo ON TSF_Hote.Hote_Id = TSF_HoteMemo.Hote_Id "
        sSQL &= "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        sSQL &= "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        sSQL &= "WHERE TSF_Hote.Hote_Id = " & _Hote_Id & " "
        ' On failure the function returns Nothing, so callers must test for it before using the
        ' dataset.
        If BDD.ExecuteSelect(sSQL, "Hote", dsMyDataSet) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Else
            ' The image data is added after the query, with Hote_Photo as the source column and
            ' Hote_PhotoData as the target. The numeric argument is passed to
            ' LoadImageDataInDataSet unchanged.
            LoadImageDataInDataSet(dsMyDataSet, "Hote_Photo", "Hote_PhotoData", 0.8061538461538462R)

            Return dsMyDataSet

        End If

    End Function

#End Region

#Region "Gestion des photos"

    ''' <summary>
    ''' Shows a photo in imgPhoto, loaded from a file path or, when fromRessource is True, from a
    ''' resource name through Graphisme.Image.GetFromRessource. Any exception, such as the one the
    ''' Bitmap constructor raises for a missing or unreadable file, shows the photoerreur resource
    ''' image instead.
    ''' </summary>
    Private Sub LoadHotePhoto(ByVal path As String, Optional ByVal fromRessource As Boolean = False)
        Try
            Dim imageFromPath As Bitmap = Nothing
            If fromRessource = True Then
                imageFromPath = Graphisme.Image.GetFromRessource(path)
            Else
                imageFromPath = New Bitmap(path)
            End If
            imgPhoto.Image = imageFromPath
        Catch ex As Exception
            imgPhoto.Image = (VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.photoerreur.png"))
        End Try
    End Sub

#End Region

#Region "Mémorisation du contenu des controles"

    ''' <summary>
    ''' Takes a snapshot of the trimmed texts of the fields WriteEvent watches, keyed by control
    ''' name, and the identity sub-control takes its own snapshot. Clear empties the table first, so
    ''' each call starts fresh and none of the keys added below is already present.
    ''' </summary>
    Private Sub MemoValueControl()
        htOldValue.Clear()
        htOldValue.Add("txtCarte", txtCarte.Text.Trim())
        htOldValue.Add("txtEleNom", txtEleNom.Text.Trim())
        htOldValue.Add("txtElePre", txtElePre.Text.Trim())
        htOldValue.Add("cboDivision", cboDivision.Text.Trim())
        ctrlHoteIdentite.MemoValueControlIdentite()
        htOldValue.Add("cboRegime", cboRegime.Text.Trim())
        htOldValue.Add("cboMode", cboMode.Text.Trim())
    End Sub

#End Region

#Region "Ecriture des événements"

    ''' <summary>
    ''' Compares each watched field with the snapshot from MemoValueControl and writes one record
    ''' event per changed field, worded as old value, separator, new value. The last-name and
    ''' first-name fields compare through ToUpper, so changing abc to ABC writes no event. The other
    ''' fields compare case-sensitively after trimming.
    ''' </summary>
    Private Sub WriteEvent()

        Dim Even_detail As String
        Dim NewValue = rmMessage.GetString(Me.Name & ".even_new_value")

        ' The separator gets a space on each side. With an old card 12 and a new card 34, the
        ' detail reads 12, a space, the separator text, a space, then 34.
        NewValue = " " & rmMessage.GetString(Me.Name & ".even_new_value") & " "

        'txtCarte
        If txtCarte.Text.Trim() <> htOldValue("txtCarte") Then
            Even_detail = htOldValue("txtCarte") & NewValue & txtCarte.Text
            Evenement.SetEvenFiche(_Hote_Id, Acte.ModifCarte, Even_detail)
        End If

        'txtNom
        If txtEleNom.Text.Trim().ToUpper() <> htOldValue("txtEleNom").ToString().ToUpper() Then
            Even_detail = htOldValue("txtEleNom") & NewValue & txtEleNom.Text.Trim()
            Evenement.SetEvenFiche(_Hote_Id, Acte.ModifNom, Even_detail)
        End If

        'txtPre
        If txtElePre.Text.Trim().ToUpper() <> htOldValue("txtElePre").ToString().ToUpper() Then
            Even_detail = htOldValue("txtElePre") & NewValue & txtElePre.Text.Trim()
            Evenement.SetEvenFiche(_Hote_Id, Acte.ModifPre, Even_detail)
        End If

        'cboDivision
        If cboDivision.Text.Trim() <> htOldValue("cboDivision") Then
            Even_detail = htOldValue("cboDivision") & NewValue & cboDivision.Text
            Evenement.SetEvenFiche(_Hote_Id, Acte.ModifDivision, Even_detail)
        End If

        'ctrlIdentite
        ctrlHoteIdentite.WriteEventIdentite()


        'cboRegime
        If cboRegime.Text.Trim() <> htOldValue("cboRegime") Then
            Even_detail = htOldValue("cboRegime") & NewValue & cboRegime.Text
            Evenement.SetEvenFiche(_Hote_Id, Acte.ModifRegime, Even_detail)
        End If

        'Mode
        If cboMode.Text.Trim() <> htOldValue("cboMode") Then
            Even_detail = htOldValue("cboMode") & NewValue & cboMode.Text
            Evenement.SetEvenFiche(_Hote_Id, Acte.ModifMode, Even_detail)
        End If

    End Sub

#End Region

#Region "Fiche Evenement"

    ''' <summary>
    ''' Fills grdEvenFiche with the Hote's record events dated within the range of dtEvenFiche, then
    ''' formats the grid. BeginUpdate and EndUpdate hold off redrawing until both steps are done. An
    ''' event with no period gets NULL in Periode_Lib, because the LEFT JOINs leave the labels null
    ''' and concatenating with || then yields NULL.
    ''' </summary>
    Private Sub SelectListeEvenFiche()

        Dim sSQL As String

        sSQL = "SELECT EventFiche_Id, EventFiche_Date_Heure, EventFiche_Acte, (TSC_AnneeCivile.AnneeCivile_Lib || ' : ' || TSC_Periode.Periode_Lib) As Periode_Lib, EventFiche_Detail, EventFiche_User "
        sSQL &= "FROM TSF_EventFiche "
        sSQL &= "   LEFT JOIN TSC_Periode ON TSC_Periode.Periode_Id = TSF_EventFiche.Periode_Id "
        sSQL &= "   LEFT JOIN TSC_AnneeCivile ON TSC_AnneeCivile.AnneeCivile_Id = TSC_Periode.AnneeCivile_Id "
        sSQL &= "WHERE Hote_Id = " & _Hote_Id & " "
        ' The range is half-open: it starts at 00:00 on DateDebut and stops before 00:00 on the
        ' day after DateFin. For a range ending on day D, the filter keeps times before D+1 at
        ' 00:00, so every event on day D is included.
        sSQL &= "	AND EventFiche_Date_Heure >= " & Convert.ToDateBDD(dtEvenFiche.DateDebut.ToShortDateString) & " "
        sSQL &= "	AND EventFiche_Date_Heure < " & Convert.ToDateBDD(dtEvenFiche.DateFin.AddDays(1).ToShortDateString()) & " "

        'Remplissage
        grdEvenFiche.BeginUpdate()
        grdEvenFiche.RempliGrid(sSQL, True, False, False, False)
        ModifGridEvenFiche()
        grdEvenFiche.EndUpdate()

    End Sub

    ''' <summary>
    ''' Must run after RempliGrid has built band 0, since it addresses the columns of that query by
    ''' key.
    ''' </summary>
    Private Sub ModifGridEvenFiche()

        Dim oBand As UltraWinGrid.UltraGridBand = grdEvenFiche.Bands(0)
        Dim col As UltraWinGrid.UltraGridColumn
        Dim row As UltraWinGrid.UltraGridRow

        'libelles
        For Each col In oBand.Columns
            ' Header captions are looked up in rmLibelle under the form's Name, a dot and the
            ' lower-cased column key, unlike ModifGridGroupe, which uses the key as is.
            col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key.ToLower)
        Next col

        oBand.Columns("EventFiche_Id").Hidden = True
        ' Periode_Lib starts hidden and is shown as soon as one row has a non-null period, so the
        ' loop stops at the first such row.
        oBand.Columns("Periode_Lib").Hidden = True

        For Each row In grdEvenFiche.Rows
            If IsDBNull(row.Cells("Periode_Lib").Value) = False Then
                oBand.Columns("Periode_Lib").Hidden = False
                Exit For
            End If
        Next row

        ' Acte codes are shown through the value list from Liste.ListeActe as a drop-down list.
        oBand.Columns("EventFiche_Acte").ValueList = Liste.ListeActe()
        oBand.Columns("EventFiche_Acte").Style = UltraWinGrid.ColumnStyle.DropDownList
        oBand.Columns("EventFiche_Acte").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnMouseEnterElseWhenRowActive

        oBand.Columns("EventFiche_Date_Heure").Style = UltraWinGrid.ColumnStyle.DropDownCalendar
        oBand.Columns("EventFiche_Date_Heure").MaskInput = "dd/mm/yy hh:mm:ss"

        ' ActivateOnly lets the date cell be selected but not edited.
        oBand.Columns("EventFiche_Date_Heure").CellActivation = UltraWinGrid.Activation.ActivateOnly
        'Dimensions
        oBand.Columns("EventFiche_Date_Heure").Width = 105

        oBand.Columns("EventFiche_Acte").Width = 100
        oBand.Columns("Periode_Lib").Width = 130
        oBand.Columns("EventFiche_Detail").Width = 255
        oBand.Columns("EventFiche_User").Width = 85

        ' Right alignment is applied only when the band has an EventFiche_Montant column, because
        ' indexing a missing key would fail.
        If oBand.Columns.IndexOf("EventFiche_Montant") > -1 Then
            oBand.Columns("EventFiche_Montant").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        End If

        oBand.Columns("EventFiche_Date_Heure").SortIndicator = UltraWinGrid.SortIndicator.Ascending

        grdEvenFiche.RowSelectors = Infragistics.Win.DefaultableBoolean.False


    End Sub

    ''' <summary>
    ''' Copies what the grid shows into an EvenFiche table for printing. Each column takes the
    ''' cell's display Text, so dates and acte labels appear as they do on screen rather than as raw
    ''' values, and every row carries the current _Hote_Id. EventFiche_Id and Periode_Lib are not
    ''' copied.
    ''' </summary>
    Private Function EditionEvenFiche() As DataSet

        Dim dsMyDataSet As New DataSet
        Dim dtMyDataTable As New DataTable("EvenFiche")

        ' Columns added without a type default to String, which fits the display texts copied
        ' below; only Hote_Id is typed Integer.
        dtMyDataTable.Columns.Add("EventFiche_Date_Heure")
        dtMyDataTable.Columns.Add("EventFiche_Acte")
        dtMyDataTable.Columns.Add("EventFiche_Detail")
        dtMyDataTable.Columns.Add("EventFiche_User")
        dtMyDataTable.Columns.Add("Hote_Id", GetType(Integer))

        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim drv As DataRow
        For Each row In grdEvenFiche.Rows
            drv = dtMyDataTable.NewRow
            drv("EventFiche_Date_Heure") = row.Cells("EventFiche_Date_Heure").Text
            drv("EventFiche_Acte") = row.Cells("EventFiche_Acte").Text
            drv("EventFiche_Detail") = row.Cells("EventFiche_Detail").Text
            drv("EventFiche_User") = row.Cells("EventFiche_User").Text
            drv("Hote_Id") = _Hote_Id
            dtMyDataTable.Rows.Add(drv)
        Next row

        dsMyDataSet.Tables.Add(dtMyDataTable)

        EditionEvenFiche = dsMyDataSet

    End Function

#End Region

#Region "Gestion des groupes"

    '-------------------------------------------------------------------
    '	Objet		:	Sélection de la liste des groupes
    '	Modifié le	:	02/09/2005 Merge 81
    '-------------------------------------------------------------------
    Sub SelectListeGroupe()

        Dim dsGroupe As New DataSet
        Dim sSQL As String

        ' Every group is listed with a Selection column cast to a false boolean, which
        ' SelectListeGroupeHote then ticks for the Hote's groups.
        sSQL = "SELECT Groupe_Id, False::boolean AS Selection, Groupe_Lib "
        sSQL &= "FROM TSF_Groupe "
        sSQL &= " ORDER BY Groupe_Lib "

        'Sélection de la liste des groupes
        If BDD.ExecuteSelect(sSQL, "Groupe", dsGroupe) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            'Remplissage de la grille
            grdGroupe.BeginUpdate()
            ' The next steps run in a set order: the columns must exist before ModifGridGroupe
            ' sets them up, and the Hote's rows are ticked before ShowSelect and EndUpdate.
            grdGroupe.RempliGrid(sSQL, True, False, False, False)

            'Mise en forme de la grille
            ModifGridGroupe()

            'Mise en forme de la grille spécifique à l'hôte
            SelectListeGroupeHote()

            'Coche la liste selection
            grdGroupe.ShowSelect("Selection")

            'Fin de la mise à jour de la grille
            grdGroupe.EndUpdate()

        End If

    End Sub

    '-------------------------------------------------------------------
    '	Objet		:	Mise en forme de la grille
    '	Modifié le	:	02/09/2005 Merge 81
    '-------------------------------------------------------------------
    Private Sub ModifGridGroupe()

        ' Header captions use the form's Name and the column key unchanged, not lower-cased.
        Dim oBand As UltraWinGrid.UltraGridBand = grdGroupe.Bands(0)
        Dim col As UltraWinGrid.UltraGridColumn

        'libelles
        For Each col In oBand.Columns
            col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
        Next col

        'Groupe_Id
        oBand.Columns("Groupe_Id").Hidden = True

        'Groupe_Lib
        oBand.Columns("Groupe_Lib").Width = 150

        'Selection
        oBand.Columns("Selection").Width = 30
        ' Selection becomes a narrow tick column with an empty header.
        oBand.Columns("Selection").Header.Caption = String.Empty

        grdGroupe.RowSelectors = Infragistics.Win.DefaultableBoolean.False

    End Sub

    '-------------------------------------------------------------------
    '	Objet		:	Sélection de la liste des groupes de l'hôte
    '	Modifié le	:	02/09/2005 Merge 81
    '-------------------------------------------------------------------
    Private Sub SelectListeGroupeHote()

        ' Ticks Selection in grdGroupe for each group the current Hote belongs to in
        ' TSF_GroupeHote, then sorts on Selection. It must run after the grid is filled, because
        ' it walks grdGroupe.Rows.
        Dim dsGroupeHote As New DataSet
        Dim sSQL As String

        sSQL = "  SELECT     TSF_GroupeHote.Groupe_Id,"
        sSQL &= "			 TSF_GroupeHote.Hote_Id"
        sSQL &= " FROM       TSF_GroupeHote "
        sSQL &= " WHERE		 Hote_Id = " & _Hote_Id

        'Sélection de la liste des grourpes
        If BDD.ExecuteSelect(sSQL, "GroupeHote", dsGroupeHote) = False Then
            ' On error the cursor is reset and the method returns before sorting, so every box
            ' stays unticked.
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
            Exit Sub
        Else
            ' With no memberships nothing is ticked, but the sort below still runs.
            If dsGroupeHote.Tables("GroupeHote").Rows.Count > 0 Then

                'positionner la clé primaire pour pouvoir utiliser la méthode FindRow ensuite
                Dim pk(0) As DataColumn
                ' Groupe_Id becomes the primary key so that Rows.Find can look up each grid row's
                ' group directly. Setting the key requires distinct Groupe_Id values in this
                ' result; a duplicate would raise an exception.
                pk(0) = dsGroupeHote.Tables("GroupeHote").Columns("Groupe_Id")
                dsGroupeHote.Tables("GroupeHote").PrimaryKey = pk

                'Positionner Selection dans la grille (à TRUE lorsque l'hote est dans existant le groupe)
                Dim row As UltraWinGrid.UltraGridRow
                For Each row In grdGroupe.Rows
                    Dim drv As DataRow = dsGroupeHote.Tables("GroupeHote").Rows.Find(row.Cells("Groupe_Id").Value)
                    If drv IsNot Nothing Then
                        row.Cells("Selection").Value = True
                    End If
                Next row
                ' UpdateData commits the changed Selection cells to the grid's data source.
                grdGroupe.UpdateData()

            End If

            'trier
            grdGroupe.Bands(0).SortedColumns.Clear()
            ' Passing True sorts Selection in descending order, so ticked groups (True) are listed
            ' before unticked ones.
            grdGroupe.Bands(0).SortedColumns.Add("Selection", True)

        End If

    End Sub

#End Region

End Class
