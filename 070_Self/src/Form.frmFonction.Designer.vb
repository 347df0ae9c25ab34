Partial Class frmFonction
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblF1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel11 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel16 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel17 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel18 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel19 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel20 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel24 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel12 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdFermer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel13 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel14 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel15 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel21 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel22 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel23 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel25 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel26 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel27 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel28 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel29 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel30 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel31 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel32 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel33 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel34 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel35 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel36 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel37 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel38 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel39 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraToolTipManager As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents UltraLabel40 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel41 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel42 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel43 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel44 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel45 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel47 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel46 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Liste des passages pour le repas en cours.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Gérer une carte oubliée.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Affiche les passages en mode liste." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Les forçages ne pourront se faire qu'" & _
                "avec" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "une carte de forçage", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Rafraichissement des données", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Affiche la liste des absents pour le repas en cours.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Forçage Borne 1 ou Borne 2", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Informations complémentaires sur le Convive qui vient de passer.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Blocage du Self pour gérer une autre priorité.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Bloquer une borne donnée dans le cas " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "d'une configuration multi-bornes.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Affiche la pendule", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Clôture du repas", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Affiche une feuille ou sont regroupées" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "des fonctions de maintenance.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Active ou désactive le contrôle des plages horaires.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Active ou désactive le contrôle des réservations.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Blocage du Clavier." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "le déblocage se fera en saisissant le mot de passe" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "défini dans la configuration EVROTEC.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Fonction pour modifier la date et l'heure.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFonction))
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Recharge la configuration EVROTEC sans quitter le Self." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Cela évite de relancer le Self après une modification" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "d'un paramètre de configuration.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Forçage sur une anomalie. Les éventuelles anomalies suivantes sont ignorées." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Ne concerne que le passage en cours)", Infragistics.Win.ToolTipImage.[Default], "Forçage Borne 1 ou Borne 2", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Active ou désactive le contrôle des réservations.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Active ou désactive le contrôle des réservations.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Blocage du Clavier." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "le déblocage se fera en saisissant le mot de passe" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "défini dans la configuration EVROTEC.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.lblF1 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel16 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel17 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel18 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel19 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel20 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel24 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel
        Me.cmdFermer = New Infragistics.Win.Misc.UltraButton
        Me.UltraLabel13 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel14 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel15 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel21 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel22 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel23 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel25 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel26 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel27 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel28 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel29 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel30 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel31 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel32 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel33 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel34 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel35 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel36 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel37 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel38 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel39 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraToolTipManager = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraLabel40 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel42 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel44 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel41 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel43 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel45 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel46 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel47 = New Infragistics.Win.Misc.UltraLabel
        Me.SuspendLayout()
        '
        'lblF1
        '
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblF1.Appearance = Appearance1
        Me.lblF1.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblF1.Location = New System.Drawing.Point(135, 70)
        Me.lblF1.Name = "lblF1"
        Me.lblF1.Size = New System.Drawing.Size(260, 22)
        Me.lblF1.TabIndex = 1
        Me.lblF1.Text = "Affiche cette feuille"
        '
        'UltraLabel1
        '
        Appearance2.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance2
        Me.UltraLabel1.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(135, 116)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(317, 22)
        Me.UltraLabel1.TabIndex = 1
        Me.UltraLabel1.Text = "Liste des passages"
        UltraToolTipInfo1.ToolTipText = "Liste des passages pour le repas en cours."
        Me.UltraToolTipManager.SetUltraToolTip(Me.UltraLabel1, UltraToolTipInfo1)
        '
        'UltraLabel2
        '
        Appearance3.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance3
        Me.UltraLabel2.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.Location = New System.Drawing.Point(135, 162)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(260, 22)
        Me.UltraLabel2.TabIndex = 1
        Me.UltraLabel2.Text = "Carte oubliée"
        UltraToolTipInfo2.ToolTipTitle = "Gérer une carte oubliée."
        Me.UltraToolTipManager.SetUltraToolTip(Me.UltraLabel2, UltraToolTipInfo2)
        '
        'UltraLabel3
        '
        Appearance4.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance4
        Me.UltraLabel3.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel3.Location = New System.Drawing.Point(135, 208)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(361, 22)
        Me.UltraLabel3.TabIndex = 1
        Me.UltraLabel3.Text = "Affichage mode liste / récapitulatif"
        UltraToolTipInfo3.ToolTipTitle = "Affiche les passages en mode liste." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Les forçages ne pourront se faire qu'avec" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "une carte de forçage"
        Me.UltraToolTipManager.SetUltraToolTip(Me.UltraLabel3, UltraToolTipInfo3)
        '
        'UltraLabel4
        '
        Appearance5.TextVAlignAsString = "Middle"
        Me.UltraLabel4.Appearance = Appearance5
        Me.UltraLabel4.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel4.Location = New System.Drawing.Point(135, 254)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(260, 22)
        Me.UltraLabel4.TabIndex = 1
        Me.UltraLabel4.Text = "Actualiser les données"
        UltraToolTipInfo4.ToolTipTitle = "Rafraichissement des données"
        Me.UltraToolTipManager.SetUltraToolTip(Me.UltraLabel4, UltraToolTipInfo4)
        '
        'UltraLabel5
        '
        Appearance6.TextVAlignAsString = "Middle"
        Me.UltraLabel5.Appearance = Appearance6
        Me.UltraLabel5.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel5.Location = New System.Drawing.Point(135, 300)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(311, 22)
        Me.UltraLabel5.TabIndex = 1
        Me.UltraLabel5.Text = "Liste des Absents"
        UltraToolTipInfo5.ToolTipTitle = "Affiche la liste des absents pour le repas en cours."
        Me.UltraToolTipManager.SetUltraToolTip(Me.UltraLabel5, UltraToolTipInfo5)
        '
        'UltraLabel6
        '
        Appearance7.TextVAlignAsString = "Middle"
        Me.UltraLabel6.Appearance = Appearance7
        Me.UltraLabel6.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel6.Location = New System.Drawing.Point(135, 346)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(299, 22)
        Me.UltraLabel6.TabIndex = 1
        Me.UltraLabel6.Text = "Forçage"
        UltraToolTipInfo6.ToolTipTitle = "Forçage Borne 1 ou Borne 2"
        Me.UltraToolTipManager.SetUltraToolTip(Me.UltraLabel6, UltraToolTipInfo6)
        '
        'UltraLabel8
        '
        Appearance8.TextVAlignAsString = "Middle"
        Me.UltraLabel8.Appearance = Appearance8
        Me.UltraLabel8.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel8.Location = New System.Drawing.Point(135, 438)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(351, 22)
        Me.UltraLabel8.TabIndex = 1
        Me.UltraLabel8.Text = "Informations sur Convive passé"
        UltraToolTipInfo7.ToolTipTitle = "Informations complémentaires sur le Convive qui vient de passer."
        Me.UltraToolTipManager.SetUltraToolTip(Me.UltraLabel8, UltraToolTipInfo7)
        '
        'UltraLabel9
        '
        Appearance9.TextVAlignAsString = "Middle"
        Me.UltraLabel9.Appearance = Appearance9
        Me.UltraLabel9.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel9.Location = New System.Drawing.Point(135, 484)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(338, 22)
        Me.UltraLabel9.TabIndex = 1
        Me.UltraLabel9.Text = "Arrêt momentané du service"
        UltraToolTipInfo8.ToolTipTitle = "Blocage du Self pour gérer une autre priorité."
        Me.UltraToolTipManager.SetUltraToolTip(Me.UltraLabel9, UltraToolTipInfo8)
        '
        'UltraLabel10
        '
        Appearance10.TextVAlignAsString = "Middle"
        Me.UltraLabel10.Appearance = Appearance10
        Me.UltraLabel10.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel10.Location = New System.Drawing.Point(135, 530)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(338, 22)
        Me.UltraLabel10.TabIndex = 1
        Me.UltraLabel10.Text = "Bloquer une borne"
        UltraToolTipInfo9.ToolTipTitle = "Bloquer une borne donnée dans le cas " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "d'une configuration multi-bornes."
        Me.UltraToolTipManager.SetUltraToolTip(Me.UltraLabel10, UltraToolTipInfo9)
        '
        'UltraLabel11
        '
        Appearance11.TextVAlignAsString = "Middle"
        Me.UltraLabel11.Appearance = Appearance11
        Me.UltraLabel11.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel11.Location = New System.Drawing.Point(135, 576)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(338, 22)
        Me.UltraLabel11.TabIndex = 1
        Me.UltraLabel11.Text = "Mettre l'écran en veille"
        UltraToolTipInfo10.ToolTipTitle = "Affiche la pendule"
        Me.UltraToolTipManager.SetUltraToolTip(Me.UltraLabel11, UltraToolTipInfo10)
        '
        'UltraLabel16
        '
        Appearance12.TextVAlignAsString = "Middle"
        Me.UltraLabel16.Appearance = Appearance12
        Me.UltraLabel16.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel16.Location = New System.Drawing.Point(648, 300)
        Me.UltraLabel16.Name = "UltraLabel16"
        Me.UltraLabel16.Size = New System.Drawing.Size(332, 22)
        Me.UltraLabel16.TabIndex = 1
        Me.UltraLabel16.Text = "Quitter le programme"
        UltraToolTipInfo11.ToolTipTitle = "Clôture du repas"
        Me.UltraToolTipManager.SetUltraToolTip(Me.UltraLabel16, UltraToolTipInfo11)
        '
        'UltraLabel17
        '
        Appearance13.TextVAlignAsString = "Middle"
        Me.UltraLabel17.Appearance = Appearance13
        Me.UltraLabel17.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel17.Location = New System.Drawing.Point(648, 346)
        Me.UltraLabel17.Name = "UltraLabel17"
        Me.UltraLabel17.Size = New System.Drawing.Size(332, 22)
        Me.UltraLabel17.TabIndex = 1
        Me.UltraLabel17.Text = "Fonctions de maintenance"
        UltraToolTipInfo12.ToolTipTitle = "Affiche une feuille ou sont regroupées" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "des fonctions de maintenance."
        Me.UltraToolTipManager.SetUltraToolTip(Me.UltraLabel17, UltraToolTipInfo12)
        '
        'UltraLabel18
        '
        Appearance14.TextVAlignAsString = "Middle"
        Me.UltraLabel18.Appearance = Appearance14
        Me.UltraLabel18.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel18.Location = New System.Drawing.Point(648, 392)
        Me.UltraLabel18.Name = "UltraLabel18"
        Me.UltraLabel18.Size = New System.Drawing.Size(332, 22)
        Me.UltraLabel18.TabIndex = 1
        Me.UltraLabel18.Text = "Contrôle des plages horaires"
        UltraToolTipInfo13.ToolTipTitle = "Active ou désactive le contrôle des plages horaires."
        Me.UltraToolTipManager.SetUltraToolTip(Me.UltraLabel18, UltraToolTipInfo13)
        '
        'UltraLabel19
        '
        Appearance15.TextVAlignAsString = "Middle"
        Me.UltraLabel19.Appearance = Appearance15
        Me.UltraLabel19.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel19.Location = New System.Drawing.Point(648, 438)
        Me.UltraLabel19.Name = "UltraLabel19"
        Me.UltraLabel19.Size = New System.Drawing.Size(332, 22)
        Me.UltraLabel19.TabIndex = 1
        Me.UltraLabel19.Text = "Contrôle des réservations"
        UltraToolTipInfo14.ToolTipTitle = "Active ou désactive le contrôle des réservations."
        Me.UltraToolTipManager.SetUltraToolTip(Me.UltraLabel19, UltraToolTipInfo14)
        '
        'UltraLabel20
        '
        Appearance16.TextVAlignAsString = "Middle"
        Me.UltraLabel20.Appearance = Appearance16
        Me.UltraLabel20.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel20.Location = New System.Drawing.Point(648, 70)
        Me.UltraLabel20.Name = "UltraLabel20"
        Me.UltraLabel20.Size = New System.Drawing.Size(332, 22)
        Me.UltraLabel20.TabIndex = 1
        Me.UltraLabel20.Text = "Bloquer le clavier"
        UltraToolTipInfo15.ToolTipTitle = "Blocage du Clavier." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "le déblocage se fera en saisissant le mot de passe" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "défini dans la configuration EVROTEC."
        Me.UltraToolTipManager.SetUltraToolTip(Me.UltraLabel20, UltraToolTipInfo15)
        '
        'UltraLabel24
        '
        Appearance17.TextVAlignAsString = "Middle"
        Me.UltraLabel24.Appearance = Appearance17
        Me.UltraLabel24.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel24.Location = New System.Drawing.Point(648, 208)
        Me.UltraLabel24.Name = "UltraLabel24"
        Me.UltraLabel24.Size = New System.Drawing.Size(332, 22)
        Me.UltraLabel24.TabIndex = 1
        Me.UltraLabel24.Text = "Modifier date / heure"
        UltraToolTipInfo16.ToolTipTitle = "Fonction pour modifier la date et l'heure."
        Me.UltraToolTipManager.SetUltraToolTip(Me.UltraLabel24, UltraToolTipInfo16)
        '
        'UltraLabel12
        '
        Appearance18.TextVAlignAsString = "Middle"
        Me.UltraLabel12.Appearance = Appearance18
        Me.UltraLabel12.Font = New System.Drawing.Font("Tahoma", 21.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel12.Location = New System.Drawing.Point(25, 10)
        Me.UltraLabel12.Name = "UltraLabel12"
        Me.UltraLabel12.Size = New System.Drawing.Size(348, 35)
        Me.UltraLabel12.TabIndex = 1
        Me.UltraLabel12.Text = "Touches  de  fonctions"
        '
        'cmdFermer
        '
        Me.cmdFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance19.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        Me.cmdFermer.Appearance = Appearance19
        Me.cmdFermer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdFermer.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFermer.ImageSize = New System.Drawing.Size(23, 23)
        Me.cmdFermer.Location = New System.Drawing.Point(870, 12)
        Me.cmdFermer.Name = "cmdFermer"
        Me.cmdFermer.Size = New System.Drawing.Size(110, 40)
        Me.cmdFermer.TabIndex = 5
        Me.cmdFermer.Text = "&Fermer"
        '
        'UltraLabel13
        '
        Appearance20.TextVAlignAsString = "Middle"
        Me.UltraLabel13.Appearance = Appearance20
        Me.UltraLabel13.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel13.Location = New System.Drawing.Point(648, 254)
        Me.UltraLabel13.Name = "UltraLabel13"
        Me.UltraLabel13.Size = New System.Drawing.Size(332, 22)
        Me.UltraLabel13.TabIndex = 1
        Me.UltraLabel13.Text = "Recharger la configuration EVROTEC"
        UltraToolTipInfo17.ToolTipTitle = "Recharge la configuration EVROTEC sans quitter le Self." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Cela évite de relancer le Self après une modification" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "d'un paramètre de configuration."
        Me.UltraToolTipManager.SetUltraToolTip(Me.UltraLabel13, UltraToolTipInfo17)
        '
        'UltraLabel14
        '
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance21.ForeColor = System.Drawing.Color.MediumBlue
        Appearance21.TextHAlignAsString = "Left"
        Appearance21.TextVAlignAsString = "Middle"
        Me.UltraLabel14.Appearance = Appearance21
        Me.UltraLabel14.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel14.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel14.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel14.Location = New System.Drawing.Point(35, 346)
        Me.UltraLabel14.Name = "UltraLabel14"
        Me.UltraLabel14.Size = New System.Drawing.Size(94, 22)
        Me.UltraLabel14.TabIndex = 1
        Me.UltraLabel14.Text = "F7/F8 ....."
        Me.UltraLabel14.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraLabel15
        '
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance22.ForeColor = System.Drawing.Color.MediumBlue
        Appearance22.TextHAlignAsString = "Left"
        Appearance22.TextVAlignAsString = "Middle"
        Me.UltraLabel15.Appearance = Appearance22
        Me.UltraLabel15.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel15.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel15.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel15.Location = New System.Drawing.Point(35, 70)
        Me.UltraLabel15.Name = "UltraLabel15"
        Me.UltraLabel15.Size = New System.Drawing.Size(94, 22)
        Me.UltraLabel15.TabIndex = 1
        Me.UltraLabel15.Text = "F 1 ........"
        '
        'UltraLabel21
        '
        Appearance23.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance23.ForeColor = System.Drawing.Color.MediumBlue
        Appearance23.TextHAlignAsString = "Left"
        Appearance23.TextVAlignAsString = "Middle"
        Me.UltraLabel21.Appearance = Appearance23
        Me.UltraLabel21.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel21.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel21.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel21.Location = New System.Drawing.Point(35, 116)
        Me.UltraLabel21.Name = "UltraLabel21"
        Me.UltraLabel21.Size = New System.Drawing.Size(94, 22)
        Me.UltraLabel21.TabIndex = 1
        Me.UltraLabel21.Text = "F 2 ........"
        Me.UltraLabel21.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraLabel22
        '
        Appearance24.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance24.ForeColor = System.Drawing.Color.MediumBlue
        Appearance24.TextHAlignAsString = "Left"
        Appearance24.TextVAlignAsString = "Middle"
        Me.UltraLabel22.Appearance = Appearance24
        Me.UltraLabel22.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel22.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel22.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel22.Location = New System.Drawing.Point(35, 162)
        Me.UltraLabel22.Name = "UltraLabel22"
        Me.UltraLabel22.Size = New System.Drawing.Size(94, 22)
        Me.UltraLabel22.TabIndex = 1
        Me.UltraLabel22.Text = "F 3 ........"
        Me.UltraLabel22.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraLabel23
        '
        Appearance25.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance25.ForeColor = System.Drawing.Color.MediumBlue
        Appearance25.TextHAlignAsString = "Left"
        Appearance25.TextVAlignAsString = "Middle"
        Me.UltraLabel23.Appearance = Appearance25
        Me.UltraLabel23.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel23.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel23.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel23.Location = New System.Drawing.Point(35, 208)
        Me.UltraLabel23.Name = "UltraLabel23"
        Me.UltraLabel23.Size = New System.Drawing.Size(94, 22)
        Me.UltraLabel23.TabIndex = 1
        Me.UltraLabel23.Text = "F 4 ........"
        Me.UltraLabel23.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraLabel25
        '
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance26.ForeColor = System.Drawing.Color.MediumBlue
        Appearance26.TextHAlignAsString = "Left"
        Appearance26.TextVAlignAsString = "Middle"
        Me.UltraLabel25.Appearance = Appearance26
        Me.UltraLabel25.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel25.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel25.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel25.Location = New System.Drawing.Point(35, 254)
        Me.UltraLabel25.Name = "UltraLabel25"
        Me.UltraLabel25.Size = New System.Drawing.Size(94, 22)
        Me.UltraLabel25.TabIndex = 1
        Me.UltraLabel25.Text = "F 5 ........"
        Me.UltraLabel25.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraLabel26
        '
        Appearance27.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance27.ForeColor = System.Drawing.Color.MediumBlue
        Appearance27.TextHAlignAsString = "Left"
        Appearance27.TextVAlignAsString = "Middle"
        Me.UltraLabel26.Appearance = Appearance27
        Me.UltraLabel26.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel26.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel26.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel26.Location = New System.Drawing.Point(35, 300)
        Me.UltraLabel26.Name = "UltraLabel26"
        Me.UltraLabel26.Size = New System.Drawing.Size(94, 22)
        Me.UltraLabel26.TabIndex = 1
        Me.UltraLabel26.Text = "F 6 ........"
        Me.UltraLabel26.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraLabel27
        '
        Appearance28.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance28.ForeColor = System.Drawing.Color.MediumBlue
        Appearance28.TextHAlignAsString = "Left"
        Appearance28.TextVAlignAsString = "Middle"
        Me.UltraLabel27.Appearance = Appearance28
        Me.UltraLabel27.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel27.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel27.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel27.Location = New System.Drawing.Point(546, 70)
        Me.UltraLabel27.Name = "UltraLabel27"
        Me.UltraLabel27.Size = New System.Drawing.Size(94, 22)
        Me.UltraLabel27.TabIndex = 1
        Me.UltraLabel27.Text = "Ctrl B ........"
        Me.UltraLabel27.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraLabel28
        '
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance29.ForeColor = System.Drawing.Color.MediumBlue
        Appearance29.TextHAlignAsString = "Left"
        Appearance29.TextVAlignAsString = "Middle"
        Me.UltraLabel28.Appearance = Appearance29
        Me.UltraLabel28.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel28.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel28.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel28.Location = New System.Drawing.Point(35, 438)
        Me.UltraLabel28.Name = "UltraLabel28"
        Me.UltraLabel28.Size = New System.Drawing.Size(94, 22)
        Me.UltraLabel28.TabIndex = 1
        Me.UltraLabel28.Text = "F 9 ........"
        Me.UltraLabel28.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraLabel29
        '
        Appearance30.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance30.ForeColor = System.Drawing.Color.MediumBlue
        Appearance30.TextHAlignAsString = "Left"
        Appearance30.TextVAlignAsString = "Middle"
        Me.UltraLabel29.Appearance = Appearance30
        Me.UltraLabel29.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel29.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel29.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel29.Location = New System.Drawing.Point(35, 484)
        Me.UltraLabel29.Name = "UltraLabel29"
        Me.UltraLabel29.Size = New System.Drawing.Size(94, 22)
        Me.UltraLabel29.TabIndex = 1
        Me.UltraLabel29.Text = "F 10 ........"
        Me.UltraLabel29.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraLabel30
        '
        Appearance31.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance31.ForeColor = System.Drawing.Color.MediumBlue
        Appearance31.TextHAlignAsString = "Left"
        Appearance31.TextVAlignAsString = "Middle"
        Me.UltraLabel30.Appearance = Appearance31
        Me.UltraLabel30.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel30.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel30.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel30.Location = New System.Drawing.Point(35, 530)
        Me.UltraLabel30.Name = "UltraLabel30"
        Me.UltraLabel30.Size = New System.Drawing.Size(94, 22)
        Me.UltraLabel30.TabIndex = 1
        Me.UltraLabel30.Text = "F 11 ........"
        Me.UltraLabel30.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraLabel31
        '
        Appearance32.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance32.ForeColor = System.Drawing.Color.MediumBlue
        Appearance32.TextHAlignAsString = "Left"
        Appearance32.TextVAlignAsString = "Middle"
        Me.UltraLabel31.Appearance = Appearance32
        Me.UltraLabel31.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel31.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel31.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel31.Location = New System.Drawing.Point(35, 576)
        Me.UltraLabel31.Name = "UltraLabel31"
        Me.UltraLabel31.Size = New System.Drawing.Size(94, 22)
        Me.UltraLabel31.TabIndex = 1
        Me.UltraLabel31.Text = "F 12 ........"
        Me.UltraLabel31.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraLabel32
        '
        Appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance33.ForeColor = System.Drawing.Color.MediumBlue
        Appearance33.TextHAlignAsString = "Left"
        Appearance33.TextVAlignAsString = "Middle"
        Me.UltraLabel32.Appearance = Appearance33
        Me.UltraLabel32.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel32.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel32.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel32.Location = New System.Drawing.Point(546, 254)
        Me.UltraLabel32.Name = "UltraLabel32"
        Me.UltraLabel32.Size = New System.Drawing.Size(94, 22)
        Me.UltraLabel32.TabIndex = 1
        Me.UltraLabel32.Text = "Ctrl I ........"
        Me.UltraLabel32.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraLabel33
        '
        Appearance34.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance34.ForeColor = System.Drawing.Color.MediumBlue
        Appearance34.TextHAlignAsString = "Left"
        Appearance34.TextVAlignAsString = "Middle"
        Me.UltraLabel33.Appearance = Appearance34
        Me.UltraLabel33.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel33.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel33.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel33.Location = New System.Drawing.Point(546, 208)
        Me.UltraLabel33.Name = "UltraLabel33"
        Me.UltraLabel33.Size = New System.Drawing.Size(94, 22)
        Me.UltraLabel33.TabIndex = 1
        Me.UltraLabel33.Text = "Ctrl H ........"
        Me.UltraLabel33.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraLabel34
        '
        Appearance35.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance35.ForeColor = System.Drawing.Color.MediumBlue
        Appearance35.TextHAlignAsString = "Left"
        Appearance35.TextVAlignAsString = "Middle"
        Me.UltraLabel34.Appearance = Appearance35
        Me.UltraLabel34.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel34.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel34.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel34.Location = New System.Drawing.Point(546, 300)
        Me.UltraLabel34.Name = "UltraLabel34"
        Me.UltraLabel34.Size = New System.Drawing.Size(94, 22)
        Me.UltraLabel34.TabIndex = 1
        Me.UltraLabel34.Text = "Ctrl K ........"
        Me.UltraLabel34.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraLabel35
        '
        Appearance36.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance36.ForeColor = System.Drawing.Color.MediumBlue
        Appearance36.TextHAlignAsString = "Left"
        Appearance36.TextVAlignAsString = "Middle"
        Me.UltraLabel35.Appearance = Appearance36
        Me.UltraLabel35.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel35.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel35.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel35.Location = New System.Drawing.Point(546, 346)
        Me.UltraLabel35.Name = "UltraLabel35"
        Me.UltraLabel35.Size = New System.Drawing.Size(94, 22)
        Me.UltraLabel35.TabIndex = 1
        Me.UltraLabel35.Text = "Ctrl M ........"
        Me.UltraLabel35.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraLabel36
        '
        Appearance37.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance37.ForeColor = System.Drawing.Color.MediumBlue
        Appearance37.TextHAlignAsString = "Left"
        Appearance37.TextVAlignAsString = "Middle"
        Me.UltraLabel36.Appearance = Appearance37
        Me.UltraLabel36.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel36.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel36.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel36.Location = New System.Drawing.Point(546, 392)
        Me.UltraLabel36.Name = "UltraLabel36"
        Me.UltraLabel36.Size = New System.Drawing.Size(94, 22)
        Me.UltraLabel36.TabIndex = 1
        Me.UltraLabel36.Text = "Ctrl P ........"
        Me.UltraLabel36.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraLabel37
        '
        Appearance38.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance38.ForeColor = System.Drawing.Color.MediumBlue
        Appearance38.TextHAlignAsString = "Left"
        Appearance38.TextVAlignAsString = "Middle"
        Me.UltraLabel37.Appearance = Appearance38
        Me.UltraLabel37.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel37.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel37.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel37.Location = New System.Drawing.Point(546, 438)
        Me.UltraLabel37.Name = "UltraLabel37"
        Me.UltraLabel37.Size = New System.Drawing.Size(94, 22)
        Me.UltraLabel37.TabIndex = 1
        Me.UltraLabel37.Text = "Ctrl R ........"
        Me.UltraLabel37.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraLabel7
        '
        Appearance39.TextVAlignAsString = "Middle"
        Me.UltraLabel7.Appearance = Appearance39
        Me.UltraLabel7.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel7.Location = New System.Drawing.Point(135, 392)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(405, 22)
        Me.UltraLabel7.TabIndex = 1
        Me.UltraLabel7.Text = "Forçage + ignorer les anomalies suivantes"
        UltraToolTipInfo18.ToolTipText = "Forçage sur une anomalie. Les éventuelles anomalies suivantes sont ignorées." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Ne concerne " & _
            "que le passage en cours)"
        UltraToolTipInfo18.ToolTipTitle = "Forçage Borne 1 ou Borne 2"
        Me.UltraToolTipManager.SetUltraToolTip(Me.UltraLabel7, UltraToolTipInfo18)
        '
        'UltraLabel38
        '
        Appearance40.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance40.ForeColor = System.Drawing.Color.MediumBlue
        Appearance40.TextHAlignAsString = "Left"
        Appearance40.TextVAlignAsString = "Middle"
        Me.UltraLabel38.Appearance = Appearance40
        Me.UltraLabel38.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel38.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel38.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel38.Location = New System.Drawing.Point(35, 392)
        Me.UltraLabel38.Name = "UltraLabel38"
        Me.UltraLabel38.Size = New System.Drawing.Size(37, 22)
        Me.UltraLabel38.TabIndex = 1
        Me.UltraLabel38.Text = "Ctrl"
        Me.UltraLabel38.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraLabel39
        '
        Appearance41.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance41.ForeColor = System.Drawing.Color.MediumBlue
        Appearance41.TextHAlignAsString = "Left"
        Appearance41.TextVAlignAsString = "Middle"
        Me.UltraLabel39.Appearance = Appearance41
        Me.UltraLabel39.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel39.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel39.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel39.Location = New System.Drawing.Point(65, 392)
        Me.UltraLabel39.Name = "UltraLabel39"
        Me.UltraLabel39.Size = New System.Drawing.Size(74, 22)
        Me.UltraLabel39.TabIndex = 1
        Me.UltraLabel39.Text = "F7/F8"
        Me.UltraLabel39.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraToolTipManager
        '
        Appearance42.FontData.Name = "Verdana"
        Appearance42.FontData.SizeInPoints = 12.0!
        Me.UltraToolTipManager.Appearance = Appearance42
        Me.UltraToolTipManager.AutoPopDelay = 15000
        Me.UltraToolTipManager.ContainingControl = Me
        Me.UltraToolTipManager.InitialDelay = 200
        Appearance43.FontData.Name = "Verdana"
        Me.UltraToolTipManager.ToolTipTitleAppearance = Appearance43
        '
        'UltraLabel40
        '
        Appearance44.TextVAlignAsString = "Middle"
        Me.UltraLabel40.Appearance = Appearance44
        Me.UltraLabel40.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel40.Location = New System.Drawing.Point(648, 484)
        Me.UltraLabel40.Name = "UltraLabel40"
        Me.UltraLabel40.Size = New System.Drawing.Size(332, 22)
        Me.UltraLabel40.TabIndex = 7
        Me.UltraLabel40.Text = "Changement de semaine"
        UltraToolTipInfo19.ToolTipTitle = "Active ou désactive le contrôle des réservations."
        Me.UltraToolTipManager.SetUltraToolTip(Me.UltraLabel40, UltraToolTipInfo19)
        '
        'UltraLabel42
        '
        Appearance45.TextVAlignAsString = "Middle"
        Me.UltraLabel42.Appearance = Appearance45
        Me.UltraLabel42.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel42.Location = New System.Drawing.Point(648, 530)
        Me.UltraLabel42.Name = "UltraLabel42"
        Me.UltraLabel42.Size = New System.Drawing.Size(332, 22)
        Me.UltraLabel42.TabIndex = 9
        Me.UltraLabel42.Text = "RAZ du compteur afficheur"
        UltraToolTipInfo20.ToolTipTitle = "Active ou désactive le contrôle des réservations."
        Me.UltraToolTipManager.SetUltraToolTip(Me.UltraLabel42, UltraToolTipInfo20)
        '
        'UltraLabel44
        '
        Appearance46.TextVAlignAsString = "Middle"
        Me.UltraLabel44.Appearance = Appearance46
        Me.UltraLabel44.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel44.Location = New System.Drawing.Point(648, 116)
        Me.UltraLabel44.Name = "UltraLabel44"
        Me.UltraLabel44.Size = New System.Drawing.Size(332, 22)
        Me.UltraLabel44.TabIndex = 11
        Me.UltraLabel44.Text = "Ecran de gestion de la biométrie"
        UltraToolTipInfo21.ToolTipTitle = "Blocage du Clavier." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "le déblocage se fera en saisissant le mot de passe" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "d" & _
            "éfini dans la configuration EVROTEC."
        Me.UltraToolTipManager.SetUltraToolTip(Me.UltraLabel44, UltraToolTipInfo21)
        '
        'UltraLabel41
        '
        Appearance47.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance47.ForeColor = System.Drawing.Color.MediumBlue
        Appearance47.TextHAlignAsString = "Left"
        Appearance47.TextVAlignAsString = "Middle"
        Me.UltraLabel41.Appearance = Appearance47
        Me.UltraLabel41.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel41.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel41.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel41.Location = New System.Drawing.Point(546, 484)
        Me.UltraLabel41.Name = "UltraLabel41"
        Me.UltraLabel41.Size = New System.Drawing.Size(94, 22)
        Me.UltraLabel41.TabIndex = 6
        Me.UltraLabel41.Text = "Ctrl S ........"
        Me.UltraLabel41.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraLabel43
        '
        Appearance48.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance48.ForeColor = System.Drawing.Color.MediumBlue
        Appearance48.TextHAlignAsString = "Left"
        Appearance48.TextVAlignAsString = "Middle"
        Me.UltraLabel43.Appearance = Appearance48
        Me.UltraLabel43.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel43.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel43.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel43.Location = New System.Drawing.Point(546, 530)
        Me.UltraLabel43.Name = "UltraLabel43"
        Me.UltraLabel43.Size = New System.Drawing.Size(94, 22)
        Me.UltraLabel43.TabIndex = 8
        Me.UltraLabel43.Text = "Ctrl Z ........"
        Me.UltraLabel43.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraLabel45
        '
        Appearance49.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance49.ForeColor = System.Drawing.Color.MediumBlue
        Appearance49.TextHAlignAsString = "Left"
        Appearance49.TextVAlignAsString = "Middle"
        Me.UltraLabel45.Appearance = Appearance49
        Me.UltraLabel45.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel45.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel45.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel45.Location = New System.Drawing.Point(546, 116)
        Me.UltraLabel45.Name = "UltraLabel45"
        Me.UltraLabel45.Size = New System.Drawing.Size(94, 22)
        Me.UltraLabel45.TabIndex = 10
        Me.UltraLabel45.Text = "Ctrl C ........"
        Me.UltraLabel45.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraLabel46
        '
        Appearance50.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance50.ForeColor = System.Drawing.Color.MediumBlue
        Appearance50.TextHAlignAsString = "Left"
        Appearance50.TextVAlignAsString = "Middle"
        Me.UltraLabel46.Appearance = Appearance50
        Me.UltraLabel46.BorderStyleInner = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel46.BorderStyleOuter = Infragistics.Win.UIElementBorderStyle.None
        Me.UltraLabel46.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel46.Location = New System.Drawing.Point(546, 162)
        Me.UltraLabel46.Name = "UltraLabel46"
        Me.UltraLabel46.Size = New System.Drawing.Size(94, 22)
        Me.UltraLabel46.TabIndex = 1
        Me.UltraLabel46.Text = "Ctrl G ........"
        Me.UltraLabel46.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'UltraLabel47
        '
        Appearance51.TextVAlignAsString = "Middle"
        Me.UltraLabel47.Appearance = Appearance51
        Me.UltraLabel47.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel47.Location = New System.Drawing.Point(648, 162)
        Me.UltraLabel47.Name = "UltraLabel47"
        Me.UltraLabel47.Size = New System.Drawing.Size(332, 22)
        Me.UltraLabel47.TabIndex = 1
        Me.UltraLabel47.Text = "Recharger la config. Globale"
        '
        'frmFonction
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.SeaShell
        Me.CancelButton = Me.cmdFermer
        Me.ClientSize = New System.Drawing.Size(994, 696)
        Me.Controls.Add(Me.UltraLabel44)
        Me.Controls.Add(Me.UltraLabel45)
        Me.Controls.Add(Me.UltraLabel42)
        Me.Controls.Add(Me.UltraLabel43)
        Me.Controls.Add(Me.UltraLabel40)
        Me.Controls.Add(Me.UltraLabel41)
        Me.Controls.Add(Me.UltraLabel39)
        Me.Controls.Add(Me.UltraLabel7)
        Me.Controls.Add(Me.cmdFermer)
        Me.Controls.Add(Me.lblF1)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Controls.Add(Me.UltraLabel2)
        Me.Controls.Add(Me.UltraLabel3)
        Me.Controls.Add(Me.UltraLabel4)
        Me.Controls.Add(Me.UltraLabel5)
        Me.Controls.Add(Me.UltraLabel6)
        Me.Controls.Add(Me.UltraLabel8)
        Me.Controls.Add(Me.UltraLabel9)
        Me.Controls.Add(Me.UltraLabel10)
        Me.Controls.Add(Me.UltraLabel11)
        Me.Controls.Add(Me.UltraLabel16)
        Me.Controls.Add(Me.UltraLabel17)
        Me.Controls.Add(Me.UltraLabel18)
        Me.Controls.Add(Me.UltraLabel19)
        Me.Controls.Add(Me.UltraLabel20)
        Me.Controls.Add(Me.UltraLabel24)
        Me.Controls.Add(Me.UltraLabel12)
        Me.Controls.Add(Me.UltraLabel47)
        Me.Controls.Add(Me.UltraLabel13)
        Me.Controls.Add(Me.UltraLabel38)
        Me.Controls.Add(Me.UltraLabel14)
        Me.Controls.Add(Me.UltraLabel15)
        Me.Controls.Add(Me.UltraLabel21)
        Me.Controls.Add(Me.UltraLabel22)
        Me.Controls.Add(Me.UltraLabel23)
        Me.Controls.Add(Me.UltraLabel25)
        Me.Controls.Add(Me.UltraLabel26)
        Me.Controls.Add(Me.UltraLabel27)
        Me.Controls.Add(Me.UltraLabel28)
        Me.Controls.Add(Me.UltraLabel29)
        Me.Controls.Add(Me.UltraLabel30)
        Me.Controls.Add(Me.UltraLabel46)
        Me.Controls.Add(Me.UltraLabel31)
        Me.Controls.Add(Me.UltraLabel32)
        Me.Controls.Add(Me.UltraLabel33)
        Me.Controls.Add(Me.UltraLabel34)
        Me.Controls.Add(Me.UltraLabel35)
        Me.Controls.Add(Me.UltraLabel36)
        Me.Controls.Add(Me.UltraLabel37)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFonction"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Touches de fonctions"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
