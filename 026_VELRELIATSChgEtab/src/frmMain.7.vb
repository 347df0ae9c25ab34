' Merges data from a source host into a destination host for several kinds of per-host data, as
' part of the main form. Update_HoteRib copies the source's bank details (table TSC_HoteRib) into
' the destination when chkRib is ticked, and Update_Solde moves non-zero account balances for each
' application whose checkbox is ticked. Update_Solde calls InitComptes before anything else, then
' uses GetComptes to pick the source and destination account numbers from the form's Cpt_*
' members. The three Is...DestDejaRenseigne functions report whether a destination grid row
' already holds card, digital-space or guardian data. Every database step shows BDD.ErrorMessage
' and returns False on failure, and Option Strict Off lets the code compare and test Object cell
' values directly.
Option Strict Off
Option Explicit On

Imports System.Math
Imports VELRELIA.Global
Imports VELRELIA.Data
Imports VELRELIA.Conversion
Imports VELRELIA.DAL
Imports VELRELIA.Graphisme

Partial Public Class frmMain
    Inherits VELRELIA.Forms.PopupTS

    ' Cpts Comptables


    Private Function Update_HoteRib(ByVal Hote_Id_Source As Integer, _
                                    ByVal Hote_Id_Dest As Integer) As Boolean

        ' When chkRib is unticked, the whole merge is skipped and the function still returns True,
        ' so callers treat "not requested" the same as success.
        If chkRib.Checked = True Then

            Dim Sql As String = ""
            Dim ds As New DataSet
            Dim rowRSource As DataRow
            Dim rowRDest As DataRow
            ' bTrouve is reset for each source row and is set only when that row's RIB or IBAN
            ' already exists in the destination.
            Dim bTrouve As Boolean = False


            ' -----------------------------------------------------------
            ' On recherche les RIB de l'établissement source
            ' -----------------------------------------------------------
            Sql = " SELECT * FROM TSC_HoteRib WHERE Hote_Id = " & Hote_Id_Source
            ' Both queries fill the same DataSet under the table names "RibSource" and "RibDest",
            ' which the loops below use to find them.
            If BDD.ExecuteSelect(Sql, "RibSource", ds) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' -----------------------------------------------------------
            ' On recherche les RIB de l'établissement destination
            ' -----------------------------------------------------------
            Sql = " SELECT * FROM TSC_HoteRib WHERE Hote_Id = " & Hote_Id_Dest
            ' RibDest is read only once, before any insert, so duplicates are checked against the
            ' rows the destination had before the merge, not against rows this loop inserts.
            If BDD.ExecuteSelect(Sql, "RibDest", ds) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' -----------------------------------------------------------
            ' On effectue la fusion
            ' -----------------------------------------------------------
            For Each rowRSource In ds.Tables("RibSource").Rows

                ' Each source row is compared with every destination row until a match is found; a
                ' match on either RIB or IBAN is enough to skip the copy.
                bTrouve = False

                For Each rowRDest In ds.Tables("RibDest").Rows
                    ' -----------------------------------------------------------------------------
                    ' On verifie si le Rib de la source existe deja dans la destination
                    ' -----------------------------------------------------------------------------
                    If Not IsDBNull(rowRSource.Item("HoteRib_Rib")) AndAlso Not IsDBNull(rowRDest.Item("HoteRib_Rib")) Then
                        ' A blank source RIB never counts as a match, so two rows that both have
                        ' an empty RIB are not treated as the same account; with Option Strict Off
                        ' the two Object values are compared late-bound.
                        If rowRSource.Item("HoteRib_Rib").ToString.Trim.Length > 0 AndAlso rowRSource.Item("HoteRib_Rib") = rowRDest.Item("HoteRib_Rib") Then
                            bTrouve = True
                            Exit For
                        End If
                    End If

                    ' IBAN is checked even when the RIB test found nothing, so a source row with
                    ' an empty RIB but IBAN "X" matches a destination row whose IBAN is "X".
                    If Not IsDBNull(rowRSource.Item("HoteRib_Iban")) AndAlso Not IsDBNull(rowRDest.Item("HoteRib_Iban")) Then
                        If rowRSource.Item("HoteRib_Iban").ToString.Trim.Length > 0 AndAlso rowRSource.Item("HoteRib_Iban") = rowRDest.Item("HoteRib_Iban") Then
                            bTrouve = True
                            Exit For
                        End If
                    End If
                Next

                ' Only source rows with no matching RIB or IBAN are copied; matched rows are left
                ' as the destination already has them.
                If bTrouve = False Then

                    ' With Option Strict Off the flag cell is converted to Boolean implicitly; the
                    ' IsDBNull test comes first so a null flag is treated as not principal.
                    If Not IsDBNull(rowRSource.Item("HoteRib_Rib_Principal")) AndAlso rowRSource.Item("HoteRib_Rib_Principal") Then
                        ' Clears the principal flag on every destination row, including rows
                        ' copied earlier in this loop, so the row inserted next is left as the
                        ' destination's principal one.
                        Sql = " UPDATE TSC_HoteRib SET "
                        Sql &= " HoteRib_Rib_Principal = False "
                        Sql &= " WHERE Hote_Id = " & Hote_Id_Dest
                        If BDD.ExecuteUpdate(Sql, False) = False Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If

                    ' The new row takes every column from the source row except the host id, which
                    ' becomes Hote_Id_Dest.
                    Sql = " INSERT INTO TSC_HoteRib "
                    Sql &= " (HoteRib_Id, Hote_Id, LieuCompens_Id, EtabPayeur_Id, HoteRib_Rib, HoteRib_Titulaire, HoteRib_Code_Paiement, HoteRib_Rib_Principal, HoteRib_Iban, HoteRib_Bic, HoteRib_Cmc7, HoteRib_AutorisePrelev) VALUES ("
                    ' The new key is produced inside the SQL statement by NextId, so no id is read
                    ' back into this code.
                    Sql &= " NextId('TSC_HoteRib'), "
                    Sql &= Hote_Id_Dest & ", "
                    ' Each column's DBNull case is handled by SiDbNull with the RetourDbNull
                    ' choice shown: Null for the two ids, ChaineVide for text, Faux for flags;
                    ' text values also pass through ToTxtBDD before being joined into the
                    ' statement.
                    Sql &= SiDbNull(rowRSource.Item("LieuCompens_Id"), RetourDbNull.Null) & ", "
                    Sql &= SiDbNull(rowRSource.Item("EtabPayeur_Id"), RetourDbNull.Null) & ", "
                    Sql &= ToTxtBDD(SiDbNull(rowRSource.Item("HoteRib_Rib"), RetourDbNull.ChaineVide)) & ", "
                    Sql &= ToTxtBDD(SiDbNull(rowRSource.Item("HoteRib_Titulaire"), RetourDbNull.ChaineVide)) & ", "
                    Sql &= ToTxtBDD(SiDbNull(rowRSource.Item("HoteRib_Code_Paiement"), RetourDbNull.ChaineVide)) & ", "
                    Sql &= SiDbNull(rowRSource.Item("HoteRib_Rib_Principal"), RetourDbNull.Faux) & ", "
                    Sql &= ToTxtBDD(SiDbNull(rowRSource.Item("HoteRib_Iban"), RetourDbNull.ChaineVide)) & ", "
                    Sql &= ToTxtBDD(SiDbNull(rowRSource.Item("HoteRib_Bic"), RetourDbNull.ChaineVide)) & ", "
                    Sql &= SiDbNull(rowRSource.Item("HoteRib_Cmc7"), RetourDbNull.Faux) & ", "
                    Sql &= SiDbNull(rowRSource.Item("HoteRib_AutorisePrelev"), RetourDbNull.Faux) & ") "

                    ' A failed insert stops the merge at once; rows inserted and principal flags
                    ' cleared for earlier source rows are not undone here.
                    If BDD.ExecuteInsert(Sql, False) = False Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                End If
            Next
        End If

        ' Reached when chkRib is unticked or when every source row was either matched or inserted
        ' without error.
        Return True

    End Function


    ' *************************************************************
    ' * Update_Solde()
    ' *************************************************************
    Private Function Update_Solde(ByVal Hote_Id_Source As Integer, _
                                  ByVal Hote_Id_Dest As Integer, _
                                  ByVal EleCom_Source As Integer, _
                                  ByVal EleCom_Dest As Integer, _
                                  ByVal HoteMode_Source As Integer, _
                                  ByVal HoteMode_Dest As Integer) As Boolean

        ' -----------------------------------------------------------
        ' Initialisation des comptes avant déplacement des soldes
        ' -----------------------------------------------------------
        If InitComptes() = False Then
            ' InitComptes must succeed before any GetComptes call, because GetComptes only copies
            ' the Cpt_* members into the two output variables.
            MessageBox.Show("Erreur dans la récupération des comptes de classe 4 des applications installées dans les établissements", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Dim iCptSource As Integer
        Dim iCptDest As Integer
        ' iSolde holds the balance of the current application's source account and is overwritten
        ' for each ticked application.
        Dim iSolde As Integer = 0

        iCptSource = 0
        iCptDest = 0

        ' -----------------------------------------------------------
        ' Effectue le transfert des soldes du self
        ' -----------------------------------------------------------
        If chkSoldeSelf.Checked = True Then

            ' The EleCom Integer arguments are passed where GetComptes expects TypeHote, which
            ' Option Strict Off converts implicitly; GetComptes resets both outputs to 0 first, so
            ' values from an earlier application never carry over.
            GetComptes(Appli.Self, EleCom_Source, EleCom_Dest, iCptSource, iCptDest)
            ' A zero account means the host type or application was not matched in GetComptes, or
            ' the matching Cpt_* member was zero; the transfer is refused rather than posted to
            ' account 0.
            If iCptSource = 0 OrElse iCptDest = 0 Then
                MessageBox.Show("Erreur dans la récupération des comptes de classe 4 des applications installées dans les établissements", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' The balance is read for the source host on the source account only; the
            ' destination's own balance is not read here.
            iSolde = Journal.GetSoldeCompte(iCptSource, Hote_Id_Source)
            ' A zero balance needs no transfer, so TransfererSolde is called only for non-zero
            ' amounts, positive or negative.
            If iSolde <> 0 Then
                ' TransfererSolde gets both hosts, their modes and accounts; a failure returns
                ' False and the remaining applications are not processed.
                If TransfererSolde(Hote_Id_Source, HoteMode_Source, iCptSource, iSolde, Hote_Id_Dest, HoteMode_Dest, iCptDest) = False Then
                    Return False
                End If
            End If
        End If

        ' -----------------------------------------------------------
        ' Effectue le transfert des soldes de la photocopie
        ' -----------------------------------------------------------
        If chkSoldePhotocopie.Checked = True Then

            ' The photocopy, cafeteria and access blocks repeat the self block with a different
            ' Appli value, each one guarded by its own checkbox and independent of the others.
            GetComptes(Appli.Photocopie, EleCom_Source, EleCom_Dest, iCptSource, iCptDest)
            If iCptSource = 0 OrElse iCptDest = 0 Then
                MessageBox.Show("Erreur dans la récupération des comptes de classe 4 des applications installées dans les établissements", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            iSolde = Journal.GetSoldeCompte(iCptSource, Hote_Id_Source)
            If iSolde <> 0 Then
                If TransfererSolde(Hote_Id_Source, HoteMode_Source, iCptSource, iSolde, Hote_Id_Dest, HoteMode_Dest, iCptDest) = False Then
                    Return False
                End If
            End If
        End If

        ' -----------------------------------------------------------
        ' Effectue le transfert des soldes de la cafeteria
        ' -----------------------------------------------------------
        If chkSoldeCafeteria.Checked = True Then

            GetComptes(Appli.Cafeteria, EleCom_Source, EleCom_Dest, iCptSource, iCptDest)
            If iCptSource = 0 OrElse iCptDest = 0 Then
                MessageBox.Show("Erreur dans la récupération des comptes de classe 4 des applications installées dans les établissements", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            iSolde = Journal.GetSoldeCompte(iCptSource, Hote_Id_Source)
            If iSolde <> 0 Then
                If TransfererSolde(Hote_Id_Source, HoteMode_Source, iCptSource, iSolde, Hote_Id_Dest, HoteMode_Dest, iCptDest) = False Then
                    Return False
                End If
            End If
        End If

        ' -----------------------------------------------------------
        ' Effectue le transfert des soldes de l'acces
        ' -----------------------------------------------------------
        If chkSoldeAcces.Checked = True Then

            GetComptes(Appli.AccesEtab, EleCom_Source, EleCom_Dest, iCptSource, iCptDest)
            If iCptSource = 0 OrElse iCptDest = 0 Then
                MessageBox.Show("Erreur dans la récupération des comptes de classe 4 des applications installées dans les établissements", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            iSolde = Journal.GetSoldeCompte(iCptSource, Hote_Id_Source)
            If iSolde <> 0 Then
                If TransfererSolde(Hote_Id_Source, HoteMode_Source, iCptSource, iSolde, Hote_Id_Dest, HoteMode_Dest, iCptDest) = False Then
                    Return False
                End If
            End If
        End If

        ' True when every ticked application either had a zero balance or was transferred without
        ' error; with no box ticked, only InitComptes has run.
        Return True

    End Function

    ' *************************************************************
    ' * IsCartesDestDejaRenseigne()
    ' *************************************************************
    Private Function IsCartesDestDejaRenseigne(ByVal rowDest As Infragistics.Win.UltraWinGrid.UltraGridRow) As Boolean

        ' -----------------------------------------------------------------------
        ' On verifie que les numero de carte sont nules dans la destination
        ' -----------------------------------------------------------------------
        If rowDest.Band.Columns.Exists("Hote_Carte") AndAlso _
               Not IsDBNull(rowDest.Cells("Hote_Carte").Value) AndAlso _
                   rowDest.Cells("Hote_Carte").Value > 0 Then
            ' Hote_Carte is tested as a number, so a value of 0 counts as empty just like DBNull;
            ' a grid band without the column is treated as empty as well.
            Return True
        End If

        ' Hote_Carte2 is tested on its displayed text, so a value made only of spaces counts as
        ' empty.
        If rowDest.Band.Columns.Exists("Hote_Carte2") AndAlso _
                Not IsDBNull(rowDest.Cells("Hote_Carte2").Value) AndAlso _
                    rowDest.Cells("Hote_Carte2").Text.Trim.Length > 0 Then
            Return True
        End If

        ' False only when every existing card column is null, zero or blank, for example
        ' Hote_Carte = 0 and Hote_Carte2 = " ".
        Return False

    End Function


    ' *************************************************************
    ' * IsEspaceNumDestDejaRenseigne()
    ' *************************************************************
    Private Function IsEspaceNumDestDejaRenseigne(ByVal rowDest As Infragistics.Win.UltraWinGrid.UltraGridRow) As Boolean

        ' -----------------------------------------------------------------------
        ' On verifie que les donnees de l espace num sont nulles dans la destination
        ' -----------------------------------------------------------------------
        If rowDest.Band.Columns.Exists("HoteEspaceNum_AutorisePaiement") AndAlso _
            Not IsDBNull(rowDest.Cells("HoteEspaceNum_AutorisePaiement").Value) AndAlso _
                CBool(rowDest.Cells("HoteEspaceNum_AutorisePaiement").Value) = True Then
            ' Each rule returns True at the first filled value, so later columns are not read once
            ' one is found.
            Return True
        End If

        If rowDest.Band.Columns.Exists("HoteEspaceNum_AutoriseReserv") AndAlso _
            Not IsDBNull(rowDest.Cells("HoteEspaceNum_AutoriseReserv").Value) AndAlso _
                CBool(rowDest.Cells("HoteEspaceNum_AutoriseReserv").Value) = True Then
            Return True
        End If

        ' Login and password count as filled when their trimmed text is not empty; the two flags
        ' above count only when they convert to True.
        If rowDest.Band.Columns.Exists("HoteEspaceNum_Login") AndAlso _
                Not IsDBNull(rowDest.Cells("HoteEspaceNum_Login").Value) AndAlso _
                    rowDest.Cells("HoteEspaceNum_Login").Text.Trim.Length > 0 Then
            Return True
        End If

        If rowDest.Band.Columns.Exists("HoteEspaceNum_Pwd") AndAlso _
                Not IsDBNull(rowDest.Cells("HoteEspaceNum_Pwd").Value) AndAlso _
                    rowDest.Cells("HoteEspaceNum_Pwd").Text.Trim.Length > 0 Then
            Return True
        End If

        ' False when both flags are null or False and both login and password are blank or missing
        ' from the band.
        Return False

    End Function


    ' *************************************************************
    ' * IsResponsableDestDejaRenseigne()
    ' *************************************************************
    Private Function IsResponsableDestDejaRenseigne(ByVal rowDest As Infragistics.Win.UltraWinGrid.UltraGridRow, _
                                                    ByVal bRespPrincipal As Boolean) As Boolean
        ' With bRespPrincipal = True the base column names are checked; otherwise "_Bis" is
        ' appended, so "HoteInfos_EreNom" becomes "HoteInfos_EreNom_Bis".
        Dim suffix As String = ""
        If bRespPrincipal = False Then suffix = "_Bis"

        ' Each column is skipped when the band lacks it, so a grid without the "_Bis" columns
        ' always gives False for the secondary case.
        If rowDest.Band.Columns.Exists("HoteInfos_EreNom" & suffix) AndAlso _
               Not IsDBNull(rowDest.Cells("HoteInfos_EreNom" & suffix).Value) AndAlso _
                   rowDest.Cells("HoteInfos_EreNom" & suffix).Text.Trim.Length > 0 Then
            Return True
        End If

        If rowDest.Band.Columns.Exists("HoteInfos_ErePre" & suffix) AndAlso _
               Not IsDBNull(rowDest.Cells("HoteInfos_ErePre" & suffix).Value) AndAlso _
                   rowDest.Cells("HoteInfos_ErePre" & suffix).Text.Trim.Length > 0 Then
            Return True
        End If

        If rowDest.Band.Columns.Exists("HoteInfos_EreAdr1" & suffix) AndAlso _
               Not IsDBNull(rowDest.Cells("HoteInfos_EreAdr1" & suffix).Value) AndAlso _
                   rowDest.Cells("HoteInfos_EreAdr1" & suffix).Text.Trim.Length > 0 Then
            Return True
        End If

        If rowDest.Band.Columns.Exists("HoteInfos_EreAdr2" & suffix) AndAlso _
               Not IsDBNull(rowDest.Cells("HoteInfos_EreAdr2" & suffix).Value) AndAlso _
                   rowDest.Cells("HoteInfos_EreAdr2" & suffix).Text.Trim.Length > 0 Then
            Return True
        End If

        If rowDest.Band.Columns.Exists("HoteInfos_ErelCom" & suffix) AndAlso _
               Not IsDBNull(rowDest.Cells("HoteInfos_ErelCom" & suffix).Value) AndAlso _
                   rowDest.Cells("HoteInfos_ErelCom" & suffix).Text.Trim.Length > 0 Then
            Return True
        End If

        ' For this column the text "00000" counts as empty, the same as blank or DBNull; any other
        ' non-blank value, such as "00001", counts as filled.
        If rowDest.Band.Columns.Exists("HoteInfos_EreCld" & suffix) AndAlso _
               Not IsDBNull(rowDest.Cells("HoteInfos_EreCld" & suffix).Value) AndAlso _
                   rowDest.Cells("HoteInfos_EreCld" & suffix).Text.Trim.Length > 0 AndAlso _
                   rowDest.Cells("HoteInfos_EreCld" & suffix).Text.Trim <> "00000" Then
            Return True
        End If

        If rowDest.Band.Columns.Exists("HoteInfos_Tel_Dom" & suffix) AndAlso _
               Not IsDBNull(rowDest.Cells("HoteInfos_Tel_Dom" & suffix).Value) AndAlso _
                   rowDest.Cells("HoteInfos_Tel_Dom" & suffix).Text.Trim.Length > 0 Then
            Return True
        End If

        If rowDest.Band.Columns.Exists("HoteInfos_Tel_Bur" & suffix) AndAlso _
               Not IsDBNull(rowDest.Cells("HoteInfos_Tel_Bur" & suffix).Value) AndAlso _
                   rowDest.Cells("HoteInfos_Tel_Bur" & suffix).Text.Trim.Length > 0 Then
            Return True
        End If

        If rowDest.Band.Columns.Exists("HoteInfos_Gsm_Tuteur" & suffix) AndAlso _
               Not IsDBNull(rowDest.Cells("HoteInfos_Gsm_Tuteur" & suffix).Value) AndAlso _
                   rowDest.Cells("HoteInfos_Gsm_Tuteur" & suffix).Text.Trim.Length > 0 Then
            Return True
        End If

        If rowDest.Band.Columns.Exists("HoteInfos_Mail2" & suffix) AndAlso _
               Not IsDBNull(rowDest.Cells("HoteInfos_Mail2" & suffix).Value) AndAlso _
                   rowDest.Cells("HoteInfos_Mail2" & suffix).Text.Trim.Length > 0 Then
            Return True
        End If

        ' False only when every existing column for the chosen set is null, blank, or "00000" for
        ' HoteInfos_EreCld.
        Return False

    End Function


    ' *************************************************************
    ' * GetComptes()
    ' *************************************************************
    Private Sub GetComptes(ByVal iAppli As Global.VELRELIA.Global.Appli, _
                           ByVal Hote_Elecom_Source As TypeHote, _
                           ByVal Hote_Elecom_Dest As TypeHote, _
                           ByRef iCptSource As Integer, _
                           ByRef iCptDest As Integer)

        ' Both outputs start at 0, so any application or host type not matched below is returned
        ' as account 0, which Update_Solde reports as an error.
        iCptSource = 0
        iCptDest = 0


        ' The outer Select picks the application and the inner ones pick the account by host type,
        ' separately for source and destination, so a source of one type can be paired with a
        ' destination of another.
        Select Case iAppli
            Case Global.VELRELIA.Global.Appli.Self
                ' ---------------------------------------------------
                ' Comptes Pour Self source
                ' ---------------------------------------------------
                Select Case Hote_Elecom_Source
                    ' Only Eleve, Commensal and Stagiaire are mapped; any other TypeHote value
                    ' leaves the account at 0.
                    Case TypeHote.Eleve
                        iCptSource = Cpt_Self_Elv_Source
                    Case TypeHote.Commensal
                        iCptSource = Cpt_Self_Com_Source
                    Case TypeHote.Stagiaire
                        iCptSource = Cpt_Self_Stg_Source
                End Select

                ' ---------------------------------------------------
                ' Comptes Pour Self destination
                ' ---------------------------------------------------
                Select Case Hote_Elecom_Dest
                    Case TypeHote.Eleve
                        iCptDest = Cpt_Self_Elv_Dest
                    Case TypeHote.Commensal
                        iCptDest = Cpt_Self_Com_Dest
                    Case TypeHote.Stagiaire
                        iCptDest = Cpt_Self_Stg_Dest
                End Select

            Case Global.VELRELIA.Global.Appli.Photocopie
                ' ---------------------------------------------------
                ' Comptes Pour Photocopie source
                ' ---------------------------------------------------
                Select Case Hote_Elecom_Source
                    Case TypeHote.Eleve
                        iCptSource = Cpt_Photocopie_Elv_Source
                    Case TypeHote.Commensal
                        iCptSource = Cpt_Photocopie_Com_Source
                    Case TypeHote.Stagiaire
                        iCptSource = Cpt_Photocopie_Stg_Source
                End Select

                ' ---------------------------------------------------
                ' Comptes Pour Photocopie destination
                ' ---------------------------------------------------
                Select Case Hote_Elecom_Dest
                    Case TypeHote.Eleve
                        iCptDest = Cpt_Photocopie_Elv_Dest
                    Case TypeHote.Commensal
                        iCptDest = Cpt_Photocopie_Com_Dest
                    Case TypeHote.Stagiaire
                        iCptDest = Cpt_Photocopie_Stg_Dest
                End Select

            Case Global.VELRELIA.Global.Appli.Cafeteria
                ' ---------------------------------------------------
                ' Comptes Pour Cafeteria source
                ' ---------------------------------------------------
                Select Case Hote_Elecom_Source
                    Case TypeHote.Eleve
                        iCptSource = Cpt_Cafeteria_Elv_Source
                    Case TypeHote.Commensal
                        iCptSource = Cpt_Cafeteria_Com_Source
                    Case TypeHote.Stagiaire
                        iCptSource = Cpt_Cafeteria_Stg_Source
                End Select

                ' ---------------------------------------------------
                ' Comptes Pour Cafeteria destination
                ' ---------------------------------------------------
                Select Case Hote_Elecom_Dest
                    Case TypeHote.Eleve
                        iCptDest = Cpt_Cafeteria_Elv_Dest
                    Case TypeHote.Commensal
                        iCptDest = Cpt_Cafeteria_Com_Dest
                    Case TypeHote.Stagiaire
                        iCptDest = Cpt_Cafeteria_Stg_Dest
                End Select

            Case Global.VELRELIA.Global.Appli.AccesEtab
                ' ---------------------------------------------------
                ' Comptes Pour Acces etab
                ' ---------------------------------------------------
                Select Case Hote_Elecom_Source
                    Case TypeHote.Eleve
                        iCptSource = Cpt_Acces_Elv_Source
                    Case TypeHote.Commensal
                        iCptSource = Cpt_Acces_Com_Source
                    Case TypeHote.Stagiaire
                        iCptSource = Cpt_Acces_Stg_Source
                End Select

                ' Destination accounts for access follow the same type-to-member mapping as the
                ' source block above.
                Select Case Hote_Elecom_Dest
                    Case TypeHote.Eleve
                        iCptDest = Cpt_Acces_Elv_Dest
                    Case TypeHote.Commensal
                        iCptDest = Cpt_Acces_Com_Dest
                    Case TypeHote.Stagiaire
                        iCptDest = Cpt_Acces_Stg_Dest
                End Select
        End Select

    End Sub


End Class
