' Popup dialog that gathers the settings of an opposition: application, usage, a date range, a set
' of bornes, a reason and the selected guests. On load it fills the combos and builds a one-row
' grid with one text column per possible borne. Choosing an application turns that application's
' used bornes into ticked checkboxes. Picking guests through frmHoteSelect enables OK. OK
' validates the input, copies the control values into the read-only properties and closes with
' DialogResult.OK, so callers read those properties afterwards.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.ControlsLook.TS_BoutonOk
Imports VELRELIA.ControlsLook.TS_BoutonSelection
Imports System.Windows.Forms

Public Class frmHoteOpposition
    Inherits VELRELIA.Forms.PopupTS
    'Déclaration pour intégration des paramètres de langue
    Private rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSGlobal", GetType(VELRELIA.Ressources.Ressources).Assembly)

    ''' <summary>
    ''' Reason list used both to fill cboRaison and to test whether a typed reason already exists.
    ''' It is reloaded after a successful insert.
    ''' </summary>
    Private ListOppositionRaison As New Infragistics.Win.ValueList
    ''' <summary>
    ''' Passed to frmHoteSelect and defaults to Opposition. It is separate from _Appli_Id, which is
    ''' only taken from cboAppli when OK is pressed.
    ''' </summary>
    Private _Appli As VELRELIA.Global.Appli = VELRELIA.Global.Appli.Opposition
    Private _Appli_Id As VELRELIA.Global.Appli
    Private _Etab_Id As Integer
    Private _DateDebut As Date
    Private _DateFin As Date
    Private _Usage As VELRELIA.Global.Usage
    ''' <summary>
    ''' Bit mask of the ticked bornes built by OppositionBornes: bit k-1 is set when column Bornes k
    ''' is ticked.
    ''' </summary>
    Private _Borne As Integer
    Private _Raison As String
    ''' <summary>
    ''' Comma-separated guest list returned by frmHoteSelect, or String.Empty after a cancelled
    ''' selection. Only cmdSelectHote_Click sets it.
    ''' </summary>
    Private _Valeur As String

    Public Property Appli() As VELRELIA.Global.Appli
        Get
            Return _Appli
        End Get
        Set(ByVal Value As VELRELIA.Global.Appli)
            _Appli = Value
        End Set
    End Property
    Public ReadOnly Property Appli_Id() As VELRELIA.Global.Appli
        Get
            Appli_Id = _Appli_Id
        End Get
    End Property
    Public Property Etab_Id() As Integer
        Get
            Etab_Id = _Etab_Id
        End Get
        Set(ByVal Value As Integer)
            _Etab_Id = Value
        End Set
    End Property
    Public ReadOnly Property DateDebut() As Date
        Get
            DateDebut = _DateDebut
        End Get
    End Property
    Public ReadOnly Property DateFin() As Date
        Get
            DateFin = _DateFin
        End Get
    End Property
    Public ReadOnly Property Usage() As VELRELIA.Global.Usage
        Get
            Usage = _Usage
        End Get
    End Property
    Public ReadOnly Property Borne() As Integer
        Get
            Borne = _Borne
        End Get
    End Property
    
    Public ReadOnly Property Raison() As String
        Get
            Raison = _Raison
        End Get
    End Property

    Public ReadOnly Property Valeur() As String
        Get
            Valeur = _Valeur
        End Get
    End Property

    ' -------------------------------------------------------------------------------
    ' @Procedure | frmHoteOpposition_Load
    ' @Input 
    ' @Input 
    ' -------------------------------------------------------------------------------
    Private Sub frmHoteOpposition_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.stop.png")

        ' Chargement de la grille des bornes
        ' (Placer dans un champ bidon)
        grdBornes.DataSource = New DataTable
        ' The single row that holds every borne cell. AfficheBornesOpposition and OppositionBornes
        ' both read Rows(0), so this row must exist before they run.
        grdBornes.Bands(0).AddNew()
        grdBornes.RowSelectors = Infragistics.Win.DefaultableBoolean.False

        ' Chargement de la liste des Appli
        VELRELIA.Global.Controls.RempliCombo(VELRELIA.Global.Variables.ListAppliOpposition, cboAppli)
        ListOppositionRaison = VELRELIA.Global.Liste.ListeOppositionRaison()
        VELRELIA.Global.Controls.RempliCombo(ListOppositionRaison, cboRaison)

        ' Initialisation des bornes
        InitBornes()

        ' Placement des valeurs par defaut
        cboAppli.Value = CInt(VELRELIA.Global.Appli.Opposition)
        ' On place par defaut le usage personnes deja loge (Usage_Id = 3)
        ' pour l'appli local (Appli_id = 01)
        Dim iDefautUsage As Integer = VELRELIA.Global.Variables.ConfigTS.Value("iDefautUsage", 3)
        cboUsage.Value = iDefautUsage

    End Sub

    Private Sub cboAppli_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboAppli.RowSelected

        ' The usage list is always the one for Appli.Opposition, whatever application is chosen.
        ' Only the borne display depends on the selection.
        VELRELIA.Global.Controls.RempliCombo(VELRELIA.Global.Liste.ListeUsageOpposition(VELRELIA.Global.Appli.Opposition), cboUsage)
        AfficheBornesOpposition(cboAppli.Value)

    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' With no guests selected the dialog closes with Abort, skipping validation and leaving
        ' the result properties unset.
        If (_Valeur.Length = 0) Then
            DialogResult = Windows.Forms.DialogResult.Abort
            Exit Sub
        End If

        ' On a validation failure DialogResult is not set, so the dialog stays open for
        ' correction.
        If Not IsSaisieValide() Then Exit Sub

        _Appli_Id = cboAppli.Value
        _Usage = cboUsage.Value
        _DateDebut = dtDateDebut.Value
        _DateFin = dtDateFin.Value
        ' Example: if B1 and B3 are ticked, _Borne is 5.
        _Borne = OppositionBornes()
        _Raison = cboRaison.Text
        ' Runs after _Raison is captured. Declining the insert, or a failed insert, does not stop
        ' the dialog closing with OK, and _Raison keeps the typed text.
        InsertOppositionRaison()

        DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub cmdSelectHote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectHote.Click

        Dim FormHS As New VELRELIA.Forms.frmHoteSelect

        FormHS.Appli = _Appli
        FormHS.FiltreFicheBloque = False
        FormHS.FiltreFicheCache = False
        FormHS.FiltreFicheSupprime = False
        FormHS.Etab_Id = _Etab_Id
        If FormHS.ShowDialog() = Windows.Forms.DialogResult.OK Then
            _Valeur = FormHS.Valeur
            cmdOk.Enabled = True
            ' The guest count is the number of comma-separated items, e.g. "12,15,20" gives 3.
            lblNbHote.Text = _Valeur.Split(","c).Length
        Else
            _Valeur = String.Empty
            cmdOk.Enabled = False
            lblNbHote.Text = 0
        End If
        ' Disposed only after Valeur has been read from it.
        FormHS.Dispose()
        FormHS = Nothing

    End Sub

    Private Sub InitBornes()

        grdBornes.BeginUpdate()

        ' Removes the borne columns added by an earlier call, so calling again does not duplicate
        ' them.
        grdBornes.Bands(0).Columns.ClearUnbound()
        Dim iColumn As Integer
        Dim sNomColumn As String
        Dim sBorneCaption As String
        Dim iNbBorneMax As Integer

        ' The column count is the largest borne count among the opposition applications. For
        ' example, 4 gives columns Bornes1 to Bornes4, captioned B1 to B4, each 30 pixels wide.
        iNbBorneMax = VELRELIA.Global.Data.GetNbBorneMax(VELRELIA.Global.Variables.ListAppliOpposition)
        If iNbBorneMax > 0 Then
            For iColumn = 1 To iNbBorneMax
                sNomColumn = "Bornes" & iColumn.ToString()
                sBorneCaption = "B" & iColumn.ToString()

                grdBornes.Bands(0).Columns.Add(sNomColumn, sBorneCaption)
                ' Count - 1 addresses the column just added.
                grdBornes.Bands(0).Columns(grdBornes.Bands(0).Columns.Count - 1).DataType = GetType(String)
                grdBornes.Bands(0).Columns(sNomColumn).Width = 30
            Next iColumn
        End If

        grdBornes.EndUpdate()

    End Sub

    Private Sub AfficheBornesOpposition(ByVal Appli_Id As Integer)

        Dim iColumn As Integer
        Dim iBorneColumn As Integer
        Dim iNbBorne As Integer

        ' With no application (0), iNbBorne stays 0, so every column becomes a blank text cell.
        If Appli_Id <> 0 Then
            iNbBorne = VELRELIA.Global.Variables.ListAppli(Appli_Id).Appli_Nb_Bornes_Used
        End If

        grdBornes.BeginUpdate()

        Dim oRow As UltraGridRow
        Dim oCellEditor As EditorWithText
        Dim oColEditor As CheckEditor
        Dim oEditor As UltraWinEditors.DefaultEditorOwnerSettings

        oRow = grdBornes.Rows(0)

        ' The borne columns come after any bound columns. iBorneColumn gives each one's 1-based
        ' position, which matches the number in its "BornesN" key.
        For iColumn = grdBornes.Bands(0).Columns.BoundColumnsCount To grdBornes.Bands(0).Columns.Count - 1
            iBorneColumn = iBorneColumn + 1
            oEditor = New UltraWinEditors.DefaultEditorOwnerSettings
            ' Columns past the application's used count get a text editor with an empty value, so
            ' nothing can be ticked there. Used columns get a centred checkbox that starts ticked.
            ' Example: 2 used out of 4 gives B1 and B2 ticked and B3 and B4 blank.
            If iBorneColumn > iNbBorne Then
                oEditor.DataType = GetType(String)
                oCellEditor = New EditorWithText(New UltraWinEditors.DefaultEditorOwner(oEditor))
                oRow.Cells(iColumn).Editor = oCellEditor
                oRow.Cells(iColumn).Value = "" 'False = Disable; True = Enable
            Else
                oEditor.DataType = GetType(Boolean)
                oColEditor = New CheckEditor(New UltraWinEditors.DefaultEditorOwner(oEditor))
                oColEditor.CheckAlign = ContentAlignment.MiddleCenter
                oRow.Cells(iColumn).Editor = oColEditor
                oRow.Cells(iColumn).Value = True
            End If

        Next iColumn

        grdBornes.EndUpdate()

    End Sub

    Private Function OppositionBornes() As Integer

        Dim Appli_Id As Integer = cboAppli.Value
        Dim iBorneRef As Integer
        Dim iBorne As Integer
        Dim iNbBorne As Integer
        Dim oRow As UltraGridRow

        ' Only the first iNbBorne columns are read, so blank columns beyond the used count never
        ' reach CBool.
        iNbBorne = VELRELIA.Global.Variables.ListAppli(Appli_Id).Appli_Nb_Bornes_Used
        oRow = grdBornes.Rows(0)

        If iNbBorne > 0 Then

            For iBorneRef = 1 To iNbBorne
                Dim sKey As String = "Bornes" & iBorneRef.ToString()
                If CBool(oRow.Cells(sKey).Value) Then
                    ' Each ticked borne adds its power of two. For example, B1 and B3 ticked gives
                    ' 1 + 4 = 5, and B2 alone gives 2.
                    iBorne = iBorne + (2 ^ (iBorneRef - 1))
                End If
            Next iBorneRef
        Else
            ' Nothing for an Integer is 0, so an application without bornes yields a mask of 0.
            iBorne = Nothing
        End If

        OppositionBornes = iBorne

    End Function

    Public Sub InsertOppositionRaison()

        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fleche)

        If cboRaison.Text <> "" Then

            ' A result of -1 means the typed text matches no existing reason. Only then is the
            ' user asked whether to add it.
            If ListOppositionRaison.FindStringExact(cboRaison.Text) = -1 Then
                ' The prompt comes from the resources under this form's name, with
                ' [oppositionraison] replaced by the typed reason.
                Dim msg As String = rmMessage.GetObject(Me.Name & ".MsgBoxInsertOppositionRaison").ToString
                msg = msg.Replace("[oppositionraison]", cboRaison.Text)
                If MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.Yes Then
                    Dim sSql As String
                    sSql = "INSERT INTO TSF_OppositionRaison "
                    sSql &= "(OppositionRaison_Id, OppositionRaison_Libelle) "
                    sSql &= "VALUES ("
                    ' The identifier comes from NextId inside the statement, and the label is
                    ' converted through ToTxtBDD before being placed in the SQL text.
                    sSql &= "NextId('TSF_OppositionRaison'), "
                    sSql &= Conversion.Convert.ToTxtBDD(cboRaison.Text) & " "
                    sSql &= ")"
                    If VELRELIA.Global.Variables.BDD.ExecuteInsert(sSql) = False Then
                        MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        ' Mise à jour de la liste
                        ListOppositionRaison = VELRELIA.Global.Liste.ListeOppositionRaison()
                    End If
                End If
            End If
        End If
        ' Restores the default cursor, whether or not an insert took place.
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Contrôle la saisie
    ''' </summary>
    ''' <returns>
    ''' vrai : si la saisie est correct sinon False 
    ''' </returns>
    Private Function IsSaisieValide() As Boolean

        ' Checks run in a fixed order: application, usage, start date, end date against start
        ' date, then guests. The first failure shows a warning, focuses the control at fault and
        ' returns False.
        If cboAppli.Value Is Nothing Then
            MessageBox.Show("Veuillez sélectionner une application", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cboAppli.Focus()
            Return False
        End If

        If cboUsage.Value Is Nothing Then
            MessageBox.Show("Veuillez sélectionner un usage", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cboUsage.Focus()
            Return False
        End If

        If dtDateDebut.Value Is Nothing OrElse Not IsDate(dtDateDebut.Value) Then
            MessageBox.Show("Veuillez sélectionner une date de début", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            dtDateDebut.Focus()
            Return False
        End If

        ' The end date is optional and is only compared when it holds a date. An end date equal to
        ' the start date is accepted.
        If IsDate(dtDateFin.Value) Then
            If dtDateFin.Value < dtDateDebut.Value Then
                MessageBox.Show("La date de fin ne peut pas être inférieure à la date de début", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                dtDateFin.Focus()
                Return False
            End If
        End If

        ' Guests are required here even though cmdOk_Click already returns early on an empty list.
        If _Valeur.Length = 0 Then
            MessageBox.Show("Veuillez sélectionner les personnes sur lesquelles appliquer cette opposition", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cmdSelectHote.Focus()
            Return False
        End If

        Return True
    End Function

End Class
