''' <summary>
''' A user control that pairs a combo box of sort fields with a button that toggles the sort
''' direction, and raises TriChanged when the user changes either one. The Ordre setter and the
''' button click both call AfficheIcone, which shows the direction as an icon loaded from an
''' embedded resource. The DataValue and DisplayText setters select the first matching combo item,
''' and the combo's ValueChanged handler keeps _DataValue in step with the selection.
''' </summary>
Public Class TS_ComboTri

    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur de composants Windows Form.
        InitializeComponent()

    End Sub

    '***PROPRIETES*****************************************
    Dim _Ordre As VELRELIA.[Global].OrdreTri
    Public Property Ordre() As VELRELIA.[Global].OrdreTri
        Get
            Return _Ordre
        End Get
        Set(ByVal Value As VELRELIA.[Global].OrdreTri)
            _Ordre = Value
            ' Setting Ordre in code only refreshes the icon and does not raise TriChanged.
            AfficheIcone()
        End Set
    End Property

    Public Property ValueList() As Infragistics.Win.ValueList
        Get
            Dim i As Integer = 0

            ' A new ValueList is built on every read, so changes made to the returned list do not
            ' reach the combo.
            Dim vl As New Infragistics.Win.ValueList
            For i = 0 To cboTri.Items.Count - 1
                vl.ValueListItems.Add(cboTri.Items(i))
            Next
            Return vl
        End Get
        Set(ByVal Value As Infragistics.Win.ValueList)
            VELRELIA.[Global].Controls.RempliCombo(Value, cboTri)
        End Set
    End Property

    Dim _DataValue As Object
    Public Property DataValue() As Object
        Get
            Return _DataValue
        End Get
        Set(ByVal Value As Object)
            Dim i As Integer = 0
            For i = 0 To cboTri.Items.Count - 1
                ' If no item matches, neither the selection nor _DataValue changes. The first
                ' match wins.
                If (cboTri.Items(i).DataValue = Value) Then
                    cboTri.SelectedIndex = i
                    _DataValue = Value
                    Exit For
                End If
            Next
        End Set
    End Property

    Public Property DisplayText() As String
        Get
            Return cboTri.Text
        End Get
        Set(ByVal Value As String)
            Dim i As Integer = 0
            For i = 0 To cboTri.Items.Count - 1
                If (cboTri.Items(i).DisplayText = Value) Then
                    cboTri.SelectedIndex = i
                    Exit For
                End If
            Next
        End Set
    End Property

    '*******EVENTS***********************************************
    Public Event TriChanged()


    '*************************************************************
    Private Sub cmdTri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTri.Click
        ' Only the two known directions are swapped. Any other value stays as it is, yet
        ' TriChanged is still raised.
        If _Ordre = VELRELIA.[Global].OrdreTri.Croissant Then
            _Ordre = VELRELIA.[Global].OrdreTri.Decroissant
        ElseIf _Ordre = VELRELIA.[Global].OrdreTri.Decroissant Then
            _Ordre = VELRELIA.[Global].OrdreTri.Croissant
        End If
        AfficheIcone()

        RaiseEvent TriChanged()
    End Sub

    Private Sub cboTri_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTri.ValueChanged
        ' This updates the DataValue getter when the user picks an item, not only when the setter
        ' is used.
        _DataValue = cboTri.Value
        RaiseEvent TriChanged()
    End Sub

    '**************************************************************

    Private Sub AfficheIcone()
        Dim file As String = ""
        If _Ordre = VELRELIA.[Global].OrdreTri.Croissant Then
            file = "VELRELIA.Ressources.TriAZ1.ico"
        ElseIf _Ordre = VELRELIA.[Global].OrdreTri.Decroissant Then
            file = "VELRELIA.Ressources.TriZA1.ico"
        End If
        ' For any other direction, the button is left with no image.
        If file = "" Then cmdTri.Appearance.Image = Nothing : Exit Sub
        Dim stream As System.IO.Stream
        ' The name must match a resource embedded in the assembly that defines Ressources.
        stream = System.Reflection.Assembly.GetAssembly(GetType(VELRELIA.Ressources.Ressources)).GetManifestResourceStream(file)

        cmdTri.Appearance.Image = System.Drawing.Image.FromStream(stream)
    End Sub

End Class
