Partial Class frmSelf
    Inherits VELRELIA.Forms.FormTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart7()
        Dim UltraTab99 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab100 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab101 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab102 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab103 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab104 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab105 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab106 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab107 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        '
        'UltraTab99
        '
        UltraTab99.Key = "Exploitation"
        UltraTab99.TabPage = Me.tabPageConfigExploitation
        UltraTab99.Text = "Exploitation"
        '
        'UltraTab100
        '
        UltraTab100.Key = "LimiteCouvert"
        UltraTab100.TabPage = Me.tabPageConfigLimiteCouvert
        UltraTab100.Text = "Limitation de couverts"
        Me.tabConfiguration.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab99, UltraTab100})
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(974, 435)
        '
        'lblTitreConfiguration
        '
        Me.lblTitreConfiguration.BackColorInternal = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Me.lblTitreConfiguration.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.lblTitreConfiguration.ImageTransparentColor = System.Drawing.Color.Empty
        Me.lblTitreConfiguration.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblTitreConfiguration.Location = New System.Drawing.Point(10, 10)
        Me.lblTitreConfiguration.Name = "lblTitreConfiguration"
        Me.lblTitreConfiguration.Size = New System.Drawing.Size(371, 24)
        Me.lblTitreConfiguration.TabIndex = 0
        Me.lblTitreConfiguration.Text = "Configuration du Self"
        '
        'ToolTip
        '
        Me.ToolTip.AutoPopDelay = 15000
        Me.ToolTip.InitialDelay = 500
        Me.ToolTip.ReshowDelay = 100
        '
        'tabSelf
        '
        Appearance70.BackGradientStyle = Infragistics.Win.GradientStyle.HorizontalBump
        Me.tabSelf.Appearance = Appearance70
        Me.tabSelf.BackColorInternal = System.Drawing.Color.WhiteSmoke
        Appearance71.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(236, Byte), Integer))
        Appearance71.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.tabSelf.ClientAreaAppearance = Appearance71
        Me.tabSelf.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabSelf.Controls.Add(Me.tabPageHistorique)
        Me.tabSelf.Controls.Add(Me.tabPageEdition)
        Me.tabSelf.Controls.Add(Me.tabPageConfiguration)
        Me.tabSelf.Controls.Add(Me.tabPagePrevisionRepas)
        Me.tabSelf.Controls.Add(Me.tabPageStats)
        Me.tabSelf.Controls.Add(Me.tabPageCarteSpeciale)
        Me.tabSelf.Controls.Add(Me.tabPageAbsences)
        Me.tabSelf.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabSelf.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.tabSelf.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.tabSelf.Location = New System.Drawing.Point(0, 0)
        Me.tabSelf.MinTabWidth = 140
        Me.tabSelf.Name = "tabSelf"
        Appearance73.BackColor = System.Drawing.Color.White
        Appearance73.BackColor2 = System.Drawing.Color.MediumAquamarine
        Appearance73.FontData.BoldAsString = "True"
        Appearance73.FontData.Name = "Trebuchet MS"
        Appearance73.FontData.SizeInPoints = 10.0!
        Me.tabSelf.SelectedTabAppearance = Appearance73
        Me.tabSelf.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabSelf.Size = New System.Drawing.Size(1006, 579)
        Me.tabSelf.TabIndex = 1
        UltraTab101.Key = "Historique"
        UltraTab101.TabPage = Me.tabPageHistorique
        UltraTab101.Text = "Historiques"
        UltraTab102.Key = "Edition"
        UltraTab102.TabPage = Me.tabPageEdition
        UltraTab102.Text = "Editions"
        UltraTab103.Key = "PrevisionsRepas"
        UltraTab103.TabPage = Me.tabPagePrevisionRepas
        UltraTab103.Text = "Prévisions de repas"
        UltraTab104.Key = "Absences"
        UltraTab104.TabPage = Me.tabPageAbsences
        UltraTab104.Text = "Absences/Présences"
        UltraTab105.Key = "Stat"
        UltraTab105.TabPage = Me.tabPageStats
        UltraTab105.Text = "Statistiques"
        UltraTab106.Key = "CarteSpeciale"
        UltraTab106.TabPage = Me.tabPageCarteSpeciale
        UltraTab106.Text = "Cartes Spéciales"
        UltraTab107.Key = "Configuration"
        UltraTab107.TabPage = Me.tabPageConfiguration
        UltraTab107.Text = "Configuration"
        Me.tabSelf.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab101, UltraTab102, UltraTab103, UltraTab104, UltraTab105, UltraTab106, UltraTab107})
        Me.tabSelf.TabSize = New System.Drawing.Size(0, 30)
        Me.tabSelf.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Standard
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1002, 543)
        '
        'frmSelf
        '
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(1014, 608)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmSelf"
        Me.Text = "Self"
        Me.pnlForm.ResumeLayout(False)
        Me.tabPageElv.ResumeLayout(False)
        Me.tabPageElv.PerformLayout()
        CType(Me.cptExploitSelf_NbRepasNeg_Elv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cptExploitSelf_NbMulti_Elv_Arg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cptExploitSelf_NbMulti_Elv_For, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fraForceElv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraForceElv.ResumeLayout(False)
        Me.tabPageCom.ResumeLayout(False)
        Me.tabPageCom.PerformLayout()
        CType(Me.cptExploitSelf_NbRepasNeg_Com, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fraForceCom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraForceCom.ResumeLayout(False)
        CType(Me.cptExploitSelf_NbMulti_Com_Arg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cptExploitSelf_NbMulti_Com_For, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageStg.ResumeLayout(False)
        Me.tabPageStg.PerformLayout()
        CType(Me.cptExploitSelf_NbRepasNeg_Stg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fraForceStg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraForceStg.ResumeLayout(False)
        CType(Me.cptExploitSelf_NbMulti_Stg_Arg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cptExploitSelf_NbMulti_Stg_For, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageConfigExploitation.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.grpAvertissement, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAvertissement.ResumeLayout(False)
        Me.grpAvertissement.PerformLayout()
        CType(Me.cptExploitSelf_Seuil_Averto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpExploitSelf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpExploitSelf.ResumeLayout(False)
        CType(Me.tabForcage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabForcage.ResumeLayout(False)
        Me.tabPageConfigLimiteCouvert.ResumeLayout(False)
        Me.tabPageHistorique.ResumeLayout(False)
        Me.grpPeriodeHisto.ResumeLayout(False)
        Me.grpSelectionHisto.ResumeLayout(False)
        Me.tabPageEdition.ResumeLayout(False)
        Me.grpEdition.ResumeLayout(False)
        Me.grpEdition.PerformLayout()
        CType(Me.cboJournalAnomalie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.updNbOubliCarte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pctEditionAccolade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optRecap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPeriodeEdition.ResumeLayout(False)
        Me.grpRepasEdition.ResumeLayout(False)
        Me.tabPagePrevisionRepas.ResumeLayout(False)
        Me.tabPagePrevisionRepas.PerformLayout()
        Me.grpComptabiliserPrevision.ResumeLayout(False)
        CType(Me.optPrevReserv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPeriodePrevision.ResumeLayout(False)
        Me.grpPeriodePrevision.PerformLayout()
        CType(Me.dtJour, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSelectionPrevision.ResumeLayout(False)
        Me.grpEditionPrevision.ResumeLayout(False)
        CType(Me.optEditionPrevision, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpInclurePrevision.ResumeLayout(False)
        Me.grpRepasPrevision.ResumeLayout(False)
        Me.tabPageAbsences.ResumeLayout(False)
        Me.grpAbsence.ResumeLayout(False)
        Me.grpAbsence.PerformLayout()
        CType(Me.cptPassageMulti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cptJourPresence, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cptJourAbsenceNonConsecutif, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cptJourAbsenceConsecutif, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optAbsencePresence, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPeriodeAbsence.ResumeLayout(False)
        Me.grpSelectionAbsence.ResumeLayout(False)
        Me.tabPageStats.ResumeLayout(False)
        CType(Me.chartStat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFiltreStat.ResumeLayout(False)
        Me.grpRepasStat.ResumeLayout(False)
        Me.grpPeriodeStat.ResumeLayout(False)
        Me.grpGraphStat.ResumeLayout(False)
        Me.pnlStatMoyenne.ResumeLayout(False)
        Me.pnlStatMoyenne.PerformLayout()
        CType(Me.spnStatEcrete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optGraphStat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageCarteSpeciale.ResumeLayout(False)
        CType(Me.grpInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpInfo.ResumeLayout(False)
        Me.tabPageConfiguration.ResumeLayout(False)
        CType(Me.tabConfiguration, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabConfiguration.ResumeLayout(False)
        CType(Me.tabSelf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSelf.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
