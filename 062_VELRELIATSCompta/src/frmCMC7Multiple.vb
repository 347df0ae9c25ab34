''' <summary>
''' Popup that lists candidate hosts from a DataTable the caller supplies and lets the user pick
''' exactly one. The caller assigns dtHoteRib before showing the form. Load binds that table to
''' grdHoteRib and then sets captions, hidden columns, a host-type drop-down and widths. OK, also
''' reached by double-clicking the grid, closes with DialogResult.OK only when exactly one row is
''' selected. The caller then reads Etab_Id, Hote_EleCom and Hote_Id from that row.
''' </summary>
Public Class frmCMC7Multiple : Inherits VELRELIA.Forms.PopupTS
    ''' <summary>
    ''' Supplies the grid column captions, looked up by keys built as form name + "." + column key.
    ''' </summary>
    Dim rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", System.Reflection.Assembly.GetAssembly(GetType(Ressources.Ressources)))
    ''' <summary>
    ''' Read only at Load, so a table assigned after the form has loaded is not bound.
    ''' </summary>
    Private _dtHoteRib As DataTable = Nothing

#Region "Constructeurs"
    Public Sub New()
        MyBase.New()
        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
    End Sub
#End Region
#Region "Propriétés Evènements"
#End Region
#Region "Propriétés identité"
    ''' <summary>
    ''' Reads the first selected row, which is meaningful only after OK has confirmed exactly one
    ''' row is selected.
    ''' </summary>
    Public ReadOnly Property Etab_Id() As Integer
        Get
            Return CInt(grdHoteRib.Selected.Rows(0).Cells("Etab_Id").Value)
        End Get
    End Property
    Public ReadOnly Property Hote_EleCom() As VELRELIA.Global.TypeHote
        Get
            Return CType(grdHoteRib.Selected.Rows(0).Cells("Hote_EleCom").Value, VELRELIA.Global.TypeHote)
        End Get
    End Property
    Public ReadOnly Property Hote_Id() As Integer
        Get
            Return CInt(grdHoteRib.Selected.Rows(0).Cells("Hote_Id").Value)
        End Get
    End Property
    Public WriteOnly Property dtHoteRib() As DataTable
        Set(ByVal Value As DataTable)
            _dtHoteRib = Value
        End Set
    End Property
#End Region
#Region "Propriétés"
    Public WriteOnly Property NumeroCheque() As String
        Set(ByVal value As String)
            ' Each assignment appends to the current title, so set it once.
            Me.Text += " n°" & value
        End Set
    End Property
#End Region
#Region "Evènements"
    Private Sub frmCMC7Multiple_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.silouetteinconnu.jpg")
        SelectListeHoteRib()
    End Sub
    Private Sub grdHoteRib_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdHoteRib.DoubleClick
        ' Double-clicking goes through the same single-selection check as the OK button.
        cmdOk.PerformClick()
    End Sub
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' Zero rows and several rows are both rejected.
        If grdHoteRib.Selected.Rows.Count <> 1 Then
            MessageBox.Show("Veuillez sélectionner un hôte.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            grdHoteRib.Focus()
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub
#End Region
#Region "Fonctions"
    Private Sub SelectListeHoteRib()
        grdHoteRib.DataSource = _dtHoteRib
        grdHoteRib.DataBind()
        ' The layout must come after DataBind, because the band's columns come from the bound
        ' table.
        ModifGridHoteRib()
    End Sub
    Private Sub ModifGridHoteRib()
        With grdHoteRib.Bands(0)
            'Libellés
            Dim ColTmp As Infragistics.Win.UltraWinGrid.UltraGridColumn
            For Each ColTmp In .Columns
                ' For example, a form named "frmCMC7Multiple" and the column "Hote_Elenom" give
                ' the resource key "frmCMC7Multiple.Hote_Elenom".
                ColTmp.Header.Caption = rmLibelle.GetString(Me.Name & "." & ColTmp.Key)
            Next
            'Visibilité
            .Columns("Hote_Id").Hidden = True
            ' Hidden columns still hold the ids that the identity properties read.
            .Columns("Etab_Id").Hidden = True

            ' Host-type codes show through the type list, and the drop-down checks entries against
            ' it.
            .Columns("Hote_Elecom").ValueList = VELRELIA.Global.Liste.ListeTypeHote()
            .Columns("Hote_Elecom").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownValidate
            .Columns("Hote_Elecom").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

            .Columns("Hote_Elenom").Width = 100
            .Columns("Hote_Elepre").Width = 100
            .Columns("Hote_Carte").Width = 60
            .Columns("Hote_Elecom").Width = 80
            .Columns("Division_Divcod").Width = 80
            .Columns("Regime_Lib").Width = 60
        End With
        ' The last column stretches to fill the width the fixed column widths leave.
        grdHoteRib.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        grdHoteRib.Pyjama()
    End Sub
#End Region

End Class
