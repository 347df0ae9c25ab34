' Copies the information of selected hosts from a source establishment to a destination
' establishment, all inside one database transaction. TransfererInfos walks the checked rows of
' grdHote, where each parent row is the host in the source establishment and the first row of its
' first child band is the matching host in the destination. For each row it calls Update_Hote,
' Update_HoteInfos, Update_HoteEspaceNum, Update_HoteRib and Update_Solde in that order, and the
' checkboxes on the form decide which fields are moved. The first failure stops the loop and rolls
' back every row already processed. Option Strict Off lets the grid cell values, typed Object, be
' assigned and compared as numbers without explicit casts.
Option Strict Off
Option Explicit On

Imports VELRELIA.Config
Imports VELRELIA.Global


#Region " Menu Principal "
Partial Public Class frmMain
    Inherits VELRELIA.Forms.PopupTS


#Region "Declarations"


    'Comptes des Hebergements à récupérer pour le Transfert

#End Region


#Region "Méthodes privées"


    ''' <summary>
    ''' Returns True when the two hosts are taken to be the same person. The INE decides only when
    ''' both values have more than one non-blank character, and the comparison is case-insensitive
    ''' but not trimmed. Otherwise it falls back to an exact, case-sensitive comparison of the name
    ''' strings. Example: INE "A" and "A" are too short, so only the names are compared. If the INEs
    ''' are valid but differ and the names are equal, the result is still True.
    ''' </summary>
    Private Function IsHoteIdentique(ByVal sNomPrenom1 As String, ByVal sINE1 As String, _
                                     ByVal sNomPrenom2 As String, ByVal sINE2 As String) As Boolean

        'Vérifie s'il s'agit du même hébergement à l'aide de l'INE ou du couple Nom/Prénom
        '--> eviter les doublons d'inscription, ou les discordances d'inscriptions
        '---------------------------------------------------------------------------------


        '1ère priorité = INE
        If sINE1.Trim.Length > 1 AndAlso sINE2.Trim.Length > 1 AndAlso sINE1.ToUpper = sINE2.ToUpper Then Return True

        '2ème priorité = Nom/Prénom
        If sNomPrenom1 = sNomPrenom2 Then Return True

        ' Reached only when the INEs do not match and the names differ.
        Return False

    End Function


    ''' <summary>
    ''' Builds a comma-separated list of the distinct non-zero account ids. It reads the twelve
    ''' Source fields when bSource is True (the default) and the twelve Dest fields otherwise, in
    ''' the order self, photocopy, cafeteria and access, each with Elv, Com and Stg.
    ''' </summary>
    Private Function GetListeComptesUtilises(Optional ByVal bSource As Boolean = True) As String

        ' Each id added is followed by a comma, so the text ends with a comma until the final
        ' trim.
        Dim sListe As String = ""

        If bSource Then
            ' An id is skipped when it is zero or when the list already contains its text followed
            ' by a comma, so an account shared by several categories is listed once.
            If Cpt_Self_Elv_Source <> 0 AndAlso Not sListe.Contains(Cpt_Self_Elv_Source & ",") Then sListe &= Cpt_Self_Elv_Source & ","
            If Cpt_Self_Com_Source <> 0 AndAlso Not sListe.Contains(Cpt_Self_Com_Source & ",") Then sListe &= Cpt_Self_Com_Source & ","
            If Cpt_Self_Stg_Source <> 0 AndAlso Not sListe.Contains(Cpt_Self_Stg_Source & ",") Then sListe &= Cpt_Self_Stg_Source & ","

            If Cpt_Photocopie_Elv_Source <> 0 AndAlso Not sListe.Contains(Cpt_Photocopie_Elv_Source & ",") Then sListe &= Cpt_Photocopie_Elv_Source & ","
            If Cpt_Photocopie_Com_Source <> 0 AndAlso Not sListe.Contains(Cpt_Photocopie_Com_Source & ",") Then sListe &= Cpt_Photocopie_Com_Source & ","
            If Cpt_Photocopie_Stg_Source <> 0 AndAlso Not sListe.Contains(Cpt_Photocopie_Stg_Source & ",") Then sListe &= Cpt_Photocopie_Stg_Source & ","

            If Cpt_Cafeteria_Elv_Source <> 0 AndAlso Not sListe.Contains(Cpt_Cafeteria_Elv_Source & ",") Then sListe &= Cpt_Cafeteria_Elv_Source & ","
            If Cpt_Cafeteria_Com_Source <> 0 AndAlso Not sListe.Contains(Cpt_Cafeteria_Com_Source & ",") Then sListe &= Cpt_Cafeteria_Com_Source & ","
            If Cpt_Cafeteria_Stg_Source <> 0 AndAlso Not sListe.Contains(Cpt_Cafeteria_Stg_Source & ",") Then sListe &= Cpt_Cafeteria_Stg_Source & ","

            If Cpt_Acces_Elv_Source <> 0 AndAlso Not sListe.Contains(Cpt_Acces_Elv_Source & ",") Then sListe &= Cpt_Acces_Elv_Source & ","
            If Cpt_Acces_Com_Source <> 0 AndAlso Not sListe.Contains(Cpt_Acces_Com_Source & ",") Then sListe &= Cpt_Acces_Com_Source & ","
            If Cpt_Acces_Stg_Source <> 0 AndAlso Not sListe.Contains(Cpt_Acces_Stg_Source & ",") Then sListe &= Cpt_Acces_Stg_Source & ","
        Else
            ' The destination branch uses the same rules as the source branch, applied to the Dest
            ' fields.
            If Cpt_Self_Elv_Dest <> 0 AndAlso Not sListe.Contains(Cpt_Self_Elv_Dest & ",") Then sListe &= Cpt_Self_Elv_Dest & ","
            If Cpt_Self_Com_Dest <> 0 AndAlso Not sListe.Contains(Cpt_Self_Com_Dest & ",") Then sListe &= Cpt_Self_Com_Dest & ","
            If Cpt_Self_Stg_Dest <> 0 AndAlso Not sListe.Contains(Cpt_Self_Stg_Dest & ",") Then sListe &= Cpt_Self_Stg_Dest & ","

            If Cpt_Photocopie_Elv_Dest <> 0 AndAlso Not sListe.Contains(Cpt_Photocopie_Elv_Dest & ",") Then sListe &= Cpt_Photocopie_Elv_Dest & ","
            If Cpt_Photocopie_Com_Dest <> 0 AndAlso Not sListe.Contains(Cpt_Photocopie_Com_Dest & ",") Then sListe &= Cpt_Photocopie_Com_Dest & ","
            If Cpt_Photocopie_Stg_Dest <> 0 AndAlso Not sListe.Contains(Cpt_Photocopie_Stg_Dest & ",") Then sListe &= Cpt_Photocopie_Stg_Dest & ","

            If Cpt_Cafeteria_Elv_Dest <> 0 AndAlso Not sListe.Contains(Cpt_Cafeteria_Elv_Dest & ",") Then sListe &= Cpt_Cafeteria_Elv_Dest & ","
            If Cpt_Cafeteria_Com_Dest <> 0 AndAlso Not sListe.Contains(Cpt_Cafeteria_Com_Dest & ",") Then sListe &= Cpt_Cafeteria_Com_Dest & ","
            If Cpt_Cafeteria_Stg_Dest <> 0 AndAlso Not sListe.Contains(Cpt_Cafeteria_Stg_Dest & ",") Then sListe &= Cpt_Cafeteria_Stg_Dest & ","

            If Cpt_Acces_Elv_Dest <> 0 AndAlso Not sListe.Contains(Cpt_Acces_Elv_Dest & ",") Then sListe &= Cpt_Acces_Elv_Dest & ","
            If Cpt_Acces_Com_Dest <> 0 AndAlso Not sListe.Contains(Cpt_Acces_Com_Dest & ",") Then sListe &= Cpt_Acces_Com_Dest & ","
            If Cpt_Acces_Stg_Dest <> 0 AndAlso Not sListe.Contains(Cpt_Acces_Stg_Dest & ",") Then sListe &= Cpt_Acces_Stg_Dest & ","
        End If

        ' Removes the trailing comma. Example: Self_Elv=5, Self_Com=5 and Acces_Stg=9 build "5,9,"
        ' and the method returns "5,9". When every account is zero, the result is an empty string.
        Return sListe.Trim(",")

    End Function


    ''' <summary>
    ''' Runs the whole transfer for the checked grid rows, reports progress and the result of each
    ''' row, and either commits everything or rolls everything back at FinTransfert.
    ''' </summary>
    Private Sub TransfererInfos()

        ' bInTrans records that a transaction is open, so that FinTransfert rolls it back. bOk
        ' decides whether the report is shown at the end.
        Dim bOk, bInTrans As Boolean
        Dim nPourcentage As Decimal
        Dim FRapport As Forms.frmRapport
        Dim sNomComptage As String

        Dim Hote_Id_Source As Integer
        Dim Hote_Id_Dest As Integer
        Dim HoteInfos_Id_Source As Integer
        Dim HoteInfos_Id_Dest As Integer

        Dim rowSource, rowDest As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim sMsg, sTrace As String
        sTrace = ""
        bInTrans = False
        bOk = True

        'Création d'un rapport d'erreur
        Dim Rapport As New clsRapport
        ' Succes stays False unless both the commit and the close succeed.
        FRapport = New Forms.frmRapport
        FRapport.Succes = False
        Rapport.Add("Transfert des informations de l'établissement '" & cboEtabSource.Texte & "' vers l'établissement '" & cboEtabDest.Texte & "'" & vbNewLine)

        'Sablier
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        '...ouverture de la Base de données...
        If Not BDD.Open Then
            ' When the database cannot be opened, nothing is transferred and, because bInTrans
            ' stays False, nothing is rolled back.
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            bOk = False

            '...debut de transaction...
        ElseIf Not BDD.BeginTransaction Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            bOk = False
        Else
            ' From this point any exit through FinTransfert rolls back the work unless the commit
            ' clears this flag.
            bInTrans = True

            'Affichage de la 1ère Prograss Bar
            nPourcentage = 0
            grdHote.ProgressBar.Position = nPourcentage
            grdHote.ProgressBar.Visible = True
            sNomComptage = ""
            ' This suffix is added to every event message whenever at least one balance checkbox
            ' is checked.
            If chkSoldeSelf.Checked OrElse chkSoldePhotocopie.Checked OrElse chkSoldeCafeteria.Checked OrElse chkSoldeAcces.Checked Then sNomComptage &= " (soldes inclus)"

            Hote_Id_Source = 0
            Hote_Id_Dest = 0
            HoteInfos_Id_Source = 0
            HoteInfos_Id_Dest = 0

            For Each rowSource In grdHote.Rows

                ' Only rows that are visible, not filtered out and have Select checked are
                ' transferred.
                If Not (rowSource.IsFilteredOut OrElse rowSource.Hidden) _
                   AndAlso CBool(rowSource.Cells("Select").Value) = True Then

                    ' Each selected row must have at least one child row, which holds the
                    ' destination host.
                    rowDest = rowSource.ChildBands(0).Rows(0)

                    '...recupère les IDs de l'element...
                    Hote_Id_Source = rowSource.Cells("Hote_Id").Value    'ID de l'hebergement dans l'etab source a transferer

                    Hote_Id_Dest = rowDest.Cells("Hote_Id").Value    'ID de son hebergement dans l'etab dest (s'il existe) vers lequel on transfère

                    HoteInfos_Id_Source = rowSource.Cells("HoteInfos_Id").Value    'ID des infos en cours de l'hebergement dans l'etab source a transferer

                    HoteInfos_Id_Dest = rowDest.Cells("HoteInfos_Id").Value    'ID des infos en cours de l'hebergement dans l'etab dest (s'il existe) vers lequel on transfère

                    '...transfert les infos personnelles...
                    If Not Update_Hote(Hote_Id_Source, Hote_Id_Dest, rowSource, rowDest) Then
                        Rapport.Add(rowSource.Cells("Hote_EleNom").Text & " " & rowSource.Cells("Hote_ElePre").Text & " : erreur lors du transfert de ses infos (TSF_Hote)", Color.Red, FontStyle.Bold)
                        GoTo FinTransfert

                    ElseIf Not Update_HoteInfos(HoteInfos_Id_Source, HoteInfos_Id_Dest, rowSource, rowDest) Then
                        Rapport.Add(rowSource.Cells("Hote_EleNom").Text & " " & rowSource.Cells("Hote_ElePre").Text & " : erreur lors du transfert de ses infos (TSF_HoteInfos)", Color.Red, FontStyle.Bold)
                        GoTo FinTransfert


                    ElseIf Not Update_HoteEspaceNum(Hote_Id_Source, Hote_Id_Dest, rowSource, rowDest) Then
                        Rapport.Add(rowSource.Cells("Hote_EleNom").Text & " " & rowSource.Cells("Hote_ElePre").Text & " : erreur lors de la génération d'un nouveau ID/MDP pour l'espace numérique (INT_HoteEspaceNum)", Color.Red, FontStyle.Bold)
                        GoTo FinTransfert

                    ElseIf Not Update_HoteRib(Hote_Id_Source, Hote_Id_Dest) Then
                        Rapport.Add(rowSource.Cells("Hote_EleNom").Text & " " & rowSource.Cells("Hote_ElePre").Text & " : erreur lors du transfert de ses infos bancaires (TSC_HoteRib)", Color.Red, FontStyle.Bold)
                        GoTo FinTransfert

                    ElseIf Not Update_Solde(Hote_Id_Source, Hote_Id_Dest, CInt(rowSource.Cells("Hote_EleCom").Value), CInt(rowDest.Cells("Hote_EleCom").Value), CInt(rowSource.Cells("Hote_Mode").Value), CInt(rowDest.Cells("Hote_Mode").Value)) Then
                        Rapport.Add(rowSource.Cells("Hote_EleNom").Text & " " & rowSource.Cells("Hote_ElePre").Text & " : erreur lors de ses transferts de solde", Color.Red, FontStyle.Bold)
                        GoTo FinTransfert

                    Else
                        ' A line with the name alone means the row succeeded.
                        Rapport.Add(rowSource.Cells("Hote_EleNom").Text & " " & rowSource.Cells("Hote_ElePre").Text)

                        'Evenement dans la fiche source
                        Evenement.SetEvenFiche(rowSource.Cells("Hote_Id").Value, Acte.Modification_fiche, "Transfert d'infos" & sNomComptage & " vers sa fiche dans '" & Me.cboEtabDest.Texte & "'")
                        Evenement.SetEvenFiche(Hote_Id_Dest, Acte.Modification_fiche, "Transfert d'infos" & sNomComptage & " provenant de sa fiche dans '" & Me.cboEtabSource.Texte & "'")

                        'MAJ Prograss Bar
                        nPourcentage += (100 / grdHote.NbSelect)
                        If nPourcentage > grdHote.ProgressBar.Position + 1 Then
                            grdHote.ProgressBar.Position = nPourcentage
                            grdHote.ProgressBar.LabelMessage = nPourcentage.ToString("0.0") & "%"
                        End If

                        ' A cancel is checked after each row. bOk set to False suppresses the
                        ' report, and the open transaction is rolled back at FinTransfert.
                        If Me.TraitementAnnule Then
                            bOk = False
                            GoTo FinTransfert
                        End If

                    End If

                End If

            Next

            '...filtrage du la grille en tenant compte des cases cochées...
            Call Me.GererCocheFiltre()

            'Evenement logiciel
            sMsg = "Transfert d'infos" & sNomComptage & " de " & CStr(Me.grdHote.NbSelect) & " personne" & IIf(Me.grdHote.NbSelect > 1, "s", "") & " de '" & cboEtabSource.Texte & "' vers '" & cboEtabDest.Texte & "'"
            ' The message is cut to at most 100 characters before it is logged.
            Call Evenement.SetEvenSoft(Acte.Modification_fiche, sMsg.Substring(0, Math.Min(100, sMsg.Length)))

            '...en cas d'annulation par l'utilisateur...
            If Me.TraitementAnnule Then
                bOk = False

                '...validation de la transaction...
            ElseIf Not BDD.CommitTransaction Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                bOk = False
                'Gestion d'erreur
            Else
                ' Clearing the flag after the commit keeps FinTransfert from trying to roll back.
                bInTrans = False

                '...fermeture de la base de données...
                If Not BDD.Close Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    bOk = False

                Else
                    ' The success summary and Succes = True are set only after both the commit and
                    ' the close have succeeded.
                    Rapport.Add(vbNewLine & Me.grdHote.NbSelect & " fiches ont été transférées avec succès")
                    FRapport.Succes = True
                End If

            End If

        End If

' This label is reached on normal completion and from every GoTo in the loop.
FinTransfert:
        ' Cancellation is stopped, the progress bar is hidden and the cursor is restored on every
        ' path.
        Call StopAnnulation()
        grdHote.ProgressBar.Visible = False

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fleche)

        '...annulation de la transaction en cours...
        If bInTrans Then
            ' If the rollback or the following close fails, the method returns after
            ' StopTraitement, without the space-number prompt or the report.
            If Not BDD.RollbackTransaction(False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Call StopTraitement()
                Return
            End If

            '...fermeture de la base de données...
            If Not BDD.Close Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Call StopTraitement()
                Return
            End If
        End If


        'Fin de traitement
        Call StopTraitement()

        'Afficher l'etat de synchro d'espacenum entre établissements
        If bEspaceNum Then
            sMsg = "Un nouveau Login/MotDePasse a été généré pour les hôtes qui possèdent" & vbNewLine
            sMsg &= "un compte sur l'espace numérique dans l'ancien établissement." & vbNewLine & vbNewLine
            sMsg &= "Voulez-vous synchroniser et envoyer les emails tout de suite ?"
            If MessageBox.Show(sMsg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ' Connects to the server machine named in the general configuration.
                Dim Remote As New ClientWinSock.Remote(Variables.ConfigGeneral.Nom_PC_Serveur)
                Dim ex As Exception
                Try
                    ' A failure of the remote synchronisation is only shown to the user, and the
                    ' notice edition below still runs.
                    Remote.StartSynchroEspaceNum(True)
                Catch ex
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
                Dim TraitementEspaceNum As New EspaceNum.Traitement
                ' EditionAvisLoginMdp is called with Nothing as its first argument and True for
                ' the other two.
                TraitementEspaceNum.EditionAvisLoginMdp(Nothing, True, True)
            End If
        End If

        'Afficher le rapport d'erreur
        If bOk Then
            FRapport.AfficheRapport(Rapport.Rtf)

        End If

    End Sub

    ''' <summary>
    ''' Builds SET clauses for the source and destination TSF_Hote rows from the card and identity
    ''' checkboxes. It runs at most two UPDATEs inside the caller's transaction. On a failed update
    ''' it shows the error and returns False, which makes the caller roll back. When there is
    ''' nothing to change, it returns True without running SQL.
    ''' </summary>
    Private Function Update_Hote(ByVal Hote_Id_Source As Integer, ByVal Hote_Id_Dest As Integer, _
                                 ByVal rowSource As Infragistics.Win.UltraWinGrid.UltraGridRow, _
                                 ByVal rowDest As Infragistics.Win.UltraWinGrid.UltraGridRow) As Boolean

        Dim sSqlSource, sSqlDest As String
        Dim sSetSource, sSetDest As String
        sSetSource = ""
        sSetDest = ""

        'Transfert des TSF_Hote de l'ancien étab vers le nouveau
        If chkCarte.Checked Then

            'Test si la carte n'existe pas déjà dans l'etab dest
            If Not IsCartesDestDejaRenseigne(rowDest) Then

                ' When the source card number is above zero, it moves to the destination. The
                ' source gets 0 together with the value CoderCarte builds from "0" for the source
                ' establishment. The destination gets the number encoded for the destination
                ' establishment.
                If rowSource.Band.Columns.Exists("Hote_Carte") AndAlso _
                   Not IsDBNull(rowSource.Cells("Hote_Carte").Value) Then
                    'Code Moulinette à la source
                    If rowSource.Cells("Hote_Carte").Value > 0 Then
                        sSetSource &= " Hote_Carte = " & 0 & " ,"
                        sSetSource &= " Hote_Carte_Codee = " & Passe.Codage.CoderCarte("0", CInt(cboEtabSource.Value)) & ", "

                        'Code Moulinette de la dest avec l'ancienne carte
                        sSetDest &= " Hote_Carte = " & rowSource.Cells("Hote_Carte").Value & " ,"
                        sSetDest &= " Hote_Carte_Codee = " & Passe.Codage.CoderCarte(CStr(rowSource.Cells("Hote_Carte").Value), CInt(cboEtabDest.Value)) & ", "
                    End If
                End If

                ' A non-blank Carte2 is copied to the destination as quoted text, and the source
                ' value is emptied.
                If rowSource.Band.Columns.Exists("Hote_Carte2") AndAlso _
                   Not IsDBNull(rowSource.Cells("Hote_Carte2").Value) AndAlso _
                   Not rowSource.Cells("Hote_Carte2").Text.Trim.Length = 0 Then
                    'Flag à la source
                    sSetSource &= " Hote_Carte2 = '' ,"

                    'Flag à la dest
                    sSetDest &= " Hote_Carte2 = " & Conversion.Convert.ToTxtBDD(rowSource.Cells("Hote_Carte2").Text) & " ,"
                End If
            End If

            ' Carte3 is handled outside the previous test. It moves only when the destination's
            ' Carte3 is null or blank, and the source is then emptied.
            If rowSource.Band.Columns.Exists("Hote_Carte3") AndAlso _
               Not IsDBNull(rowSource.Cells("Hote_Carte3").Value) AndAlso _
               Not rowSource.Cells("Hote_Carte3").Text.Trim.Length = 0 Then
                'Flag à la source
                If IsDBNull(rowDest.Cells("Hote_Carte3").Value) OrElse _
                  rowDest.Cells("Hote_Carte3").Text.Trim.Length = 0 Then
                    sSetSource &= " Hote_Carte3 = '' ,"

                    'Flag à la dest
                    sSetDest &= " Hote_Carte3 = " & Conversion.Convert.ToTxtBDD(rowSource.Cells("Hote_Carte3").Text) & " ,"
                End If
            End If
        End If

        ' The photo and password are only copied to the destination when its value is null or
        ' blank. The source row is left unchanged.
        If chkIdentite.Checked Then


            '...photo de l'hote...
            If rowSource.Band.Columns.Exists("Hote_Photo") AndAlso _
               Not IsDBNull(rowSource.Cells("Hote_Photo").Value) AndAlso _
               Not rowSource.Cells("Hote_Photo").Text.Trim.Length = 0 Then
                'Flag à la dest
                If IsDBNull(rowDest.Cells("Hote_Photo").Value) OrElse _
                 rowDest.Cells("Hote_Photo").Text.Trim.Length = 0 Then
                    sSetDest &= " Hote_Photo = " & Conversion.Convert.ToTxtBDD(rowSource.Cells("Hote_Photo").Text) & " ,"

                End If
            End If

            '...passe.....
            If rowSource.Band.Columns.Exists("Hote_Pwd") AndAlso _
               Not IsDBNull(rowSource.Cells("Hote_Pwd").Value) AndAlso _
               Not rowSource.Cells("Hote_Pwd").Text.Trim.Length = 0 Then
                'Flag à la dest
                If IsDBNull(rowDest.Cells("Hote_Pwd").Value) OrElse _
                rowDest.Cells("Hote_Pwd").Text.Trim.Length = 0 Then
                    sSetDest &= " Hote_Pwd = " & Conversion.Convert.ToTxtBDD(rowSource.Cells("Hote_Pwd").Text) & " ,"

                End If
            End If
        End If

        ' Every clause ends with a comma. Example: " Hote_Carte = 0 , Hote_Carte_Codee = X, "
        ' becomes " Hote_Carte = 0 , Hote_Carte_Codee = X" after the trailing space and then the
        ' comma are trimmed.
        If sSetSource.Length > 0 Then
            'Update de la source 
            sSetSource = sSetSource.TrimEnd().TrimEnd(",")
            sSqlSource = " UPDATE TSF_Hote" & _
                         " SET " & sSetSource & _
                         " WHERE Hote_Id = " & Hote_Id_Source
            ' The source row is updated before the destination row. If the destination update then
            ' fails, the caller's rollback undoes the source update too.
            If Not BDD.ExecuteUpdate(sSqlSource, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End If

        If sSetDest.Length > 0 Then
            'Update de la dest 
            sSetDest = sSetDest.TrimEnd().TrimEnd(",")
            sSqlDest = " UPDATE TSF_Hote" & _
                       " SET " & sSetDest & _
                       " WHERE Hote_Id = " & Hote_Id_Dest

            If Not BDD.ExecuteUpdate(sSqlDest, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End If


        ' Reached when both needed updates succeeded or when no update was needed.
        Return True

    End Function


#End Region

End Class
#End Region
