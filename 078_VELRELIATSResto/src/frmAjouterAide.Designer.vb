<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAjouterAide
    Inherits VELRELIA.Forms.PopupTS

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAjouterAide))
        Me.grpPeriode = New System.Windows.Forms.GroupBox
        Me.dtPeriode = New VELRELIA.ControlsLook.TS_Periode
        Me.grdRepas = New VELRELIA.ControlsLook.TS_SelectGrid
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk
        Me.grpPeriode.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpPeriode
        '
        Me.grpPeriode.BackColor = System.Drawing.Color.Transparent
        Me.grpPeriode.Controls.Add(Me.dtPeriode)
        Me.grpPeriode.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.grpPeriode.Location = New System.Drawing.Point(155, 9)
        Me.grpPeriode.Name = "grpPeriode"
        Me.grpPeriode.Size = New System.Drawing.Size(410, 71)
        Me.grpPeriode.TabIndex = 1
        Me.grpPeriode.TabStop = False
        Me.grpPeriode.Text = "Période"
        '
        'dtPeriode
        '
        Me.dtPeriode.BackColor = System.Drawing.Color.Transparent
        Me.dtPeriode.DateMin = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtPeriode.HeureVisible = False
        Me.dtPeriode.Location = New System.Drawing.Point(6, 28)
        Me.dtPeriode.MonthPeriode = False
        Me.dtPeriode.Name = "dtPeriode"
        Me.dtPeriode.Size = New System.Drawing.Size(399, 37)
        Me.dtPeriode.Style = VELRELIA.ControlsLook.TS_Periode.Disposition.horizontal
        Me.dtPeriode.TabIndex = 1
        '
        'grdRepas
        '
        Me.grdRepas.AfficheExpand = False
        Me.grdRepas.AfficheExportExcel = False
        Me.grdRepas.AfficheNbLigne = True
        Me.grdRepas.AfficheNbSelect = True
        Me.grdRepas.AfficheRecherche = False
        Me.grdRepas.Appli = VELRELIA.Global.Appli.aucune
        Me.grdRepas.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        Me.grdRepas.BackColor = System.Drawing.Color.Gainsboro
        Me.grdRepas.CheckBoxOnColumnHeaderGrid = False
        Me.grdRepas.DataSource = Nothing
        Me.grdRepas.Etab = 0
        Me.grdRepas.Font = New System.Drawing.Font("Verdana", 8.25!)
        Appearance34.BackColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(215, Byte), Integer))
        Appearance34.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(114, Byte), Integer), CType(CType(165, Byte), Integer))
        Appearance34.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance34.FontData.Name = "Tahoma"
        Appearance34.FontData.SizeInPoints = 8.0!
        Appearance34.ForeColor = System.Drawing.Color.WhiteSmoke
        Appearance34.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.grdRepas.HeaderAppearance = Appearance34
        Me.grdRepas.HeaderFontData = Appearance34.FontData
        Me.grdRepas.Location = New System.Drawing.Point(155, 86)
        Me.grdRepas.MarqueeText = ""
        Me.grdRepas.Name = "grdRepas"
        Me.grdRepas.Size = New System.Drawing.Size(410, 420)
        Me.grdRepas.TabIndex = 2
        Me.grdRepas.TextGrid = "Repas pris (sauf ceux au forfait) sans les aides"
        Me.grdRepas.Valeur = ""
        Me.grdRepas.ValeurArray = CType(resources.GetObject("grdRepas.ValeurArray"), System.Collections.ArrayList)
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(366, 526)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 4
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOk.Location = New System.Drawing.Point(271, 521)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 32)
        Me.cmdOk.TabIndex = 3
        '
        'frmAjouterAide
        '
        Me.ClientSize = New System.Drawing.Size(582, 564)
        Me.Controls.Add(Me.grdRepas)
        Me.Controls.Add(Me.grpPeriode)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.KeyPreview = True
        Me.Name = "frmAjouterAide"
        Me.Text = "Ajouter des aides"
        Me.Titre = "Ajouter des aides"
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.Controls.SetChildIndex(Me.grpPeriode, 0)
        Me.Controls.SetChildIndex(Me.grdRepas, 0)
        Me.grpPeriode.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Private WithEvents cmdOk As VELRELIA.ControlsLook.TS_BoutonOk
    Private WithEvents grpPeriode As System.Windows.Forms.GroupBox
    Private WithEvents dtPeriode As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents grdRepas As VELRELIA.ControlsLook.TS_SelectGrid
End Class
