Partial Public Class frmAcces
	Inherits VELRELIA.Forms.FormTS

	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponentPart7()
		Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
		Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
		Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
		Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
		Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
		Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
		Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
		Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
		Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
		'
		'grdRegroupement
		'
		Me.grdRegroupement.ExpansionIndicator = Infragistics.Win.UltraWinGrid.ShowExpansionIndicator.[Default]
		Me.grdRegroupement.FixedRowStyle = Infragistics.Win.UltraWinGrid.FixedRowStyle.[Default]
		Me.grdRegroupement.LigneActive = 0
		Me.grdRegroupement.Location = New System.Drawing.Point(12, 60)
		Me.grdRegroupement.MarqueeText = ""
		Me.grdRegroupement.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
		Me.grdRegroupement.ModeExpand = VELRELIA.ControlsLook.ModeExpand.Aucun
		Me.grdRegroupement.Name = "grdRegroupement"
		Me.grdRegroupement.NbSelect = 0
		Me.grdRegroupement.RowSelectors = Infragistics.Win.DefaultableBoolean.[Default]
		Me.grdRegroupement.RowSelectorWidth = 0
		Me.grdRegroupement.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.[Default]
		Me.grdRegroupement.RowSpacingBefore = -1
		Me.grdRegroupement.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
		Me.grdRegroupement.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.[Single]
		Me.grdRegroupement.Size = New System.Drawing.Size(529, 466)
		Me.grdRegroupement.SupportThemes = Infragistics.Win.DefaultableBoolean.[True]
		Me.grdRegroupement.TabIndex = 5
		Me.grdRegroupement.TabNavigation = Infragistics.Win.UltraWinGrid.TabNavigation.NextCell
		Me.grdRegroupement.ToolTipText = ""
		Me.grdRegroupement.UnSelectRow = True
		Me.grdRegroupement.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChangeOrLostFocus
		'
		'BoutonsRegroupement
		'
		Me.BoutonsRegroupement.Ajout = True
		Me.BoutonsRegroupement.AjoutEnabled = True
		Me.BoutonsRegroupement.BackColor = System.Drawing.Color.FromArgb(232, 234, 236)
		Me.BoutonsRegroupement.Cancel = False
		Me.BoutonsRegroupement.Font = New System.Drawing.Font("Verdana", 8.25!)
		Me.BoutonsRegroupement.Location = New System.Drawing.Point(550, 53)
		Me.BoutonsRegroupement.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Consultation
		Me.BoutonsRegroupement.Modification = True
		Me.BoutonsRegroupement.ModificationEnabled = True
		Me.BoutonsRegroupement.Name = "BoutonsRegroupement"
		Me.BoutonsRegroupement.Size = New System.Drawing.Size(90, 106)
		Me.BoutonsRegroupement.Suppression = True
		Me.BoutonsRegroupement.SuppressionEnabled = True
		Me.BoutonsRegroupement.TabIndex = 4
		Me.BoutonsRegroupement.TextAjouter = "Ajouter"
		Me.BoutonsRegroupement.TextAnnuler = "Annuler"
		Me.BoutonsRegroupement.TextModifier = "Modifier"
		Me.BoutonsRegroupement.TextSupprimer = "Supprimer"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Font = New System.Drawing.Font("Verdana", 14.25!)
		Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
		Me.Label1.Location = New System.Drawing.Point(10, 10)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(407, 24)
		Me.Label1.TabIndex = 3
		Me.Label1.Text = "Regroupement des lecteurs de présences"
		'
		'tabAcces
		'
		Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump
		Me.tabAcces.Appearance = Appearance1
		Me.tabAcces.BackColorInternal = System.Drawing.Color.WhiteSmoke
		Appearance2.BackColor = System.Drawing.Color.FromArgb(232, 234, 236)
		Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.None
		Me.tabAcces.ClientAreaAppearance = Appearance2
		Me.tabAcces.Controls.Add(Me.tabPageLecteur)
		Me.tabAcces.Controls.Add(Me.UltraTabSharedControlsPage1)
		Me.tabAcces.Controls.Add(Me.tabPageHistorique)
		Me.tabAcces.Controls.Add(Me.tabPageAutorisation)
		Me.tabAcces.Controls.Add(Me.tabPageGroupe)
		Me.tabAcces.Controls.Add(Me.tabPageGrilleType)
		Me.tabAcces.Controls.Add(Me.tabPageEdition)
		Me.tabAcces.Controls.Add(Me.tabPageRecap)
		Me.tabAcces.Controls.Add(Me.UltraTabPageControl1)
		Me.tabAcces.Dock = System.Windows.Forms.DockStyle.Fill
		Me.tabAcces.Font = New System.Drawing.Font("Verdana", 8.25!)
		Me.tabAcces.Location = New System.Drawing.Point(0, 0)
		Me.tabAcces.MinTabWidth = 120
		Me.tabAcces.Name = "tabAcces"
		Appearance3.BackColor = System.Drawing.Color.White
		Appearance3.BackColor2 = System.Drawing.Color.MediumAquamarine
		Appearance3.FontData.BoldAsString = "True"
		Appearance3.FontData.Name = "Trebuchet MS"
		Appearance3.FontData.SizeInPoints = 10.0!
		Me.tabAcces.SelectedTabAppearance = Appearance3
		Me.tabAcces.SharedControlsPage = Me.UltraTabSharedControlsPage1
		Me.tabAcces.Size = New System.Drawing.Size(992, 579)
		Me.tabAcces.TabIndex = 1
		UltraTab1.Key = "Historique"
		UltraTab1.TabPage = Me.tabPageHistorique
		UltraTab1.Text = "Historiques"
		UltraTab2.Key = "Edition"
		UltraTab2.TabPage = Me.tabPageEdition
		UltraTab2.Text = "Editions"
		UltraTab3.Key = "Recap"
		UltraTab3.TabPage = Me.tabPageRecap
		UltraTab3.Text = "Récapitulatif"
		UltraTab4.Key = "Lecteur"
		UltraTab4.TabPage = Me.tabPageLecteur
		UltraTab4.Text = "Lecteurs"
		UltraTab5.Key = "Autorisation"
		UltraTab5.TabPage = Me.tabPageAutorisation
		UltraTab5.Text = "Affectations"
		UltraTab6.Key = "Groupe"
		UltraTab6.TabPage = Me.tabPageGroupe
		UltraTab6.Text = "Droits des Groupes"
		UltraTab7.Key = "GrilleType"
		UltraTab7.TabPage = Me.tabPageGrilleType
		UltraTab7.Text = "Grilles types"
		UltraTab8.Key = "Regroupement"
		UltraTab8.TabPage = Me.UltraTabPageControl1
		UltraTab8.Text = "Regroupements"
		Me.tabAcces.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab5, UltraTab6, UltraTab7, UltraTab8})
		Me.tabAcces.TabSize = New System.Drawing.Size(0, 30)
		Me.tabAcces.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
		'
		'UltraTabSharedControlsPage1
		'
		Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
		Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
		Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(988, 543)
		'
		'ToolTip
		'
		Me.ToolTip.ContainingControl = Me
		'
		'lblInfoAccesLibre
		'
		Me.lblInfoAccesLibre.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblInfoAccesLibre.ForeColor = System.Drawing.Color.Red
		Me.lblInfoAccesLibre.Location = New System.Drawing.Point(9, 38)
		Me.lblInfoAccesLibre.Name = "lblInfoAccesLibre"
		Me.lblInfoAccesLibre.Size = New System.Drawing.Size(588, 19)
		Me.lblInfoAccesLibre.TabIndex = 13
		Me.lblInfoAccesLibre.Text = "ATTENTION: vous avez [NB] lecteur[S] en accès libre"
		Me.lblInfoAccesLibre.Visible = False
		'
		'frmAcces
		'
		Me.ClientSize = New System.Drawing.Size(1000, 608)
		Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Name = "frmAcces"
		Me.Text = "Gestion des accès"
		Me.pnlForm.ResumeLayout(False)
		Me.tabPageGrille.ResumeLayout(False)
		Me.pnlGrille.ResumeLayout(False)
		Me.tabPagePouss.ResumeLayout(False)
		Me.pnlPouss.ResumeLayout(False)
		Me.tabPageTimer.ResumeLayout(False)
		Me.pnlTimer.ResumeLayout(False)
		Me.tabPageHistorique.ResumeLayout(False)
		Me.grpPeriode.ResumeLayout(False)
		Me.tabPageEdition.ResumeLayout(False)
		Me.grpTypePassage.ResumeLayout(False)
		Me.grpTypePassage.PerformLayout()
		CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.dtDateEdition, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.optEditionAcces2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cboEditionLecteur, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.optEditionAcces1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.tabPageRecap.ResumeLayout(False)
		Me.tabPageRecap.PerformLayout()
		Me.pnlGrilleRecap.ResumeLayout(False)
		CType(Me.cboLecteurRecap, System.ComponentModel.ISupportInitialize).EndInit()
		Me.tabPageLecteur.ResumeLayout(False)
		Me.tabPageLecteur.PerformLayout()
		Me.grpAntiTimeBack.ResumeLayout(False)
		Me.grpAntiTimeBack.PerformLayout()
		CType(Me.numTempsAntiTimeBack, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.tabLecteur, System.ComponentModel.ISupportInitialize).EndInit()
		Me.tabLecteur.ResumeLayout(False)
		Me.tabUsageOnglet.ResumeLayout(False)
		Me.grpPhoto.ResumeLayout(False)
		CType(Me.pctApercu, System.ComponentModel.ISupportInitialize).EndInit()
		Me.tabPageAutorisation.ResumeLayout(False)
		Me.tabPageAutorisation.PerformLayout()
		Me.pnlGrilleHote1.ResumeLayout(False)
		Me.pnlGrilleHote2.ResumeLayout(False)
		CType(Me.cboAutorisationLecteur, System.ComponentModel.ISupportInitialize).EndInit()
		Me.tabPageGroupe.ResumeLayout(False)
		Me.tabPageGroupe.PerformLayout()
		Me.pnlGrilleGroupe1.ResumeLayout(False)
		Me.pnlGrilleGroupe2.ResumeLayout(False)
		CType(Me.cboGroupe, System.ComponentModel.ISupportInitialize).EndInit()
		Me.tabPageGrilleType.ResumeLayout(False)
		Me.pnlGrilleType.ResumeLayout(False)
		Me.UltraTabPageControl1.ResumeLayout(False)
		CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.UltraGroupBox1.ResumeLayout(False)
		CType(Me.tabAcces, System.ComponentModel.ISupportInitialize).EndInit()
		Me.tabAcces.ResumeLayout(False)
		Me.ResumeLayout(False)
	End Sub

End Class
