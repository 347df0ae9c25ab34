<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TS_ImprimanteTicket
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents imgIcone As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents cboImprimanteTicket As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ComboEditorTS_ImprimanteTicket As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TS_ImprimanteTicket))
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Me.imgIcone = New Infragistics.Win.UltraWinEditors.UltraPictureBox
        Me.cboImprimanteTicket = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.cboImprimanteTicket, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imgIcone
        '
        Appearance6.BackColor = System.Drawing.Color.Transparent
        Appearance6.Image = CType(ComboEditorTS_ImprimanteTicket.GetObject("Appearance1.Image"), Object)
        Me.imgIcone.Appearance = Appearance6
        Me.imgIcone.BorderShadowColor = System.Drawing.Color.Empty
        Me.imgIcone.Image = CType(ComboEditorTS_ImprimanteTicket.GetObject("imgIcone.Image"), Object)
        Me.imgIcone.Location = New System.Drawing.Point(0, 0)
        Me.imgIcone.Name = "imgIcone"
        Me.imgIcone.Size = New System.Drawing.Size(25, 25)
        Me.imgIcone.TabIndex = 0
        '
        'cboImprimanteTicket
        '
        Me.cboImprimanteTicket.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        ValueListItem1.DataValue = CType(0, Byte)
        ValueListItem1.DisplayText = "Aucune"
        ValueListItem2.DataValue = CType(1, Byte)
        ValueListItem2.DisplayText = "CBM750"
        ValueListItem3.DataValue = CType(2, Byte)
        ValueListItem3.DisplayText = "TSP700"
        ValueListItem4.DataValue = CType(3, Byte)
        ValueListItem4.DisplayText = "ODP200"
        ValueListItem5.DataValue = CType(4, Byte)
        ValueListItem5.DisplayText = "PMU23XX"
        ValueListItem6.DataValue = CType(5, Byte)
        ValueListItem6.DisplayText = "TG2460"
        ValueListItem7.DataValue = CType(6, Byte)
        ValueListItem7.DisplayText = "TG2460H"
        ValueListItem8.DataValue = CType(7, Byte)
        ValueListItem8.DisplayText = "ODP333"
        Me.cboImprimanteTicket.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6, ValueListItem7, ValueListItem8})
        Me.cboImprimanteTicket.Location = New System.Drawing.Point(30, 0)
        Me.cboImprimanteTicket.Name = "cboImprimanteTicket"
        Me.cboImprimanteTicket.Size = New System.Drawing.Size(81, 22)
        Me.cboImprimanteTicket.TabIndex = 1
        Me.ToolTip.SetToolTip(Me.cboImprimanteTicket, "Modèle de l'imprimante ticket." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Il est impossible de mélanger plusieurs modèles" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "d'imprimantes pour une" & _
                    " même application.")
        '
        'TS_ImprimanteTicket
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.cboImprimanteTicket)
        Me.Controls.Add(Me.imgIcone)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "TS_ImprimanteTicket"
        Me.Size = New System.Drawing.Size(124, 25)
        CType(Me.cboImprimanteTicket, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
