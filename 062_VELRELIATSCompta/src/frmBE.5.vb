' Builds the SQL filter and loads the data for a screen that gathers unbundled cash receipts into
' numbered bulletins (BE). RequeteWhereEdition selects the journal documents of the chosen period
' whose encaissement lines have no Be_Id yet. It narrows them by site, payment means, account and
' holder type, and the _ELRETRA flag switches it between receipts linked to debts and receipts
' with no such link. Once grdEncaiss is bound, ModifGridEncaiss formats both bands and passes
' multi-holder rows to DeleteEncaissMultiple, which drops or rewrites them. SelectVisaNumBE and
' SelectListeCompte load the bulletin number, the visa text and the account combo, and
' IsNumBeNormal checks the numbers in dsEdition against those already stored. Every query reads
' cboEtab, where 0 stands for all sites returned by Autorisation.GetListEtab.
Imports VELRELIA.Conversion.Convert
Imports System.Resources
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Affichage.Affichage
Imports System.Reflection
Imports VELRELIA.Global.Controls
Imports VELRELIA.Global

Partial Public Class frmBE
    Inherits VELRELIA.Forms.FormTS

#Region "Déclaration de Type et Variables"

#End Region

#Region "Requetes Edition"

    ''' <summary>
    ''' Returns a clause that starts with a space and keeps each journal line whose Journal_Piece is
    ''' returned by one large subquery. All filtering happens inside that subquery, so every line of
    ''' a matching document comes back, even lines that would fail the filters on their own. The
    ''' final statement closes the IN opened here.
    ''' </summary>
    Private Function RequeteWhereEdition() As String

        Dim sRequeteWhere As String
        Dim ListeCompte As String

        ' Filtering on Journal_Piece rather than Journal_Id means one matching line is enough to
        ' select its whole document.
        sRequeteWhere = " WHERE Journal_Piece IN (SELECT Journal_Piece "
        'On regarde les recette et remboursements (et uniquement en numéraire)...(pour JDessine et/ou Recu)
        sRequeteWhere = sRequeteWhere & "FROM TSC_Journal "
        sRequeteWhere = sRequeteWhere & "	INNER JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id "
        sRequeteWhere = sRequeteWhere & "	INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id "
        ' These INNER JOINs drop any line that lacks an encaissement row, an account or a payment
        ' means on that account. If one account has several payment means, its lines repeat, which
        ' is harmless inside an IN list.
        sRequeteWhere = sRequeteWhere & "	INNER JOIN TSC_MoyPaiement ON TSC_Compte.Compte_Id = TSC_MoyPaiement.Compte_Id "
        ' Host and Jet are LEFT joined because a line may carry either one or neither; the site
        ' and holder-type tests below decide which of these cases survive.
        sRequeteWhere = sRequeteWhere & "	LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        sRequeteWhere = sRequeteWhere & "	LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
        sRequeteWhere = sRequeteWhere & "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "

        'Période
        sRequeteWhere = sRequeteWhere & "WHERE TSC_Journal.Journal_Date_Heure_Action >= " & ToDateBDD(tsPeriodeEdition.DateDebut.ToString) & " "
        ' The upper bound is exclusive and one day past DateFin, so the whole last day is
        ' included. For example, DateFin 31/03 gives < 01/04 00:00, which still matches a line
        ' stamped 31/03 23:59.
        sRequeteWhere = sRequeteWhere & "	AND TSC_Journal.Journal_Date_Heure_Action < " & ToDateBDD(tsPeriodeEdition.DateFin.AddDays(1).ToString) & " "

        sRequeteWhere = sRequeteWhere & "	AND (TSC_Journal.Journal_Acte = " & Parametrage.Acte.ENCAISS_HOTE & " "
        sRequeteWhere = sRequeteWhere & "		OR TSC_Journal.Journal_Acte = " & Parametrage.Acte.DEPART_HOTE & " "
        sRequeteWhere = sRequeteWhere & "		OR TSC_Journal.Journal_Acte = " & Parametrage.Acte.ENCAISS_DIVERS & " "
        sRequeteWhere = sRequeteWhere & "		OR TSC_Journal.Journal_Acte = " & Parametrage.Acte.ENCAISS_RESTO & " "
        sRequeteWhere = sRequeteWhere & "		OR TSC_Journal.Journal_Acte = " & Parametrage.Acte.RETRO_RESTO & ") "
        ' A null Be_Id keeps only encaissements not yet placed on a bulletin; the account subquery
        ' repeats this test.
        sRequeteWhere = sRequeteWhere & "	AND TSC_JournalEncaiss.Be_Id IS Null "
        '-------------------------------------ELRETRA--------------------------------------------------
        If (_ELRETRA) Then
            ' In ELRETRA mode the site is taken from the debts linked to the receipt, the lowest
            ' Etab_Id when there are several. A receipt with no linked debt yields NULL, which
            ' matches neither the = nor the IN below.
            sRequeteWhere = sRequeteWhere & " AND (SELECT DISTINCT Cr.Etab_Id "
            sRequeteWhere = sRequeteWhere & " FROM ELRETRA_Creance AS Cr"
            sRequeteWhere = sRequeteWhere & " INNER JOIN TSC_JournalCreance AS JC ON JC.Creance_Id = Cr.Creance_Id"
            sRequeteWhere = sRequeteWhere & " INNER JOIN TSC_Journal AS J ON J.Journal_Id = JC.Journal_Id"
            ' Correlating on the outer document means a debt linked to any receipt line of the
            ' same Journal_Piece sets the site.
            sRequeteWhere = sRequeteWhere & " WHERE J.Journal_Piece = TSC_Journal.Journal_Piece"

            sRequeteWhere = sRequeteWhere & "	AND (J.Journal_Acte = " & Parametrage.Acte.ENCAISS_HOTE & " "
            sRequeteWhere = sRequeteWhere & "		OR J.Journal_Acte = " & Parametrage.Acte.DEPART_HOTE & " "
            sRequeteWhere = sRequeteWhere & "		OR J.Journal_Acte = " & Parametrage.Acte.ENCAISS_DIVERS & " "
            sRequeteWhere = sRequeteWhere & "		OR J.Journal_Acte = " & Parametrage.Acte.ENCAISS_RESTO & " "
            sRequeteWhere = sRequeteWhere & "		OR J.Journal_Acte = " & Parametrage.Acte.RETRO_RESTO & ") "

            sRequeteWhere = sRequeteWhere & " ORDER BY Cr.Etab_Id"
            ' The ORDER BY with LIMIT 1 guarantees a single scalar value, which the = or IN
            ' comparison that follows requires.
            sRequeteWhere = sRequeteWhere & " LIMIT 1)"
            ' A cboEtab value of 0 means no single site is chosen, so the list of authorised sites
            ' is used instead.
            If cboEtab.Value <> 0 Then
                sRequeteWhere = sRequeteWhere & "	= " & cboEtab.Value
            Else
                sRequeteWhere = sRequeteWhere & "	IN (" & Autorisation.GetListEtab() & ") "
            End If
        Else
            'Etablissement
            If cboEtab.Value <> 0 Then
                ' Outside ELRETRA, a line passes if either its host's site or its Jet
                ' distributor's site matches. A line with neither gives NULL on both sides and is
                ' excluded.
                sRequeteWhere = sRequeteWhere & "	AND (TSF_Hote.Etab_Id = " & cboEtab.Value & " "
                sRequeteWhere = sRequeteWhere & "		OR TSF_JetDistrib.Etab_Id = " & cboEtab.Value & ") "
            Else
                sRequeteWhere = sRequeteWhere & "	AND (TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
                sRequeteWhere = sRequeteWhere & "		OR TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab() & ") ) "
            End If
        End If

        'Uniquement le Compte de regroupement
        sRequeteWhere = sRequeteWhere & "	AND TSC_Compte.Compte_Cpt_Affect LIKE '5%' "

        'On NE doit PAS avoir de montant AFFECT a UN compte tiers quelconque (remboursement...)
        sRequeteWhere = sRequeteWhere & "	AND TSC_Journal.Journal_Mnt_Debit IS NOT Null "
        'Si on a un tiers dans la saisie, il y a obligatoirement un montant sur la ligne d'imputation
        sRequeteWhere = sRequeteWhere & " AND " & IIf(_ELRETRA, "", "NOT") & " EXISTS (SELECT 1 "
        ' With _ELRETRA the EXISTS is kept, otherwise the IIf negates it, so the ELRETRA screen lists only
        ' receipts with a debt link and the other screen only receipts without one.
        sRequeteWhere = sRequeteWhere & "FROM TSC_Journal AS J "
        '-------------------------------------ELRETRA--------------------------------------------------
        sRequeteWhere = sRequeteWhere & "INNER JOIN TSC_JournalCreance AS JC ON J.Journal_Id = JC.Journal_Id "
        ' Correlating on Journal_Piece means a debt link on any line of the document decides for
        ' the whole document.
        sRequeteWhere = sRequeteWhere & "WHERE JC.JournalCreance_Id IS NOT Null AND J.Journal_Piece = TSC_Journal.Journal_Piece)"


        '**********************************************************************************************
        'Modes de paiement
        If grdModePaiement.Valeur <> "" Then
            ' grdModePaiement.Valeur is inserted as a comma-separated list of MoyPaiement_Id; an
            ' empty value adds no restriction.
            sRequeteWhere = sRequeteWhere & "	AND TSC_MoyPaiement.MoyPaiement_Id IN (" & grdModePaiement.Valeur & ")"
        End If

        'Comptes aux traveaux
        If cboCompte.Value <> 0 Then
            ' Keeps only documents with at least one line booked on the chosen account. The
            ' subquery is independent of the outer row, so it repeats the period, act and Be_Id
            ' conditions. Here TSC_JournalEncaiss is LEFT joined, so a line with no encaissement
            ' row also satisfies the Be_Id IS Null test.
            sRequeteWhere = sRequeteWhere & "	AND TSC_Journal.Journal_Piece IN "
            sRequeteWhere = sRequeteWhere & "		(SELECT DISTINCT TSC_Journal.Journal_Piece "
            sRequeteWhere = sRequeteWhere & "		FROM TSC_Journal "
            sRequeteWhere = sRequeteWhere & "			LEFT JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id "
            sRequeteWhere = sRequeteWhere & "		WHERE TSC_Journal.Journal_Date_Heure_Action >= " & ToDateBDD(tsPeriodeEdition.DateDebut.ToString) & " "
            sRequeteWhere = sRequeteWhere & "			AND TSC_Journal.Journal_Date_Heure_Action < " & ToDateBDD(tsPeriodeEdition.DateFin.AddDays(1).ToString) & " "

            sRequeteWhere = sRequeteWhere & "		AND (TSC_Journal.Journal_Acte = " & Parametrage.Acte.ENCAISS_HOTE & " "
            sRequeteWhere = sRequeteWhere & "			OR TSC_Journal.Journal_Acte = " & Parametrage.Acte.DEPART_HOTE & " "
            sRequeteWhere = sRequeteWhere & "			OR TSC_Journal.Journal_Acte = " & Parametrage.Acte.ENCAISS_DIVERS & " "
            sRequeteWhere = sRequeteWhere & "			OR TSC_Journal.Journal_Acte = " & Parametrage.Acte.ENCAISS_RESTO & " "
            sRequeteWhere = sRequeteWhere & "			OR TSC_Journal.Journal_Acte = " & Parametrage.Acte.RETRO_RESTO & ") "
            sRequeteWhere = sRequeteWhere & "		AND TSC_JournalEncaiss.be_Id IS Null "
            sRequeteWhere = sRequeteWhere & "		AND TSC_Journal.Compte_Id = " & cboCompte.Value & ") "
        End If

        'Type d'Elecom
        '*****************************************************************************************************************
        ListeCompte = selEleCom.Valeur
        ' chkCJ is shown only when disposable cards are in use. When it is hidden, the Else branch
        ' excludes card lines entirely.
        If chkCJ.Visible Then 'On traite les Carte Jetable...
            ' With nothing in ValeurDisabled, only Valeur matters. A checked card box keeps card
            ' lines, plus the chosen host types if any are chosen. An unchecked box with no type
            ' chosen adds no condition at all.
            If selEleCom.ValeurDisabled = "" Then
                If chkCJ.Checked Then
                    sRequeteWhere = sRequeteWhere & " AND (TSF_Jet.Jet_Cj Is Not Null"
                    If selEleCom.Valeur <> "" Then
                        sRequeteWhere = sRequeteWhere & " OR TSF_Hote.Hote_EleCom IN (" & selEleCom.Valeur & ") "
                    End If
                    sRequeteWhere = sRequeteWhere & "	) "
                ElseIf selEleCom.Valeur <> "" Then
                    sRequeteWhere = sRequeteWhere & " AND (TSF_Jet.Jet_Cj Is Null"
                    sRequeteWhere = sRequeteWhere & " AND TSF_Hote.Hote_EleCom IN (" & selEleCom.Valeur & ")) "
                End If
            Else
                ' Some types are disabled here, so an unchecked list is tested with AllUnChecked
                ' rather than by an empty Valeur.
                If chkCJ.Checked Then
                    sRequeteWhere = sRequeteWhere & " AND (TSF_Jet.Jet_Cj Is Not Null"
                    If Not selEleCom.AllUnChecked Then
                        sRequeteWhere = sRequeteWhere & " OR TSF_Hote.Hote_EleCom IN (" & selEleCom.Valeur & ")"
                    End If
                    sRequeteWhere = sRequeteWhere & ") "
                Else
                    ' With nothing checked and cards excluded, this keeps card lines and hosts
                    ' whose type lies outside the disabled list.
                    If selEleCom.AllUnChecked Then
                        sRequeteWhere = sRequeteWhere & " AND (TSF_Jet.Jet_Cj Is Not Null"
                        sRequeteWhere = sRequeteWhere & " OR TSF_Hote.Hote_EleCom NOT IN (" & selEleCom.ValeurDisabled & ")) "
                    Else
                        sRequeteWhere = sRequeteWhere & " AND (TSF_Jet.Jet_Cj Is Null"
                        sRequeteWhere = sRequeteWhere & " AND TSF_Hote.Hote_EleCom IN (" & selEleCom.Valeur & ")) "
                    End If
                End If
            End If
        Else 'Pas de Carte Jetables...
            ' Without cards, a line must have no Jet_Cj and a host type in the chosen list, or in
            ' GetListElecom(False) when none is chosen. A line with no host has a NULL Hote_EleCom
            ' and fails the IN.
            sRequeteWhere = sRequeteWhere & " AND (TSF_Jet.Jet_Cj Is Null "
            If selEleCom.Valeur = "" Then
                sRequeteWhere = sRequeteWhere & " AND TSF_Hote.Hote_EleCom IN (" & Autorisation.GetListElecom(False) & ") "
            Else
                sRequeteWhere = sRequeteWhere & " AND TSF_Hote.Hote_EleCom IN (" & selEleCom.Valeur & ") "
            End If
            sRequeteWhere = sRequeteWhere & ") "
        End If

        '**********************************************************************************************
        sRequeteWhere = sRequeteWhere & ") "

        ' The clause holds no ORDER BY; it closes the outer Journal_Piece IN list and is ready to
        ' append to a query.
        Return sRequeteWhere
    End Function

#End Region

#Region "Grille Encaissements"

    ''' <summary>
    ''' Expects grdEncaiss bound to a DataSet whose band 0 holds account rows (Compte_Lib) and band
    ''' 1 holds receipt lines. DeleteEncaissMultiple reaches the parent account row through the
    ''' relation "relA".
    ''' </summary>
    Private Sub ModifGridEncaiss()

        Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim bRacine As Infragistics.Win.UltraWinGrid.UltraGridBand = grdEncaiss.Bands(0)
        Dim bDetail As Infragistics.Win.UltraWinGrid.UltraGridBand = grdEncaiss.Bands(1)
        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn

        Dim drw As DataRow
        Dim iPos As Integer
        Dim i As Integer


        ''''''''''''''''''
        'Entête dynamiques libellés paramétrées
        For Each Band In grdEncaiss.Bands
            For Each col In Band.Columns
                ' Each caption is read from rmLibelle under the key form name + "." + column key;
                ' ResourceManager.GetString returns Nothing for a missing key.
                col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
            Next col
        Next Band

        '******************************************************************************************
        'Suppression affichages colonnes non utilisé
        '******************************************************************************************
        bDetail.Columns("Compte_Lib").Hidden = True
        bDetail.Columns("JournalEncaiss_Id").Hidden = True
        bDetail.Columns("Journal_Mnt_Debit_Num").Hidden = True

        'Suppression colonne Jet CJ non utilisable
        bDetail.Columns("Jet_Cj").Hidden = Not CBool(Variables.ListParametre("UseCarteJetable").Parametre_Valeur)

        bRacine.Columns("Compte_Lib").Width = 300
        bDetail.Columns("Journal_Date_Heure_Action").Width = 100
        bDetail.Columns("Hote_Elenom").Width = 140
        bDetail.Columns("Hote_Elecom").Width = 70
        bDetail.Columns("Hote_Carte").Width = 50
        bDetail.Columns("Jet_Cj").Width = 70
        bDetail.Columns("Journal_Piece").Width = 55
        bDetail.Columns("Journal_Mnt_Debit").Width = 70
        bDetail.Columns("JournalEncaiss_Etab_Payeur").Width = 130
        bDetail.Columns("JournalEncaiss_Lieu_Compens").Width = 120
        bDetail.Columns("JournalEncaiss_Num_Chq").Width = 120
        bDetail.Columns("JournalEncaiss_Tireur").Width = 120

        ' Synchronized sizing keeps the parent and detail columns the same width when the user
        ' drags either one.
        bRacine.Override.AllowColSizing = AllowColSizing.Synchronized
        bDetail.Override.AllowColSizing = AllowColSizing.Synchronized
        bDetail.Columns("Hote_Carte").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bDetail.Columns("Journal_Mnt_Debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bDetail.Columns("Journal_Date_Heure_Action").Format = "dd/MM/yy HH:mm"
        bDetail.Columns("Journal_Date_Heure_Action").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        bDetail.Columns("Journal_Mnt_Debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bDetail.Columns("Journal_Piece").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bDetail.Columns("Journal_Piece").Header.ToolTipText = rmLibelle.GetString(Me.Name & ".journal_piece_compta")

        ' The loop runs from the last row down, so rows removed by DeleteEncaissMultiple do not
        ' shift the rows still to be visited.
        For i = CType(grdEncaiss.DataSource, DataSet).Tables(1).Rows.Count - 1 To 0 Step -1
            drw = CType(grdEncaiss.DataSource, DataSet).Tables(1).Rows(i)
            'CJ
            If drw.Item("Jet_Cj").ToString.Contains(",") Then
                ' Jet_Cj holds comma-joined card values, which are shown as a count. For example,
                ' "12,15,20" splits into 3 parts and becomes "3 Cj.".
                iPos = drw.Item("Jet_Cj").ToString.Split(CChar(",")).Length
                drw.Item("Jet_Cj") = iPos.ToString & " Cj."
            End If

            'EleCom est rempli par des valeurs concaténées en Perso.vb
            If drw.Item("Hote_EleCom").ToString.Contains(",") Then
                'On remplace par le Type d'EleCom
                If drw.Item("Hote_EleCom").ToString.Contains(rmTypeHote.GetString(Parametrage.TypeHote.CLIENT)) Then
                    ' The first type found in the text wins, in the order client, agence,
                    ' contractuel; a row matching none is blanked. Any row that
                    ' DeleteEncaissMultiple keeps has this value replaced by the label of its
                    ' first host's type.
                    drw.Item("Hote_EleCom") = rmTypeHote.GetString(Parametrage.TypeHote.CLIENT)
                ElseIf drw.Item("Hote_EleCom").ToString.Contains(rmTypeHote.GetString(Parametrage.TypeHote.AGENCE)) Then
                    drw.Item("Hote_EleCom") = rmTypeHote.GetString(Parametrage.TypeHote.AGENCE)
                ElseIf drw.Item("Hote_EleCom").ToString.Contains(rmTypeHote.GetString(Parametrage.TypeHote.CONTRACTUEL)) Then
                    drw.Item("Hote_EleCom") = rmTypeHote.GetString(Parametrage.TypeHote.CONTRACTUEL)
                Else
                    drw.Item("Hote_EleCom") = String.Empty
                End If
                ' Only rows whose Hote_EleCom is comma-joined, meaning documents with several
                ' hosts, are checked again or rebuilt.
                DeleteEncaissMultiple(drw.Item("Journal_Piece").ToString, drw)
            End If
        Next i

        ' UpdateData commits pending grid edits into the DataSet after the row changes above.
        grdEncaiss.UpdateData()
        grdEncaiss.Pyjama()

    End Sub

    ''' <summary>
    ''' Reloads the hosts of every line in the document, ordered by Journal_Id, so the first row
    ''' belongs to the earliest line. It either deletes the grid row or rewrites its type, names and
    ''' cards from those hosts. Any exception leaves the row as it was.
    ''' </summary>
    Private Sub DeleteEncaissMultiple(ByVal Journal_Piece As String, ByVal row As DataRow)
        Dim dsData As New DataSet()
        Dim requete As New System.Text.StringBuilder
        requete.Append(" SELECT Hote_Elecom, Hote_Elenom, Hote_Elepre, Hote_Carte")
        requete.Append(" FROM TSF_Hote")
        requete.Append(" INNER JOIN TSC_Journal ON TSF_Hote.Hote_Id = TSC_Journal.Hote_Id")
        requete.Append(" INNER JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id")
        requete.Append(" WHERE Journal_Piece = ")
        requete.Append(Journal_Piece)
        requete.Append(" ORDER BY TSC_Journal.Journal_Id")
        Dim ElenomConcat As String
        Dim CarteConcat As String
        Dim i As Integer
        Try
            Variables.BDD.ExecuteSelect(requete.ToString, "Hote", dsData)
            ' The row is dropped only when the query returned hosts, the holder-type selection is
            ' partial (some types chosen but not all), and the first host's type code is absent
            ' from Valeur. Valeur is searched as text with Contains.
            If dsData.Tables(0).Rows.Count > 0 AndAlso selEleCom.NbSelect > 0 AndAlso CInt(selEleCom.NbSelect) <> selEleCom.NbControls AndAlso _
                                                      Not (selEleCom.Valeur.ToString.Contains(dsData.Tables(0).Rows(0).Item(0).ToString)) Then
                'Etape 1 : verifié si la compte existe deja et supprimer si c’est le cas
                If (row.Table.Select("Compte_Lib='" & row("Compte_Lib") & "'")).Length = 1 Then
                    ' Select sees only current rows, so a count of 1 means this is the last live
                    ' row of its account. Its parent row under "relA" is then deleted as well, so
                    ' no empty account header is left.
                    row.GetParentRows("relA")(0).Delete()
                End If
                'Etape 2 : supprimer la ligne 
                row.Delete()
            End If
            ' A row that was just deleted is left alone; a surviving row is rewritten from the
            ' reloaded hosts.
            If row.RowState <> DataRowState.Deleted Then

                'Remplissage de la ligne principal
                ElenomConcat = ""
                CarteConcat = ""
                For i = 0 To dsData.Tables(0).Rows.Count - 1
                    If ElenomConcat.Length > 0 Then ElenomConcat &= ", " 'séparateur
                    ' Names are joined as "name firstname" with ", " between hosts; for example,
                    ' two hosts give "Nom1 Pre1, Nom2 Pre2". Cards are joined the same way.
                    ElenomConcat &= String.Format("{0} {1}", dsData.Tables(0).Rows(i).Item("Hote_Elenom"), dsData.Tables(0).Rows(i).Item("Hote_Elepre"))

                    'CARTE
                    If CarteConcat.Length > 0 Then CarteConcat &= ", " 'séparateur
                    CarteConcat &= dsData.Tables(0).Rows(i).Item("Hote_Carte").ToString
                Next i
                'Remplace la valeur affichée par le type de l'EleCom

                row.Item("Hote_EleCom") = rmTypeHote.GetString(CStr(dsData.Tables(0).Rows(0).Item(0)))
                ' Hote_EleCom, set from the type label of the first host just above, replaces the
                ' text chosen in ModifGridEncaiss.
                row.Item("Hote_EleNom") = ElenomConcat
                row.Item("Hote_Carte") = CarteConcat

            End If
        Catch ex As Exception
            ' Any failure, from the query or a missing column, returns quietly and keeps the row
            ' unchanged.
            Exit Sub
        End Try

    End Sub

#End Region

#Region "DataSource Edition"

    ''' <summary>
    ''' Runs two queries into dsRacine: the highest EtabCompta_Num_Be goes into table NumBE and the
    ''' visa text into table VisaBE. The second query runs only if the first succeeds. On either
    ''' error a message box is shown and spnNumBe and fEditeurRTF are left unchanged.
    ''' </summary>
    Private Sub SelectVisaNumBE()

        Dim dsRacine As New DataSet()
        Dim requete As String

        Cursor.Current = Curseur(Curseurs.PatientezUnPeu)

        'On récup le prochain numéro de bulletin...
        requete = "SELECT MAX(EtabCompta_Num_Be) AS EtabCompta_Num_Be "
        requete = requete & "FROM TSC_EtabCompta "
        ' When ConfigNumBeFqeCommun is true, the maximum is taken over all authorised sites even
        ' if one site is chosen, so numbering is shared across them.
        If cboEtab.Value <> 0 AndAlso Not CBool(Variables.ListParametre("ConfigNumBeFqeCommun").Parametre_Valeur) Then
            requete = requete & " WHERE Etab_Id = " & cboEtab.Value
        Else
            requete = requete & " WHERE Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If

        If Variables.BDD.ExecuteSelect(requete, "NumBE", dsRacine) = False Then
            'Erreur SQL
            '----------
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            'On récup le visa Necessaire
            '**********************************************
            requete = "SELECT EtabCompta_Visa_Be "
            requete = requete & "FROM TSC_EtabCompta "

            If cboEtab.Value <> 0 Then
                requete = requete & "WHERE Etab_Id = " & cboEtab.Value & " "
            Else
                requete = requete & "WHERE Etab_Id IN (" & Autorisation.GetListEtab & ") "
            End If
            ' With several sites the rows come in Etab_Id order and only the first is read, so the
            ' lowest site's visa is used.
            requete = requete & " ORDER BY Etab_Id "

            ' A NULL maximum, which means no numbered row, makes spnNumBe start at 1. A NULL visa
            ' goes through SiDbNull before the RTF editor is built.
            If Variables.BDD.ExecuteSelect(requete, "VisaBE", dsRacine) = False Then
                'Erreur SQL
                '----------
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                'PB du writeonce avec valuechanged qui déclanche un updatedata degueu !!
                spnNumBe.Value = IIf(IsDBNull(dsRacine.Tables("NumBE").Rows(0).Item("EtabCompta_Num_Be")), 1, dsRacine.Tables("NumBE").Rows(0).Item("EtabCompta_Num_Be"))


                'Instanciation de l'editeur
                fEditeurRTF = New VELRELIA.Forms.frmEditeurRTF(CStr(SiDbNull(dsRacine.Tables("VisaBE").Rows(0).Item("EtabCompta_Visa_Be"), RetourDbNull.String)))
            End If
        End If

        ' Runs on both error paths as well, so the wait cursor never stays on.
        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Fills cboCompte with a first "all accounts" item whose code is 0, then the class-4 accounts
    ''' enabled for the site or sites in scope. Each label is "label - account number", ordered by
    ''' account number.
    ''' </summary>
    Private Sub SelectListeCompte()

        Dim alItem As New ArrayList
        Dim liResource As ResourceManager
        Dim Item As Item
        Dim Requete As String

        Cursor.Current = Curseur(Curseurs.PatientezUnPeu)

        liResource = New ResourceManager("VELRELIA.Ressources.LibelleCombo", GetType(Ressources.Ressources).Assembly)
        'Toutes les comptes
        Item = New Item
        Item.Code = 0
        Item.Libelle = liResource.GetString("CompteTous")
        alItem.Add(Item)

        ' In this SQL, || joins strings; for example, label "Clients" and account 411000 give
        ' "Clients - 411000".
        Requete = "SELECT TSC_Compte.Compte_Id, (TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Compte_Lib "
        Requete = Requete & "FROM TSC_Compte "
        Requete = Requete & "WHERE Compte_Cpt_Affect LIKE '4%' "
        '-------------------------------------ELRETRA--------------------------------------------------
        If _ELRETRA Then
            ' In ELRETRA mode only ELRETRA accounts set up for the site(s) as debt, past debt or
            ' litigation account, or used by an advance type, are listed. Otherwise only accounts
            ' with no application are listed.
            Requete = Requete & "	AND TSC_Compte.Appli_Id = " & Parametrage.Appli.ELRETRA
            Requete = Requete & " AND (TSC_Compte.Compte_Id IN ( SELECT EtabConfig_CompteCreance " & _
                                "      FROM ELRETRA_EtabConfig WHERE ELRETRA_EtabConfig.Etab_Id " & IIf(cboEtab.Value <> 0, " = " & cboEtab.Value, " IN (" & Autorisation.GetListEtab & ") ") & ") "
            Requete = Requete & "   OR TSC_Compte.Compte_Id IN ( SELECT EtabConfig_CompteCreancePassee" & _
                                " FROM ELRETRA_EtabConfig WHERE ELRETRA_EtabConfig.Etab_Id " & IIf(cboEtab.Value <> 0, " = " & cboEtab.Value, " IN (" & Autorisation.GetListEtab & ") ") & ") "
            Requete = Requete & "   OR TSC_Compte.Compte_Id IN ( SELECT EtabConfig_CompteContentieux " & _
                                "  FROM ELRETRA_EtabConfig WHERE ELRETRA_EtabConfig.Etab_Id " & IIf(cboEtab.Value <> 0, " = " & cboEtab.Value, " IN (" & Autorisation.GetListEtab & ") ") & ") "
            Requete = Requete & "   OR TSC_Compte.Compte_Id IN( SELECT Compte_Id " & _
            "                     FROM ELRETRA_TypeAvance ) ) "
        Else
            Requete = Requete & "	AND TSC_Compte.Appli_Id IS Null "
        End If
        ' The EXISTS keeps an account only if TSC_CompteEtab links it to the chosen site, or to at
        ' least one authorised site.
        Requete = Requete & "   AND EXISTS (SELECT TSC_CompteEtab.Etab_Id "
        Requete = Requete & "               FROM TSC_CompteEtab "
        Requete = Requete & "               WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "
        If cboEtab.Value <> 0 Then
            Requete = Requete & "               AND TSC_CompteEtab.Etab_Id = " & cboEtab.Value
        Else
            Requete = Requete & "               AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        Requete = Requete & "           ) "
        Requete = Requete & "ORDER BY Compte_Cpt_Affect "
        RempliCombo(Requete, cboCompte, "Compte_Id", "Compte_Lib", alItem)
        ' A value of 0 selects the "all" item, so RequeteWhereEdition adds no account filter until
        ' the user picks an account.
        cboCompte.Value = 0
        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

#End Region

#Region "Valider"

    ''' <summary>
    ''' Returns False after showing a message if the query fails. It also returns False when any row
    ''' of dsEdition's first table has a numero_bulletin that is not above the highest BE_Num stored
    ''' for the site(s). Otherwise it returns True, including when dsEdition is empty.
    ''' </summary>
    Private Function IsNumBeNormal() As Boolean
        Dim dsDonnee As New DataSet
        Dim ProchainNumBE As Integer
        Dim bRetour As Boolean
        Dim drdsEdition As DataRow

        ' COALESCE turns "no bulletin yet" into 0, so any number of 1 or more is then accepted.
        Dim requete As String = "  SELECT COALESCE(MAX(BE_Num),0) as ProchainNumBE "
        requete = requete & " FROM TSC_Be "
        If cboEtab.Value <> 0 Then
            requete = requete & " WHERE Etab_Id = " & cboEtab.Value
        Else
            requete = requete & " WHERE Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        If Variables.BDD.ExecuteSelect(requete, "ProchainNumBE", dsDonnee, False) = False Then
            'Message erreur
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Else
            ProchainNumBE = 0
            If dsDonnee.Tables("ProchainNumBE").Rows.Count > 0 Then
                ProchainNumBE = CInt(dsDonnee.Tables("ProchainNumBE").Rows(0).Item("ProchainNumBE"))
            End If
        End If

        For Each drdsEdition In dsEdition.Tables(0).Rows
            ' The test is number < max + 1, that is number <= max. For example, with a stored
            ' maximum of 41, bulletin 41 fails and 42 passes.
            If CInt(drdsEdition.Item("numero_bulletin")) < ProchainNumBE + 1 Then
                bRetour = False
                Return bRetour
            End If
        Next drdsEdition

        Return True

    End Function

#End Region

End Class
