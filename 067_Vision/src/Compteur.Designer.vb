<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Compteur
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

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim _Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lblTitreHaut = New System.Windows.Forms.Label()
        Me.lblCompteur = New System.Windows.Forms.Label()
        Me.tmrRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.lblTitreBas = New System.Windows.Forms.Label()
        Me.lblCompteurBas = New System.Windows.Forms.Label()
        Me.grdBorne = New VELRELIA.ControlsLook.TS_Grid()
        Me.flpCompteur = New System.Windows.Forms.FlowLayoutPanel()
        Me.pnlElv = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblElv = New System.Windows.Forms.Label()
        Me.pnlCom = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblCom = New System.Windows.Forms.Label()
        Me.pnlStg = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblStg = New System.Windows.Forms.Label()
        Me.pnlCj = New System.Windows.Forms.Panel()
        Me.lblTitreCJ = New System.Windows.Forms.Label()
        Me.lblCJ = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.flpCompteur.SuspendLayout()
        Me.pnlElv.SuspendLayout()
        Me.pnlCom.SuspendLayout()
        Me.pnlStg.SuspendLayout()
        Me.pnlCj.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitreHaut
        '
        Me.lblTitreHaut.AutoSize = True
        Me.lblTitreHaut.Font = New System.Drawing.Font("Verdana", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreHaut.Location = New System.Drawing.Point(31, 22)
        Me.lblTitreHaut.Name = "lblTitreHaut"
        Me.lblTitreHaut.Size = New System.Drawing.Size(95, 26)
        Me.lblTitreHaut.TabIndex = 0
        Me.lblTitreHaut.Text = "Label1"
        '
        'lblCompteur
        '
        Me.lblCompteur.AutoSize = True
        Me.lblCompteur.Font = New System.Drawing.Font("Verdana", 160.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompteur.Location = New System.Drawing.Point(-14, 25)
        Me.lblCompteur.Margin = New System.Windows.Forms.Padding(0)
        Me.lblCompteur.Name = "lblCompteur"
        Me.lblCompteur.Size = New System.Drawing.Size(717, 259)
        Me.lblCompteur.TabIndex = 0
        Me.lblCompteur.Text = "0000"
        '
        'tmrRefresh
        '
        Me.tmrRefresh.Interval = 30000
        '
        'lblTitreBas
        '
        Me.lblTitreBas.AutoSize = True
        Me.lblTitreBas.Font = New System.Drawing.Font("Verdana", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreBas.Location = New System.Drawing.Point(3, 0)
        Me.lblTitreBas.Name = "lblTitreBas"
        Me.lblTitreBas.Size = New System.Drawing.Size(344, 26)
        Me.lblTitreBas.TabIndex = 0
        Me.lblTitreBas.Text = "Dispensés de réservation :"
        '
        'lblCompteurBas
        '
        Me.lblCompteurBas.AutoSize = True
        Me.lblCompteurBas.Font = New System.Drawing.Font("Verdana", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompteurBas.Location = New System.Drawing.Point(353, 0)
        Me.lblCompteurBas.Name = "lblCompteurBas"
        Me.lblCompteurBas.Size = New System.Drawing.Size(76, 26)
        Me.lblCompteurBas.TabIndex = 0
        Me.lblCompteurBas.Text = "0000"
        '
        'grdBorne
        '
        Me.grdBorne.ActiveCell = Nothing
        Me.grdBorne.ActiveRow = Nothing
        Me.grdBorne.AfficheAjoutPanier = False
        Me.grdBorne.AfficheAucuneDonnee = False
        Me.grdBorne.AfficheExpand = False
        Me.grdBorne.AfficheExportExcel = False
        Me.grdBorne.AfficheExportMail = False
        Me.grdBorne.AfficheImprimer = False
        Me.grdBorne.AfficheLigneActive = False
        Me.grdBorne.AfficheNbLigne = False
        Me.grdBorne.AfficheNbSelect = False
        Me.grdBorne.AfficheRecherche = False
        Me.grdBorne.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.[Default]
        Me.grdBorne.AllowRowLayoutCellSizing = Infragistics.Win.UltraWinGrid.RowLayoutSizing.[Default]
        Me.grdBorne.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdBorne.BackColor = System.Drawing.Color.AliceBlue
        Me.grdBorne.BorderStyle = Infragistics.Win.UIElementBorderStyle.[Default]
        Me.grdBorne.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.[Default]
        Me.grdBorne.ColonneSelect = Nothing
        Me.grdBorne.ColToSearch = Nothing
        Me.grdBorne.ColumnsSortedByValue = Nothing
        Me.grdBorne.CreationFilter = Nothing
        Me.grdBorne.DataErrorCellAppearance = _Appearance1
        Me.grdBorne.DataSource = Nothing
        Me.grdBorne.DefaultRowHeight = -1
        Me.grdBorne.ExpandDetail = True
        Me.grdBorne.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
        Me.grdBorne.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
        Me.grdBorne.LigneActive = 0
        Me.grdBorne.Location = New System.Drawing.Point(564, 57)
        Me.grdBorne.MarqueeText = ""
        Me.grdBorne.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Complet
        Me.grdBorne.ModeExpand = VELRELIA.ControlsLook.ModeExpand.SansMar
        Me.grdBorne.Name = "grdBorne"
        Me.grdBorne.NbSelect = 0
        Me.grdBorne.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdBorne.RowSelectorWidth = 0
        Me.grdBorne.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
        Me.grdBorne.RowSpacingBefore = -1
        Me.grdBorne.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Automatic
        Me.grdBorne.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
        Me.grdBorne.Size = New System.Drawing.Size(440, 202)
        Me.grdBorne.SupportThemes = Infragistics.Win.DefaultableBoolean.[Default]
        Me.grdBorne.TabIndex = 1
        Me.grdBorne.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
        Me.grdBorne.ToolTipText = ""
        Me.grdBorne.UnSelectRow = True
        Me.grdBorne.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
        '
        'flpCompteur
        '
        Me.flpCompteur.Controls.Add(Me.pnlElv)
        Me.flpCompteur.Controls.Add(Me.pnlCom)
        Me.flpCompteur.Controls.Add(Me.pnlStg)
        Me.flpCompteur.Controls.Add(Me.pnlCj)
        Me.flpCompteur.Location = New System.Drawing.Point(690, 58)
        Me.flpCompteur.Name = "flpCompteur"
        Me.flpCompteur.Size = New System.Drawing.Size(312, 202)
        Me.flpCompteur.TabIndex = 3
        '
        'pnlElv
        '
        Me.pnlElv.Controls.Add(Me.Label1)
        Me.pnlElv.Controls.Add(Me.lblElv)
        Me.pnlElv.Location = New System.Drawing.Point(3, 3)
        Me.pnlElv.Name = "pnlElv"
        Me.pnlElv.Size = New System.Drawing.Size(303, 43)
        Me.pnlElv.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Font = New System.Drawing.Font("Verdana", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(109, 26)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Elèves :"
        '
        'lblElv
        '
        Me.lblElv.AutoSize = True
        Me.lblElv.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblElv.Font = New System.Drawing.Font("Verdana", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblElv.Location = New System.Drawing.Point(227, 0)
        Me.lblElv.Name = "lblElv"
        Me.lblElv.Size = New System.Drawing.Size(76, 26)
        Me.lblElv.TabIndex = 0
        Me.lblElv.Text = "0000"
        '
        'pnlCom
        '
        Me.pnlCom.Controls.Add(Me.Label3)
        Me.pnlCom.Controls.Add(Me.lblCom)
        Me.pnlCom.Location = New System.Drawing.Point(3, 52)
        Me.pnlCom.Name = "pnlCom"
        Me.pnlCom.Size = New System.Drawing.Size(303, 43)
        Me.pnlCom.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Font = New System.Drawing.Font("Verdana", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(196, 26)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Commensaux :"
        '
        'lblCom
        '
        Me.lblCom.AutoSize = True
        Me.lblCom.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblCom.Font = New System.Drawing.Font("Verdana", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCom.Location = New System.Drawing.Point(227, 0)
        Me.lblCom.Name = "lblCom"
        Me.lblCom.Size = New System.Drawing.Size(76, 26)
        Me.lblCom.TabIndex = 0
        Me.lblCom.Text = "0000"
        '
        'pnlStg
        '
        Me.pnlStg.Controls.Add(Me.Label5)
        Me.pnlStg.Controls.Add(Me.lblStg)
        Me.pnlStg.Location = New System.Drawing.Point(3, 101)
        Me.pnlStg.Name = "pnlStg"
        Me.pnlStg.Size = New System.Drawing.Size(303, 43)
        Me.pnlStg.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label5.Font = New System.Drawing.Font("Verdana", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(155, 26)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Stagiaires :"
        '
        'lblStg
        '
        Me.lblStg.AutoSize = True
        Me.lblStg.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblStg.Font = New System.Drawing.Font("Verdana", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStg.Location = New System.Drawing.Point(227, 0)
        Me.lblStg.Name = "lblStg"
        Me.lblStg.Size = New System.Drawing.Size(76, 26)
        Me.lblStg.TabIndex = 0
        Me.lblStg.Text = "0000"
        '
        'pnlCj
        '
        Me.pnlCj.Controls.Add(Me.lblTitreCJ)
        Me.pnlCj.Controls.Add(Me.lblCJ)
        Me.pnlCj.Location = New System.Drawing.Point(3, 150)
        Me.pnlCj.Name = "pnlCj"
        Me.pnlCj.Size = New System.Drawing.Size(303, 43)
        Me.pnlCj.TabIndex = 3
        '
        'lblTitreCJ
        '
        Me.lblTitreCJ.AutoSize = True
        Me.lblTitreCJ.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblTitreCJ.Font = New System.Drawing.Font("Verdana", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCJ.Location = New System.Drawing.Point(0, 0)
        Me.lblTitreCJ.Name = "lblTitreCJ"
        Me.lblTitreCJ.Size = New System.Drawing.Size(220, 26)
        Me.lblTitreCJ.TabIndex = 0
        Me.lblTitreCJ.Text = "Cartes Jetables :"
        '
        'lblCJ
        '
        Me.lblCJ.AutoSize = True
        Me.lblCJ.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblCJ.Font = New System.Drawing.Font("Verdana", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCJ.Location = New System.Drawing.Point(227, 0)
        Me.lblCJ.Name = "lblCJ"
        Me.lblCJ.Size = New System.Drawing.Size(76, 26)
        Me.lblCJ.TabIndex = 0
        Me.lblCJ.Text = "0000"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.lblTitreBas)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblCompteurBas)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(36, 250)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(522, 32)
        Me.FlowLayoutPanel1.TabIndex = 4
        '
        'Compteur
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.flpCompteur)
        Me.Controls.Add(Me.grdBorne)
        Me.Controls.Add(Me.lblTitreHaut)
        Me.Controls.Add(Me.lblCompteur)
        Me.Name = "Compteur"
        Me.Size = New System.Drawing.Size(1031, 308)
        Me.flpCompteur.ResumeLayout(False)
        Me.pnlElv.ResumeLayout(False)
        Me.pnlElv.PerformLayout()
        Me.pnlCom.ResumeLayout(False)
        Me.pnlCom.PerformLayout()
        Me.pnlStg.ResumeLayout(False)
        Me.pnlStg.PerformLayout()
        Me.pnlCj.ResumeLayout(False)
        Me.pnlCj.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitreHaut As System.Windows.Forms.Label
    Friend WithEvents lblCompteur As System.Windows.Forms.Label
    Friend WithEvents tmrRefresh As System.Windows.Forms.Timer
    Friend WithEvents lblTitreBas As System.Windows.Forms.Label
    Friend WithEvents lblCompteurBas As System.Windows.Forms.Label
    Friend WithEvents grdBorne As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents flpCompteur As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents pnlElv As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblElv As System.Windows.Forms.Label
    Friend WithEvents pnlCom As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblCom As System.Windows.Forms.Label
    Friend WithEvents pnlStg As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblStg As System.Windows.Forms.Label
    Friend WithEvents pnlCj As System.Windows.Forms.Panel
    Friend WithEvents lblTitreCJ As System.Windows.Forms.Label
    Friend WithEvents lblCJ As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
End Class
