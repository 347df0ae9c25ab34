' Simulates a small display unit as a user control. An Iocomp rocker switch powers it on and off.
' A rotary switch sets the brightness, two numeric boxes set the display duration and the standby
' delay, and a combo box picks the display type. Every property setter and control event leads
' into AfficherDetail, which rebuilds the LCD matrix text and colours, normalises the stored
' values and writes them back to the controls. While the rocker is off, the values still change,
' but the screen keeps showing OFF until it is switched back on.
Imports Iocomp.Instrumentation

Public Class TS_PICAfficheur

    ''' <summary>
    ''' Brightness in percent. Only 25, 50, 75 and 100 are recognised; any other value is reset to
    ''' 75 at the next redraw.
    ''' </summary>
    Private _Brillance As Integer = 75
    Private _BrillanceEnBinaire As String = "000"
    Private _typeAfficheur As TypeAff = TypeAff.ElectroLuminescent
    Private _Veille As Integer = 15
    Private _Duree As Integer = 10
    Private _Actif As Boolean = True

#Region "Propriétés"

    ''' <summary>
    ''' Selecting index 0 makes the control start on the electroluminescent type rather than with no
    ''' selection.
    ''' </summary>
    Public Sub New()

        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        cboAfficheur.SelectedIndex = 0
    End Sub

    Public Property Brillance() As Integer
        Get
            Return Me._Brillance
        End Get
        Set(ByVal value As Integer)
            Me._Brillance = value
            AfficherDetail()
        End Set
    End Property
    ''' <summary>
    ''' Maps the four brightness steps to three-character codes, e.g. 100 gives "000" and 25 gives
    ''' "011". Any other brightness reads as an empty string, and writing an unknown code is
    ''' ignored, so brightness stays unchanged.
    ''' </summary>
    Public Property BrillanceEnBinaire() As String
        Get
            Select Case Me._Brillance
                Case 100
                    Return "000"
                Case 75
                    Return "001"
                Case 50
                    Return "010"
                Case 25
                    Return "011"
                Case Else
                    Return ""
            End Select
        End Get
        Set(ByVal value As String)
            Select Case value
                Case "000"
                    Me.Brillance = 100
                Case "001"
                    Me.Brillance = 75
                Case "010"
                    Me.Brillance = 50
                Case "011"
                    Me.Brillance = 25
            End Select
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(Boolean), "False"), System.ComponentModel.Description("Affiche la sélection du type d'afficheur")> _
    Public Property SelectAfficheur() As Boolean
        Get
            Return Me.cboAfficheur.Visible
        End Get
        Set(ByVal value As Boolean)
            ' Hiding the selector also reverts to the electroluminescent type, so a hidden combo
            ' box cannot leave LCD selected.
            If Not value Then Me.cboAfficheur.SelectedIndex = 0
            Me.cboAfficheur.Visible = value
        End Set
    End Property

    <System.ComponentModel.Description("Sélection du type d'afficheur"), System.ComponentModel.DefaultValue(GetType(TypeAff), "LCD")> _
    Public Property TypeAfficheur() As TypeAff
        Get
            ' The enum values equal the combo box indices, so the index converts directly; index 1
            ' reads as LCD.
            Return Me.cboAfficheur.SelectedIndex
        End Get
        Set(ByVal value As TypeAff)
            ' Choosing LCD makes the selector visible. Setting the index raises
            ' cboAfficheur_SelectedIndexChanged, which reshapes the matrix and redraws it.
            If value = TypeAff.LCD Then Me.cboAfficheur.Visible = True
            Me.cboAfficheur.SelectedIndex = value
        End Set
    End Property

    Public Property Veille() As Integer
        Get
            Return Me._Veille
        End Get
        Set(ByVal value As Integer)
            Me._Veille = value
            AfficherDetail()
        End Set
    End Property
    Public Property Duree() As Integer
        Get
            Return Me._Duree
        End Get
        Set(ByVal value As Integer)
            Me._Duree = value
            AfficherDetail()
        End Set
    End Property

    ''' <summary>
    ''' Mirrors the rocker state and is changed only by SwitchRocker_ValueChanged.
    ''' </summary>
    Public ReadOnly Property Actif() As Boolean
        Get
            Return Me._Actif
        End Get
    End Property

#End Region

#Region "Méthodes"

    Private Sub AfficherDetail()
        ' When the unit is off, the OFF screen stays. Values set meanwhile are kept in the fields
        ' and shown when the rocker is switched back on.
        If Not Me.SwitchRocker.Value.AsBoolean Then Exit Sub
        Dim lignes, text As String()
        text = New String() {" Brillance " & Me._Brillance & " %", "D " & Me._Duree & " s  V " & Me._Veille & " s"}
        lignes = text
        ' Index 1 is LCD. Its brightness is forced to 100, and it uses a three-line text for the
        ' larger matrix.
        If Me.cboAfficheur.SelectedIndex = 1 Then
            Me._Brillance = 100
            text = New String() {"Durée d'affichage  " & Me._Duree & " s.", "", "Délai avant veille " & Me._Veille & " s."}
            lignes = text
        End If
        Me.LcdMatrix.TextLines = lignes
        Select Case Me._Brillance
            Case 25
                Me.LcdMatrix.CellSettings.ColorOn = Color.LimeGreen
                Me.LcdMatrix.CellSettings.ColorOff = Color.SlateGray
            Case 50
                Me.LcdMatrix.CellSettings.ColorOn = Color.Lime
                Me.LcdMatrix.CellSettings.ColorOff = Color.Teal
            Case 75
                Me.LcdMatrix.CellSettings.ColorOn = Color.PaleGreen
                Me.LcdMatrix.CellSettings.ColorOff = Color.Teal
            Case 100
                Me.LcdMatrix.CellSettings.ColorOn = Color.GreenYellow
                Me.LcdMatrix.CellSettings.ColorOff = Color.DarkCyan
            ' An unrecognised brightness, e.g. 60, falls back to 75 and takes the 75 colours.
            Case Else
                Me._Brillance = 75
                Me.LcdMatrix.CellSettings.ColorOn = Color.PaleGreen
                Me.LcdMatrix.CellSettings.ColorOff = Color.Teal
        End Select

        ' Out-of-range values revert to the defaults 10 and 15 rather than being clamped to the
        ' nearest limit.
        If Me._Duree > Me.txtDuree.MaxValue Or Me._Duree < Me.txtDuree.MinValue Then Me._Duree = 10
        If Me._Veille > Me.txtVeille.MaxValue Or Me._Veille < Me.txtVeille.MinValue Then Me._Veille = 15

        ' Writing to the boxes raises their ValueChanged handlers, which call the Duree and Veille
        ' setters and so this method again.
        Me.txtDuree.Value = Me._Duree
        Me.txtVeille.Value = Me._Veille

        ' Converts a percentage to a switch position: 25 gives 0, 75 gives 2 and 100 gives 3. This
        ' is the inverse of SwitchBrillance_ValueChanged.
        Me.SwitchBrillance.Value.AsInteger = CInt(Me._Brillance / 25 - 1)
    End Sub

#End Region

#Region "Événements"

    Private Sub SwitchBrillance_ValueChanged(ByVal sender As Object, ByVal e As Iocomp.Classes.ValueIntegerEventArgs) Handles SwitchBrillance.ValueChanged
        ' For example, position 2 gives (2 + 1) * 25 = 75 percent.
        Me.Brillance = (Me.SwitchBrillance.Value.AsInteger + 1) * 25
    End Sub
    Private Sub txtVeille_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtVeille.ValueChanged
        Me.Veille = CInt(Me.txtVeille.Value)
    End Sub
    Private Sub txtDuree_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDuree.ValueChanged
        Me.Duree = CInt(Me.txtDuree.Value)
    End Sub

    Private Sub SwitchRocker_ValueChanged(ByVal sender As Object, ByVal e As Iocomp.Classes.ValueBooleanEventArgs) Handles SwitchRocker.ValueChanged
        Select Case Me.SwitchRocker.Value.AsBoolean
            Case False
                Dim lignes, text As String()
                ' Leading spaces shift OFF to the right on the first line, and the second line is
                ' left empty.
                text = New String() {"       OFF", Nothing}
                lignes = text
                Me.LcdMatrix.TextLines = lignes
                Me._Actif = False
                Me.LcdMatrix.BackColor = Color.DarkGray
                ' Hiding the off-cells and using a black on-colour over a grey background gives a
                ' powered-down look.
                Me.LcdMatrix.CellSettings.ShowOffCells = False
                Me.LcdMatrix.CellSettings.ColorOn = Color.Black
            Case True
                Me._Actif = True
                Me.LcdMatrix.BackColor = Color.CadetBlue
                ' Restores the background and the off-cells; AfficherDetail then restores the on
                ' and off colours for the current brightness.
                Me.LcdMatrix.CellSettings.ShowOffCells = True
                Me.AfficherDetail()
        End Select
    End Sub

    Private Sub cboAfficheur_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAfficheur.SelectedIndexChanged
        ' Index 0 (electroluminescent) uses a fixed-size 16-by-2 matrix with the brightness
        ' switch. Otherwise LCD uses 30-by-30 cells filling a wider panel, with the brightness
        ' switch hidden because AfficherDetail holds LCD brightness at 100.
        If Me.cboAfficheur.SelectedIndex = 0 Then
            Me.Panel3.Width = 316
            Me.LcdMatrix.Dock = DockStyle.None
            Me.LcdMatrix.CellSettings.Size = 2
            Me.LcdMatrix.MatrixSettings.ColCellSpacingShow = False
            Me.LcdMatrix.MatrixSettings.RowCellSpacingShow = False
            Me.LcdMatrix.MatrixSettings.ColCount = 16
            Me.LcdMatrix.MatrixSettings.RowCount = 2
            Me.imgBrillance.Visible = True
            Me.SwitchBrillance.Visible = True
        Else
            Me.Panel3.Width = 370
            Me.LcdMatrix.Dock = DockStyle.Fill
            Me.LcdMatrix.CellSettings.Size = 1
            Me.LcdMatrix.MatrixSettings.ColCellSpacingShow = True
            Me.LcdMatrix.MatrixSettings.RowCellSpacingShow = True
            Me.LcdMatrix.MatrixSettings.ColCount = 30
            Me.LcdMatrix.MatrixSettings.RowCount = 30
            Me.imgBrillance.Visible = False
            Me.SwitchBrillance.Visible = False
        End If
        Me.AfficherDetail()
    End Sub

    Private Sub TS_PICAfficheur_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps the control exactly the size of its Panel, so a resize from outside is overridden.
        Me.Size = Me.Panel.Size
    End Sub

#End Region

    ''' <summary>
    ''' The values must match the order of the combo box items, because TypeAfficheur converts
    ''' directly between them.
    ''' </summary>
    Public Enum TypeAff
        ElectroLuminescent = 0
        LCD = 1
    End Enum

End Class
