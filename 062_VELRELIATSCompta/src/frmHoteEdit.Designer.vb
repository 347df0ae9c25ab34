<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHoteEdit
     Inherits VELRELIA.Forms.FormTS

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

    Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents cboImprimante As VELRELIA.ControlsLook.TS_SelectPrinter
    Friend WithEvents optEdition As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents grpEdition As System.Windows.Forms.GroupBox
    Friend WithEvents triHoteRib As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents filterHoteRib As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents filterHoteSansRib As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents triHoteSansRib As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents triDemandeRib As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents filterDemandeRib As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents cmdEditerRTFDemandeRIB As VELRELIA.ControlsLook.TS_BoutonEditer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueList2 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueList3 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.lblTitre = New System.Windows.Forms.Label
        Me.cmdImprimer = New VELRELIA.ControlsLook.TS_BoutonPrint
        Me.grpEdition = New System.Windows.Forms.GroupBox
        Me.cmdEditerRTFDemandeRIB = New VELRELIA.ControlsLook.TS_BoutonEditer
        Me.cboImprimante = New VELRELIA.ControlsLook.TS_SelectPrinter
        Me.triHoteRib = New VELRELIA.ControlsLook.TS_ComboTri
        Me.triDemandeRib = New VELRELIA.ControlsLook.TS_ComboTri
        Me.triHoteSansRib = New VELRELIA.ControlsLook.TS_ComboTri
        Me.optEdition = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.filterHoteRib = New VELRELIA.ControlsActif.TS_Filtrer
        Me.filterDemandeRib = New VELRELIA.ControlsActif.TS_Filtrer
        Me.filterHoteSansRib = New VELRELIA.ControlsActif.TS_Filtrer
        Me.pnlForm.SuspendLayout()
        Me.grpEdition.SuspendLayout()
        CType(Me.optEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.lblTitre)
        Me.pnlForm.Controls.Add(Me.grpEdition)
        Me.pnlForm.Size = New System.Drawing.Size(692, 271)
        Me.pnlForm.Controls.SetChildIndex(Me.grpEdition, 0)
        Me.pnlForm.Controls.SetChildIndex(Me.lblTitre, 0)
        '
        'lblTitre
        '
        Me.lblTitre.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitre.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitre.Location = New System.Drawing.Point(10, 10)
        Me.lblTitre.Name = "lblTitre"
        Me.lblTitre.Size = New System.Drawing.Size(474, 24)
        Me.lblTitre.TabIndex = 0
        Me.lblTitre.Text = "Editions"
        '
        'cmdImprimer
        '
        Me.cmdImprimer.BackColor = System.Drawing.Color.Transparent
        Me.cmdImprimer.Location = New System.Drawing.Point(224, 140)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(78, 33)
        Me.cmdImprimer.TabIndex = 10
        '
        'grpEdition
        '
        Me.grpEdition.BackColor = System.Drawing.Color.Transparent
        Me.grpEdition.Controls.Add(Me.cmdEditerRTFDemandeRIB)
        Me.grpEdition.Controls.Add(Me.cboImprimante)
        Me.grpEdition.Controls.Add(Me.triHoteRib)
        Me.grpEdition.Controls.Add(Me.triDemandeRib)
        Me.grpEdition.Controls.Add(Me.triHoteSansRib)
        Me.grpEdition.Controls.Add(Me.optEdition)
        Me.grpEdition.Controls.Add(Me.filterHoteRib)
        Me.grpEdition.Controls.Add(Me.filterDemandeRib)
        Me.grpEdition.Controls.Add(Me.cmdImprimer)
        Me.grpEdition.Controls.Add(Me.filterHoteSansRib)
        Me.grpEdition.Location = New System.Drawing.Point(14, 58)
        Me.grpEdition.Name = "grpEdition"
        Me.grpEdition.Size = New System.Drawing.Size(668, 193)
        Me.grpEdition.TabIndex = 1
        Me.grpEdition.TabStop = False
        Me.grpEdition.Text = "Edition"
        '
        'cmdEditerRTFDemandeRIB
        '
        Me.cmdEditerRTFDemandeRIB.BackColor = System.Drawing.Color.Transparent
        Me.cmdEditerRTFDemandeRIB.Location = New System.Drawing.Point(557, 79)
        Me.cmdEditerRTFDemandeRIB.Name = "cmdEditerRTFDemandeRIB"
        Me.cmdEditerRTFDemandeRIB.SetText = "Editer"
        Me.cmdEditerRTFDemandeRIB.Size = New System.Drawing.Size(78, 33)
        Me.cmdEditerRTFDemandeRIB.TabIndex = 8
        '
        'cboImprimante
        '
        Me.cboImprimante.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cboImprimante.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboImprimante.Location = New System.Drawing.Point(24, 147)
        Me.cboImprimante.Name = "cboImprimante"
        Me.cboImprimante.PrinterName = ""
        Me.cboImprimante.PrinterSelectedIsDefault = False
        Me.cboImprimante.Size = New System.Drawing.Size(194, 23)
        Me.cboImprimante.TabIndex = 9
        '
        'triHoteRib
        '
        Me.triHoteRib.BackColor = System.Drawing.Color.WhiteSmoke
        Me.triHoteRib.DataValue = Nothing
        Me.triHoteRib.DisplayText = ""
        Me.triHoteRib.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triHoteRib.Location = New System.Drawing.Point(227, 23)
        Me.triHoteRib.Name = "triHoteRib"
        Me.triHoteRib.Ordre = VELRELIA.Global.OrdreTri.None
        Me.triHoteRib.Size = New System.Drawing.Size(153, 24)
        Me.triHoteRib.TabIndex = 2
        Me.triHoteRib.ValueList = ValueList1
        '
        'triDemandeRib
        '
        Me.triDemandeRib.BackColor = System.Drawing.Color.WhiteSmoke
        Me.triDemandeRib.DataValue = Nothing
        Me.triDemandeRib.DisplayText = ""
        Me.triDemandeRib.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triDemandeRib.Location = New System.Drawing.Point(227, 85)
        Me.triDemandeRib.Name = "triDemandeRib"
        Me.triDemandeRib.Ordre = VELRELIA.Global.OrdreTri.None
        Me.triDemandeRib.Size = New System.Drawing.Size(153, 24)
        Me.triDemandeRib.TabIndex = 6
        Me.triDemandeRib.ValueList = ValueList2
        '
        'triHoteSansRib
        '
        Me.triHoteSansRib.BackColor = System.Drawing.Color.WhiteSmoke
        Me.triHoteSansRib.DataValue = Nothing
        Me.triHoteSansRib.DisplayText = ""
        Me.triHoteSansRib.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.triHoteSansRib.Location = New System.Drawing.Point(227, 53)
        Me.triHoteSansRib.Name = "triHoteSansRib"
        Me.triHoteSansRib.Ordre = VELRELIA.Global.OrdreTri.None
        Me.triHoteSansRib.Size = New System.Drawing.Size(153, 24)
        Me.triHoteSansRib.TabIndex = 4
        Me.triHoteSansRib.ValueList = ValueList3
        '
        'optEdition
        '
        Me.optEdition.BackColor = System.Drawing.Color.Transparent
        Me.optEdition.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem1.DataValue = "HoteRib"
        ValueListItem1.DisplayText = "Liste des hôtes avec RIB"
        ValueListItem2.DataValue = "HoteSansRib"
        ValueListItem2.DisplayText = "Liste des hôtes sans RIB"
        ValueListItem3.DataValue = "DemandeRib"
        ValueListItem3.DisplayText = "Lettre de demande de RIB"
        Me.optEdition.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.optEdition.ItemSpacingVertical = 17
        Me.optEdition.Location = New System.Drawing.Point(24, 20)
        Me.optEdition.Name = "optEdition"
        Me.optEdition.Size = New System.Drawing.Size(216, 121)
        Me.optEdition.TabIndex = 1
        '
        'filterHoteRib
        '
        Me.filterHoteRib.Appli = VELRELIA.Global.Appli.Aucune
        Me.filterHoteRib.BackColor = System.Drawing.Color.Transparent
        Me.filterHoteRib.Checked = False
        Me.filterHoteRib.Detail = True
        Me.filterHoteRib.Etab_Id = 0
        Me.filterHoteRib.FicheBloque = False
        Me.filterHoteRib.FicheCache = False
        Me.filterHoteRib.FicheSupprime = False
        Me.filterHoteRib.Fichier = Nothing
        Me.filterHoteRib.FiltreFicheBloque = False
        Me.filterHoteRib.FiltreFicheCache = False
        Me.filterHoteRib.FiltreFicheSupprime = False
        Me.filterHoteRib.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterHoteRib.Location = New System.Drawing.Point(399, 23)
        Me.filterHoteRib.Name = "filterHoteRib"
        Me.filterHoteRib.Size = New System.Drawing.Size(152, 25)
        Me.filterHoteRib.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Compacte
        Me.filterHoteRib.TabIndex = 3
        Me.filterHoteRib.WhereValue = ""
        '
        'filterDemandeRib
        '
        Me.filterDemandeRib.Appli = VELRELIA.Global.Appli.Aucune
        Me.filterDemandeRib.BackColor = System.Drawing.Color.Transparent
        Me.filterDemandeRib.Checked = False
        Me.filterDemandeRib.Detail = True
        Me.filterDemandeRib.Etab_Id = 0
        Me.filterDemandeRib.FicheBloque = False
        Me.filterDemandeRib.FicheCache = False
        Me.filterDemandeRib.FicheSupprime = False
        Me.filterDemandeRib.Fichier = Nothing
        Me.filterDemandeRib.FiltreFicheBloque = False
        Me.filterDemandeRib.FiltreFicheCache = False
        Me.filterDemandeRib.FiltreFicheSupprime = False
        Me.filterDemandeRib.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterDemandeRib.Location = New System.Drawing.Point(399, 85)
        Me.filterDemandeRib.Name = "filterDemandeRib"
        Me.filterDemandeRib.Size = New System.Drawing.Size(152, 25)
        Me.filterDemandeRib.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Compacte
        Me.filterDemandeRib.TabIndex = 7
        Me.filterDemandeRib.WhereValue = ""
        '
        'filterHoteSansRib
        '
        Me.filterHoteSansRib.Appli = VELRELIA.Global.Appli.Aucune
        Me.filterHoteSansRib.BackColor = System.Drawing.Color.Transparent
        Me.filterHoteSansRib.Checked = False
        Me.filterHoteSansRib.Detail = True
        Me.filterHoteSansRib.Etab_Id = 0
        Me.filterHoteSansRib.FicheBloque = False
        Me.filterHoteSansRib.FicheCache = False
        Me.filterHoteSansRib.FicheSupprime = False
        Me.filterHoteSansRib.Fichier = Nothing
        Me.filterHoteSansRib.FiltreFicheBloque = False
        Me.filterHoteSansRib.FiltreFicheCache = False
        Me.filterHoteSansRib.FiltreFicheSupprime = False
        Me.filterHoteSansRib.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.filterHoteSansRib.Location = New System.Drawing.Point(399, 53)
        Me.filterHoteSansRib.Name = "filterHoteSansRib"
        Me.filterHoteSansRib.Size = New System.Drawing.Size(152, 25)
        Me.filterHoteSansRib.Style = VELRELIA.ControlsActif.TS_Filtrer.Disposition.Compacte
        Me.filterHoteSansRib.TabIndex = 5
        Me.filterHoteSansRib.WhereValue = ""
        '
        'frmHoteEdit
        '
        Me.ClientSize = New System.Drawing.Size(700, 300)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximumSize = New System.Drawing.Size(700, 300)
        Me.Name = "frmHoteEdit"
        Me.Text = "Editions"
        Me.pnlForm.ResumeLayout(False)
        Me.grpEdition.ResumeLayout(False)
        CType(Me.optEdition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
