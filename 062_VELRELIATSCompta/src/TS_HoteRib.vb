' Manages the bank details of one hote inside a user control. The control has three parts: a grid
' of RIB/IBAN/BIC accounts, a second grid of CMC7 entries kept in the same TSC_HoteRib table and
' told apart by HoteRib_Cmc7, and a SEPA mandate block (RUM and signature date) read from
' TSC_HoteSepa. ChargeRib loads the lookup value lists, then both grids, then the mandate, and
' every query is filtered on Hote_Id. Button-bar events move a section between read, add and
' modify modes, raise ModeSaisieChanged and disable the other bars until it is validated or
' cancelled. Each write goes through BDD and ends by reloading the affected section.
Option Explicit On

Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Global.Variables

Public Class TS_HoteRib

#Region "Déclarations"

    ''' <summary>
    ''' Backing field read by every query and update in the class, so it must be set before
    ''' ChargeRib is called; changing it later has no effect until the data is reloaded.
    ''' </summary>
    Private _Hote_Id As Integer
    Public Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
        Set(ByVal value As Integer)
            _Hote_Id = value
        End Set
    End Property

    Private _Hote_Fiche_Bloque As Boolean
    Public Property Hote_Fiche_Bloque() As Boolean
        Get
            Return _Hote_Fiche_Bloque
        End Get
        Set(ByVal value As Boolean)
            _Hote_Fiche_Bloque = value
        End Set
    End Property

    ''' <summary>
    ''' Establishment id passed to the report viewer when the mandate is printed; no query in this
    ''' class reads it.
    ''' </summary>
    Private _Etab_Id As Integer
    Public Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
        Set(ByVal value As Integer)
            _Etab_Id = value
        End Set
    End Property

    ''' <summary>
    ''' Raised with True when the RIB grid or the mandate block enters editing, and with False when
    ''' that section is validated or cancelled, so the hosting form can follow the editing state.
    ''' </summary>
    Public Event ModeSaisieChanged(ByVal Saisie As Boolean)
    ' pour afficher les messages
    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ' pour afficher les libellés
    Private rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)

    ' pour le grid
    Private ListLieuCompens As New Infragistics.Win.ValueList
    ''' <summary>
    ''' Both lists are replaced by new instances on each reload (see SelectListeLieuCompens and
    ''' SelectListeEtabPayeur), so code that has already bound the old instance to a column or cell
    ''' must be given the new one again.
    ''' </summary>
    Private ListEtabPayeur As New Infragistics.Win.ValueList

    ' Pour Convert
    Private Convert As New Conversion.Convert

    ''' <summary>
    ''' Set by grdHoteRib_BeforeCellUpdate when the user agrees to add a new drop-down text, and
    ''' read by grdHoteRib_AfterCellUpdate to start the insert; only a successful InsertLieuComp or
    ''' InsertEtabPayeur resets it.
    ''' </summary>
    Private InsertNewValue As Boolean = False

#End Region

#Region "Méthodes de test"

#End Region

#Region "Evènements"

#Region "Hote Rib"

    ' Ajouter un nouvel hote rib sur le grid
    Private Sub BoutonsHoteRib_AjouterClick() Handles BoutonsHoteRib.AjouterClick

        ' Editing starts here and ends in the Valider or Annuler handler. The CMC7 and mandate
        ' bars stay disabled in between, so only one section can be edited at a time.
        grdHoteRib.ModeEdit = ControlsLook.ModeEdit.Edition
        RaiseEvent ModeSaisieChanged(True)
        BoutonsHoteCmc7.Enabled = False
        BoutonsHoteMandat.Enabled = False

        ' Ajout d'une ligne
        grdHoteRib.Bands(0).AddNew()

        ' Par défaut, pas de prélèvement
        grdHoteRib.Rows(grdHoteRib.Rows.Count - 1).Cells("HoteRib_AutorisePrelev").Value = False
        ' AddNew has already run grdHoteRib_AfterRowInsert for this row. The row is taken as the
        ' last one because BeforeSortChange blocks every re-sort, which also lets InsertHoteRib
        ' find it at the same index. HoteRib_Cmc7 is set to False so the row matches the filter of
        ' SelectListeHoteRib.
        grdHoteRib.Rows(grdHoteRib.Rows.Count - 1).Cells("HoteRib_Cmc7").Value = False

    End Sub

    ' Modifier un hote rib
    Private Sub BoutonsHoteRib_ModifierClick() Handles BoutonsHoteRib.ModifierClick

        ' Changes made in modification mode are written by UpdateHoteRib, which rewrites every row
        ' of the grid, not just the row being edited.
        grdHoteRib.ModeEdit = ControlsLook.ModeEdit.Modification
        RaiseEvent ModeSaisieChanged(True)
        BoutonsHoteCmc7.Enabled = False
        BoutonsHoteMandat.Enabled = False

    End Sub

    ' Supprimer un hote rib
    Private Sub BoutonsHoteRib_SupprimerClick() Handles BoutonsHoteRib.SupprimerClick

        ' Only the first selected row counts; DeleteHoteRib reads the same Selected.Rows(0) after
        ' the confirmation.
        If grdHoteRib.Selected.Rows.Count > 0 Then

            Dim Message As String = rmMessage.GetString("TS_HoteRib.MsgBoxSupprHoteRib") & vbCrLf

            ' When the row is the principal account, the confirmation gets an extra line, because
            ' DeleteHoteRib then moves the principal flag to another account of the hote.
            If CBool(grdHoteRib.Selected.Rows(0).Cells("HoteRib_Rib_Principal").Value) Then
                Message = Message & rmMessage.GetString("TS_HoteRib.MsgBoxSupprHoteRibPrincipal")
            End If

            If MessageBox.Show(Message, Application.ProductName, _
                               MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                DeleteHoteRib()
            End If
        Else
            MessageBox.Show(rmMessage.GetString("TS_HoteRib.MsgBoxSelectHoteRib"), _
                           Application.ProductName, MessageBoxButtons.OK)
        End If

    End Sub

    ''' <summary>
    ''' Deletes a CMC7 entry after confirmation. Unlike the RIB grid, no principal flag is involved
    ''' here.
    ''' </summary>
    Private Sub BoutonsHoteCmc7_SupprimerClick() Handles BoutonsHoteCmc7.SupprimerClick

        If grdHoteCmc7.Selected.Rows.Count > 0 Then

            Dim Message As String = rmMessage.GetString("TS_HoteRib.MsgBoxSupprHoteCmc7")

            If MessageBox.Show(Message, Application.ProductName, _
                               MessageBoxButtons.YesNo) = DialogResult.Yes Then
                DeleteHoteCmc7()
            End If

        Else
            MessageBox.Show(rmMessage.GetString("TS_HoteRib.MsgBoxSelectHoteCmc7"), _
                           Application.ProductName, MessageBoxButtons.OK)
        End If

    End Sub

    ' Valider la saisie sur le grid
    Private Sub BoutonsHoteRib_ValiderClick() Handles BoutonsHoteRib.ValiderClick
        ' If validation fails, the grid keeps its mode and the focus is left on the faulty cell by
        ' IsSaisieValideHoteRib. The mode of the button bar chooses between INSERT and UPDATE.
        If IsSaisieValideHoteRib() Then
            If BoutonsHoteRib.ModeEdit = ControlsLook.ModeEdit.Edition Then
                ' Ajout

                InsertHoteRib()

            ElseIf BoutonsHoteRib.ModeEdit = ControlsLook.ModeEdit.Modification Then
                ' Modification

                UpdateHoteRib()

            End If

            ' Affichage
            grdHoteRib.ModeEdit = ControlsLook.ModeEdit.Lecture
            ' The other bars are enabled again even when the INSERT or UPDATE failed; the database
            ' error has already been shown by that method.
            BoutonsHoteCmc7.Enabled = True
            BoutonsHoteMandat.Enabled = True

            RaiseEvent ModeSaisieChanged(False)

        Else
            ' Saisie non valide
            ' On reste en modif / ajout
            BoutonsHoteRib.Cancel = True
        End If
    End Sub

    ' Annuler la saisie sur le grid
    Private Sub BoutonsHoteRib_AnnulerClick() Handles BoutonsHoteRib.AnnulerClick

        ' Affichage
        grdHoteRib.ModeEdit = ControlsLook.ModeEdit.Lecture
        BoutonsHoteCmc7.Enabled = True
        BoutonsHoteMandat.Enabled = True

        RaiseEvent ModeSaisieChanged(False)

        ' Affichage
        grdHoteRib.Bands(0).Override.HeaderClickAction = HeaderClickAction.SortSingle
        ' Reloading from the database throws away unsaved grid changes, including a row added and
        ' not validated.
        SelectListeHoteRib()

    End Sub

    ' Insertion ou non de nouvelles données dans les valuelist (lieu de compens, etc...)
    Private Sub grdHoteRib_AfterCellUpdate(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdHoteRib.AfterCellUpdate

        ' This handler runs right after BeforeCellUpdate has accepted the value. The flag makes
        ' sure an insert happens only when the user has just agreed to add new text, and not on
        ' normal selections from the list.
        If InsertNewValue Then

            If e.Cell.Column.Key.ToUpper = "LieuCompens_Id".ToUpper Then
                'Insertion lieu de compens
                InsertLieuComp()
            ElseIf e.Cell.Column.Key.ToUpper = "EtabPayeur_Id".ToUpper Then
                'Insertion etablissement payeur
                InsertEtabPayeur()
            End If
        End If

    End Sub

    ' Valeur par defaut 
    Private Sub grdHoteRib_AfterRowInsert(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles grdHoteRib.AfterRowInsert

        ' A new row after the first copies the clearing place and paying establishment from the
        ' row above it and is not principal. The very first row becomes principal, which matches
        ' the rule in IsSaisieValideHoteRib that a single row must be principal.
        If e.Row.HasPrevSibling Then
            Dim row As UltraGridRow = e.Row.GetSibling(SiblingRow.Previous)
            e.Row.Cells("HoteRib_Rib_Principal").Value = False
            e.Row.Cells("LieuCompens_Id").Value = row.Cells("LieuCompens_Id").Value
            e.Row.Cells("EtabPayeur_Id").Value = row.Cells("EtabPayeur_Id").Value
        Else
            e.Row.Cells("HoteRib_Rib_Principal").Value = True
        End If

        ' The focus goes to the field the configuration treats as the main input: the IBAN under
        ' the SEPA IBAN/BIC setting, the RIB otherwise.
        If Global.VELRELIA.Global.Variables.ConfigGeneral.Config_NormeSepa_IBANBIC Then
            grdHoteRib.CellFocus(e.Row.Index, "HoteRib_Iban")
        Else
            grdHoteRib.CellFocus(e.Row.Index, "HoteRib_Rib")
        End If

    End Sub
    ''' <summary>
    ''' Checks typed text in the two drop-down columns. Text that matches no item of the value list
    ''' (case-insensitive, through IsDataExist) triggers a question. Yes arms InsertNewValue so
    ''' AfterCellUpdate will insert it; No cancels the cell change. Empty text and known text pass
    ''' through without a prompt.
    ''' </summary>
    Private Sub grdHoteRib_BeforeCellUpdate(ByVal sender As System.Object, _
                                    ByVal e As Infragistics.Win.UltraWinGrid.BeforeCellUpdateEventArgs) _
                                    Handles grdHoteRib.BeforeCellUpdate

        Dim sData As String

        If e.Cell.Column.Key.ToUpper = "LieuCompens_Id".ToUpper Then

            sData = e.Cell.Text
            If sData <> "" Then
                'si la données n'existe pas
                If Not IsDataExist(sData, ListLieuCompens) Then
                    'affichage message
                    If MessageBox.Show(rmMessage.GetString("TS_Encaissement.MsgBoxInsertLieuComp1") & _
                                       vbCrLf & rmMessage.GetString("TS_Encaissement.MsgBoxInsertLieuComp2"), _
                                       Application.ProductName, MessageBoxButtons.YesNo, _
                                       MessageBoxIcon.Question) = DialogResult.Yes Then
                        'Insertion d'une nouvelle valeur dans la valuelist lieu de compens
                        InsertNewValue = True
                    Else
                        e.Cancel = True
                    End If
                End If
            End If

        ElseIf e.Cell.Column.Key.ToUpper = "EtabPayeur_Id".ToUpper Then

            sData = e.Cell.Text
            If sData <> "" Then
                'si la données n'existe pas
                If Not IsDataExist(sData, ListEtabPayeur) Then
                    'affichage message
                    If MessageBox.Show(rmMessage.GetString("TS_Encaissement.MsgBoxInsertEtabPayeur1") & _
                                       vbCrLf & rmMessage.GetString("TS_Encaissement.MsgBoxInsertEtabPayeur2"), _
                                       Application.ProductName, MessageBoxButtons.YesNo, _
                                       MessageBoxIcon.Question) = DialogResult.Yes Then
                        'Insertion d'une nouvelle valeur dans la valuelist etablissement payeur
                        InsertNewValue = True
                    Else
                        e.Cancel = True
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub grdHoteRib_BeforeSortChange(ByVal sender As System.Object, _
                                    ByVal e As Infragistics.Win.UltraWinGrid.BeforeSortChangeEventArgs) _
                                    Handles grdHoteRib.BeforeSortChange

        ' Every sort request is cancelled, so rows always keep the order of the loading query
        ' (ORDER BY HoteRib_Rib), and the added row stays last for InsertHoteRib.
        e.Cancel = True

    End Sub
    ''' <summary>
    ''' Gestion de la saisie au clavier dans la cellule : Iban, Bic, Rib
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub grdHoteRib_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdHoteRib.KeyPress

        ' Filtering applies only while editing and only in the IBAN, BIC and RIB columns. The
        ' comparison ignores case, so it does not depend on how the column keys are written.
        If grdHoteRib.ModeEdit <> ControlsLook.ModeEdit.Lecture AndAlso Not grdHoteRib.ActiveCell Is Nothing Then
            If grdHoteRib.ActiveCell.Column.Key.ToLower = "HoteRib_Iban".ToLower OrElse _
               grdHoteRib.ActiveCell.Column.Key.ToLower = "HoteRib_Bic".ToLower OrElse _
               grdHoteRib.ActiveCell.Column.Key.ToLower = "HoteRib_Rib".ToLower Then

                'Repasse le caractère saisi en majuscule si c'est une lettre        
                ' only test lowercase letter and convert to uppercase
                Select Case e.KeyChar
                    ' Lowercase letters are replaced by their uppercase form in place. Digits and
                    ' uppercase letters pass unchanged, and every other character, including space
                    ' and punctuation, is discarded by marking it handled.
                    Case "a"c To "z"c
                        e.KeyChar = Char.ToUpper(e.KeyChar)
                        'Case is only numeric
                    Case "0"c To "9"c
                        ' OK
                        ' Case is only uppercase
                    Case "A"c To "Z"c
                        ' OK
                    Case Else
                        e.Handled = True
                End Select

            End If
        End If

    End Sub

    ' génère le code IBAN et BIC à partir du RIB lors du clic sur le bouton
    Private Sub grdHoteRib_ClickCellButton(ByVal sender As System.Object, _
                           ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) _
                           Handles grdHoteRib.ClickCellButton

        ' The outer Try/Catch and the three inner ones keep the steps apart: a failure while
        ' looking up the BIC, building the IBAN or checking the BIC only skips that step, and
        ' nothing is shown to the user.
        Try

            ' Rib
            If e.Cell.Column.Key.ToLower = "HoteRib_Rib".ToLower AndAlso e.Cell.Text.Trim <> "" Then
                Dim BIC As String = ""
                Dim BIC_Compl As String = ""

                ' -----------
                ' Calcul du BIC
                ' ------------
                Try
                    ' The first ten characters with spaces removed are the first two
                    ' five-character groups of the RIB mask. They are passed to the lookup, which
                    ' fills BIC and BIC_Compl through its ByRef arguments.
                    Dim sRIB As String = e.Cell.Text.Replace(" ", "")

                    ' Récupération du BIC du pays
                    If Not Global.VELRELIA.Global.Iban.GetBICPaysDepuisBanqueGuichet(sRIB.Substring(0, 10), BIC, BIC_Compl) Then
                        ' If the lookup fails or throws, BIC falls back to "FR". That value goes
                        ' to GetIBANDepuisRIB, and BIC_Compl stays empty, so the later BIC check
                        ' does nothing.
                        BIC = "FR"
                    End If

                Catch ex As Exception
                    BIC = "FR"
                End Try

                ' -----------
                ' Calcul de l'IBAN
                ' ------------
                Try
                    ' The IBAN is always overwritten from the RIB text when this succeeds. If it
                    ' throws, the cell keeps its previous value.
                    e.Cell.Row.Cells("HoteRib_Iban").Value = Global.VELRELIA.Global.Iban.GetIBANDepuisRIB(e.Cell.Text, BIC)
                Catch ex As Exception
                End Try

                ' -----------
                ' Vérification du BIC
                ' ------------
                Try
                    Dim sBIC As String = e.Cell.Row.Cells("HoteRib_Bic").Text.Replace(" ", "")
                    ' The check only runs when the lookup returned a full BIC that differs from
                    ' the cell. An empty cell is filled without asking; a different value already
                    ' in the cell is replaced only if the user answers Yes.
                    If BIC_Compl.Length > 0 AndAlso BIC_Compl.Trim <> sBIC.Trim Then
                        If sBIC.Trim.Length > 0 Then
                            If MessageBox.Show("Le code BIC correspondant à ce RIB est '" & BIC_Compl & "'." & vbCrLf & vbCrLf & _
                                               "Voulez-vous l'utiliser ?", _
                                                Application.ProductName, MessageBoxButtons.YesNo, _
                                                MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                e.Cell.Row.Cells("HoteRib_Bic").Value = BIC_Compl
                            End If
                        Else
                            e.Cell.Row.Cells("HoteRib_Bic").Value = BIC_Compl
                        End If
                    End If
                Catch ex As Exception
                End Try
            End If
        Catch
        End Try

    End Sub

    Private Sub grdHoteRib_InitializeRow(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles grdHoteRib.InitializeRow

        ' Every row gets a tooltip explaining that the button of the RIB cell builds the IBAN/BIC
        ' from the RIB.
        e.Row.Cells("HoteRib_RIB").ToolTipText = "En mode Modification / Ajout, cliquez sur le bouton pour générer les codes IBAN/BIC à partir du RIB"

    End Sub

#End Region

#Region "Hote Mandat"
    ''' <summary>
    ''' Clicking the RUM or date fields while not in modification mode makes the mandate button bar
    ''' flash, showing the user where to start editing.
    ''' </summary>
    Private Sub PartieMandat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRUM.Click, dtDateSignature.Click
        If BoutonsHoteMandat.ModeEdit <> ControlsLook.ModeEdit.Modification Then
            BoutonsHoteMandat.Flash()
        End If
    End Sub

    Private Sub BoutonsHoteMandat_ModifierClick() Handles BoutonsHoteMandat.ModifierClick

        ' Editing the mandate enables the RUM and FRST buttons and the date, turns off printing,
        ' and locks both grid button bars until Valider or Annuler restores them.
        cmdPrintMandat.Enabled = False
        cmdHoteMandat.Enabled = True
        cmdHoteMandatFRST.Enabled = True
        dtDateSignature.Enabled = True

        RaiseEvent ModeSaisieChanged(True)
        BoutonsHoteRib.Enabled = False
        BoutonsHoteCmc7.Enabled = False
    End Sub

    Private Sub BoutonsHoteMandat_ValiderClick() Handles BoutonsHoteMandat.ValiderClick

        ' This must be read before UpdateHoteMandat. It compares the date still stored in the
        ' database with the date in the control, and once the update has run the stored date would
        ' no longer be empty.
        Dim bIban As Boolean
        bIban = IsIbanPourPrelevementACocher()

        UpdateHoteMandat()

        cmdPrintMandat.Enabled = True
        cmdHoteMandat.Enabled = False
        cmdHoteMandatFRST.Enabled = False
        dtDateSignature.Enabled = False

        BoutonsHoteRib.Enabled = True
        BoutonsHoteCmc7.Enabled = True

        RaiseEvent ModeSaisieChanged(False)

        ' The reminder appears when a signature date was just entered for the first time and no
        ' account of the hote has AutorisePrelev checked.
        If bIban Then
            MessageBox.Show("Pensez à cocher la case ""Prélèv. autorisé"", dans le tableau" & vbCrLf & _
                            "ci-dessus, sur l'IBAN concerné par ce prélèvement.", _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub BoutonsHoteMandat_AnnulerClick() Handles BoutonsHoteMandat.AnnulerClick

        cmdPrintMandat.Enabled = True
        cmdHoteMandat.Enabled = False
        cmdHoteMandatFRST.Enabled = False
        dtDateSignature.Enabled = False

        BoutonsHoteRib.Enabled = True
        BoutonsHoteCmc7.Enabled = True

        RaiseEvent ModeSaisieChanged(False)

        ' Reloading the mandate from TSC_HoteSepa discards any RUM or date changed in the
        ' controls.
        SelectHoteMandat()
    End Sub

    ''' <summary>
    ''' Attribution d'une nouvelle RUM pour cet hôte
    ''' Avec remise en FRST
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdHoteMandat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHoteMandat.Click

        ' Outside modification mode the bar only flashes. Inside it, one of two confirmations is
        ' shown, depending on whether a RUM already exists, and GenererRum runs only on an
        ' explicit Yes; No and Cancel both leave.
        If BoutonsHoteMandat.ModeEdit <> ControlsLook.ModeEdit.Modification Then
            BoutonsHoteMandat.Flash()
        Else

            Dim sMessage As String

            ' Cet hôte à déjà une RUM attribuée
            If txtRUM.Text.Trim.Length > 0 Then

                sMessage = "ATTENTION !!!"
                sMessage &= vbCrLf & "Cet hôte a déjà une R.U.M. d'attribuée."
                sMessage &= vbCrLf & "Si vous lui attribuez une nouvelle R.U.M., vous devrez " & _
                           "alors récupérer cette nouvelle R.U.M. signée avant de pouvoir émettre " & _
                           "un ordre de prélèvement pour cet hôte."
                sMessage &= vbCrLf & ""
                sMessage &= vbCrLf & "Etes-vous sûr de vouloir attribuer une nouvelle R.U.M. à cet hôte ?"

                ' Message pour l'avertir que si redemande un RUM, qu'elle ne pourra pas être prélevée voir avec elle la configuration
                If MessageBox.Show(sMessage, Application.ProductName, _
                                        MessageBoxButtons.YesNoCancel, _
                                        MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If
            Else

                ' Hôte qui n'a pas encore de RUM
                ' Info pour dire après quand on pourra prélever

                sMessage = "Vous êtes sur le point d'attribuer une R.U.M. à cet hôte."
                sMessage &= vbCrLf & "Lorsque vous l'aurez récupérée signée et renseignée sa " & _
                                     "date de signature ci-dessous, " & _
                                     "vous pourrez émettre des ordres de prélèvement sur le compte bancaire " & _
                                     "principal qui devra avoir l'information 'Autorise Prélèv.' de cochée."
                sMessage &= vbCrLf & ""
                sMessage &= vbCrLf & "Etes-vous sûr de vouloir attribuer une R.U.M. à cet hôte ?"

                If MessageBox.Show(sMessage, Application.ProductName, _
                                        MessageBoxButtons.YesNoCancel, _
                                        MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If

            End If

            GenererRum()

        End If

    End Sub

    Private Sub cmdHoteMandatFRST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHoteMandatFRST.Click
        ' The button is hidden only when the call to Sepa reports success; on failure it stays
        ' visible so the user can try again.
        If Global.VELRELIA.Global.Sepa.RepasserEnFRST(_Hote_Id) Then
            cmdHoteMandatFRST.Visible = False
        End If
    End Sub

    Private Sub cmdPrintMandat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrintMandat.Click

        Dim Ds As DataSet
        Dim IdEtat As Integer
        ' The report data is written as XML with its schema to a file named after the report id in
        ' the editions directory. Any older file of the same name is deleted first, and PrintEtat
        ' then receives only the report id, the establishment and the title.
        Dim XmlPath As String = Global.VELRELIA.Global.Variables.EditionDir & "\"
        Dim StrPrint As String = String.Empty

        Ds = Nothing

        ' EditionPrelevementMandatSepa has already shown its own message whenever it returns
        ' Nothing, so this method leaves without saying anything more.
        Ds = EditionPrelevementMandatSepa()

        IdEtat = 2035
        StrPrint = "MANDAT DE PRÉLÈVEMENT SEPA"

        Dim filename As String = XmlPath & IdEtat.ToString & ".xml"

        If Not Ds Is Nothing Then
            If Ds.Tables(0).Rows.Count = 0 Then Exit Sub

            Try
                If System.IO.File.Exists(filename) Then
                    System.IO.File.Delete(filename)
                End If

                Ds.WriteXml(filename, XmlWriteMode.WriteSchema)

                Dim Edition As New VELRELIA.Crystal.frmCrystal
                Edition.PrintEtat(IdEtat, _Etab_Id, StrPrint, "")
                Edition.ShowDialog()
                Edition.Dispose()

            Catch ex As Exception
                ' A failure to delete or write the file, or to open the viewer, is shown as an
                ' error message and does not leave this method by an exception.
                MessageBox.Show(ex.Message, _
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            Exit Sub
        End If

    End Sub

#End Region

#End Region

#Region "Fonctions"

#Region "Rechargement de données"

    ' Sélection de tous les lieu de compens pour alimenter le grid via une valuelist
    Private Sub SelectListeLieuCompens()

        Dim strRequete As String

        ' A new ValueList is built from TSC_LieuCompens, sorted by label, with LieuCompens_Id as
        ' value and the label as display text. The field gets a new instance, so callers must bind
        ' it again, as ModifGridHoteRib and InsertLieuComp do.
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        '  Requete de sélection des lieu de compens
        strRequete = "SELECT LieuCompens_Id, LieuCompens_Lib "
        strRequete = strRequete & "FROM TSC_LieuCompens "
        strRequete = strRequete & "ORDER BY LieuCompens_Lib "

        ' Execution de la requete est renvoie d'une valuelist
        ListLieuCompens = Global.VELRELIA.Global.Controls.RempliValueList(strRequete, "LieuCompens_Id", "LieuCompens_Lib")

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Visualisation)

    End Sub

    ' Sélection de tous les établissements payeur pour alimenter le grid via une valuelist
    Private Sub SelectListeEtabPayeur()

        Dim strRequete As String

        ' Same construction as SelectListeLieuCompens, with TSC_EtabPayeur as the source table.
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        '  Requete de sélection des Etablissements payeur
        strRequete = "SELECT EtabPayeur_Id, EtabPayeur_Lib "
        strRequete = strRequete & "FROM TSC_EtabPayeur "
        strRequete = strRequete & "ORDER BY EtabPayeur_Lib "

        ' Execution de la requete est renvoie d'une valuelist
        ListEtabPayeur = Global.VELRELIA.Global.Controls.RempliValueList(strRequete, "EtabPayeur_Id", "EtabPayeur_Lib")

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Visualisation)

    End Sub

    ' Sélection de tous les hotes rib
    Private Sub SelectListeHoteRib()

        Dim strRequete As String

        ' Loads only the non-CMC7 accounts of _Hote_Id, sorted by RIB. ModifGridHoteRib then lays
        ' out the columns and binds the value lists; the value lists must be loaded before this
        ' call.
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        strRequete = " SELECT HoteRib_Id, Hote_Id, "
        strRequete &= " HoteRib_Rib_Principal, HoteRib_AutorisePrelev, "
        strRequete &= " HoteRib_Iban, HoteRib_Bic, "
        strRequete &= " HoteRib_Rib, "
        strRequete &= " HoteRib_Titulaire, LieuCompens_Id, EtabPayeur_Id, HoteRib_Code_Paiement, "
        strRequete &= " HoteRib_Cmc7 "
        strRequete &= "FROM TSC_HoteRib "
        strRequete &= "WHERE Hote_Id = " & _Hote_Id & " "
        strRequete &= "	AND HoteRib_Cmc7 = False "
        strRequete &= "ORDER BY HoteRib_Rib "

        ' Execution de la requete et renvoie dans le grdEtabRib
        grdHoteRib.BeginUpdate()
        grdHoteRib.RempliGrid(strRequete, True, False, False, False)
        ' Modification du grid pour le paramétrage
        ModifGridHoteRib()

        ' 18/06/2012 Binding pour afficher les valuelist
        grdHoteRib.SetDataBinding(grdHoteRib.DataSource, "")

        grdHoteRib.EndUpdate()

        ' Paramétrage des boutons
        If grdHoteRib.Rows.Count = 0 Then
            BoutonsHoteRib.Modification = False
            BoutonsHoteRib.Suppression = False
        Else
            BoutonsHoteRib.Modification = True
            BoutonsHoteRib.Suppression = True
        End If

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Visualisation)

    End Sub

    ' Sélection de tous les hotes cmc7
    Private Sub SelectListeHoteCmc7()

        Dim strRequete As String

        ' Loads the CMC7 entries of the hote (HoteRib_Cmc7 = True) from the same table as the RIB
        ' grid; only the id and the stored code are read.
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        strRequete = "SELECT HoteRib_Id, HoteRib_Rib "
        strRequete &= "FROM TSC_HoteRib "
        strRequete &= "WHERE Hote_Id = " & _Hote_Id & " "
        strRequete &= "	AND HoteRib_Cmc7 = True "
        strRequete &= "ORDER BY HoteRib_Rib "

        ' Execution de la requete et renvoie dans le grdEtabRib
        grdHoteCmc7.BeginUpdate()
        grdHoteCmc7.RempliGrid(strRequete, True, False, False, False)
        ' Modification du grid pour le paramétrage
        ModifGridHoteCmc7()

        ' 18/06/2012 Binding pour afficher les valuelist
        grdHoteCmc7.SetDataBinding(grdHoteCmc7.DataSource, "")
        grdHoteCmc7.EndUpdate()

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Visualisation)

    End Sub

#End Region

#Region "Insertions"

    ' Insertion d'un hote rib dans la base
    Private Sub InsertHoteRib()

        Dim row As UltraGridRow
        Dim strRequete As String

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        ' The new row is assumed to be the last grid row, which AjouterClick and the blocked
        ' sorting guarantee. The id is produced inside the SQL by NextId('TSC_HoteRib').
        row = grdHoteRib.Rows(grdHoteRib.Rows.Count - 1)

        strRequete = "INSERT INTO TSC_HoteRib "
        strRequete &= "(HoteRib_Id, Hote_Id, LieuCompens_Id, EtabPayeur_Id, HoteRib_Rib, HoteRib_Titulaire, HoteRib_Code_Paiement, HoteRib_Rib_Principal, HoteRib_Iban, HoteRib_Bic, HoteRib_AutorisePrelev) "
        strRequete &= "VALUES ("
        strRequete &= "NextId('TSC_HoteRib'), "
        strRequete &= _Hote_Id & ", "
        strRequete &= row.Cells("LieuCompens_Id").Value & ", "
        strRequete &= row.Cells("EtabPayeur_Id").Value & ", "
        ' Text values go through Convert.ToTxtBDD and are then uppercased and trimmed for the RIB,
        ' IBAN and BIC, so the stored codes match what GetIbanPrelevement and UpdateHoteRib
        ' compare later.
        strRequete &= Convert.ToTxtBDD(row.Cells("HoteRib_Rib").Value).ToString.ToUpper.Trim & ", "
        strRequete &= Convert.ToTxtBDD(row.Cells("HoteRib_Titulaire").Value) & ", "
        strRequete &= Convert.ToNumberBDD(row.Cells("HoteRib_Code_Paiement").Value) & ", "
        strRequete &= row.Cells("HoteRib_Rib_Principal").Value & ", "
        strRequete &= Convert.ToTxtBDD(row.Cells("HoteRib_Iban").Value).ToString.ToUpper.Trim & ", "
        strRequete &= Convert.ToTxtBDD(row.Cells("HoteRib_Bic").Value).ToString.ToUpper.Trim & ", "
        strRequete &= row.Cells("HoteRib_AutorisePrelev").Value & " "
        strRequete &= ")"

        ' Execution de la requete
        If Not BDD.ExecuteInsert(strRequete) Then
            MessageBox.Show(BDD.ErrorMessage, _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Si le RIB est le RIB principal,
            If CBool(row.Cells("HoteRib_Rib_Principal").Value) _
                            AndAlso CBool(row.Cells("HoteRib_AutorisePrelev").Value) _
                            AndAlso CBool(txtRUM.Text.Trim.Length > 0) Then

                ' Si on vient de le cocher et qu'il n'y a pas encore de date de signature dans le TSC_HoteSepa
                If dtDateSignature.Value = Nothing Then
                    ProposerMajDateSignatureMandat()
                ElseIf Not Global.VELRELIA.Global.Sepa.IsRumDifferenteDePreviousRum(_Hote_Id) Then
                    MessageBox.Show("Attention, vous venez de changer le compte sur lequel le" & vbCrLf & _
                                    "prélèvement sera effectué." & vbCrLf & vbCrLf & _
                                    "Le Mandat actuel ayant déjà servi (RCUR), il est fortement" & vbCrLf & _
                                    "recommandé d'en attribuer un nouveau (FRST) à refaire signer.", _
                                    Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                End If
            End If
            ' The grid is reloaded only after a successful insert. On failure the unsaved row
            ' stays in the grid.
            SelectListeHoteRib()
        End If

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Visualisation)

    End Sub

    ''' <summary>
    ''' Case-insensitive match on display text, not on the stored id: "paris" matches an item shown
    ''' as "PARIS". An empty value list returns False.
    ''' </summary>
    Private Function IsDataExist(ByVal sData As String, ByVal vl As Infragistics.Win.ValueList) As Boolean

        Dim VLI As Infragistics.Win.ValueListItem

        For Each VLI In vl.ValueListItems
            If VLI.DisplayText.ToUpper = sData.ToUpper Then
                Return True
            End If
        Next

        Return False

    End Function

    ' Insertion d'un nouvel element dans la table TSC_EtabPayeur
    Private Sub InsertEtabPayeur()

        ' Adds the text typed in the active cell as a new paying establishment. The id comes from
        ' a separate SELECT NextId so the same value can be put into the cell afterwards. If the
        ' id query returns no row, nothing is inserted and InsertNewValue stays set.
        Dim iEtabPayeurId As Integer = -1
        Dim DS As DataSet
        Dim strRequete As String

        DS = New DataSet

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        ' Récupératiion du prochain identifiant
        If Not BDD.ExecuteStoredProcedure("SELECT NextId('TSC_EtabPayeur')", DS) Then
            MessageBox.Show(BDD.ErrorMessage, _
                             Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            ' Vérification que le dataset contient une ligne
            If DS.Tables(0).Rows.Count > 0 Then

                iEtabPayeurId = CInt(DS.Tables(0).Rows(0)(0))

                ' Requete pour inserer le nouvel element dans la table TSC_EtabPayeur
                strRequete = "  INSERT INTO	TSC_EtabPayeur ("
                strRequete &= "				EtabPayeur_Id,"
                strRequete &= "				EtabPayeur_Lib"
                strRequete &= " ) VALUES ( "
                strRequete &= iEtabPayeurId & ", "
                strRequete &= Convert.ToTxtBDD(grdHoteRib.ActiveCell.Text) & ") "

                ' Execution de la requete
                If Not BDD.ExecuteInsert(strRequete) Then
                    MessageBox.Show(BDD.ErrorMessage, _
                                    Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    ' Si l'insertion s'est bien passé,
                    ' on met  a jour la valuelist
                    InsertNewValue = False
                    SelectListeEtabPayeur()
                    ' The cell is bound to the reloaded list before its value is set to the new
                    ' id, so the new item can be shown with its label.
                    grdHoteRib.ActiveCell.ValueList = ListEtabPayeur
                    grdHoteRib.ActiveCell.Value = iEtabPayeurId
                End If

            End If
        End If

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Visualisation)

    End Sub

    ' Insertion d'un nouvel element dans la table TSC_LieuCompens
    Private Sub InsertLieuComp()

        ' Same sequence as InsertEtabPayeur, for TSC_LieuCompens: take the next id, insert the
        ' active cell text, then reload the list and put the new id into the cell.
        Dim iLieuCompensId As Integer = -1
        Dim DS As DataSet
        Dim strRequete As String

        DS = New DataSet

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        ' Récupératiion du prochain identifiant
        If Not BDD.ExecuteStoredProcedure("SELECT NextId('TSC_LieuCompens')", DS) Then
            MessageBox.Show(BDD.ErrorMessage, _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Vérification que le dataset contient une ligne
            If DS.Tables(0).Rows.Count > 0 Then
                iLieuCompensId = CInt(DS.Tables(0).Rows(0)(0))

                ' Requete pour inserer le nouvel element dans la table TSC_LieuCompens
                strRequete = "  INSERT INTO	TSC_LieuCompens ("
                strRequete &= "				LieuCompens_Id,"
                strRequete &= "				LieuCompens_Lib"
                strRequete &= " ) VALUES ( "
                strRequete &= iLieuCompensId & ", "
                strRequete &= Convert.ToTxtBDD(grdHoteRib.ActiveCell.Text) & ")"

                ' Exécution de la requete
                If Not BDD.ExecuteInsert(strRequete) Then
                    MessageBox.Show(BDD.ErrorMessage, _
                                    Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    ' Si l'insertion s'est bien passé,
                    ' on met  a jour la valuelist
                    InsertNewValue = False
                    SelectListeLieuCompens()
                    grdHoteRib.ActiveCell.ValueList = ListLieuCompens
                    grdHoteRib.ActiveCell.Value = iLieuCompensId
                End If
            End If
        End If

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Visualisation)

    End Sub

#End Region

#Region "Mises à jour"
    ''' <summary>
    ''' Rewrites every grid row inside one transaction. The first failure shows the error and jumps
    ''' to FinMaj, which skips the commit, the mandate follow-up and the reload.
    ''' </summary>
    Private Sub UpdateHoteRib()

        Dim strRequete As String
        Dim row As UltraGridRow

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        ' Ouverture de la base de donnée + Begin Transaction
        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinMaj
        End If

        Dim bModifChampsIban As Boolean = False
        ' Read before the loop, so it holds the stored IBAN of the principal, debit-allowed
        ' account as it was before this update; it is "" when there is none.
        Dim sIbanPrelevement As String = GetIbanPrelevement()

        For Each row In grdHoteRib.Rows

            strRequete = "UPDATE TSC_HoteRib "
            strRequete &= "SET "
            strRequete &= "	LieuCompens_Id = " & row.Cells("LieuCompens_Id").Value & ", "
            strRequete &= "	EtabPayeur_Id = " & row.Cells("EtabPayeur_Id").Value & ", "
            strRequete &= "	HoteRib_Rib = " & Convert.ToTxtBDD(row.Cells("HoteRib_Rib").Value).ToString.ToUpper.Trim & ", "
            strRequete &= "	HoteRib_Titulaire = " & Convert.ToTxtBDD(row.Cells("HoteRib_Titulaire").Value) & ", "
            strRequete &= "	HoteRib_Code_Paiement = " & Convert.ToNumberBDD(row.Cells("HoteRib_Code_Paiement").Value) & ", "
            strRequete &= "	HoteRib_Rib_Principal = " & row.Cells("HoteRib_Rib_Principal").Value & ", "
            strRequete &= "	HoteRib_Iban = " & Convert.ToTxtBDD(row.Cells("HoteRib_Iban").Value).ToString.ToUpper.Trim & ", "
            strRequete &= "	HoteRib_Bic = " & Convert.ToTxtBDD(row.Cells("HoteRib_Bic").Value).ToString.ToUpper.Trim & ", "
            strRequete &= "	HoteRib_AutorisePrelev = " & row.Cells("HoteRib_AutorisePrelev").Value & " "
            strRequete &= "WHERE HoteRib_Id = " & row.Cells("HoteRib_Id").Text & " "

            If Not BDD.ExecuteUpdate(strRequete, False) Then
                MessageBox.Show(BDD.ErrorMessage, _
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo FinMaj
            Else
                If CBool(row.Cells("HoteRib_Rib_Principal").Value) _
                    AndAlso CBool(row.Cells("HoteRib_AutorisePrelev").Value) Then

                    ' Set for each principal, debit-allowed row, and the last such row wins.
                    ' Example: the stored value is "FR76A" and the row now holds "fr76b ";
                    ' uppercased and trimmed it gives "FR76B", the comparison is not zero and the
                    ' flag is True.
                    bModifChampsIban = Not (row.Cells("HoteRib_Iban").Value.ToString.ToUpper.Trim.CompareTo(sIbanPrelevement) = 0)

                End If
            End If
        Next

        ' Validation du Commit de la transaction
        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinMaj
        End If

        ' Fermeture de la BDD
        If Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The mandate follow-up runs only after the commit and close succeeded, and only when the
        ' debit IBAN changed and a RUM exists; it has the same two branches as in InsertHoteRib.
        If (bModifChampsIban AndAlso CBool(txtRUM.Text.Trim.Length > 0)) Then
            ' Si on vient de le cocher et qu'il n'y a pas encore de date de signature dans le TSC_HoteSepa
            If dtDateSignature.Value = Nothing Then
                ProposerMajDateSignatureMandat()
            ElseIf Not Global.VELRELIA.Global.Sepa.IsRumDifferenteDePreviousRum(_Hote_Id) Then
                MessageBox.Show("Attention, vous venez de changer le compte sur lequel le" & vbCrLf & _
                                "prélèvement sera effectué." & vbCrLf & vbCrLf & _
                                "Le Mandat actuel ayant déjà servi (RCUR), il est fortement" & vbCrLf & _
                                "recommandé d'en attribuer un nouveau (FRST) à refaire signer.", _
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If

        SelectListeHoteRib()

FinMaj:
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Visualisation)

    End Sub
#End Region

#Region "Suppressions"
    ' Supression d'un hote rib dans la base
    Private Sub DeleteHoteRib()

        Dim strRequete As String

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        strRequete = "DELETE "
        strRequete &= "FROM TSC_HoteRib "
        ' The id is read from the selected row, which is still in the grid at this point. The same
        ' row is read again after the DELETE to learn whether it was principal.
        strRequete &= "WHERE HoteRib_Id = " & grdHoteRib.Selected.Rows(0).Cells("HoteRib_Id").Text & " "

        If Not BDD.ExecuteDelete(strRequete) Then
            MessageBox.Show(BDD.ErrorMessage, _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Si le RIB est le RIB principal, il faut donner le statut principal à un autre
            If CBool(grdHoteRib.Selected.Rows(0).Cells("HoteRib_Rib_Principal").Value) Then
                ' Gives the principal flag to one other non-principal account of the hote, chosen
                ' by LIMIT 1 without ordering. If none remains, the subquery finds no row and
                ' nothing is updated.
                strRequete = "UPDATE TSC_HoteRib "
                strRequete &= "SET "
                strRequete &= " HoteRib_Rib_Principal = True "
                strRequete &= "WHERE HoteRib_Id = ("
                strRequete &= "	SELECT HoteRib_Id "
                strRequete &= " FROM TSC_HoteRib "
                strRequete &= " WHERE Hote_Id = " & _Hote_Id & " "
                strRequete &= "		AND HoteRib_Rib_Principal = False "
                strRequete &= " LIMIT 1) "

                If Not BDD.ExecuteUpdate(strRequete) Then
                    MessageBox.Show(BDD.ErrorMessage, _
                                    Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo FinSuppr
                End If
            End If

            ' The active row is saved before the reload and restored after it, so the grid keeps
            ' its position.
            grdHoteRib.ActiveRowSave()
            SelectListeHoteRib()
            grdHoteRib.ActiveRowRestaure()

        End If

FinSuppr:
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Visualisation)

    End Sub

    Private Sub DeleteHoteCmc7()

        Dim strRequete As String

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        strRequete = "DELETE "
        strRequete &= "FROM TSC_HoteRib "
        ' Deletes the selected CMC7 entry by its HoteRib_Id, then reloads that grid the same way
        ' the RIB delete does.
        strRequete &= "WHERE HoteRib_Id = " & grdHoteCmc7.Selected.Rows(0).Cells("HoteRib_Id").Text & " "

        If Not BDD.ExecuteDelete(strRequete) Then
            MessageBox.Show(BDD.ErrorMessage, _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            grdHoteCmc7.ActiveRowSave()
            SelectListeHoteCmc7()
            grdHoteCmc7.ActiveRowRestaure()
        End If

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Visualisation)

    End Sub
#End Region

#Region "Mise en page du grid"

    ' Modifie grid Hote Rib
    Private Sub ModifGridHoteRib()

        Dim band As UltraGridBand
        Dim column As UltraGridColumn

        band = grdHoteRib.Bands(0)

        ' Libellés des colonnes
        For Each column In band.Columns
            ' Each caption comes from the label resources under the key "TS_HoteRib." followed by
            ' the column key, so a new column from the query needs a resource entry of that form.
            column.Header.Caption = rmLibelle.GetString("TS_HoteRib." & column.Key)
        Next

        band.ColHeaderLines = 2

        ' Gestion des colonnes
        band.Columns("HoteRib_Id").Hidden = True
        band.Columns("Hote_Id").Hidden = True
        band.Columns("HoteRib_Cmc7").Hidden = True
        band.Columns("HoteRib_Code_Paiement").Hidden = True

        ' Gestion des colonnes ValueList

        band.Columns("LieuCompens_Id").ValueList = ListLieuCompens
        ' The id columns show the label of their value list as a fixed drop-down. The value that
        ' is stored and written to SQL is still the id.
        band.Columns("LieuCompens_Id").Style = ColumnStyle.DropDownList
        band.Columns("LieuCompens_Id").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        band.Columns("EtabPayeur_Id").ValueList = ListEtabPayeur
        band.Columns("EtabPayeur_Id").Style = ColumnStyle.DropDownList
        band.Columns("EtabPayeur_Id").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        'Gestion des colonnes Mask

        band.Columns("HoteRib_Rib").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw
        band.Columns("HoteRib_Rib").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        ' Four groups of 5, 5, 11 and 2 characters give 23, the column MaxLength. Raw data mode
        ' stores the value without the separating spaces, and the column's edit button starts the
        ' IBAN/BIC generation.
        band.Columns("HoteRib_Rib").MaskInput = "aaaaa aaaaa aaaaaaaaaaa aa"
        band.Columns("HoteRib_Rib").Style = ColumnStyle.EditButton
        band.Columns("HoteRib_Rib").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate
        band.Columns("HoteRib_Rib").CellButtonAppearance.Image = My.Resources.config

        band.Columns("HoteRib_Code_Paiement").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw
        band.Columns("HoteRib_Code_Paiement").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        band.Columns("HoteRib_Code_Paiement").MaskInput = "aa"

        band.Columns("HoteRib_IBAN").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw
        band.Columns("HoteRib_IBAN").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        ' Six groups of 4 and one of 3 give 27, the IBAN MaxLength. The BIC mask below, 4+2+2+3,
        ' gives its MaxLength of 11.
        band.Columns("HoteRib_IBAN").MaskInput = "aaaa aaaa aaaa aaaa aaaa aaaa aaa"

        band.Columns("HoteRib_BIC").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw
        band.Columns("HoteRib_BIC").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        band.Columns("HoteRib_BIC").MaskInput = "aaaa aa aa aaa"


        band.Columns("HoteRib_Rib").MaxLength = 23
        band.Columns("HoteRib_IBAN").MaxLength = 27
        band.Columns("HoteRib_Titulaire").MaxLength = 30
        band.Columns("HoteRib_BIC").MaxLength = 11

        ' Largeur des colonnes
        band.Columns("HoteRib_Rib_Principal").Width = 35
        band.Columns("HoteRib_AutorisePrelev").Width = 50
        band.Columns("HoteRib_Rib").Width = 170
        band.Columns("HoteRib_Titulaire").Width = 110
        band.Columns("LieuCompens_Id").Width = 120
        band.Columns("EtabPayeur_Id").Width = 120
        band.Columns("HoteRib_Code_Paiement").Width = 55
        band.Columns("HoteRib_IBAN").Width = 205
        band.Columns("HoteRib_BIC").Width = 95


        ' Support of cell Data error
        band.Override.SupportDataErrorInfo = Infragistics.Win.UltraWinGrid.SupportDataErrorInfo.RowsAndCells

    End Sub

    ' Modifie grid Hote Cmc7
    Private Sub ModifGridHoteCmc7()

        Dim band As UltraGridBand

        band = grdHoteCmc7.Bands(0)

        ' Libellés des colonnes
        band.Columns("HoteRib_Rib").Header.Caption = rmLibelle.GetString("TS_HoteRib.hoterib_cmc7")

        ' Gestion des colonnes
        band.Columns("HoteRib_Id").Hidden = True
        ' Groups of 7, 12 and 12 characters give 31, the CMC7 MaxLength. Raw mode stores the code
        ' without the spaces.
        band.Columns("HoteRib_Rib").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.Raw
        band.Columns("HoteRib_Rib").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        band.Columns("HoteRib_Rib").MaskInput = "aaaaaaa aaaaaaaaaaaa aaaaaaaaaaaa"
        band.Columns("HoteRib_Rib").MaxLength = 31
        band.Columns("HoteRib_Rib").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

        grdHoteCmc7.AutoFitStyle = AutoFitStyle.ResizeAllColumns

    End Sub

#End Region

#Region "Permet de savoir si c'est une nouvelle valeur à sauvegarder dans la table correspondante"

    'Permet d'enregistrer les nouvelles données dans les tables TSC_LieuCompens et TSC_EtabPayeur
    Private Sub PorteFeuille_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs)

        Dim strKey As String

        strKey = ""

        ' Goes through band 0 and keeps in strKey the key of the last column that has a value
        ' list.
        For Each col As UltraGridColumn In e.Layout.Bands(0).Columns
            ' Si c'est une colonne Valuelist
            If Not col.ValueList Is Nothing Then
                strKey = col.ValueList.Key
            End If
        Next
    End Sub

#End Region

#End Region

#Region "Rib du hote"

    ''' <summary>
    ''' Retourne l'IBAN pour le prélèvement
    ''' Id
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetIbanPrelevement() As String

        ' Returns the IBAN of the first principal, debit-allowed account of the hote. It returns
        ' "" when none exists or when the query fails, after showing the error.
        Dim DS As New DataSet
        Dim strRequete As String

        strRequete = "  SELECT HoteRib_Iban "
        strRequete &= " FROM TSC_HoteRib "
        strRequete &= " WHERE HoteRib_Rib_Principal = True"
        strRequete &= "   AND HoteRib_AutorisePrelev = True"
        strRequete &= "   AND Hote_Id = " & _Hote_Id

        ' Récupration de l'Iban de l'Hote de l'encaissement
        If Not BDD.ExecuteSelect(strRequete, "IbanPrelevement", DS, False) Then
            MessageBox.Show(BDD.ErrorMessage, _
                           Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ""
        Else
            If DS.Tables.Item("IbanPrelevement").Rows.Count > 0 Then
                Return CStr(DS.Tables.Item("IbanPrelevement").Rows(0)("HoteRib_Iban"))
            Else
                Return ""
            End If

        End If


    End Function

    ''' <summary>
    ''' Checks the rows in order and stops at the first problem, putting the focus on the faulty
    ''' cell and often showing a message. The order is IBAN/BIC presence (SEPA configuration only),
    ''' IBAN validity, RIB presence and validity, holder, clearing place, paying establishment, and
    ''' last the principal count.
    ''' </summary>
    Private Function IsSaisieValideHoteRib() As Boolean

        Dim row As UltraGridRow
        Dim iRibPrincipal As Integer

        ' Si une cellule est en cours de modification, on la quitte (validation de la saisie de la cellule)
        grdHoteRib.UpdateData()

        For Each row In grdHoteRib.Rows

            If Global.VELRELIA.Global.Variables.ConfigGeneral.Config_NormeSepa_IBANBIC Then
                'Config : Norme sepa
                'Test si IBAN non vide
                If row.Cells("HoteRib_IBAN").Text.Trim = String.Empty Then
                    grdHoteRib.CellFocus(row.Index, "HoteRib_IBAN")
                    Return False
                End If

                'Test si BIC non vide
                If row.Cells("HoteRib_BIC").Text.Trim = String.Empty Then
                    grdHoteRib.CellFocus(row.Index, "HoteRib_BIC")
                    Return False
                End If
            End If

            'Vérification iban valide
            If row.Cells("HoteRib_IBAN").Text.Trim.Length > 0 AndAlso Not Global.VELRELIA.Global.Iban.VerifierIBAN(row.Cells("HoteRib_IBAN").Text) Then
                grdHoteRib.CellFocus(row.Cells("HoteRib_Iban"), "Code IBAN non valide")
                Return False
            End If

            'Vérifie si rib rempli
            If row.Cells("Hoterib_Rib").Text.Trim = String.Empty AndAlso Global.VELRELIA.Global.Variables.ConfigGeneral.Config_NormeSepa_IBANBIC Then
                'On ajoute une donnée pr pouvoir se déplacer ensuite dans le grid.
                row.Cells("Hoterib_Rib").Value = row.Cells("HoteRib_Iban").Text.Replace(" ", "").Substring(4)
            End If

            If row.Cells("Hoterib_Rib").Text.Trim = String.Empty Then
                grdHoteRib.CellFocus(row.Index, "Hoterib_Rib")
                Return False
            End If

            ' Vérification de la validité du RIB
            If Not Global.VELRELIA.Validation.Validate.IsValidRIB(row.Cells("HoteRib_Rib").Text) Then
                ' An empty key makes the message say the RIB is malformed. Otherwise the expected
                ' key is added to the message about a wrong key.
                Dim sCleRib As String = Global.VELRELIA.Validation.Validate.GetCleRIB(row.Cells("HoteRib_Rib").Text)
                If sCleRib.Equals(String.Empty) Then
                    grdHoteRib.CellFocus(row.Cells("HoteRib_Rib"), rmMessage.GetString("TS_HoteRib.MsgBoxRIBIncorrect") & sCleRib)
                Else
                    grdHoteRib.CellFocus(row.Cells("HoteRib_Rib"), rmMessage.GetString("TS_HoteRib.MsgBoxClefRIBIncorrect") & sCleRib)
                End If
                Return False
            End If

            'Vérifie si le titulaire est renseigné
            If row.Cells("HoteRib_Titulaire").Text = String.Empty Then
                grdHoteRib.CellFocus(row.Index, "HoteRib_Titulaire")
                Return False
            End If

            'Vérifie si le lieu de compens est renseigné
            If row.Cells("Lieucompens_Id").Text = String.Empty Then
                grdHoteRib.CellFocus(row.Index, "Lieucompens_Id")
                Return False
            End If

            'Vérifie si l'etablissement payeur est renseigné
            If row.Cells("Etabpayeur_Id").Text = String.Empty Then
                grdHoteRib.CellFocus(row.Index, "Etabpayeur_Id")
                Return False
            End If

            'On vérifie qu'il y a un rib principal
            If row.Cells("HoteRib_Rib_Principal").Value = False Then
                ' A single row with no principal flag is marked principal here. With more rows,
                ' the count is checked after the loop: two rows with two principals give 2 and
                ' fail; two rows with none give 0 and fail.
                If grdHoteRib.Rows.Count = 1 Then
                    row.Cells("HoteRib_Rib_Principal").Value = True
                    iRibPrincipal += 1
                End If
            Else
                iRibPrincipal += 1
            End If

        Next

        ' The count is checked only when there are several rows; the single-row case has already
        ' been handled in the loop.
        If grdHoteRib.Rows.Count > 1 Then
            If iRibPrincipal = 0 OrElse iRibPrincipal > 1 Then
                grdHoteRib.CellFocus(grdHoteRib.Rows(0).Cells("HoteRib_Rib_Principal"), rmMessage.GetString("TS_HoteRib.MsgBoxRibPrincipal"))
                Return False
            End If
        End If

        Return True

    End Function

#End Region

#Region "Hôte config Mandat SEPA"

    Private Sub SelectHoteMandat()

        Dim DS As New DataSet
        Dim strRequete As String

        ' Construction de la requête
        strRequete = "  SELECT HoteSepa_Id, Hote_Id, HoteSepa_Rum, HoteSepa_DateSignatureMandat "
        strRequete &= " FROM TSC_HoteSepa "
        strRequete &= " WHERE Hote_Id = " & _Hote_Id & " "

        ' Execution de la requête et renvoie dans un dataset
        If Not BDD.ExecuteSelect(strRequete, "HoteSepa", DS) Then
            MessageBox.Show(BDD.ErrorMessage, _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Expects a TSC_HoteSepa row for the hote, since Rows(0) is read without a check. A NULL
        ' RUM is shown as text through SiDbNull, and a NULL date clears the date control.
        txtRUM.Text = CStr(Convert.SiDbNull(DS.Tables(0).Rows(0).Item("HoteSepa_Rum"), Conversion.Convert.RetourDbNull.String))

        If IsDBNull(DS.Tables(0).Rows(0).Item("HoteSepa_DateSignatureMandat")) Then
            dtDateSignature.Value = Nothing
        Else
            dtDateSignature.Value = DS.Tables(0).Rows(0).Item("HoteSepa_DateSignatureMandat")
        End If

        Try
            ' The FRST button appears only when a RUM exists and Sepa reports it is not different
            ' from the previous RUM. Any exception from that check hides the button.
            cmdHoteMandatFRST.Visible = CBool(txtRUM.Text.Trim.Length > 0) AndAlso Not Global.VELRELIA.Global.Sepa.IsRumDifferenteDePreviousRum(_Hote_Id)
        Catch
            cmdHoteMandatFRST.Visible = False
        End Try

    End Sub

    ''' <summary>
    ''' bRollback stays True until the commit succeeds, so a Nothing RUM, a failed commit or an
    ''' exception leads to the rollback and close below. A failed close after a successful commit
    ''' does not roll back.
    ''' </summary>
    Private Sub GenererRum()

        Dim bRollback As Boolean = False

        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        bRollback = True
        Try
            Dim sNewRum As String = Global.VELRELIA.Global.Sepa.GenerateRUM(_Hote_Id)

            If sNewRum Is Nothing Then Exit Try

            ' Attribution de la nouvelle RUM
            txtRUM.Text = sNewRum

            ' A new RUM needs a new signature, so the date is cleared and the FRST button hidden.
            ' Only the controls change here; the database write is done by GenerateRUM within the
            ' open transaction.
            dtDateSignature.Value = Nothing
            cmdHoteMandatFRST.Visible = False

            ' Lancement du Commit de la transaction
            If Not BDD.CommitTransaction(False) Then
                MessageBox.Show(BDD.ErrorMessage, _
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Try
            End If

            ' Pas de Rollback à faire
            bRollback = False

            ' Fermeture de la BDD
            If Not BDD.Close() Then
                MessageBox.Show(BDD.ErrorMessage, _
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Try
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Si un rollback est nécessaire, on le fait et on ferme la BDD
        If bRollback Then
            If Not BDD.RollbackTransaction(False) Then
                MessageBox.Show(BDD.ErrorMessage, _
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            If Not BDD.Close() Then
                MessageBox.Show(BDD.ErrorMessage, _
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

    End Sub

    Private Function IsIbanPourPrelevementACocher() As Boolean

        Dim DS As DataSet
        Dim strRequete As String

        DS = New DataSet

        ' Lecture de la date de signature du mandat
        strRequete = "  SELECT HoteSepa_DateSignatureMandat "
        strRequete &= " FROM TSC_HoteSepa "
        strRequete &= " WHERE Hote_Id = " & _Hote_Id

        ' Execution de la requete et renvoie dans un dataset
        If Not BDD.ExecuteSelect(strRequete, "DateSignature", DS) Then
            MessageBox.Show(BDD.ErrorMessage, _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' The result is True only when the stored signature date is NULL, the control now holds a
        ' date, and no account of the hote has AutorisePrelev set. Every other case, including a
        ' query failure, gives False.
        If IsDBNull(DS.Tables.Item("DateSignature").Rows(0)("HoteSepa_DateSignatureMandat")) AndAlso _
            Not IsDBNull(dtDateSignature.Value) AndAlso _
            dtDateSignature.Value <> Nothing Then

            ' Existe t-il un RIB de prélèvement ?
            strRequete = "  SELECT HoteRib_Id "
            strRequete &= " FROM TSC_HoteRib "
            strRequete &= " WHERE Hote_Id = " & _Hote_Id
            strRequete &= "   AND HoteRib_AutorisePrelev = True "

            ' Execution de la requete et renvoie dans un dataset
            If Not BDD.ExecuteSelect(strRequete, "AutorisePrelev", DS) Then
                MessageBox.Show(BDD.ErrorMessage, _
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            Return (DS.Tables.Item("AutorisePrelev").Rows.Count = 0)

        End If

        Return False


    End Function

    ''' <summary>
    ''' Same transaction pattern as GenererRum. It reads the HoteSepa_Id of the hote and passes it,
    ''' with the trimmed RUM and the date from the control, to AttribuerNouvelleRUM; a False return
    ''' is rolled back without a message here.
    ''' </summary>
    Private Sub UpdateHoteMandat()

        Dim bRollback As Boolean = False

        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        bRollback = True
        Try
            Dim DS As New DataSet
            Dim strRequete As String

            ' Lecture de l'ID du TSC_HoteSepa
            strRequete = "  SELECT HoteSepa_Id "
            strRequete &= " FROM TSC_HoteSepa "
            strRequete &= " WHERE Hote_Id = " & _Hote_Id

            ' Execution de la requete et renvoie dans un dataset
            If Not BDD.ExecuteSelect(strRequete, "HoteSepa", DS, False) Then
                MessageBox.Show(BDD.ErrorMessage, _
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Try
            End If

            ' A DBNull date in the control goes through SiDbNull with the DateTime option before
            ' CDate, so a cleared date does not make the conversion fail here.
            If Not Global.VELRELIA.Global.Sepa.AttribuerNouvelleRUM(CInt(DS.Tables(0).Rows(0)("HoteSepa_Id")), _
                                                                txtRUM.Text.Trim, _
                                                                CDate(Convert.SiDbNull(dtDateSignature.Value, Conversion.Convert.RetourDbNull.DateTime))) _
            Then Exit Try

            ' Lancement du Commit de la transaction
            If Not BDD.CommitTransaction(False) Then
                MessageBox.Show(BDD.ErrorMessage, _
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Try
            End If

            ' Pas de Rollback à faire
            bRollback = False

            ' Fermeture de la BDD
            If Not BDD.Close() Then
                MessageBox.Show(BDD.ErrorMessage, _
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Try
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Si un rollback est nécessaire, on le fait et on ferme la BDD
        If bRollback Then
            If Not BDD.RollbackTransaction(False) Then
                MessageBox.Show(BDD.ErrorMessage, _
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            If Not BDD.Close() Then
                MessageBox.Show(BDD.ErrorMessage, _
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

    End Sub

    Private Sub ProposerMajDateSignatureMandat()
        Dim frm As New Forms.frmJourSelect

        ' Affichage de la fenête
        frm.TexteExplication = "Veuillez indiquer la date de signature indiquée sur le Mandat autorisant le prélèvement."

        ' Only OK writes the date chosen in the dialog. SelectHoteMandat then refreshes the RUM,
        ' date and FRST button from the database, so the control shows what was saved.
        If frm.ShowDialog(Me) = DialogResult.OK Then

            Dim strRequete As String

            strRequete = "  UPDATE TSC_HoteSepa "
            strRequete &= " SET HoteSepa_DateSignatureMandat = " & Conversion.Convert.ToDateBDD(CStr(frm.Jour))
            strRequete &= " WHERE Hote_Id = " & _Hote_Id

            ' Execution de la requete
            If Not BDD.ExecuteUpdate(strRequete) Then
                MessageBox.Show(BDD.ErrorMessage, _
                               Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            SelectHoteMandat()

        End If

    End Sub

    Private Function EditionPrelevementMandatSepa() As DataSet

        Dim DS_Etat As DataSet = Nothing
        Dim strRequete As String

        ' Gathers the hote, its details, division, regime, establishment address, creditor id and
        ' RUM in one query. The TSC_EtabRib join can return one row per account of the
        ' establishment; only the first row is checked.
        strRequete = " SELECT TSF_Hote.Hote_Id, Hote_Elenom, Hote_Elepre, Division_Divcod, TSF_Regime.Regime_Lib,"
        strRequete &= "	Hote_Elecom, HoteInfos_Erenom, HoteInfos_Erepre,"
        strRequete &= "	HoteInfos_Ereadr1, HoteInfos_Ereadr2, HoteInfos_Erecld, HoteInfos_Erelcom,"
        strRequete &= " TSF_Etab.Etab_Nom, "
        strRequete &= " TSF_EtabInfos.EtabInfos_Adr1, "
        strRequete &= " TSF_EtabInfos.EtabInfos_Adr2, "
        strRequete &= " TSF_EtabInfos.EtabInfos_Cp, "
        strRequete &= " TSF_EtabInfos.EtabInfos_Ville, "
        strRequete &= " EtabRib_Ics, HoteSepa_Rum, HoteSepa_Id "
        strRequete &= " FROM TSF_Hote "
        strRequete &= "	INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id"
        strRequete &= "	INNER JOIN TSC_HoteSepa ON TSF_Hote.Hote_Id = TSC_HoteSepa.Hote_Id"
        strRequete &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        strRequete &= "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        strRequete &= "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "
        strRequete &= "   INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "
        strRequete &= "   INNER JOIN TSC_EtabRib ON TSF_Hote.Etab_Id = TSC_EtabRib.Etab_Id"
        strRequete &= " WHERE TSF_Hote.Hote_Id = " & _Hote_Id

        If Not BDD.ExecuteSelect(strRequete, "Hote", DS_Etat) Then
            MessageBox.Show(BDD.ErrorMessage, _
                             Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Else
            ' Returns Nothing with an explanation when the creditor id or the RUM is empty, so
            ' cmdPrintMandat_Click never prints a mandate without them.
            If Convert.SiDbNull(DS_Etat.Tables(0).Rows(0)("EtabRib_Ics"), Conversion.Convert.RetourDbNull.String).Trim = "" Then
                Dim strMessage As String = "Vous devez obligatoirement renseigner l'Identifiant Créancier Sepa (ICS)."
                strMessage &= vbCrLf & vbCrLf
                strMessage &= "Pour le paramétrer, il suffit d'aller dans le menu Configuration / Etablissements / Identité Bancaire"
                MessageBox.Show(strMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return Nothing
            End If

            If Convert.SiDbNull(DS_Etat.Tables(0).Rows(0)("HoteSepa_Rum"), Conversion.Convert.RetourDbNull.String).Trim = "" Then
                Dim strMessage As String = "Vous devez d'abord attribuer un mandat à cet hôte avant de pouvoir l'imprimer"
                MessageBox.Show(strMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return Nothing
            End If
        End If


        Return DS_Etat

    End Function

#End Region

#Region "Réceptionpassifs"

    ''' <summary>
    ''' Public entry point, to be called after Hote_Id is set. Value lists come before the RIB grid
    ''' because ModifGridHoteRib binds them to its columns, and the mandate is loaded last.
    ''' </summary>
    Public Sub ChargeRib()

        BoutonsHoteRib.AccesBoutons(Global.VELRELIA.Global.Droit.MenuConfigEtabParametrage)
        BoutonsHoteCmc7.AccesBoutons(Global.VELRELIA.Global.Droit.MenuConfigEtabParametrage)

        BoutonsHoteRib.ModeEdit = ControlsLook.ModeEdit.Lecture
        grdHoteRib.ModeEdit = ControlsLook.ModeEdit.Lecture

        ' Alimentation du grid via une valuelist
        SelectListeLieuCompens()
        SelectListeEtabPayeur()
        SelectListeHoteRib()
        SelectListeHoteCmc7()

        ' Hote et RUM
        SelectHoteMandat()

    End Sub

#End Region

End Class
