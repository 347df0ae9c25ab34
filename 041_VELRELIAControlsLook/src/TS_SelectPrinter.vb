''' <summary>
''' List of the printers installed on this machine; PrinterName is the chosen one, the default
''' printer when PrinterSelectedIsDefault is set or when no name is given.
''' </summary>
Public Class TS_SelectPrinter
    Inherits System.Windows.Forms.ComboBox

    Public Property PrinterSelectedIsDefault As Boolean

    Public Sub New()
        Me.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' Les écrans le posent sur un fond transparent (BackColor Transparent)
        Me.SetStyle(System.Windows.Forms.ControlStyles.SupportsTransparentBackColor, True)
    End Sub

    Public Sub Charger()
        Dim Choix As String = Me.PrinterName
        Me.Items.Clear()
        For Each Nom As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            Me.Items.Add(Nom)
        Next
        If PrinterSelectedIsDefault OrElse String.IsNullOrEmpty(Choix) Then
            Choix = New System.Drawing.Printing.PrinterSettings().PrinterName
        End If
        Me.PrinterName = Choix
    End Sub

    Public Property PrinterName() As String
        Get
            Return If(Me.SelectedItem Is Nothing, "", Me.SelectedItem.ToString)
        End Get
        Set(ByVal Value As String)
            Me.SelectedIndex = Me.Items.IndexOf(If(Value, ""))
        End Set
    End Property

End Class
