' Loads, edits and saves the self-service restaurant settings of one host, and shows that host's
' self-service passage history. ChargeTabPageConfiguration fills the profile checkboxes, the
' tariff grid and the week selector. SelectProfilSelf reads the profile row and records
' HoteProfil_Id, which UpdateProfilSelf later uses as the key for its UPDATE. The profile is
' stored as two integers that HoteProfilSelf and HoteProfilForfaitModule pack from the checkboxes.
' PropagerPlageHoraire applies the rights grid to several hosts in one transaction. AddDetail
' fills the history grid with passages grouped under the day table already in the dataset.
#Region "Imports"
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Global
Imports VELRELIA.Environnement
Imports VELRELIA.Conversion
Imports VELRELIA.Affichage
Imports VELRELIA.Database
Imports VELRELIA.Forms
Imports System.Collections
Imports System.Data
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Math
#End Region

Partial Public Class TS_HoteSelf
    Inherits System.Windows.Forms.UserControl

#Region "Déclaration de membres privés"
    'Données publiques
    'Gestionnaires de traduction de chaine
    'Données privées

#End Region

#Region "Contrôles"
#End Region

#Region "Onglet 'Configuration'"

    Private Sub ChargeTabPageConfiguration()
        'Profil
        AccesTab(Droit.Hote_Configuration_Self, tabSelf.Tabs("Configuration"))
        ' Rights are applied before any data is loaded, so the buttons and links reflect the
        ' user's permission even if a later query fails.
        BoutonsSelfConfiguration.AccesBoutons(Droit.Hote_Configuration_Self)
        lnkPropagerProfil.AccesBoutons(Droit.Hote_Configuration_Self)
        lnkPropagerPlageHoraire.AccesBoutons(Droit.Hote_Configuration_Self)
        ' Also stores HoteProfil_Id, which UpdateProfilSelf relies on when saving.
        SelectProfilSelf()
        '--------------------------------------------------------------------------------------------------------------------------
        'Tarif
        clsTarif.Hote_Id = _Hote_Id
        clsTarif.rmLibelle = rmLibelle
        clsTarif.ctrlName = "TS_HoteSelf"
        clsTarif.Appli_Id = Appli.Self
        ' Tariff setup runs in order: the combo is filled first, then the host's tariffs are
        ' selected in it, and the grid is filled from the combo's resulting value.
        clsTarif.SelectComboTarif(cboSelfTarif, False)
        clsTarif.SelectListeHoteTarif(cboSelfTarif, grdSelfTarif)
        clsTarif.SelectGridTarif(grdSelfTarif, cboSelfTarif.Value)
        ' These tariff controls are only made visible here, never hidden, so the designer state
        ' decides what an autonomous host sees.
        If _Hote_Mode <> Mode.Autonome Then
            grpTarif.Visible = True
            cboSelfTarif.Visible = True
            grdSelfTarif.Visible = True
            'Affichage en rouge pour les montants après aide < 0
            If ListAppli(Appli.Aide).IsActivate Then
                ' A negative amount after aid gets a red background; DBNull cells are skipped
                ' because comparing them with zero would fail.
                For Each ugr As UltraGridRow In grdSelfTarif.Rows
                    If Not IsDBNull(ugr.Cells("Mnt_ApresAide").Value) Then
                        If ugr.Cells("Mnt_ApresAide").Value < 0 Then
                            ugr.Cells("Mnt_ApresAide").Appearance.BackColor = Color.Red
                        End If
                    End If
                Next
            End If
        End If

        '--------------------------------------------------------------------------------------------------------------------------
        'Droit resto
        clsDroitResto.Hote_Id = _Hote_Id
        clsDroitResto.rmLibelle = rmLibelle
        clsDroitResto.Hote_Regime = _Hote_Regime
        clsDroitResto.ctrlName = "TS_HoteSelf"
        ' The week selector only appears when more than one week is configured; with a single week
        ' the combo is still filled but stays hidden.
        lblSemaine.Visible = (ConfigGeneral.Config_Nb_Semaine > 1)
        cboSemaine.Visible = lblSemaine.Visible

        Dim lstItem As New ArrayList
        Dim Item As New Item
        ' The loop runs from 0 to Config_Nb_Semaine inclusive, so with 2 weeks the combo holds 0
        ' ("Toutes"), 1 and 2.
        For i As Integer = 0 To ConfigGeneral.Config_Nb_Semaine
            Item = New Item
            Item.Code = i
            Item.Libelle = IIf(i = 0, "Toutes", i)
            lstItem.Add(Item)
        Next
        VELRELIA.Global.Controls.RempliCombo(lstItem, cboSemaine)
        ' Preselects the current week from the general configuration.
        cboSemaine.Value = ConfigGeneral.Config_Semaine_Actuel

    End Sub

    ''' <summary>
    ''' Writes a host event only when the set of self-service rights changed, comparing the rights
    ''' flagged in htOldValue with the rows now selected in the grid.
    ''' </summary>
    Private Sub InsertEventFiche()
        Dim OldValue As String = ""
        Dim NewValue As String = ""
        For Each ugr As UltraGridRow In grdSelfDroitResto.Rows
            'old
            If CBool(htOldValue("id" & ugr.Cells("DroitResto_Id").Value)) Then
                If OldValue <> "" Then
                    OldValue &= ", "
                End If
                OldValue &= ugr.Cells("DroitResto_Lib").Text
            End If
            'new
            If CBool(ugr.Cells("Selection").Value) Then
                If NewValue <> "" Then
                    NewValue &= ", "
                End If
                NewValue &= ugr.Cells("DroitResto_Lib").Text
            End If
        Next
        ' Both lists are built in the same grid row order, so an unchanged selection gives
        ' identical strings and no event is logged.
        If OldValue <> NewValue Then
            SetEvenFiche(_Hote_Id, Acte.Hote_ModifDroitSelf, "Modification des droits Self de '" & OldValue & "' vers '" & NewValue & "'")
        End If
    End Sub

    ''' <summary>
    ''' Reads the host's single profile row and maps its two bit-packed integers onto the
    ''' checkboxes, then adjusts the negative-overdraft label and the visibility of the first
    ''' option.
    ''' </summary>
    Private Sub SelectProfilSelf()
        Cursor.Current = Curseur(Curseurs.Attente)

        Dim sql As String
        Dim dsProfil As DataSet
        'Exécute la commande et rempli le dataset
        sql = "  SELECT HoteProfil_Id, HoteProfil_Self, HoteProfil_Forfait_Module "
        sql &= " FROM TSF_HoteProfil "
        sql &= " WHERE Hote_Id = " & _Hote_Id
        dsProfil = New DataSet
        If Not BDD.ExecuteSelect(sql, "Liste", dsProfil) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            'Initialise les données
            If dsProfil.Tables(0).Rows.Count = 0 Then
                chkHoteProfilSelf1.Checked = False
                chkHoteProfilSelf2.Checked = False
                chkHoteProfilSelf3.Checked = False
                chkHoteProfilSelf4.Checked = False
                chkHoteProfilSelf5.Checked = False
                chkHoteProfilSelf6.Checked = False

                chkForfaitModuleDimanche.Checked = False
                chkForfaitModuleLundi.Checked = False
                chkForfaitModuleMardi.Checked = False
                chkForfaitModuleMercredi.Checked = False
                chkForfaitModuleJeudi.Checked = False
                chkForfaitModuleVendredi.Checked = False
                chkForfaitModuleSamedi.Checked = False

            Else
                With dsProfil.Tables(0).Rows(0)
                    'Récupére l'identifiant du profil
                    HoteProfil_Id = CInt(.Item("HoteProfil_Id"))
                    'Self
                    If IsDBNull(.Item("HoteProfil_Self")) Then
                        chkHoteProfilSelf1.Checked = False
                        chkHoteProfilSelf2.Checked = False
                        chkHoteProfilSelf3.Checked = False
                        chkHoteProfilSelf4.Checked = False
                        chkHoteProfilSelf5.Checked = False
                        chkHoteProfilSelf6.Checked = False
                    Else
                        ' Positions 1 to 6 follow the order in which HoteProfilSelf adds 1, 2, 4,
                        ' 8, 16 and 32, so a saved value round-trips to the same boxes.
                        chkHoteProfilSelf1.Checked = Convert.IsBitTrue(CInt(.Item("HoteProfil_Self")), 1)
                        chkHoteProfilSelf2.Checked = Convert.IsBitTrue(CInt(.Item("HoteProfil_Self")), 2)
                        chkHoteProfilSelf3.Checked = Convert.IsBitTrue(CInt(.Item("HoteProfil_Self")), 3)
                        chkHoteProfilSelf4.Checked = Convert.IsBitTrue(CInt(.Item("HoteProfil_Self")), 4)
                        chkHoteProfilSelf5.Checked = Convert.IsBitTrue(CInt(.Item("HoteProfil_Self")), 5)
                        chkHoteProfilSelf6.Checked = Convert.IsBitTrue(CInt(.Item("HoteProfil_Self")), 6)
                    End If
                    'Forfait dans module?
                    If IsDBNull(.Item("HoteProfil_Forfait_Module")) Then
                        chkForfaitModuleDimanche.Checked = False
                        chkForfaitModuleLundi.Checked = False
                        chkForfaitModuleMardi.Checked = False
                        chkForfaitModuleMercredi.Checked = False
                        chkForfaitModuleJeudi.Checked = False
                        chkForfaitModuleVendredi.Checked = False
                        chkForfaitModuleSamedi.Checked = False
                    Else
                        ' Days map Sunday to Saturday onto positions 1 to 7, matching the weights
                        ' 1 to 64 in HoteProfilForfaitModule.
                        chkForfaitModuleDimanche.Checked = Convert.IsBitTrue(CInt(.Item("HoteProfil_Forfait_Module")), 1)
                        chkForfaitModuleLundi.Checked = Convert.IsBitTrue(CInt(.Item("HoteProfil_Forfait_Module")), 2)
                        chkForfaitModuleMardi.Checked = Convert.IsBitTrue(CInt(.Item("HoteProfil_Forfait_Module")), 3)
                        chkForfaitModuleMercredi.Checked = Convert.IsBitTrue(CInt(.Item("HoteProfil_Forfait_Module")), 4)
                        chkForfaitModuleJeudi.Checked = Convert.IsBitTrue(CInt(.Item("HoteProfil_Forfait_Module")), 5)
                        chkForfaitModuleVendredi.Checked = Convert.IsBitTrue(CInt(.Item("HoteProfil_Forfait_Module")), 6)
                        chkForfaitModuleSamedi.Checked = Convert.IsBitTrue(CInt(.Item("HoteProfil_Forfait_Module")), 7)
                    End If
                End With
            End If
            Dim NbSemaineExploit As Integer
            ' Without an establishment the count stays 0, which later hides the first profile
            ' option.
            If _Etab_Id > 0 Then
                NbSemaineExploit = GetExploitSelf_NbPassageAutorise(_Hote_EleCom, _Hote_Mode, _Etab_Id)
            Else
                NbSemaineExploit = 0
            End If

            Dim IndNbRepasNeg As Integer
            Try
                IndNbRepasNeg = 0
                ' Choose is 1-based, so _Hote_EleCom values 0, 1 and 2 pick the pupil, staff and
                ' trainee limits; any other value makes Choose return Nothing and CInt gives 0.
                IndNbRepasNeg = CInt(Choose(_Hote_EleCom + 1, ListExploitSelf(Etab_Id).ExploitSelf_NbRepasNeg_Elv, ListExploitSelf(Etab_Id).ExploitSelf_NbRepasNeg_Com, ListExploitSelf(Etab_Id).ExploitSelf_NbRepasNeg_Stg))
                ' A limit of 0 gives the generic wording; a limit of 3, for example, gives
                ' "Autorise à dépasser -3 repas".
                If IndNbRepasNeg = 0 Then
                    chkHoteProfilSelf6.Text = "Autorise le dépassement en négatif"
                Else
                    chkHoteProfilSelf6.Text = "Autorise à dépasser -" & IndNbRepasNeg & " repas"
                End If
            Catch ex As Exception

            End Try

            'Si la condition est respectée on affiche le choix
            chkHoteProfilSelf1.Visible = (NbSemaineExploit > 1)
        End If
        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Saves both packed profile integers into the row identified by HoteProfil_Id, so
    ''' SelectProfilSelf must have run first.
    ''' </summary>
    Private Sub UpdateProfilSelf()
        Dim sql As String
        Cursor.Current = Curseur(Curseurs.Attente)
        'Ouvre la base de données
        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            'Met à jour
            sql = "UPDATE TSF_HoteProfil "
            sql &= "SET "
            sql &= "HoteProfil_Self = " & HoteProfilSelf() & ", "
            sql &= "HoteProfil_Forfait_Module = " & HoteProfilForfaitModule() & " "
            sql &= "WHERE HoteProfil_Id = " & HoteProfil_Id
            ' The connection is closed only after a successful update; on failure the error is
            ' shown and the close is skipped.
            If Not BDD.ExecuteUpdate(sql, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                'Ferme la base de données
                If Not BDD.Close() Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        End If
        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Applies the rights grid to the current host alone, between an explicit open and close of the
    ''' database.
    ''' </summary>
    Private Sub UpdateHoteDroitResto()
        Cursor.Current = Curseur(Curseurs.Attente)
        'Ouvre la base de données
        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            clsDroitResto.AppliquerHoteDroitResto(grdSelfDroitResto, Appli.Self, _Hote_Id)
            'Ferme la base de données
            If Not BDD.Close() Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Packs the six profile checkboxes into one integer; the function name acts as an accumulator
    ''' starting at 0, so boxes 1, 3 and 6 checked give 1 + 4 + 32 = 37 and none checked gives 0.
    ''' </summary>
    Private Function HoteProfilSelf() As Integer
        If chkHoteProfilSelf1.Checked Then
            HoteProfilSelf += 1
        End If
        If chkHoteProfilSelf2.Checked Then
            HoteProfilSelf += 2
        End If
        If chkHoteProfilSelf3.Checked Then
            HoteProfilSelf += 4
        End If
        If chkHoteProfilSelf4.Checked Then
            HoteProfilSelf += 8
        End If
        If chkHoteProfilSelf5.Checked Then
            HoteProfilSelf += 16
        End If
        If chkHoteProfilSelf6.Checked Then
            HoteProfilSelf += 32
        End If
    End Function

    ''' <summary>
    ''' Packs the seven weekday checkboxes from Sunday (1) to Saturday (64); for example Monday and
    ''' Friday give 2 + 32 = 34.
    ''' </summary>
    Private Function HoteProfilForfaitModule() As Integer
        If chkForfaitModuleDimanche.Checked Then
            HoteProfilForfaitModule += 1
        End If
        If chkForfaitModuleLundi.Checked Then
            HoteProfilForfaitModule += 2
        End If
        If chkForfaitModuleMardi.Checked Then
            HoteProfilForfaitModule += 4
        End If
        If chkForfaitModuleMercredi.Checked Then
            HoteProfilForfaitModule += 8
        End If
        If chkForfaitModuleJeudi.Checked Then
            HoteProfilForfaitModule += 16
        End If
        If chkForfaitModuleVendredi.Checked Then
            HoteProfilForfaitModule += 32
        End If
        If chkForfaitModuleSamedi.Checked Then
            HoteProfilForfaitModule += 64
        End If
    End Function

    ''' <summary>
    ''' Applies the current rights grid to every host id listed in _HoteSelects inside one
    ''' transaction, with progress shown on the main form.
    ''' </summary>
    Private Sub PropagerPlageHoraire()
        Dim i As Integer
        Dim IntAvancement As Decimal

        'Ouvre la base de données
        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            fMain.ProgressBar.Visible = True

            i = 0
            ' _HoteSelects is a comma-separated list of host ids; each element is passed as the
            ' host id to AppliquerHoteDroitResto.
            Dim arrStTmp() As String = _HoteSelects.Split(",")
            For i = 0 To arrStTmp.Length - 1
                clsDroitResto.AppliquerHoteDroitResto(grdSelfDroitResto, Appli.Self, arrStTmp(i))
                ' Each host adds an equal share of 100, so 4 hosts move the bar to 25, 50, 75 and
                ' 100.
                IntAvancement += 100 / arrStTmp.Length
                fMain.ProgressBar.Position = IntAvancement
                fMain.ProgressBar.LabelMessage = IntAvancement.ToString("0.0") & "%"
            Next
            fMain.ProgressBar.Visible = False
            'Affiche le message
            MessageBox.Show(rmGeneral.GetString("MsgBoxOperationTermine"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

            'Ferme la base de données
            If Not BDD.CommitTransaction(False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf Not BDD.Close() Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
        ' Reached on every path, including open or transaction failures, so the parent FormTS
        ' always leaves its processing state.
        DirectCast(ParentForm(), FormTS).StopTraitement()
    End Sub
#End Region

#Region "Onglet 'Historique'"
    ''' <summary>
    ''' Queries the host's self-service passages within the history date range and binds them to the
    ''' grid under the existing day table; returns False only when the query fails.
    ''' </summary>
    Private Function AddDetail(ByVal ds As DataSet) As Boolean
        Dim sql As String
        sql = "SELECT TSC_Journal.Journal_Usage, Date(TSC_Journal.Journal_Date_Heure_Action) AS Jour, "
        sql &= "	TO_CHAR(TSC_Journal.Journal_Date_Heure_Action, 'HH24:MI:SS') AS Heure, "
        ' An empty terminal label becomes NULL, so COALESCE falls back to the raw terminal number
        ' as text; otherwise the number is formatted and prefixed to the label.
        sql &= "   COALESCE((SELECT CASE WHEN Borne_Lib = '' THEN Null ELSE (to_char(Borne_Num,'0-') || Borne_Lib) END As Borne_Lib"
        sql &= "       FROM TSF_Borne WHERE Appli_Id = " & Appli.Self
        sql &= "           AND Borne_Num = jr.JournalResto_Borne), jr.JournalResto_Borne::varchar(20)) As JournalResto_Borne,"
        ' Amounts are stored in hundredths and shown with two decimals, so 350 displays as 3.50
        ' with the locale decimal separator.
        sql &= "	To_Char(Float8(Journal_Mnt_Debit) / 100, '9990D99') As Journal_Mnt_Debit, Journal_Passage_Ok,"
        If ListAppli(Appli.Aide).IsActivate Then
            ' Aid amount is the sum of the aid-linked debit lines that share this passage's piece,
            ' computed only when the aid application is active.
            sql &= " (SELECT To_Char(SUM(Float8(J.Journal_Mnt_Debit) / 100), '9990D99') FROM TSC_Journal as J WHERE J.Journal_Mnt_Debit IS NOT Null AND J.Journal_Piece = TSC_Journal.Journal_Piece AND J.Aide_Id IS NOT Null) "
        Else
            sql &= " Null"
        End If
        sql &= " AS Mnt_Aide, "
        '--------
        If ListParametre("UseMajoration").Parametre_Valeur Then
            ' Surcharge is the sum of the surcharge-act debit lines that share this passage's
            ' serial number, computed only when the UseMajoration parameter is set.
            sql &= " (SELECT To_Char(SUM(Float8(J.Journal_Mnt_Debit) / 100), '9990D99') FROM TSC_Journal as J WHERE J.Journal_Mnt_Debit IS NOT Null AND J.Journal_Num_Serie = TSC_Journal.Journal_Num_Serie AND J.Journal_Acte = " & Acte.Self_Majoration & ") "
        Else
            sql &= " Null"
        End If
        sql &= " AS Mnt_Majoration, "
        '--------
        sql &= "	CAST(TSC_Journal.Journal_Anomalie AS varchar) AS Journal_Anomalie, TSC_Journal.Journal_Piece, "
        sql &= "	TSC_Journal.Journal_Detail, CAST(TSC_Journal.Journal_Num_Serie as varchar) As Journal_Num_Serie, TSC_Journal.Hote_Id, "
        sql &= "	TSF_Regime.Regime_Lib, TSC_Journal.Bareme_Lib, "
        sql &= "	TSC_Journal.Journal_Lib_Tarif "
        sql &= "FROM TSC_Journal "
        sql &= "	INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        sql &= "	INNER JOIN TSC_JournalResto As jr ON TSC_Journal.Journal_Id = jr.Journal_Id "
        sql &= "	LEFT JOIN TSF_Regime ON TSC_Journal.Regime_Id = TSF_Regime.Regime_Id "
        sql &= "WHERE TSF_Hote.Hote_Id = " & _Hote_Id
        ' Exactly one of the two passage filters narrows the result; with both checked or both
        ' unchecked, accepted and refused passages are returned.
        If chkPassageRefuse.Checked And Not chkPassageValide.Checked Then
            sql &= " AND NOT Journal_Passage_Ok "
        ElseIf Not chkPassageRefuse.Checked And chkPassageValide.Checked Then
            sql &= " AND Journal_Passage_Ok "
        End If
        sql &= " AND TSC_Journal.Jet_Id IS Null "
        sql &= "	AND TSC_Journal.Journal_Acte = " & Acte.Self & " "
        ' The upper bound is the day after DateFin with a strict comparison, so a range ending on
        ' the 10th includes every passage up to 23:59:59 on the 10th.
        sql &= "	AND TSC_Journal.Journal_Date_Heure_Action >= " & ToDateBDD(dtSelfHisto.DateDebut.ToShortDateString) & " "
        sql &= "	AND TSC_Journal.Journal_Date_Heure_Action < " & ToDateBDD(dtSelfHisto.DateFin.AddDays(1).ToShortDateString) & " "
        ' Aid lines are excluded from the main rows because their amounts are already summed into
        ' Mnt_Aide.
        sql &= "	AND TSC_Journal.Aide_Id IS Null "
        sql &= "	AND (TSC_Journal.Journal_Mnt_Debit IS NOT Null "
        sql &= "		OR TSC_Journal.Compte_Id IS Null) "
        sql &= "ORDER BY Journal_Usage, Jour, Heure  "
        If Not BDD.ExecuteSelect(sql, "Passage", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Else
            ' The dataset must already hold a "Jour" table with a "Jour" column; the relation
            ' nests each passage under its day row.
            Dim rel As New DataRelation("relA", ds.Tables("Jour").Columns("Jour"), ds.Tables("Passage").Columns("Jour"))
            ' On a repeated call the relation already exists and Add throws; the exception is
            ' swallowed so the grid is still rebound.
            Try
                ds.Relations.Add(rel)
            Catch ex As Exception

            End Try

            ' BeginUpdate suspends grid painting during the rebind and is not paired with
            ' EndUpdate in this method.
            grdSelfHistorique.BeginUpdate()
            grdSelfHistorique.DataSource = ds
            grdSelfHistorique.DataBind()
        End If
        Return True
    End Function

    ''' <summary>
    ''' Applies the history tab's rights, including the absence-notice and recalculation buttons,
    ''' then resets the totals before loading the history so they are not stale.
    ''' </summary>
    Private Sub ChargeTabPageHistorique()

        AccesTab(Droit.Hote_Historique_Self, tabSelf.Tabs("Historique"))
        BoutonsSelfHistorique.AccesBoutons(Droit.Hote_Historique_Self)
        AccesControl(Droit.Hote_AvisAbsence_Self, cmdAvisAbsence)
        AccesControl(Droit.Hote_Historique_Self, cmdRecalculPassage)
        InitTotaux()
        SelectSelfHistorique()
    End Sub


#End Region

End Class
