<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLigneDeCommande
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
        Dim ListViewGroup1 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Paramètres communs à tous les types d'import", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup2 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Paramètres réservés à  l'import des Oppositions", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup3 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Paramètres réservés à  l'import des Encaissements", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"-i ou -import", "Type d'importation", "Opposition ou Encaiss"}, -1)
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"-f ou -format", "Format d'importation", "GEP ou SCONET/SIECLE ou APLON ou OMT ou AUTRE"}, -1)
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"-s ou -separ", "Caractère séparateur de colonnes pour un format AUTRE", "; ou , ou ..."}, -1)
        Dim ListViewItem4 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"-d ou -delim", "Caractère délimiteur de texte pour un format AUTRE", "(rien) ou "" ou '"}, -1)
        Dim ListViewItem5 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"-fic ou -fichier", "Fichier à importer", """C:\VELRELIA\Echanges\import.csv"" ou ..."}, -1)
        Dim ListViewItem6 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"-e ou -etab", "Numéro d'établissement concerné", "1 ou 2 ou ..."}, -1)
        Dim ListViewItem7 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"-h ou -hote", "Type d'hôtes concernés", "ELEVES (0) ou COMMENSAUX (1) ou STAGIAIRES (2)"}, -1)
        Dim ListViewItem8 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"-c ou -champs", "Fichier de sélection des champs à importer", """C:\VELRELIA\Echanges\Champs.xml"" ou ..."}, -1)
        Dim ListViewItem9 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"-id ou -identif", "Méthode d'identification des hôtes existants", "NOMPRENOM ou IDENTIFIANT ou IDSCONET ou INE"}, -1)
        Dim ListViewItem10 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"-a ou -appli", "Application pour les oppositions", "Self (1) ou Cafétéria (3) ou Accès (6) ou Photocopie (8)"}, -1)
        Dim ListViewItem11 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"-u ou -usage", "Usage pour les oppositions", "Déjeuner (3) ou Dîner (5) ou Tous ou A4 ou ..."}, -1)
        Dim ListViewItem12 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"-hd ou -heuredebut", "Heure de début pour les oppositions", "11:30 ou 12h00 ou ..."}, -1)
        Dim ListViewItem13 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"-hf ou -heurefin", "Heure de fin pour les oppositions", "18:30 ou 23h59 ou ..."}, -1)
        Dim ListViewItem14 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"-tc ou -tranchecomplete", "Mettre les oppositions uniquement si l'hôte est absent pendant toute la " & _
                    "tranche horaire", "O ou N"}, -1)
        Dim ListViewItem15 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"-odj ou -oppositionsdujour", "Ne traiter que les oppositions pour aujourd'hui", "O ou N"}, -1)
        Dim ListViewItem16 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"-cc ou -cptcredit", "Compte à créditer pour les encaissements", "Self ou 4712 ou ..."}, -1)
        Dim ListViewItem17 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New String() {"-cd ou -cptdebit", "Compte à débiter pour les encaissements", "Chq. ou 5112 ou ..."}, -1)
        Dim ListViewItem18 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("")
        Dim ListViewItem19 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLigneDeCommande))
        Me.cmdOk = New System.Windows.Forms.Button
        Me.lvArgs = New System.Windows.Forms.ListView
        Me.parametre = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.signification = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.valeurs = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOk.Location = New System.Drawing.Point(350, 494)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(75, 23)
        Me.cmdOk.TabIndex = 38
        Me.cmdOk.Text = "Ok"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'lvArgs
        '
        Me.lvArgs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvArgs.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.parametre, Me.signification, Me.valeurs})
        Me.lvArgs.GridLines = True
        ListViewGroup1.Header = "Paramètres communs à tous les types d'import"
        ListViewGroup1.Name = "Général"
        ListViewGroup2.Header = "Paramètres réservés à  l'import des Oppositions"
        ListViewGroup2.Name = "Opposition"
        ListViewGroup3.Header = "Paramètres réservés à  l'import des Encaissements"
        ListViewGroup3.Name = "Encaiss"
        Me.lvArgs.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup1, ListViewGroup2, ListViewGroup3})
        ListViewItem1.Group = ListViewGroup1
        ListViewItem1.StateImageIndex = 0
        ListViewItem2.Group = ListViewGroup1
        ListViewItem2.StateImageIndex = 0
        ListViewItem3.Group = ListViewGroup1
        ListViewItem3.StateImageIndex = 0
        ListViewItem4.Group = ListViewGroup1
        ListViewItem4.StateImageIndex = 0
        ListViewItem5.Group = ListViewGroup1
        ListViewItem5.StateImageIndex = 0
        ListViewItem6.Group = ListViewGroup1
        ListViewItem6.StateImageIndex = 0
        ListViewItem7.Group = ListViewGroup1
        ListViewItem7.StateImageIndex = 0
        ListViewItem8.Group = ListViewGroup1
        ListViewItem8.StateImageIndex = 0
        ListViewItem9.Group = ListViewGroup1
        ListViewItem9.StateImageIndex = 0
        ListViewItem10.Group = ListViewGroup2
        ListViewItem10.StateImageIndex = 0
        ListViewItem11.Group = ListViewGroup2
        ListViewItem11.StateImageIndex = 0
        ListViewItem12.Group = ListViewGroup2
        ListViewItem12.StateImageIndex = 0
        ListViewItem13.Group = ListViewGroup2
        ListViewItem13.StateImageIndex = 0
        ListViewItem14.Group = ListViewGroup2
        ListViewItem14.StateImageIndex = 0
        ListViewItem15.Group = ListViewGroup2
        ListViewItem15.StateImageIndex = 0
        ListViewItem16.Group = ListViewGroup3
        ListViewItem16.StateImageIndex = 0
        ListViewItem17.Group = ListViewGroup3
        ListViewItem17.StateImageIndex = 0
        ListViewItem18.Group = ListViewGroup1
        ListViewItem18.StateImageIndex = 0
        ListViewItem19.Group = ListViewGroup2
        ListViewItem19.StateImageIndex = 0
        Me.lvArgs.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3, ListViewItem4, ListViewItem5, ListViewItem6, ListViewItem7, ListViewItem8, ListViewItem9, ListViewItem10, ListViewItem11, ListViewItem12, ListViewItem13, ListViewItem14, ListViewItem15, ListViewItem16, ListViewItem17, ListViewItem18, ListViewItem19})
        Me.lvArgs.Location = New System.Drawing.Point(12, 12)
        Me.lvArgs.MultiSelect = False
        Me.lvArgs.Name = "lvArgs"
        Me.lvArgs.Size = New System.Drawing.Size(750, 469)
        Me.lvArgs.TabIndex = 39
        Me.lvArgs.UseCompatibleStateImageBehavior = False
        Me.lvArgs.View = System.Windows.Forms.View.Details
        '
        'parametre
        '
        Me.parametre.Text = "Paramètre"
        Me.parametre.Width = 135
        '
        'signification
        '
        Me.signification.Text = "Signification"
        Me.signification.Width = 326
        '
        'valeurs
        '
        Me.valeurs.Text = "Valeurs possibles"
        Me.valeurs.Width = 280
        '
        'frmLigneDeCommande
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(774, 529)
        Me.Controls.Add(Me.lvArgs)
        Me.Controls.Add(Me.cmdOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLigneDeCommande"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Liste des paramètres de lancement de l'outil d'import en mode ligne de command" & _
            "e"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents lvArgs As System.Windows.Forms.ListView
    Friend WithEvents parametre As System.Windows.Forms.ColumnHeader
    Friend WithEvents signification As System.Windows.Forms.ColumnHeader
    Friend WithEvents valeurs As System.Windows.Forms.ColumnHeader
End Class
