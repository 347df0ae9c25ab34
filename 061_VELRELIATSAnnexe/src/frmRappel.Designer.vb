<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRappel
    Inherits VELRELIA.Forms.PopupTS

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.lblTitreExpediteur = New System.Windows.Forms.Label
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk
        Me.lblExpediteur = New System.Windows.Forms.Label
        Me.lblTexte = New System.Windows.Forms.Label
        Me.optNote = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.dtRappel = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        CType(Me.optNote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtRappel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitreExpediteur
        '
        Me.lblTitreExpediteur.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreExpediteur.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreExpediteur.Location = New System.Drawing.Point(144, 14)
        Me.lblTitreExpediteur.Name = "lblTitreExpediteur"
        Me.lblTitreExpediteur.Size = New System.Drawing.Size(80, 15)
        Me.lblTitreExpediteur.TabIndex = 0
        Me.lblTitreExpediteur.Text = "Expéditeur :"
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(312, 248)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 27)
        Me.cmdAnnuler.TabIndex = 1
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOk.Location = New System.Drawing.Point(224, 243)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 32)
        Me.cmdOk.TabIndex = 0
        '
        'lblExpediteur
        '
        Me.lblExpediteur.AutoSize = True
        Me.lblExpediteur.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExpediteur.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblExpediteur.Location = New System.Drawing.Point(228, 14)
        Me.lblExpediteur.Name = "lblExpediteur"
        Me.lblExpediteur.Size = New System.Drawing.Size(19, 13)
        Me.lblExpediteur.TabIndex = 0
        Me.lblExpediteur.Text = "..."
        '
        'lblTexte
        '
        Me.lblTexte.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblTexte.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblTexte.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTexte.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTexte.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTexte.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTexte.Location = New System.Drawing.Point(147, 37)
        Me.lblTexte.Name = "lblTexte"
        Me.lblTexte.Size = New System.Drawing.Size(333, 134)
        Me.lblTexte.TabIndex = 0
        Me.lblTexte.Text = "Note"
        '
        'optNote
        '
        Me.optNote.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.optNote.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optNote.CheckedIndex = 1
        ValueListItem1.DataValue = "0"
        ValueListItem1.DisplayText = "Acquitter la note"
        ValueListItem2.DataValue = "1"
        ValueListItem2.DisplayText = "Me le rappeler le"
        Me.optNote.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optNote.ItemSpacingVertical = 10
        Me.optNote.Location = New System.Drawing.Point(180, 179)
        Me.optNote.Name = "optNote"
        Me.optNote.Size = New System.Drawing.Size(134, 64)
        Me.optNote.TabIndex = 2
        Me.optNote.Text = "Me le rappeler le"
        Me.optNote.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'dtRappel
        '
        Me.dtRappel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.dtRappel.Appearance = Appearance1
        Me.dtRappel.Location = New System.Drawing.Point(301, 204)
        Me.dtRappel.Name = "dtRappel"
        Me.dtRappel.Size = New System.Drawing.Size(126, 22)
        Me.dtRappel.TabIndex = 3
        '
        'frmRappel
        '
        Me.ClientSize = New System.Drawing.Size(489, 294)
        Me.Controls.Add(Me.dtRappel)
        Me.Controls.Add(Me.optNote)
        Me.Controls.Add(Me.lblTexte)
        Me.Controls.Add(Me.lblExpediteur)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.lblTitreExpediteur)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(505, 332)
        Me.Name = "frmRappel"
        Me.Text = "Rappel"
        Me.Titre = "Note"
        Me.Controls.SetChildIndex(Me.lblTitreExpediteur, 0)
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.lblExpediteur, 0)
        Me.Controls.SetChildIndex(Me.lblTexte, 0)
        Me.Controls.SetChildIndex(Me.optNote, 0)
        Me.Controls.SetChildIndex(Me.dtRappel, 0)
        CType(Me.optNote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtRappel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblTitreExpediteur As System.Windows.Forms.Label
    Friend WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Friend WithEvents cmdOk As VELRELIA.ControlsLook.TS_BoutonOk
    Friend WithEvents lblExpediteur As System.Windows.Forms.Label
    Friend WithEvents lblTexte As System.Windows.Forms.Label
    Friend WithEvents optNote As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents dtRappel As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
End Class
