Partial Class FileSelector
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents pnlBrowser As System.Windows.Forms.Panel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tips As System.Windows.Forms.ToolTip
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FileSelector))
        Me.m_expList = New ExplorerControls.ExpList
        Me.m_addFilesButton = New ExplorerControls.FlatButton
        Me.m_removeFilesButton = New ExplorerControls.FlatButton
        Me.m_removeAllButton = New ExplorerControls.FlatButton
        Me.pnlBrowser = New System.Windows.Forms.Panel
        Me.m_browser = New ExplorerControls.Browser
        Me.tips = New System.Windows.Forms.ToolTip(Me.components)
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.pnlBrowser.SuspendLayout()
        Me.SuspendLayout()
        '
        'm_expList
        '
        Me.m_expList.AllowColumnReorder = True
        Me.m_expList.AllowDrop = True
        Me.m_expList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.m_expList.Location = New System.Drawing.Point(363, 0)
        Me.m_expList.Name = "ExpList"
        Me.m_expList.Size = New System.Drawing.Size(287, 300)
        Me.m_expList.TabIndex = 1
        Me.m_expList.UseCompatibleStateImageBehavior = False
        '
        'm_addFilesButton
        '
        Me.m_addFilesButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.m_addFilesButton.HighlightColor = System.Drawing.Color.Silver
        Me.m_addFilesButton.HighlightHoverColor = System.Drawing.Color.Gray
        Me.m_addFilesButton.HoverColor = System.Drawing.Color.DarkGray
        Me.m_addFilesButton.Image = CType(resources.GetObject("AddFilesButton.Image"), System.Drawing.Image)
        Me.m_addFilesButton.Location = New System.Drawing.Point(312, 56)
        Me.m_addFilesButton.Name = "AddFilesButton"
        Me.m_addFilesButton.Size = New System.Drawing.Size(40, 40)
        Me.m_addFilesButton.TabIndex = 2
        '
        'm_removeFilesButton
        '
        Me.m_removeFilesButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.m_removeFilesButton.HighlightColor = System.Drawing.Color.Silver
        Me.m_removeFilesButton.HighlightHoverColor = System.Drawing.Color.Gray
        Me.m_removeFilesButton.HoverColor = System.Drawing.Color.DarkGray
        Me.m_removeFilesButton.Image = CType(resources.GetObject("RemoveFilesButton.Image"), System.Drawing.Image)
        Me.m_removeFilesButton.Location = New System.Drawing.Point(312, 96)
        Me.m_removeFilesButton.Name = "RemoveFilesButton"
        Me.m_removeFilesButton.Size = New System.Drawing.Size(40, 40)
        Me.m_removeFilesButton.TabIndex = 3
        '
        'm_removeAllButton
        '
        Me.m_removeAllButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.m_removeAllButton.HighlightColor = System.Drawing.Color.Silver
        Me.m_removeAllButton.HighlightHoverColor = System.Drawing.Color.Gray
        Me.m_removeAllButton.HoverColor = System.Drawing.Color.DarkGray
        Me.m_removeAllButton.Image = CType(resources.GetObject("RemoveAllButton.Image"), System.Drawing.Image)
        Me.m_removeAllButton.Location = New System.Drawing.Point(312, 136)
        Me.m_removeAllButton.Name = "RemoveAllButton"
        Me.m_removeAllButton.Size = New System.Drawing.Size(40, 40)
        Me.m_removeAllButton.TabIndex = 4
        '
        'pnlBrowser
        '
        Me.pnlBrowser.Controls.Add(Me.m_browser)
        Me.pnlBrowser.Controls.Add(Me.m_addFilesButton)
        Me.pnlBrowser.Controls.Add(Me.m_removeFilesButton)
        Me.pnlBrowser.Controls.Add(Me.m_removeAllButton)
        Me.pnlBrowser.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlBrowser.Location = New System.Drawing.Point(0, 0)
        Me.pnlBrowser.Name = "pnlBrowser"
        Me.pnlBrowser.Size = New System.Drawing.Size(360, 300)
        Me.pnlBrowser.TabIndex = 5
        '
        'm_browser
        '
        Me.m_browser.AllowColumnReorder = False
        Me.m_browser.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.m_browser.FileOpenOnActivate = False
        Me.m_browser.Location = New System.Drawing.Point(0, 0)
        Me.m_browser.Name = "Browser"
        Me.m_browser.ShowHiddenFiles = False
        Me.m_browser.Size = New System.Drawing.Size(300, 300)
        Me.m_browser.TabIndex = 0
        Me.m_browser.View = ExplorerControls.ExpListView.Details
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(360, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 300)
        Me.Splitter1.TabIndex = 6
        Me.Splitter1.TabStop = False
        '
        'FileSelector
        '
        Me.Controls.Add(Me.m_expList)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.pnlBrowser)
        Me.Name = "FileSelector"
        Me.Size = New System.Drawing.Size(650, 300)
        Me.pnlBrowser.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents m_addFilesButton As ExplorerControls.FlatButton
    Friend WithEvents m_removeFilesButton As ExplorerControls.FlatButton
    Friend WithEvents m_removeAllButton As ExplorerControls.FlatButton
    Friend WithEvents m_expList As ExplorerControls.ExpList
    Friend WithEvents m_browser As ExplorerControls.Browser
End Class
