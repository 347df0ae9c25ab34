<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJetConso
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJetConso))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim DateButton1 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.cmdOui = New System.Windows.Forms.Button
        Me.cmdNon = New System.Windows.Forms.Button
        Me.lblNumCarte = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.dtDateConso = New Infragistics.Win.UltraWinSchedule.UltraCalendarCombo
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtDateConso, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.cmdOui, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmdNon, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(13, 113)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(226, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'cmdOui
        '
        Me.cmdOui.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdOui.Location = New System.Drawing.Point(9, 3)
        Me.cmdOui.Name = "cmdOui"
        Me.cmdOui.Size = New System.Drawing.Size(95, 23)
        Me.cmdOui.TabIndex = 0
        Me.cmdOui.Text = "&Oui"
        '
        'cmdNon
        '
        Me.cmdNon.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdNon.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdNon.Location = New System.Drawing.Point(122, 3)
        Me.cmdNon.Name = "cmdNon"
        Me.cmdNon.Size = New System.Drawing.Size(95, 23)
        Me.cmdNon.TabIndex = 1
        Me.cmdNon.Text = "&Non"
        '
        'lblNumCarte
        '
        Me.lblNumCarte.Location = New System.Drawing.Point(61, 19)
        Me.lblNumCarte.Name = "lblNumCarte"
        Me.lblNumCarte.Size = New System.Drawing.Size(176, 22)
        Me.lblNumCarte.TabIndex = 1
        Me.lblNumCarte.Text = "Consommer la carte 125 ?"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(8, 10)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(38, 39)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'dtDateConso
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance1.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.dtDateConso.Appearance = Appearance1
        Me.dtDateConso.BackColor = System.Drawing.SystemColors.Window
        Me.dtDateConso.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dtDateConso.BorderStyleCalendar = Infragistics.Win.UIElementBorderStyle.Solid
        DateButton1.Caption = "Aujourd'hui"
        Me.dtDateConso.DateButtons.Add(DateButton1)
        Me.dtDateConso.Format = "ddd dd MMM yyyy"
        Me.dtDateConso.Location = New System.Drawing.Point(86, 55)
        Me.dtDateConso.Name = "dtDateConso"
        Me.dtDateConso.NonAutoSizeHeight = 21
        Me.dtDateConso.Size = New System.Drawing.Size(139, 21)
        Me.dtDateConso.SpinButtonsVisible = True
        Me.dtDateConso.TabIndex = 1
        Me.dtDateConso.Value = New Date(2005, 12, 30, 0, 0, 0, 0)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(83, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(142, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Date de consommation"
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(-5, 94)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(273, 7)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'frmJetConso
        '
        Me.AcceptButton = Me.cmdOui
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdNon
        Me.ClientSize = New System.Drawing.Size(251, 154)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.dtDateConso)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblNumCarte)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmJetConso"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Consommer un carte jetable"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtDateConso, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdOui As System.Windows.Forms.Button
    Friend WithEvents cmdNon As System.Windows.Forms.Button
    Friend WithEvents lblNumCarte As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents dtDateConso As Infragistics.Win.UltraWinSchedule.UltraCalendarCombo
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
End Class
