' Maintains the TSC_Majoration rows in an editable grid and links a chosen row to hosts.
' ChargeFeuille sets consultation mode, builds the application and type value lists, then fills
' the grid through SelectListeMajoration, which calls ModifGridMajoration to format it. The grid
' row events give each row its own usage and object lists, chosen by the row's application.
' Ajouter or Modifier put the grid in edit mode and ModeControl disables the host buttons; Valider
' then runs IsSaisieValideMajoration followed by InsertMajoration or UpdateMajoration, while
' Annuler reloads the grid. cmdAppliquerMajoration writes TSC_HoteMajoration links for hosts
' picked in a dialog within one transaction, and cmdListeHote lists the hosts linked to the
' selected row.
Option Explicit On 

Imports VELRELIA.[Global]
Imports VELRELIA.Conversion
Imports VELRELIA.Validation
Imports VELRELIA.ControlsLook
Imports VELRELIA.Affichage

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors


''' --------------------------------------------------------------------------------
''' <summary>
'''     Gestion des majorations.
''' </summary>
''' <remarks>
''' </remarks>
''' --------------------------------------------------------------------------------
Public Class frmMajoration
    Inherits VELRELIA.Forms.FormTS
    '--> Déclaration des variables lier aux resources <--'
    Private rmMessage As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Both resource managers are read with keys made of the form Name, a dot and a suffix:
    ''' rmMessage supplies message box texts and the type labels, and rmLibelle supplies the grid
    ''' column captions keyed by column key.
    ''' </summary>
    Private rmLibelle As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", GetType(Ressources.Ressources).Assembly)

    '--> Déclaration des variables concernant les données <--'
    Private ListAppliMajoration As New ValueList
    ''' <summary>
    ''' Holds two entries, 0 and 1, built by SelectListeTypeMajoration. Every Majoration_Type option
    ''' set editor is built from it, so it must be filled before the grid is formatted or a row is
    ''' added.
    ''' </summary>
    Private ListTypeMajoration As New ValueList

#Region " Code généré par le Concepteur Windows Form "

    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

    End Sub

#End Region

#Region " Gestion des événements de la grille "
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     Traitement à réaliser suite à la modification d'une valeur de cellule
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub grdMajoration_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdMajoration.CellChange
        Dim appli_Id As Integer
        ' Only the application and object columns react to edits. Any other column key matches no
        ' case and leaves the row unchanged.
        Select Case e.Cell.Column.Key.ToUpper
            Case "Appli_Id".ToUpper
                '--> Changer la liste des usages, quand on change de produit <--'
                appli_Id = CInt(ListAppliMajoration.ValueListItems(ListAppliMajoration.FindStringExact(e.Cell.Row.Cells("Appli_Id").Text)).DataValue)
                ' The usage and object lists are set on this row's cells only, so other rows keep
                ' their lists. Values already held in those two cells are not reset here.
                Dim ListUsage As ValueList = Liste.ListeUsage(appli_Id)
                e.Cell.Row.Cells("Majoration_Usage").ValueList = ListUsage
                Dim listAnomalie As ValueList = Liste.ListeMajorationObjet(appli_Id)
                e.Cell.Row.Cells("Majoration_Objet").ValueList = listAnomalie

            Case "Majoration_Objet".ToUpper
                '--> Dés que l'on change l'objet, Si c'est une réduction de stagiaire,
                '--> alors forcer l'usage et le produit <--'
                If e.Cell.ValueList.GetValue(e.Cell.Text, 0) = Majoration.Reduc_Stagiaire Then
                    e.Cell.Row.Cells("Appli_Id").Value = 1
                    e.Cell.Row.Cells("Majoration_Usage").Value = 3
                    '--> Impossible de changer ces colonnes <--'
                    e.Cell.Row.Cells("Appli_Id").Activation = Activation.NoEdit
                    e.Cell.Row.Cells("Majoration_Usage").Activation = Activation.NoEdit
                Else
                    '--> Possibilité de choisir l'usage et l'appli qd ce n'est pas une réduction de stagiaire <--'
                    e.Cell.Row.Cells("Appli_Id").Activation = Activation.AllowEdit
                    e.Cell.Row.Cells("Majoration_Usage").Activation = Activation.AllowEdit
                End If
        End Select
    End Sub
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     Evénement avant l'affichage d'une ligne
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub grdMajoration_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles grdMajoration.InitializeRow
        ' A DBNull application id becomes 0 before the lists are built, so the list builders
        ' always receive an integer.
        Dim appli_Id As Integer = IIf(IsDBNull(e.Row.Cells("Appli_Id").Value), 0, e.Row.Cells("Appli_Id").Value)
        e.Row.Cells("Majoration_Usage").ValueList = Liste.ListeUsage(appli_Id)
        Dim ListMajorationObjet As ValueList = Liste.ListeMajorationObjet(appli_Id)
        ' Only this path inserts a blank first entry with a Nothing data value, so a loaded row
        ' can show no object. IsSaisieValideMajoration later rejects any row whose object text is
        ' empty.
        ListMajorationObjet.ValueListItems.Insert(0, Nothing, String.Empty)
        e.Row.Cells("Majoration_Objet").ValueList = ListMajorationObjet
    End Sub
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     Evénement sélection d'une cellule
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub grdMajoration_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdMajoration.KeyPress
        ' Filtering applies only while the amount column is the active cell. Other columns accept
        ' every key.
        If grdMajoration.ActiveCell.Column.Key.ToUpper() = "Majoration_Montant".ToUpper Then
            If e.KeyChar = "." Or e.KeyChar = "," Then
                ' A point or comma is accepted only when the text holds neither yet, and it is
                ' replaced by the environment's decimal separator. For example, typing ',' after
                ' '12' appends the local separator, while typing '.' into '12,5' is swallowed.
                If grdMajoration.ActiveCell.Text.IndexOf(".") = -1 And grdMajoration.ActiveCell.Text.IndexOf(",") = -1 Then
                    e.KeyChar = Environnement.Environnement.GetDecimalSeparator
                Else
                    e.Handled = True
                End If
            ElseIf Asc(e.KeyChar) <> 8 Then
                If VELRELIA.Validation.Validate.IsValidKey(CShort(Asc(e.KeyChar)), VELRELIA.Validation.Validate.TypeSaise.TousNumerique) = False Then e.Handled = True
            End If
        End If
    End Sub
#End Region

#Region " Gestion des clicks sur les boutons "
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     Traitement à réalisé sur le click du bouton d'ajout.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub BoutonsMajoration_AjouterClick() Handles BoutonsMajoration.AjouterClick
        grdMajoration.ModeEdit = ModeEdit.Ajout

        Dim vOption As OptionSetEditor
        Dim vSettings As DefaultEditorOwnerSettings
        ' AddNew on band 0 appends the row that InsertMajoration later reads as the last grid row.
        ' AddNew also raises InitializeRow, which gives the row its usage and object lists.
        Dim vUltraRow As UltraGridRow = grdMajoration.Bands(0).AddNew

        vSettings = New DefaultEditorOwnerSettings
        vSettings.DataType = GetType(String)
        vSettings.ValueList = ListTypeMajoration
        ' This row needs its own option set editor because ModifGridMajoration only assigned
        ' editors to rows that existed when the grid was last filled.
        vOption = New OptionSetEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(vSettings))
        vUltraRow.Cells("Majoration_Type").Editor = vOption

        ' New rows default to type 0 (the first entry of ListTypeMajoration), application 1 and
        ' the auto-force flag False.
        vUltraRow.Cells("Majoration_Type").Value = 0
        vUltraRow.Cells("Appli_Id").Value = 1
        ' The usage list read here was put on the cell by InitializeRow. Usage 3 is set only when
        ' that list has text for value 3, otherwise the cell stays empty.
        If vUltraRow.Cells("Majoration_Usage").ValueList.GetText(3, 0) <> "" Then _
            vUltraRow.Cells("Majoration_Usage").Value = 3
        vUltraRow.Cells("Majoration_AutoForcer_Anomalie_Self").Value = False

        ' Focus moves to the label, which is the first value validation requires.
        grdMajoration.CellFocus(vUltraRow.Index, "Majoration_Lib")

        ' From this point the apply and host list buttons stay disabled until Valider succeeds or
        ' Annuler runs.
        ModeControl(True)
    End Sub
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     Traitement à réalisé sur le click du bouton de modification.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub BoutonsMajoration_ModifierClick() Handles BoutonsMajoration.ModifierClick
        ' Modify mode only unlocks the grid. Any row may be edited, and UpdateMajoration writes
        ' every row whose DataChanged flag is set.
        grdMajoration.ModeEdit = ModeEdit.Modification
        ModeControl(True)
    End Sub
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     Traitement à réalisé sur le click du bouton suppression.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub BoutonsMajoration_SupprimerClick() Handles BoutonsMajoration.SupprimerClick
        ' Afficher un message pour confirmation et supprimer l'enregistrement sélectionné
        If grdMajoration.Selected.Rows.Count > 0 Then
            ' After a Yes, DeleteMajoration removes only the first selected row, even when several
            ' rows are selected.
            If MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSupprMajoration"), Application.ProductName, _
                               MessageBoxButtons.YesNo) = DialogResult.Yes Then
                DeleteMajoration()
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxSelectMajoration"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     Traitement à réalisé sur le click du bouton de validation.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub BoutonsMajoration_ValiderClick() Handles BoutonsMajoration.ValiderClick
        ' The save to run is chosen from the button bar's ModeEdit: add mode inserts the last row
        ' and modify mode updates the changed rows.
        If IsSaisieValideMajoration() Then
            If BoutonsMajoration.ModeEdit = ModeEdit.Ajout Then
                InsertMajoration()
            ElseIf BoutonsMajoration.ModeEdit = ModeEdit.Modification Then
                UpdateMajoration()
            End If

            grdMajoration.ModeEdit = ModeEdit.Consultation
            ModeControl(False)
        Else
            ' Setting Cancel tells the button bar that validation failed. The grid mode and
            ' ModeControl state are left unchanged, so editing continues on the cell that
            ' validation focused.
            BoutonsMajoration.Cancel = True
        End If
    End Sub
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     Traitement à réalisé sur le click du bouton d'annulation.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub BoutonsMajoration_AnnulerClick() Handles BoutonsMajoration.AnnulerClick
        ' Reloading from the database discards unsaved edits and any row created by AddNew.
        grdMajoration.ModeEdit = ModeEdit.Consultation
        '--> Ajouter le 29/08/2005. Modif suite à la r'version du delete. <--'
        SelectListeMajoration()
        ModeControl(False)
    End Sub
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     Appliquer la majoration à un ensemble d'hotes
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub cmdAppliquerMajoration_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAppliquerMajoration.Click
        ' Requires a selected majoration, and only the first selected row is applied.
        If grdMajoration.Selected.Rows.Count > 0 Then
            Dim vFrmSelectHote As New VELRELIA.Forms.frmHoteSelect
            ' The host picker opens with its blocked, hidden and deleted filters set to False, and
            ' it allows several hosts to be chosen.
            vFrmSelectHote.FiltreFicheBloque = False
            vFrmSelectHote.FiltreFicheCache = False
            vFrmSelectHote.FiltreFicheSupprime = False
            '--> Sélection multiple possible <--'
            vFrmSelectHote.selMode.ValeurDisabled = CStr(1)

            If vFrmSelectHote.ShowDialog = DialogResult.OK Then
                ' Valeur holds the chosen host ids joined by commas. For example, '12,15,40'
                ' splits into three ids, and the count 3 appears in the confirmation message.
                If vFrmSelectHote.Valeur.Trim <> "" Then
                    Dim sHote_Id As String = vFrmSelectHote.Valeur
                    Dim sTab() As String = sHote_Id.Split(CChar(","))
                    Dim numHote As Integer
                    Dim vUltraRow As UltraGridRow = Nothing
                    Dim SQL As String
                    '--> Demander confirmation avant d'appliquer <--'
                    If MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxConfirmeAppliquer1") & " " & sTab.Length & " " & rmMessage.GetString(Name & ".MsgBoxConfirmeAppliquer2"), _
                                       Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.No Then

                        ' Only an answer of No stops here, and No is the default button. Once past
                        ' this point, every link for the chosen hosts is written in a single
                        ' transaction that CommitTransaction completes.
                        Cursor.Current = Curseur(curseurs.Attente)
                        '--> Lancer la transaction <--'
                        If BDD.Open() = False Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        ElseIf BDD.BeginTransaction() = False Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If

                        ' The first selected row supplies the majoration id and the application,
                        ' type, usage and object values used to find an equivalent link for each
                        ' host.
                        vUltraRow = grdMajoration.Selected.Rows(0)
                        For numHote = 0 To sTab.Length - 1
                            '--> Vérifier si cette majoration existe déjà <--'
                            SQL = "SELECT TSC_Majoration.Majoration_Id "
                            SQL &= " FROM TSC_Majoration "
                            SQL &= " INNER JOIN TSC_HoteMajoration ON TSC_Majoration.Majoration_Id = TSC_HoteMajoration.Majoration_Id "
                            ' The lookup looks for a majoration already linked to this host that
                            ' has the same application, type, usage and object as the selected
                            ' one.
                            SQL &= " WHERE TSC_HoteMajoration.Hote_Id = " & sTab(numHote)
                            SQL &= " AND TSC_Majoration.Appli_Id = " & vUltraRow.Cells("Appli_Id").Value
                            SQL &= " AND TSC_Majoration.Majoration_Type = " & vUltraRow.Cells("Majoration_Type").Value
                            SQL &= " AND TSC_Majoration.Majoration_Usage = " & vUltraRow.Cells("Majoration_Usage").Value
                            SQL &= " AND TSC_Majoration.Majoration_Objet = " & vUltraRow.Cells("Majoration_Objet").Value

                            Dim vDs As New DataSet
                            If BDD.ExecuteSelect(SQL, "Majoration", vDs, False) = False Then
                                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                GoTo eh_Try
                            End If
                            ' With no match a new link is inserted; otherwise the matching link is
                            ' repointed. For example, if host 12 is linked to majoration 7 with
                            ' the same four values, applying majoration 9 changes that link from 7
                            ' to 9.
                            If vDs.Tables(0).Rows.Count = 0 Then
                                '--> La majoration n'existe pas déjà, création do nouveau <--'
                                SQL = "INSERT INTO TSC_HoteMajoration "
                                SQL &= " (Hote_Id, Majoration_Id) "
                                SQL &= " VALUES( "
                                SQL &= sTab(numHote) & ", "
                                SQL &= vUltraRow.Cells("Majoration_Id").Value & " "
                                SQL &= ") "

                                If BDD.ExecuteInsert(SQL, False) = False Then
                                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    GoTo eh_Try
                                End If
                            Else
                                '--> Cette majoration est déjà associér à cet hôte, on la remplace par la nouvelle <--'
                                SQL = "UPDATE TSC_HoteMajoration "
                                SQL &= " SET "
                                SQL &= " Majoration_Id = " & vUltraRow.Cells("Majoration_Id").Value
                                SQL &= " WHERE Hote_Id = " & sTab(numHote)
                                ' Only the first row returned by the lookup is replaced. If the
                                ' host already has the selected majoration, the update writes the
                                ' same id back.
                                SQL &= " AND Majoration_Id = " & vDs.Tables(0).Rows(0)("Majoration_Id")

                                If BDD.ExecuteUpdate(SQL, False) = False Then
                                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    GoTo eh_Try
                                End If
                            End If
                        Next

                        If BDD.CommitTransaction() = False Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                        If BDD.Close() = False Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                    End If
eh_Try:
                    ' This point is reached after the commit, after the user declines the
                    ' confirmation, or through the jumps taken when a statement in the loop fails.
                    Cursor.Current = Curseur(Curseurs.Defaut)
                End If
            End If
            ' The picker is disposed once its dialog has been handled, whether or not any host was
            ' chosen.
            vFrmSelectHote.Dispose()
            vFrmSelectHote = Nothing
        Else
            MessageBox.Show(CStr(rmMessage.GetObject(Name & ".MsgBoxSelectMajoration")), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

#End Region

#Region " Accéder à la liste des hôtes possédant la majoration sélectionnée "
    ''' <summary>
    ''' Counts the hosts linked to the selected majoration and gathers their ids into one comma
    ''' list. Only hosts that are not deleted, hidden or blocked and belong to an authorised
    ''' establishment are kept, and, unless bVisuDivisionSortante is on, hosts attached to a
    ''' division flagged Division_Sortante are excluded.
    ''' </summary>
    Private Sub cmdListeHote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdListeHote.Click
        If grdMajoration.Selected.Rows.Count > 0 Then
            Dim dsRes As New DataSet
            ' An aggregate with no GROUP BY returns one row even when nothing matches. That is why
            ' the emptiness test below checks the list text and not only the row count; a DBNull
            ' list gives an empty string.
            Dim SQL As String = "  SELECT COUNT(TSC_HoteMajoration.Hote_Id) AS NbHotes, GROUP_CONCAT(TSC_HoteMajoration.Hote_Id::text) AS lstHote_Id "
            SQL &= " FROM TSC_HoteMajoration "
            SQL &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = TSC_HoteMajoration.Hote_Id "
            SQL &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
            SQL &= " WHERE Majoration_Id = " & grdMajoration.Selected.Rows(0).Cells("Majoration_Id").Text
            '--> Visualiser uniquement les hôtes des établissements autorisés.<--'
            '--> Visualiser uniquement les hôtes visibles par le user en cours <--'
            '--> Modifié le 20/08/2012.  Clause SQL sur TSF_Division modifiée : <--'
            '-->                     On ne verra plus les hôtes rattachés à une division sortante <--'
            SQL &= "  AND TSF_Hote.Hote_Supprime = False "
            SQL &= "  AND TSF_Hote.Hote_Cache = False "
            SQL &= "  AND TSF_Hote.Hote_Fiche_Bloque = False "
            ' A host with no division always passes this filter. A host with a division passes
            ' only when that division is not flagged as outgoing.
            If ConfigTS.Value("bVisuDivisionSortante", False) = False Then
                SQL &= "AND (   (TSF_Hote.Division_Id IS NOT Null AND TSF_Division.Division_Sortante = False) "
                SQL &= vbTab & "  OR TSF_Hote.Division_Id IS Null) "
            End If
            ' The text returned by GetListEtab is placed as is inside the IN list.
            SQL &= "   AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
            '------------------------------------------------------------------'

            If BDD.ExecuteSelect(SQL, "ListeHote", dsRes) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                If dsRes.Tables(0).Rows.Count = 0 OrElse dsRes.Tables(0).Rows(0)("lstHote_Id").ToString.Length = 0 Then
                    MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucunHote"), Application.ProductName, _
                       MessageBoxButtons.OK)
                Else
                    ' The list form opens as an MDI child of the main window. It receives the ids
                    ' as text and a title built from the count and the majoration label.
                    Dim fListe As New frmHoteListe
                    fListe.MdiParent = Variables.fMain
                    fListe.HoteId_List = CStr(dsRes.Tables(0).Rows(0)("lstHote_Id"))
                    fListe.Titre = "Liste des " & dsRes.Tables(0).Rows(0)("NbHotes") & " hôtes pouvant recevoir la majoration '" & grdMajoration.Selected.Rows(0).Cells("Majoration_Lib").Text & "'"
                    fListe.ChargeFeuille()
                End If
            End If
        Else

            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectMajoration"), Application.ProductName, _
               MessageBoxButtons.OK)
        End If
    End Sub

#End Region

#Region " Chargement des différentes listes déroulantes disponibles "

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     Remplir le combo des type de Majoration
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub SelectListeTypeMajoration()
        Dim ListTemp As New ValueList

        Cursor.Current = Curseur(curseurs.Attente)

        ' The data values are the strings '0' and '1', and the labels come from the message
        ' resources. The finished list then replaces ListTypeMajoration.
        ListTemp.ValueListItems.Add(CStr(0), rmMessage.GetString(Name & ".TypeMajorationMontant"))
        ListTemp.ValueListItems.Add(CStr(1), rmMessage.GetString(Name & ".TypeMajorationPourcentage"))

        ListTypeMajoration = ListTemp

        Cursor.Current = Curseur(curseurs.Defaut)
    End Sub
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     Remplir la grille des Majorations
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub SelectListeMajoration()
        Cursor.Current = Curseur(curseurs.Attente)

        ' Réinitialisation de la table
        Dim SQL As String = "SELECT Majoration_Id, Majoration_Lib, Appli_Id, Majoration_Usage, Majoration_Objet, "
        SQL &= vbTab & "Majoration_Montant, Majoration_Type, Majoration_AutoForcer_Anomalie_Self "
        SQL &= "FROM TSC_Majoration "
        SQL &= "ORDER BY Majoration_Lib "

        ' After every fill, ModifGridMajoration runs to reapply captions, value lists, editors and
        ' the amount conversion to the newly loaded rows.
        grdMajoration.RempliGrid(SQL, True, False, False, False)
        ModifGridMajoration()
        Cursor.Current = Curseur(curseurs.Defaut)
    End Sub

#End Region

#Region " Fonctions d'insertion, suppression et modification des lignes à la table "
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     Insérer une nouvelle majoration
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub InsertMajoration()
        Cursor.Current = Curseur(curseurs.Attente)

        ' The row to insert is taken as the last grid row, which relies on AddNew having appended
        ' it at the end.
        Dim vUltraRow As UltraGridRow = grdMajoration.Rows(grdMajoration.Rows.Count - 1)
        Dim SQL As String = "INSERT INTO TSC_Majoration "
        SQL &= vbTab & "(Majoration_Id, Appli_Id, Majoration_Lib, Majoration_Montant, Majoration_Type, Majoration_Usage, Majoration_Objet, Majoration_AutoForcer_Anomalie_Self) "
        SQL &= "VALUES ("
        ' The database evaluates NextId('TSC_Majoration') to produce the new key, so the grid
        ' never supplies Majoration_Id on insert.
        SQL &= vbTab & "NextId('TSC_Majoration'), "
        SQL &= vUltraRow.Cells("Appli_Id").Value & ", "
        SQL &= VELRELIA.Conversion.Convert.ToTxtBDD(vUltraRow.Cells("Majoration_Lib").Text) & ", "
        ' The amount is shown as a decimal and is converted back here with AmountToInteger, the
        ' reverse of the AmountToDecimal applied in ModifGridMajoration.
        SQL &= VELRELIA.Conversion.Convert.AmountToInteger(vUltraRow.Cells("Majoration_Montant").Value) & ", "
        SQL &= vUltraRow.Cells("Majoration_Type").Value & ", "
        SQL &= vUltraRow.Cells("Majoration_Usage").Value & ", "
        SQL &= vUltraRow.Cells("Majoration_Objet").Value & ","
        SQL &= vUltraRow.Cells("Majoration_AutoForcer_Anomalie_Self").Value & ")"

        If BDD.ExecuteInsert(SQL) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' The grid is reloaded only on success, which also brings in the key the database
            ' assigned to the new row.
            SelectListeMajoration()
        End If

        Cursor.Current = Curseur(curseurs.Defaut)
    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     Modifier la ou les majorations dont les informations ont été changées
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub UpdateMajoration()
        Cursor.Current = Curseur(curseurs.Attente)
        '--> Lancer la transaction <--'
        If BDD.Open() = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        ElseIf BDD.BeginTransaction() = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        '--> Déclaration des variables <--'
        Dim SQL As String
        Dim vRow As Infragistics.Win.UltraWinGrid.UltraGridRow

        ' Each row with DataChanged set gets a full UPDATE of every editable column. All rows are
        ' written in one transaction, so several rows changed in one session are committed
        ' together.
        For Each vRow In grdMajoration.Rows
            If vRow.DataChanged Then
                SQL = "UPDATE TSC_Majoration "
                SQL &= "SET "
                SQL &= vbTab & "Appli_Id = " & vRow.Cells("Appli_Id").Value & ", "
                SQL &= vbTab & "Majoration_Lib = " & VELRELIA.Conversion.Convert.ToTxtBDD(vRow.Cells("Majoration_Lib").Text) & ", "
                SQL &= vbTab & "Majoration_Montant = " & VELRELIA.Conversion.Convert.AmountToInteger(vRow.Cells("Majoration_Montant").Value) & ", "
                SQL &= vbTab & "Majoration_Type = " & vRow.Cells("Majoration_Type").Value & ", "
                SQL &= vbTab & "Majoration_Usage = " & vRow.Cells("Majoration_Usage").Value & ", "
                SQL &= vbTab & "Majoration_Objet = " & vRow.Cells("Majoration_Objet").Value & ", "
                SQL &= vbTab & "Majoration_AutoForcer_Anomalie_Self = " & vRow.Cells("Majoration_AutoForcer_Anomalie_Self").Value & " "
                ' The target row is identified by the text of the hidden Majoration_Id column.
                SQL &= "WHERE Majoration_Id = " & vRow.Cells("Majoration_Id").Text & " "

                If BDD.ExecuteUpdate(SQL, False) = False Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo eh_Try
                End If
            End If
        Next

        If BDD.CommitTransaction() = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If BDD.Close() = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        '--> Remplir les grilles <--'
        SelectListeMajoration()

eh_Try:
        ' A failed update jumps here, skipping both the commit and the reload.
        Cursor.Current = Curseur(Curseurs.Defaut)


    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     Supprimer une majoration
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub DeleteMajoration()
        Cursor.Current = Curseur(curseurs.Attente)

        Dim SQL As String = "DELETE "
        SQL &= "FROM TSC_Majoration "
        ' Only the first selected row is deleted, identified by its Majoration_Id text.
        SQL &= "WHERE Majoration_Id = " & grdMajoration.Selected.Rows(0).Cells("Majoration_Id").Text & " "

        If BDD.ExecuteDelete(SQL) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' The active row position is saved before the reload and restored after it, so the
            ' user's place in the grid is kept across the refresh.
            grdMajoration.ActiveRowSave()
            SelectListeMajoration()
            grdMajoration.ActiveRowRestaure()
        End If
        Cursor.Current = Curseur(curseurs.Defaut)
    End Sub

#End Region

#Region " Mise en forme de la grille "

    '''--------------------------------------------------------------------------------
    ''' <summary>
    '''     Fonction permettant de modidier le format de aux données de la grille des Majorations
    ''' </summary>
    ''' <remarks>
    '''     La libellé des colonnes est également modifié pour que celui ci soit 
    '''     intégrable dans le ressource
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub ModifGridMajoration()
        ' -- Variables
        Dim vUltraBand As UltraGridBand = grdMajoration.Bands(0)
        Dim vUltraColumn As UltraGridColumn
        Dim vOption As OptionSetEditor
        Dim vSettings As DefaultEditorOwnerSettings
        Dim vUltraRow As UltraGridRow

        ' -- Changer les libéllés des colonnes
        For Each vUltraColumn In vUltraBand.Columns
            ' Each caption is looked up in rmLibelle as the form Name, a dot and the column key,
            ' for example Name plus '.Majoration_Lib'.
            vUltraColumn.Header.Caption = rmLibelle.GetString(Name & "." & vUltraColumn.Key)
        Next

        ' -- Définitions pour toutes les lignes
        vUltraBand.Columns("Majoration_Id").Hidden = True
        vUltraBand.Columns("Majoration_Lib").Width = 160
        vUltraBand.Columns("Appli_Id").Width = 80
        vUltraBand.Columns("Majoration_Usage").Width = 120
        vUltraBand.Columns("Majoration_Montant").Width = 70
        vUltraBand.Columns("Majoration_Objet").Width = 180
        vUltraBand.Columns("Majoration_AutoForcer_Anomalie_Self").Width = 100

        ' The label is limited to 20 characters. The amount mask nnn.nn allows up to three integer
        ' digits and two decimals, for example 125.50.
        vUltraBand.Columns("Majoration_Lib").MaxLength = 20
        vUltraBand.Columns("Majoration_Montant").MaskInput = "nnn.nn"
        vUltraBand.Columns("Majoration_Montant").CellAppearance.TextHAlign = HAlign.Right
        vUltraBand.Columns("Appli_Id").ValueList = ListAppliMajoration
        vUltraBand.Columns("Appli_Id").Style = ColumnStyle.DropDownList
        vUltraBand.Columns("Appli_Id").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate
        vUltraBand.Columns("Majoration_Usage").Style = ColumnStyle.DropDownList
        ' The usage and object lists are cleared at column level because each row gets its own
        ' lists in InitializeRow and CellChange.
        vUltraBand.Columns("Majoration_Usage").ValueList = Nothing
        vUltraBand.Columns("Majoration_Usage").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate
        vUltraBand.Columns("Majoration_Objet").Style = ColumnStyle.DropDownList
        vUltraBand.Columns("Majoration_Objet").ValueList = Nothing
        vUltraBand.Columns("Majoration_Objet").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        ' -- Définition variables locales
        vSettings = New DefaultEditorOwnerSettings
        vSettings.DataType = GetType(String)
        vSettings.ValueList = ListTypeMajoration
        ' A single option set editor built from ListTypeMajoration is shared by every row loaded
        ' in this pass.
        vOption = New OptionSetEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(vSettings))

        ' -- Définition pour chaque ligne
        For Each vUltraRow In grdMajoration.Rows
            ' Stored amounts are converted to decimals for display. InsertMajoration and
            ' UpdateMajoration convert them back with AmountToInteger.
            vUltraRow.Cells("Majoration_Montant").Value = VELRELIA.Conversion.Convert.AmountToDecimal(vUltraRow.Cells("Majoration_Montant").Value)
            vUltraRow.Cells("Majoration_Type").Editor = vOption
        Next vUltraRow

        ' UpdateData pushes the converted amount values from the grid into its data source.
        grdMajoration.UpdateData()
    End Sub

#End Region


    ''' <summary>
    ''' Checks every row in order and stops at the first row missing a label, application, usage,
    ''' object or amount. It focuses that cell with a message and returns False, and returns True
    ''' only when every row is complete. The amount text is trimmed first, so spaces alone count as
    ''' empty.
    ''' </summary>
    Private Function IsSaisieValideMajoration() As Boolean
        ' -- Vérifier que toutes les données sont saisies
        Dim vUltraRow As UltraGridRow = Nothing

        For Each vUltraRow In grdMajoration.Rows
            If vUltraRow.Cells("Majoration_Lib").Text = String.Empty Then
                grdMajoration.CellFocus(vUltraRow.Cells("Majoration_Lib"), "Indiquez un libellé")
                Return False
            ElseIf vUltraRow.Cells("Appli_Id").Text = String.Empty Then
                grdMajoration.CellFocus(vUltraRow.Cells("Appli_Id"), "Indiquez sur quelle application sera affecté cette majoration")
                Return False
            ElseIf vUltraRow.Cells("Majoration_Usage").Text = String.Empty Then
                grdMajoration.CellFocus(vUltraRow.Cells("Majoration_Usage"), "Indiquez sur quelle usage sera appliquée la majoration")
                Return False
            ElseIf vUltraRow.Cells("Majoration_Objet").Text = String.Empty Then
                grdMajoration.CellFocus(vUltraRow.Cells("Majoration_Objet"), "Indiquez sur quelle anomalie sera appliquée la majoration")
                Return False
            ElseIf vUltraRow.Cells("Majoration_Montant").Text.Trim = String.Empty Then
                grdMajoration.CellFocus(vUltraRow.Cells("Majoration_Montant"), "Un montant ou un taux doit être saisi")
                Return False
            End If
        Next

        Return True
    End Function

#Region " Initialisation de la form "

    '''--------------------------------------------------------------------------------
    ''' <summary>
    '''     Chargement et Initialisation du Formulaire
    ''' </summary>
    ''' <remarks>
    '''     A partir d'ici, on visualise le formulaire
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Public Overrides Sub ChargeFeuille()

        ' The form starts in consultation mode, and button access depends on the Comptable right.
        BoutonsMajoration.ModeEdit = ModeEdit.Consultation
        grdMajoration.ModeEdit = ModeEdit.Consultation
        BoutonsMajoration.AccesBoutons(Droit.Comptable)

        Dim ListTemp As New ValueList
        ' Only one application is offered: value 1, shown as the name of Appli.TSCompta. This
        ' matches the 1 used as the default when adding a row and when CellChange forces the
        ' application.
        ListTemp.ValueListItems.Add(1, Appli.TSCompta.ToString)
        ListAppliMajoration = ListTemp

        ' The type list must exist before SelectListeMajoration runs, because ModifGridMajoration
        ' builds the Majoration_Type editor from it.
        SelectListeTypeMajoration()
        SelectListeMajoration()
        Visible = True
        Focus()

    End Sub

#End Region

    ''' <summary>
    ''' True marks an add or modify in progress and disables the apply and host list buttons, so
    ''' they cannot act on unsaved rows. False re-enables them after Valider or Annuler.
    ''' </summary>
    Private Sub ModeControl(ByVal Saisie As Boolean)
        ModeSaisie = Saisie
        cmdAppliquerMajoration.Enabled = Not Saisie
        cmdListeHote.Enabled = Not Saisie
    End Sub

End Class
