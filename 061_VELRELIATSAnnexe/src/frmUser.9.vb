' Manages user groups on the form: deleting a group with its dependent rows, loading each group's
' rights into its grid row, validating group labels, and placing the rights panel under a selected
' row. DeleteGroupeUser clears TSF_UsersInGroupe, TSF_DroitGroupe and then TSF_GroupeUser before
' reloading the grid through SelectListeGroupeUser. ModifGridGroupeUser calls
' SelectListeDroitGroupe to fill dsDroitGroupe. It then stores a Hashtable of rights in each row's
' Tag, which AfficheDroits later reads to fill and position tabDroits. ModeGroupe switches the
' rights controls between editable and locked.
Option Strict Off
Option Explicit On

Imports System.Resources
Imports VELRELIA.[Global]
Imports VELRELIA.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

Partial Public Class frmUser
    Inherits FormTS

    'Définition des ressources

    'Définition des rowSpacing avant appel des droits


    Private Sub DeleteGroupeUser()

        Dim strrequete As String
        Dim lGroupeUserId As Long

        ' Affiche le sablier
        System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Sablier)

        'Ouvre la connection à la base
        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Expects at least one selected row in grdGroupeUser. If the cell text is not a valid
            ' Long, TryParse leaves lGroupeUserId at 0, and the three deletes then target
            ' GroupeUser_Id = 0.
            Long.TryParse(grdGroupeUser.Selected.Rows.Item(0).Cells("GroupeUser_Id").Text, lGroupeUserId)

            ' Deletes run in a fixed order: memberships, then rights, then the group itself. Each
            ' one runs only if the previous one succeeded, so a failure shows the error and leaves
            ' the later tables untouched.
            strrequete = "DELETE "
            strrequete = strrequete & "FROM TSF_UsersInGroupe "
            strrequete = strrequete & "WHERE GroupeUser_Id = " & lGroupeUserId & " "

            If Not BDD.ExecuteDelete(strrequete, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                strrequete = "DELETE "
                strrequete = strrequete & "FROM TSF_DroitGroupe "
                strrequete = strrequete & "WHERE GroupeUser_Id = " & lGroupeUserId & " "

                If Not BDD.ExecuteDelete(strrequete, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    strrequete = "DELETE "
                    strrequete = strrequete & "FROM TSF_GroupeUser "
                    strrequete = strrequete & "WHERE GroupeUser_Id = " & lGroupeUserId & " "

                    If Not BDD.ExecuteDelete(strrequete, False) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                        'Ferme la base de données 
                    ElseIf Not BDD.Close() Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        'Sauvegarde état de la ligne active
                        grdGroupeUser.ActiveRowSave()

                        ' appel procedure d'affichage des groupeUser
                        SelectListeGroupeUser()

                        'Restaure état de la ligne sauvegardée
                        grdGroupeUser.ActiveRowRestaure()
                    End If
                End If
            End If
        End If

        ' Cache le sablier
        System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Fleche)
    End Sub

    Private Sub ModifGridGroupeUser()

        ' The header caption is looked up in the label resources under the key Me.Name & "." &
        ' column key, so each form and column pair needs its own resource entry.
        grdGroupeUser.Bands(0).Columns("GroupeUser_Lib").Header.Caption = rmLibelle.GetObject(Me.Name & "." & grdGroupeUser.Bands(0).Columns("GroupeUser_Lib").Key)
        'Propriétés des colonnes
        grdGroupeUser.Bands(0).Columns("GroupeUser_Id").Hidden = True

        ' The label column is 100 pixels wide, and input is capped at 50 characters.
        grdGroupeUser.Bands(0).Columns("GroupeUser_Lib").Width = 100
        grdGroupeUser.Bands(0).Columns("GroupeUser_Lib").MaxLength = 50

        'Affichage des droits associés aux GroupeUsers
        SelectListeDroitGroupe()

        Dim strfiltre As String
        Dim i As Integer
        Dim rRowOn As UltraGridRow
        Dim adr() As DataRow
        Dim hstDroit As Hashtable

        Dim clsNew As clsDroit
        Dim Droit As Droit

        'Parcours de toutes les lignes de la grille
        For Each rRowOn In grdGroupeUser.Rows
            'Ajout des droits du groupe dans la ligne
            strfiltre = "GroupeUser_Id = " & rRowOn.Cells("GroupeUser_Id").Value & " "
            ' A fresh table for each row keeps one group's rights from leaking into another row's
            ' Tag.
            hstDroit = New Hashtable

            ' Filters the rights already loaded for all groups by SelectListeDroitGroupe, so only
            ' one query is made however many rows the grid has.
            adr = dsDroitGroupe.Tables(0).Select(strfiltre)

            For i = 0 To adr.Length - 1
                ' Any exception skips only the current right. For example, a second row with the
                ' same Droit for one group makes Hashtable.Add throw, so only the first entry is
                ' kept.
                Try
                    clsNew = New clsDroit
                    ' With Option Strict Off, the column value is converted implicitly to Droit,
                    ' and that value becomes the Hashtable key.
                    Droit = adr(i).Item("DroitGroupe_Droit_Soft")

                    clsNew.TypeAcces = adr(i).Item("DroitGroupe_Type_Acces")
                    ' A DBNull particularity is stored as an empty string, so consumers of
                    ' clsDroit never receive DBNull here.
                    clsNew.Particularite = IIf(IsDBNull(adr(i).Item("DroitGroupe_Particularite")), "", adr(i).Item("DroitGroupe_Particularite"))
                    hstDroit.Add(Droit, clsNew)

                Catch
                End Try

            Next

            ' AfficheDroits reads this Tag as the group's rights table when the row is shown.
            rRowOn.Tag = hstDroit
        Next

        'Mise à jour de l'affichage
        grdGroupeUser.UpdateData()

        ' The rights panel starts hidden after a reload; AfficheDroits makes it visible for a
        ' chosen row.
        tabDroits.Visible = False
    End Sub

    ''' <summary>
    ''' Returns False at the first row with a blank label, focusing that cell. It also returns False
    ''' at the first pair of equal labels, compared after trimming and in upper case, showing a
    ''' message and activating the earlier row. Each row is compared only with the rows after it, so
    ''' every pair is checked once. For example, "Admin " and "ADMIN" count as duplicates.
    ''' </summary>
    Private Function IsSaisieValideGroupeUser() As Boolean
        Dim rRowOn As UltraGridRow = Nothing
        Dim Position As Integer

        Position = 0

        System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Sablier)
        For Each rRowOn In grdGroupeUser.Rows
            If rRowOn.Cells("GroupeUser_Lib").Text.Trim = String.Empty Then
                grdGroupeUser.CellFocus(rRowOn.Index, "GroupeUser_Lib")
                Return False
            Else
                'Vérification Unicité du nom
                For Position = rRowOn.Index + 1 To grdGroupeUser.Rows.Count - 1
                    ' Not (a <> b) is simply an equality test between the two normalised labels.
                    If Not rRowOn.Cells("GroupeUser_Lib").Text.ToUpper.Trim <> grdGroupeUser.Rows(Position).Cells("GroupeUser_Lib").Text.ToUpper.Trim Then
                        Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Fleche)
                        'Message ce Groupe Utilisation existe deja
                        MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxExisteGroupeUser"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        rRowOn.Activate()
                        Return False
                    End If
                Next
            End If
        Next rRowOn

        Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Fleche)

        Return True

    End Function

    Private Sub AfficheDroits(ByVal Row As Infragistics.Win.UltraWinGrid.UltraGridRow)
        Dim iHeight As Integer
        Dim iLeft As Integer
        Dim iTop As Integer
        Dim hstDroit As Hashtable


        ' A row with no Tag, such as a newly added row, gets an empty rights table, so
        ' AffectDroits always receives a table.
        If Not Row.Tag Is Nothing Then
            hstDroit = CType(Row.Tag, Hashtable)
        Else
            hstDroit = New Hashtable
        End If

        AffectDroits(hstDroit)

        iHeight = tabDroits.Height

        ' Keeps the row's previous spacing in the form-level iRowSpace before it is overwritten
        ' below.
        iRowSpace = Row.RowSpacingAfter
        ' Opens a gap under the row as tall as the panel plus 4 pixels, so the panel does not
        ' cover the following rows.
        Row.RowSpacingAfter = iHeight + 4
        grdGroupeUser.ActiveRowScrollRegion.ScrollRowIntoView(Row)

        Dim uiEle As UIElement
        uiEle = Row.GetUIElement(grdGroupeUser.ActiveRowScrollRegion)
        ' After the scroll, the panel top sits 2 pixels below the row's bottom edge, in grid
        ' coordinates.
        iTop = uiEle.Rect.Bottom + 2
        ' The left edge aligns with the band's cell area, shifted by the column scroll region's
        ' offset.
        iLeft = grdGroupeUser.Bands(0).GetOrigin(BandOrigin.RowCellArea) + grdGroupeUser.ActiveColScrollRegion.Left

        ' Clips the panel to the space left in the grid. For example, with a grid height of 300,
        ' iTop of 220 and a panel of 150, the height becomes 80.
        If iHeight > grdGroupeUser.Height - iTop Then
            iHeight = grdGroupeUser.Height - iTop
        End If

        ' Adds the grid's Left and Top to convert grid coordinates to parent coordinates. The
        ' width runs to 20 pixels short of the grid's right edge. For example, with Left 10, Width
        ' 500 and iLeft 30, x is 40 and the width is 10+500-20-40 = 450.
        tabDroits.SetBounds(iLeft + grdGroupeUser.Left, iTop + grdGroupeUser.Top, grdGroupeUser.Left + grdGroupeUser.Width - 20 - (iLeft + grdGroupeUser.Left), iHeight)
        tabDroits.Visible = True

    End Sub


    ''' <summary>
    ''' Replaces dsDroitGroupe with the rights of every group in one unfiltered query; per-group
    ''' filtering happens in ModifGridGroupeUser.
    ''' </summary>
    Private Sub SelectListeDroitGroupe()

        Dim strrequete As String

        ' Affiche le sablier
        System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Sablier)

        'Ajout de la requete
        strrequete = "SELECT GroupeUser_Id, DroitGroupe_Droit_Soft, DroitGroupe_Type_Acces, DroitGroupe_Particularite "
        strrequete = strrequete & "FROM TSF_DroitGroupe "

        'Execute la requete
        dsDroitGroupe = New DataSet
        ' On failure the error is shown, and dsDroitGroupe stays as the new empty DataSet.
        If Not BDD.ExecuteSelect(strrequete, "DroitGroupe", dsDroitGroupe) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        ' Cache le sablier
        System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Fleche)
    End Sub

    ''' <summary>
    ''' Saisie True enables every listed rights control and False disables them all. A new rights
    ''' option must be added here, or it will not follow the group's edit mode.
    ''' </summary>
    Private Sub ModeGroupe(ByVal Saisie As Boolean)
        optConfigurationLogiciel.Enabled = Saisie

        optOutilsMaintenance.Enabled = Saisie
        optAdministrationBaseDonnees.Enabled = Saisie
        optOperationsDebutAnneeScolaire.Enabled = Saisie
        optImportationDonnees.Enabled = Saisie
        optAdministrationUtilisateurs.Enabled = Saisie
        optGestionOppositions.Enabled = Saisie
        optGestionCarteRemplace.Enabled = Saisie
        optExportationDonnees.Enabled = Saisie
        grdEtablissementAutoriseAffichage.Enabled = Saisie
        cboEtablissementAfficherDemarrage.Enabled = Saisie
        optFichesEleves.Enabled = Saisie
        optFichesCommensaux.Enabled = Saisie
        optFichesDivisions.Enabled = Saisie
        optCarteJetableVisualisation.Enabled = Saisie
        optCarteJetableEdition.Enabled = Saisie
        optCarteJetableConsommationManuelle.Enabled = Saisie
        optCarteJetableActivation.Enabled = Saisie
        optCarteJetableBrulage.Enabled = Saisie
        optCarteJetableEncaissement.Enabled = Saisie

        optSelf.Enabled = Saisie
        optSelfHistorique.Enabled = Saisie
        optSelfEdition.Enabled = Saisie
        optSelfVisualisation.Enabled = Saisie
        optSelfExecution.Enabled = Saisie
        optSelfConfiguration.Enabled = Saisie
        optSelfPlageHoraire.Enabled = Saisie

        optAideVisualisation.Enabled = Saisie
        optAideHistorique.Enabled = Saisie
        optAideEdition.Enabled = Saisie
        optAideConfiguration.Enabled = Saisie

        optReservationVisualisation.Enabled = Saisie
        optReservationHistorique.Enabled = Saisie
        optReservationEdition.Enabled = Saisie
        optReservationConfiguration.Enabled = Saisie

        optCafeteriaVisualisation.Enabled = Saisie
        optCafeteriaHistorique.Enabled = Saisie
        optCafeteriaEdition.Enabled = Saisie
        optCafeteriaEncaissement.Enabled = Saisie
        optCafeteriaConfiguration.Enabled = Saisie
        optCafeteriaPlageHoraire.Enabled = Saisie

        optRetardVisualisation.Enabled = Saisie
        optRetardHistorique.Enabled = Saisie
        optRetardEdition.Enabled = Saisie
        optRetardConfiguration.Enabled = Saisie

        optAccesVisualisation.Enabled = Saisie
        optAccesHistorique.Enabled = Saisie
        optAccesEdition.Enabled = Saisie
        optAccesTelecommande.Enabled = Saisie
        optAccesConfiguration.Enabled = Saisie

        optPhotocopieVisualisation.Enabled = Saisie
        optPhotocopieHistorique.Enabled = Saisie
        optPhotocopieEdition.Enabled = Saisie
        optPhotocopieConfiguration.Enabled = Saisie

        optGestClefVisualisation.Enabled = Saisie
        optGestClefEdition.Enabled = Saisie
        optGestClefHistorique.Enabled = Saisie
        optGestClefConfiguration.Enabled = Saisie

        optComptabiliteVisualisation.Enabled = Saisie
        optComptabiliteEdition.Enabled = Saisie
        optComptabiliteConfiguration.Enabled = Saisie
        optEncaissement.Enabled = Saisie
        optPrelevement.Enabled = Saisie
        optRemboursement.Enabled = Saisie
        optTransfert.Enabled = Saisie
        optFacturation.Enabled = Saisie
        optReaffectation.Enabled = Saisie
        optPaiementSepare.Enabled = Saisie

        optELRETRAVisualisation.Enabled = Saisie
        optELRETRAEdition.Enabled = Saisie
        optELRETRAValidationEdition.Enabled = Saisie
        optELRETRAConfiguration.Enabled = Saisie
        optELRETRAModificationFiche.Enabled = Saisie
        optELRETRAModificationMultiple.Enabled = Saisie
        optELRETRAMaintenance.Enabled = Saisie
        optELRETRAContentieux.Enabled = Saisie

        optSondageVisualisation.Enabled = Saisie
        optSondageHistorique.Enabled = Saisie
        optSondageEdition.Enabled = Saisie
        optSondageConfiguration.Enabled = Saisie

        optArticleAVendreVisualisation.Enabled = Saisie
        optArticleAVendreHistorique.Enabled = Saisie
        optArticleAVendreEdition.Enabled = Saisie
        optArticleAVendreConfiguration.Enabled = Saisie
    End Sub


End Class
