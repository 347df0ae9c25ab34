Partial Class frmOptions
    Inherits VELRELIA.Forms.PopupTS

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Pour lancer LorbeVo plusieurs fois.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Les cartes à 0 ne seront pas prises en compte au Self.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Message de confirmation lors de l'arrêt de LorbeVo.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Le mot de passe de démarrage LorbeVo ne sera pas enregistré", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Ne pas accepter les ordres inter-PC (PC utilisant LorbeVo).", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Lancer la configuration des options régionales de Windows.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Vérifier, à chaque lancement du logiciel, si une mise à jour est disponible sur internet." & vbCrLf & "Si c'est le cas, proposer de l'installer", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Mot de passe pour la mise à jour via Internet.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Teste la connectivité du site de téléchargement VELRELIA.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Adresse IP de la machine où se trouve la base de données LorbeVo." & vbCrLf & vbCrLf & "Note :" & vbCrLf & "Adresse IP local = 127.0.0.1", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Port IP de la machine où se trouve la base de données LorbeVo.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Test du bon fonctionnement du moteur de données.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton1 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton()
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Dossier commun sur le serveur pour permettre l'échange" & vbCrLf & "de fichiers entre postes de travail utilisant LorbeVo." & vbCrLf & "exemple : F:\VELRELIA", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Teste l'écran de veille", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Configurer l'écran de veille", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Choissisez la feuille à afficher après le lancement de Turbo-Slef.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Onglet à activer sur la feuille sélectionnée ci-dessus.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Orde de tri par défaut pour la feuille affichée au démarrage.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Etablissement sélectionné par défaut pour l'affichage des fiches des Hôtes.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Uniquement pour les imprimantes ticket TG2460H", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Lors de la saisie d'un nouvel encaissement, affiche la fenêtre proposant" & vbCrLf & "de reprendre les informations des derniers encaissements saisis.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Afficher les absences au lieu des présences dans le planning individuel sur la fiche de l'hôte.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Affiche le filtre général dans la fiche d'un hôte.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Affiche la photo de la personne dans sa fiche", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Affiche une nouvelle astuce à chaque démarrage de LorbeVo.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Image en fond d'écran dans l'application LorbeVo.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Affiche une pendule dans la fiche des Hôtes.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Si vous ne sélectionnez pas cette option, les indivius " & vbCrLf & "qui ont quitté  l'Établissement ne seront pas affichés.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Décochez cette case si vous utilisez du papier à entête pré-imprimé.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo30 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Le BE sera divisé en plusieurs éditions" & vbCrLf & "si le nombre de lignes dépasse cette limite.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo31 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Décochez cette case si vous soulez imprimer directement" & vbCrLf & "sans passer par la visualisation à l'écran. (déconseillé)", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton2 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton()
        Dim UltraToolTipInfo32 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Dossier par défaut pour enregistrer les fichiers des exportations.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo33 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Adresse électronique du lecteur de" & vbCrLf & "biométrie dédié à l'enrôlement.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo34 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Port COM pour la communication avec le lecteur de biométrie dédié à l'enrôlement.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("PC Centrale (unité de Gestion pour les Accès ou les Retards).", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo36 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Adresse électronique de la borne de retard " & vbCrLf & "quand l'impression ne se fait pas en local.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo37 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Action a exécuter après avoir trouvé la fiche.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo38 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Port COM pour la communication avec le lecteur de consultation.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Permet de monopoliser le port COM défini pour le lecteur de consultation.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo40 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Laissez ce champ vide si vous gérez plusieurs établissements." & vbCrLf & "Dans ce cas, l'ordre inscrit sur le chèque correspondera au nom de l'établissement du donateur.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo41 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(resources.GetString("chkChequeActiveEcoutePermanenteSansF11.UltraToolTip"), Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo42 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Port COM pour la communication avec le lecteur de chèque.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo43 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Permet de monopoliser le port COM défini pour le lecteur de chèque.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo44 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(resources.GetString("cmdPreparationReceptionFtpTestConnexion.UltraToolTip"), Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo45 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Cette adresse doit commencer par ftp://", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton3 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo46 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Affiche le bouton de gestion du lecteur portable dans la barre de boutons", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo47 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Affiche les boutons de préparation et de réception de repas dans la barre de boutons", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo48 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Le numéro de titre et le numéro de dette" & vbCrLf & "seront imprimés sur la facture sou la forme :" & vbCrLf & "Code facture : [n° Titre] / [n° Dette]", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo49 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Le numéro de titre et le numéro de dette" & vbCrLf & "seront imprimés sur la facture sou la forme :" & vbCrLf & "Code facture : [n° Titre] / [n° Dette]", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo50 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Le numéro de titre et le numéro de dette" & vbCrLf & "seront imprimés sur la facture sou la forme :" & vbCrLf & "Code facture : [n° Titre] / [n° Dette]", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo51 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Le numéro de titre et le numéro de dette" & vbCrLf & "seront imprimés sur la facture sou la forme :" & vbCrLf & "Code facture : [n° Titre] / [n° Dette]", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo52 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Test du bon fonctionnement du moteur de données.", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo53 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Mot de passe pour la mise à jour via Internet.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo54 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Mot de passe pour la mise à jour via Internet.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo55 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Mot de passe pour la mise à jour via Internet.", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim EditorButton4 As Infragistics.Win.UltraWinEditors.EditorButton = New Infragistics.Win.UltraWinEditors.EditorButton()
        Dim UltraToolTipInfo56 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo(resources.GetString("txtCheminSauvegarde.UltraToolTip"), Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab(True)
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.tabPageGeneral = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.grpEnvironnement = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkMultiInstance = New System.Windows.Forms.CheckBox()
        Me.chkTranfertZero = New System.Windows.Forms.CheckBox()
        Me.lblTitreLangue = New System.Windows.Forms.Label()
        Me.chkConfirmQuitter = New System.Windows.Forms.CheckBox()
        Me.chkNotSaveMdp = New System.Windows.Forms.CheckBox()
        Me.chkBlocOrderPcDistant = New System.Windows.Forms.CheckBox()
        Me.cboLangue = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.grpParamRegionaux = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cmdParametresRegionaux = New Infragistics.Win.Misc.UltraButton()
        Me.lblTitreSymboleMonetaire = New System.Windows.Forms.Label()
        Me.lblSymboleMonetaire = New System.Windows.Forms.Label()
        Me.lblFormatHeure = New System.Windows.Forms.Label()
        Me.lblTitreFormatHeure = New System.Windows.Forms.Label()
        Me.lblFormatDate = New System.Windows.Forms.Label()
        Me.lblTitreFormatDate = New System.Windows.Forms.Label()
        Me.lblLangue = New System.Windows.Forms.Label()
        Me.lblTitreParamLangue = New System.Windows.Forms.Label()
        Me.lblMilliers = New System.Windows.Forms.Label()
        Me.lblTitreParamMilliers = New System.Windows.Forms.Label()
        Me.lblDecimal = New System.Windows.Forms.Label()
        Me.lblTitreDecimal = New System.Windows.Forms.Label()
        Me.grpInternet = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkCheckUpdateInternet = New System.Windows.Forms.CheckBox()
        Me.txtMdpMajNet = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreMdpMajNet = New System.Windows.Forms.Label()
        Me.cmdTestMajNet = New Infragistics.Win.Misc.UltraButton()
        Me.grpBDD = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtIpServerBDD = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.lblTitreIpServerBDD = New System.Windows.Forms.Label()
        Me.lblTitrePortServerBDD = New System.Windows.Forms.Label()
        Me.txtPortServerBDD = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.cmdTestConnexion = New Infragistics.Win.Misc.UltraButton()
        Me.grpReseau = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtCheminReseau = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreCheminReseau = New System.Windows.Forms.Label()
        Me.tabPageAffichage = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cmdTesterVeille = New Infragistics.Win.Misc.UltraButton()
        Me.cmdConfigurerVeille = New Infragistics.Win.Misc.UltraButton()
        Me.chkVeilleTS = New System.Windows.Forms.CheckBox()
        Me.grpDemarrage = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblTitreFenetreStart = New System.Windows.Forms.Label()
        Me.cboFenetreStart = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblTitreOngletStart = New System.Windows.Forms.Label()
        Me.cboOngletStart = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblTitreTriStart = New System.Windows.Forms.Label()
        Me.cboTriStart = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblTitreEtabStart = New System.Windows.Forms.Label()
        Me.cboEtabStart = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.grpAffichage = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkNotifImprimante = New System.Windows.Forms.CheckBox()
        Me.chkVisuLastEncaissEncaisser = New System.Windows.Forms.CheckBox()
        Me.chkVisuCalculatriceRepasEncaisser = New System.Windows.Forms.CheckBox()
        Me.chkVisuPresenceSousFormeAbsence = New System.Windows.Forms.CheckBox()
        Me.chkVisuFiltreGeneral = New System.Windows.Forms.CheckBox()
        Me.chkVisuPhoto = New System.Windows.Forms.CheckBox()
        Me.lblTitreFondEcran = New System.Windows.Forms.Label()
        Me.chkAstuceStart = New System.Windows.Forms.CheckBox()
        Me.cboFondEcran = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkVisuPendule = New System.Windows.Forms.CheckBox()
        Me.chkVisuDivisionSortante = New System.Windows.Forms.CheckBox()
        Me.tabPageEditions = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.cboUsage = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.grpEdition = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkEntete = New System.Windows.Forms.CheckBox()
        Me.txtMaxBE = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.chkVisuEtat = New System.Windows.Forms.CheckBox()
        Me.lblTitreMaxBE = New System.Windows.Forms.Label()
        Me.lblTitreCheminExport = New System.Windows.Forms.Label()
        Me.txtCheminExport = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tabPageMateriel = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraPictureBox6 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.pnlImprimante = New System.Windows.Forms.Panel()
        Me.txtImprimanteCOM = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cboImprimanteType = New VELRELIA.ControlsLook.TS_ImprimanteTicket()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.grpLecteurBiometrie = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtBiometriePic = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtBiometrieCOM = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.UltraPictureBox4 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.grpRetard = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cboPcCentral = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblTitreRetardPrint = New System.Windows.Forms.Label()
        Me.UltraPictureBox2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pnlPicRetard = New Iocomp.Instrumentation.Professional.Panel()
        Me.txtRetardPic = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblTitreRetardPic = New System.Windows.Forms.Label()
        Me.grpLecteurConsultation = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cboLecteurConsult = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtConsultCOM = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.chkConsultActive = New System.Windows.Forms.CheckBox()
        Me.lblConsultCOM = New System.Windows.Forms.Label()
        Me.grpLecteurCheque = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtChequeOrdre = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.chkChequeActiveEcoutePermanenteSansF11 = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtChequeCOM = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.chkChequeActive = New System.Windows.Forms.CheckBox()
        Me.lblChequeCOM = New System.Windows.Forms.Label()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.UltraPictureBox3 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.lnkMaConfig = New System.Windows.Forms.LinkLabel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tabPageSelf = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.grpPreparationReception = New Infragistics.Win.Misc.UltraGroupBox()
        Me.pnlPreparationReceptionFTP = New System.Windows.Forms.Panel()
        Me.FtpProgressBar = New System.Windows.Forms.ProgressBar()
        Me.cmdPreparationReceptionFtpTestConnexion = New Infragistics.Win.Misc.UltraButton()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtPreparationReceptionFtpUrl = New System.Windows.Forms.TextBox()
        Me.txtPreparationReceptionFtpPwd = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtPreparationReceptionFtpLogin = New System.Windows.Forms.TextBox()
        Me.pnlPreparationReceptionUSB = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCheminPrepaRepas = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.optPreparationReceptionFTP = New System.Windows.Forms.RadioButton()
        Me.optPreparationReceptionUSB = New System.Windows.Forms.RadioButton()
        Me.grpSelf = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkSelfLecteurPortable = New System.Windows.Forms.CheckBox()
        Me.chkSelfPreparationReception = New System.Windows.Forms.CheckBox()
        Me.tabPageRolmre = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.chkRolmre = New System.Windows.Forms.CheckBox()
        Me.grpRolmre = New System.Windows.Forms.GroupBox()
        Me.txtRolmreNumTitre = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreRolmreNumTitre = New System.Windows.Forms.Label()
        Me.txtRolmreNumPremiereDette = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreRolmreNumPremiereDette = New System.Windows.Forms.Label()
        Me.txtRolmreNumRole = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreRolmreNumRole = New System.Windows.Forms.Label()
        Me.txtRolmreCodeRecette = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreRolmreCodeRecette = New System.Windows.Forms.Label()
        Me.txtRolmreNatureRole = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.lblTitreRolmreNatureRole = New System.Windows.Forms.Label()
        Me.txtRolmreCodeCollectivite = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreRolmreCodeCollectivite = New System.Windows.Forms.Label()
        Me.txtRolmreImputation = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTitreRolmreImputation = New System.Windows.Forms.Label()
        Me.tabPageService = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.grpSvgBDD = New Infragistics.Win.Misc.UltraGroupBox()
        Me.grpUserSvgBdd = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cmdTesterSauvegardeUser = New Infragistics.Win.Misc.UltraButton()
        Me.txtSauvegardeUser = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtSauvegardeDomain = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtSauvegardePwd = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtSaveAutoLocalHeure = New Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit()
        Me.txtCheminSauvegarde = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.chkSaveAutoLocal = New System.Windows.Forms.CheckBox()
        Me.lblTitreCheminSauvegarde = New System.Windows.Forms.Label()
        Me.tabOptions = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.tabSharedOptions = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.cmdAnnuler = New VELRELIA.ControlsLook.TS_BoutonAnnuler()
        Me.cmdOk = New VELRELIA.ControlsLook.TS_BoutonOk()
        Me.tabPageGeneral.SuspendLayout()
        CType(Me.grpEnvironnement, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpEnvironnement.SuspendLayout()
        CType(Me.cboLangue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpParamRegionaux, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpParamRegionaux.SuspendLayout()
        CType(Me.grpInternet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpInternet.SuspendLayout()
        CType(Me.txtMdpMajNet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpBDD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBDD.SuspendLayout()
        CType(Me.txtPortServerBDD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpReseau, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpReseau.SuspendLayout()
        CType(Me.txtCheminReseau, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageAffichage.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.grpDemarrage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDemarrage.SuspendLayout()
        CType(Me.cboFenetreStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboOngletStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTriStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEtabStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAffichage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpAffichage.SuspendLayout()
        CType(Me.cboFondEcran, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageEditions.SuspendLayout()
        CType(Me.cboUsage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpEdition.SuspendLayout()
        CType(Me.txtMaxBE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCheminExport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageMateriel.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.pnlImprimante.SuspendLayout()
        CType(Me.txtImprimanteCOM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpLecteurBiometrie, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLecteurBiometrie.SuspendLayout()
        CType(Me.txtBiometriePic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBiometrieCOM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpRetard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRetard.SuspendLayout()
        CType(Me.cboPcCentral, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPicRetard.SuspendLayout()
        CType(Me.txtRetardPic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpLecteurConsultation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLecteurConsultation.SuspendLayout()
        CType(Me.cboLecteurConsult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtConsultCOM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpLecteurCheque, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpLecteurCheque.SuspendLayout()
        CType(Me.txtChequeOrdre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtChequeCOM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tabPageSelf.SuspendLayout()
        CType(Me.grpPreparationReception, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPreparationReception.SuspendLayout()
        Me.pnlPreparationReceptionFTP.SuspendLayout()
        Me.pnlPreparationReceptionUSB.SuspendLayout()
        CType(Me.txtCheminPrepaRepas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSelf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSelf.SuspendLayout()
        Me.tabPageRolmre.SuspendLayout()
        Me.grpRolmre.SuspendLayout()
        CType(Me.txtRolmreNumTitre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRolmreNumPremiereDette, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRolmreNumRole, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRolmreCodeRecette, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRolmreCodeCollectivite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRolmreImputation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageService.SuspendLayout()
        CType(Me.grpSvgBDD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSvgBDD.SuspendLayout()
        CType(Me.grpUserSvgBdd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpUserSvgBdd.SuspendLayout()
        CType(Me.txtSauvegardeUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSauvegardeDomain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSauvegardePwd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCheminSauvegarde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabOptions.SuspendLayout()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabPageGeneral
        '
        Me.tabPageGeneral.Controls.Add(Me.grpEnvironnement)
        Me.tabPageGeneral.Controls.Add(Me.grpInternet)
        Me.tabPageGeneral.Controls.Add(Me.grpBDD)
        Me.tabPageGeneral.Controls.Add(Me.grpReseau)
        Me.tabPageGeneral.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageGeneral.Name = "tabPageGeneral"
        Me.tabPageGeneral.Size = New System.Drawing.Size(615, 521)
        '
        'grpEnvironnement
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Me.grpEnvironnement.Appearance = Appearance1
        Me.grpEnvironnement.Controls.Add(Me.chkMultiInstance)
        Me.grpEnvironnement.Controls.Add(Me.chkTranfertZero)
        Me.grpEnvironnement.Controls.Add(Me.lblTitreLangue)
        Me.grpEnvironnement.Controls.Add(Me.chkConfirmQuitter)
        Me.grpEnvironnement.Controls.Add(Me.chkNotSaveMdp)
        Me.grpEnvironnement.Controls.Add(Me.chkBlocOrderPcDistant)
        Me.grpEnvironnement.Controls.Add(Me.cboLangue)
        Me.grpEnvironnement.Controls.Add(Me.grpParamRegionaux)
        Appearance2.ForeColor = System.Drawing.Color.Blue
        Appearance2.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpEnvironnement.HeaderAppearance = Appearance2
        Me.grpEnvironnement.Location = New System.Drawing.Point(23, 271)
        Me.grpEnvironnement.Name = "grpEnvironnement"
        Me.grpEnvironnement.Size = New System.Drawing.Size(469, 242)
        Me.grpEnvironnement.TabIndex = 4
        Me.grpEnvironnement.Text = "Environnement"
        '
        'chkMultiInstance
        '
        Me.chkMultiInstance.BackColor = System.Drawing.Color.Transparent
        Me.chkMultiInstance.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMultiInstance.Location = New System.Drawing.Point(20, 21)
        Me.chkMultiInstance.Name = "chkMultiInstance"
        Me.chkMultiInstance.Size = New System.Drawing.Size(311, 17)
        Me.chkMultiInstance.TabIndex = 1
        Me.chkMultiInstance.Text = "Pouvoir lancer plusieurs instances du logiciel"
        UltraToolTipInfo1.ToolTipText = "Pour lancer LorbeVo plusieurs fois."
        Me.ToolTip.SetUltraToolTip(Me.chkMultiInstance, UltraToolTipInfo1)
        Me.chkMultiInstance.UseVisualStyleBackColor = False
        '
        'chkTranfertZero
        '
        Me.chkTranfertZero.BackColor = System.Drawing.Color.Transparent
        Me.chkTranfertZero.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTranfertZero.Location = New System.Drawing.Point(20, 95)
        Me.chkTranfertZero.Name = "chkTranfertZero"
        Me.chkTranfertZero.Size = New System.Drawing.Size(399, 18)
        Me.chkTranfertZero.TabIndex = 4
        Me.chkTranfertZero.Text = "Ne pas transferer les cartes ""0"" lors des préparations de repas"
        UltraToolTipInfo2.ToolTipText = "Les cartes à 0 ne seront pas prises en compte au Self."
        Me.ToolTip.SetUltraToolTip(Me.chkTranfertZero, UltraToolTipInfo2)
        Me.chkTranfertZero.UseVisualStyleBackColor = False
        Me.chkTranfertZero.Visible = False
        '
        'lblTitreLangue
        '
        Me.lblTitreLangue.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreLangue.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreLangue.Location = New System.Drawing.Point(338, 122)
        Me.lblTitreLangue.Name = "lblTitreLangue"
        Me.lblTitreLangue.Size = New System.Drawing.Size(48, 16)
        Me.lblTitreLangue.TabIndex = 0
        Me.lblTitreLangue.Text = "Langue"
        Me.lblTitreLangue.Visible = False
        '
        'chkConfirmQuitter
        '
        Me.chkConfirmQuitter.BackColor = System.Drawing.Color.Transparent
        Me.chkConfirmQuitter.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkConfirmQuitter.Location = New System.Drawing.Point(20, 39)
        Me.chkConfirmQuitter.Name = "chkConfirmQuitter"
        Me.chkConfirmQuitter.Size = New System.Drawing.Size(239, 17)
        Me.chkConfirmQuitter.TabIndex = 2
        Me.chkConfirmQuitter.Text = "Confirmer l'arrêt de l'application"
        UltraToolTipInfo3.ToolTipText = "Message de confirmation lors de l'arrêt de LorbeVo."
        Me.ToolTip.SetUltraToolTip(Me.chkConfirmQuitter, UltraToolTipInfo3)
        Me.chkConfirmQuitter.UseVisualStyleBackColor = False
        '
        'chkNotSaveMdp
        '
        Me.chkNotSaveMdp.BackColor = System.Drawing.Color.Transparent
        Me.chkNotSaveMdp.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNotSaveMdp.Location = New System.Drawing.Point(20, 76)
        Me.chkNotSaveMdp.Name = "chkNotSaveMdp"
        Me.chkNotSaveMdp.Size = New System.Drawing.Size(378, 18)
        Me.chkNotSaveMdp.TabIndex = 3
        Me.chkNotSaveMdp.Text = "Ne pas proposer de conserver le mot de passe de loggin"
        UltraToolTipInfo4.ToolTipText = "Le mot de passe de démarrage LorbeVo ne sera pas enregistré"
        Me.ToolTip.SetUltraToolTip(Me.chkNotSaveMdp, UltraToolTipInfo4)
        Me.chkNotSaveMdp.UseVisualStyleBackColor = False
        '
        'chkBlocOrderPcDistant
        '
        Me.chkBlocOrderPcDistant.BackColor = System.Drawing.Color.Transparent
        Me.chkBlocOrderPcDistant.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBlocOrderPcDistant.Location = New System.Drawing.Point(20, 57)
        Me.chkBlocOrderPcDistant.Name = "chkBlocOrderPcDistant"
        Me.chkBlocOrderPcDistant.Size = New System.Drawing.Size(303, 18)
        Me.chkBlocOrderPcDistant.TabIndex = 3
        Me.chkBlocOrderPcDistant.Text = "Bloquer les ordres provenant des PC distants"
        UltraToolTipInfo5.ToolTipText = "Ne pas accepter les ordres inter-PC (PC utilisant LorbeVo)."
        Me.ToolTip.SetUltraToolTip(Me.chkBlocOrderPcDistant, UltraToolTipInfo5)
        Me.chkBlocOrderPcDistant.UseVisualStyleBackColor = False
        '
        'cboLangue
        '
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance3.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance3.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboLangue.Appearance = Appearance3
        Me.cboLangue.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboLangue.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboLangue.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboLangue.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboLangue.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboLangue.Location = New System.Drawing.Point(341, 140)
        Me.cboLangue.Name = "cboLangue"
        Me.cboLangue.Size = New System.Drawing.Size(121, 23)
        Me.cboLangue.TabIndex = 6
        Me.cboLangue.Visible = False
        '
        'grpParamRegionaux
        '
        Me.grpParamRegionaux.BackColorInternal = System.Drawing.Color.Transparent
        Me.grpParamRegionaux.Controls.Add(Me.cmdParametresRegionaux)
        Me.grpParamRegionaux.Controls.Add(Me.lblTitreSymboleMonetaire)
        Me.grpParamRegionaux.Controls.Add(Me.lblSymboleMonetaire)
        Me.grpParamRegionaux.Controls.Add(Me.lblFormatHeure)
        Me.grpParamRegionaux.Controls.Add(Me.lblTitreFormatHeure)
        Me.grpParamRegionaux.Controls.Add(Me.lblFormatDate)
        Me.grpParamRegionaux.Controls.Add(Me.lblTitreFormatDate)
        Me.grpParamRegionaux.Controls.Add(Me.lblLangue)
        Me.grpParamRegionaux.Controls.Add(Me.lblTitreParamLangue)
        Me.grpParamRegionaux.Controls.Add(Me.lblMilliers)
        Me.grpParamRegionaux.Controls.Add(Me.lblTitreParamMilliers)
        Me.grpParamRegionaux.Controls.Add(Me.lblDecimal)
        Me.grpParamRegionaux.Controls.Add(Me.lblTitreDecimal)
        Me.grpParamRegionaux.Location = New System.Drawing.Point(20, 121)
        Me.grpParamRegionaux.Name = "grpParamRegionaux"
        Me.grpParamRegionaux.Size = New System.Drawing.Size(311, 113)
        Me.grpParamRegionaux.TabIndex = 5
        Me.grpParamRegionaux.Text = "Paramètres Régionaux"
        '
        'cmdParametresRegionaux
        '
        Me.cmdParametresRegionaux.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdParametresRegionaux.Location = New System.Drawing.Point(236, 83)
        Me.cmdParametresRegionaux.Name = "cmdParametresRegionaux"
        Me.cmdParametresRegionaux.Size = New System.Drawing.Size(67, 22)
        Me.cmdParametresRegionaux.TabIndex = 1
        Me.cmdParametresRegionaux.Text = "Configurer"
        UltraToolTipInfo6.ToolTipText = "Lancer la configuration des options régionales de Windows."
        Me.ToolTip.SetUltraToolTip(Me.cmdParametresRegionaux, UltraToolTipInfo6)
        '
        'lblTitreSymboleMonetaire
        '
        Me.lblTitreSymboleMonetaire.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreSymboleMonetaire.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreSymboleMonetaire.Location = New System.Drawing.Point(11, 89)
        Me.lblTitreSymboleMonetaire.Name = "lblTitreSymboleMonetaire"
        Me.lblTitreSymboleMonetaire.Size = New System.Drawing.Size(128, 16)
        Me.lblTitreSymboleMonetaire.TabIndex = 0
        Me.lblTitreSymboleMonetaire.Text = "Symbole monétaire"
        '
        'lblSymboleMonetaire
        '
        Me.lblSymboleMonetaire.BackColor = System.Drawing.Color.Transparent
        Me.lblSymboleMonetaire.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSymboleMonetaire.Location = New System.Drawing.Point(141, 89)
        Me.lblSymboleMonetaire.Name = "lblSymboleMonetaire"
        Me.lblSymboleMonetaire.Size = New System.Drawing.Size(138, 16)
        Me.lblSymboleMonetaire.TabIndex = 0
        Me.lblSymboleMonetaire.Text = "..."
        '
        'lblFormatHeure
        '
        Me.lblFormatHeure.BackColor = System.Drawing.Color.Transparent
        Me.lblFormatHeure.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormatHeure.Location = New System.Drawing.Point(141, 75)
        Me.lblFormatHeure.Name = "lblFormatHeure"
        Me.lblFormatHeure.Size = New System.Drawing.Size(138, 16)
        Me.lblFormatHeure.TabIndex = 0
        Me.lblFormatHeure.Text = "..."
        '
        'lblTitreFormatHeure
        '
        Me.lblTitreFormatHeure.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreFormatHeure.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreFormatHeure.Location = New System.Drawing.Point(11, 75)
        Me.lblTitreFormatHeure.Name = "lblTitreFormatHeure"
        Me.lblTitreFormatHeure.Size = New System.Drawing.Size(138, 16)
        Me.lblTitreFormatHeure.TabIndex = 0
        Me.lblTitreFormatHeure.Text = "Format heure"
        '
        'lblFormatDate
        '
        Me.lblFormatDate.BackColor = System.Drawing.Color.Transparent
        Me.lblFormatDate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormatDate.Location = New System.Drawing.Point(141, 61)
        Me.lblFormatDate.Name = "lblFormatDate"
        Me.lblFormatDate.Size = New System.Drawing.Size(138, 16)
        Me.lblFormatDate.TabIndex = 0
        Me.lblFormatDate.Text = "..."
        '
        'lblTitreFormatDate
        '
        Me.lblTitreFormatDate.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreFormatDate.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreFormatDate.Location = New System.Drawing.Point(11, 61)
        Me.lblTitreFormatDate.Name = "lblTitreFormatDate"
        Me.lblTitreFormatDate.Size = New System.Drawing.Size(138, 16)
        Me.lblTitreFormatDate.TabIndex = 0
        Me.lblTitreFormatDate.Text = "Format date"
        '
        'lblLangue
        '
        Me.lblLangue.BackColor = System.Drawing.Color.Transparent
        Me.lblLangue.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLangue.Location = New System.Drawing.Point(141, 47)
        Me.lblLangue.Name = "lblLangue"
        Me.lblLangue.Size = New System.Drawing.Size(138, 16)
        Me.lblLangue.TabIndex = 0
        Me.lblLangue.Text = "..."
        '
        'lblTitreParamLangue
        '
        Me.lblTitreParamLangue.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreParamLangue.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreParamLangue.Location = New System.Drawing.Point(11, 47)
        Me.lblTitreParamLangue.Name = "lblTitreParamLangue"
        Me.lblTitreParamLangue.Size = New System.Drawing.Size(138, 16)
        Me.lblTitreParamLangue.TabIndex = 0
        Me.lblTitreParamLangue.Text = "Langue"
        '
        'lblMilliers
        '
        Me.lblMilliers.BackColor = System.Drawing.Color.Transparent
        Me.lblMilliers.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMilliers.Location = New System.Drawing.Point(141, 33)
        Me.lblMilliers.Name = "lblMilliers"
        Me.lblMilliers.Size = New System.Drawing.Size(138, 16)
        Me.lblMilliers.TabIndex = 0
        Me.lblMilliers.Text = "..."
        '
        'lblTitreParamMilliers
        '
        Me.lblTitreParamMilliers.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreParamMilliers.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreParamMilliers.Location = New System.Drawing.Point(11, 33)
        Me.lblTitreParamMilliers.Name = "lblTitreParamMilliers"
        Me.lblTitreParamMilliers.Size = New System.Drawing.Size(138, 16)
        Me.lblTitreParamMilliers.TabIndex = 0
        Me.lblTitreParamMilliers.Text = "Séparateur milliers"
        '
        'lblDecimal
        '
        Me.lblDecimal.BackColor = System.Drawing.Color.Transparent
        Me.lblDecimal.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDecimal.Location = New System.Drawing.Point(141, 19)
        Me.lblDecimal.Name = "lblDecimal"
        Me.lblDecimal.Size = New System.Drawing.Size(138, 16)
        Me.lblDecimal.TabIndex = 0
        Me.lblDecimal.Text = "..."
        '
        'lblTitreDecimal
        '
        Me.lblTitreDecimal.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreDecimal.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreDecimal.Location = New System.Drawing.Point(11, 19)
        Me.lblTitreDecimal.Name = "lblTitreDecimal"
        Me.lblTitreDecimal.Size = New System.Drawing.Size(138, 16)
        Me.lblTitreDecimal.TabIndex = 0
        Me.lblTitreDecimal.Text = "Séparateur décimal"
        '
        'grpInternet
        '
        Appearance4.BackColor = System.Drawing.Color.Transparent
        Me.grpInternet.Appearance = Appearance4
        Me.grpInternet.Controls.Add(Me.chkCheckUpdateInternet)
        Me.grpInternet.Controls.Add(Me.txtMdpMajNet)
        Me.grpInternet.Controls.Add(Me.lblTitreMdpMajNet)
        Me.grpInternet.Controls.Add(Me.cmdTestMajNet)
        Appearance5.ForeColor = System.Drawing.Color.Blue
        Appearance5.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpInternet.HeaderAppearance = Appearance5
        Me.grpInternet.Location = New System.Drawing.Point(23, 184)
        Me.grpInternet.Name = "grpInternet"
        Me.grpInternet.Size = New System.Drawing.Size(469, 73)
        Me.grpInternet.TabIndex = 3
        Me.grpInternet.Text = "Mise à jour par Internet"
        '
        'chkCheckUpdateInternet
        '
        Me.chkCheckUpdateInternet.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckUpdateInternet.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCheckUpdateInternet.Location = New System.Drawing.Point(20, 47)
        Me.chkCheckUpdateInternet.Name = "chkCheckUpdateInternet"
        Me.chkCheckUpdateInternet.Size = New System.Drawing.Size(437, 17)
        Me.chkCheckUpdateInternet.TabIndex = 3
        Me.chkCheckUpdateInternet.Text = "Avertir en cas de mise à jour disponible sur internet"
        UltraToolTipInfo7.ToolTipText = "Vérifier, à chaque lancement du logiciel, si une mise à jour est disponible sur internet." & vbCrLf & "Si c'est le cas, proposer de l'installer"
        Me.ToolTip.SetUltraToolTip(Me.chkCheckUpdateInternet, UltraToolTipInfo7)
        Me.chkCheckUpdateInternet.UseVisualStyleBackColor = False
        '
        'txtMdpMajNet
        '
        Me.txtMdpMajNet.Location = New System.Drawing.Point(96, 19)
        Me.txtMdpMajNet.Name = "txtMdpMajNet"
        Me.txtMdpMajNet.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtMdpMajNet.Size = New System.Drawing.Size(213, 22)
        Me.txtMdpMajNet.TabIndex = 1
        UltraToolTipInfo8.ToolTipTitle = "Mot de passe pour la mise à jour via Internet."
        Me.ToolTip.SetUltraToolTip(Me.txtMdpMajNet, UltraToolTipInfo8)
        '
        'lblTitreMdpMajNet
        '
        Me.lblTitreMdpMajNet.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreMdpMajNet.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreMdpMajNet.Location = New System.Drawing.Point(12, 23)
        Me.lblTitreMdpMajNet.Name = "lblTitreMdpMajNet"
        Me.lblTitreMdpMajNet.Size = New System.Drawing.Size(82, 20)
        Me.lblTitreMdpMajNet.TabIndex = 0
        Me.lblTitreMdpMajNet.Text = "Mot de passe"
        '
        'cmdTestMajNet
        '
        Me.cmdTestMajNet.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTestMajNet.Location = New System.Drawing.Point(342, 17)
        Me.cmdTestMajNet.Name = "cmdTestMajNet"
        Me.cmdTestMajNet.Size = New System.Drawing.Size(115, 24)
        Me.cmdTestMajNet.TabIndex = 2
        Me.cmdTestMajNet.Text = "Tester la connexion"
        UltraToolTipInfo9.ToolTipText = "Teste la connectivité du site de téléchargement VELRELIA."
        Me.ToolTip.SetUltraToolTip(Me.cmdTestMajNet, UltraToolTipInfo9)
        '
        'grpBDD
        '
        Appearance6.BackColor = System.Drawing.Color.Transparent
        Me.grpBDD.Appearance = Appearance6
        Me.grpBDD.Controls.Add(Me.txtIpServerBDD)
        Me.grpBDD.Controls.Add(Me.lblTitreIpServerBDD)
        Me.grpBDD.Controls.Add(Me.lblTitrePortServerBDD)
        Me.grpBDD.Controls.Add(Me.txtPortServerBDD)
        Me.grpBDD.Controls.Add(Me.cmdTestConnexion)
        Appearance7.ForeColor = System.Drawing.Color.Blue
        Appearance7.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpBDD.HeaderAppearance = Appearance7
        Me.grpBDD.Location = New System.Drawing.Point(23, 101)
        Me.grpBDD.Name = "grpBDD"
        Me.grpBDD.Size = New System.Drawing.Size(469, 69)
        Me.grpBDD.TabIndex = 2
        Me.grpBDD.Text = "Serveur Base de données"
        '
        'txtIpServerBDD
        '
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance8.FontData.Name = "Verdana"
        Appearance8.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance8.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtIpServerBDD.Appearance = Appearance8
        Me.txtIpServerBDD.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.[String]
        Me.txtIpServerBDD.InputMask = "#99.#99.#99.#99"
        Me.txtIpServerBDD.Location = New System.Drawing.Point(96, 29)
        Me.txtIpServerBDD.Name = "txtIpServerBDD"
        Me.txtIpServerBDD.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtIpServerBDD.Size = New System.Drawing.Size(111, 21)
        Me.txtIpServerBDD.TabIndex = 1
        Me.txtIpServerBDD.Text = "..."
        UltraToolTipInfo10.ToolTipText = "Adresse IP de la machine où se trouve la base de données LorbeVo." & vbCrLf & vbCrLf & "Note :" & vbCrLf & "Adresse IP local = 127.0.0.1"
        Me.ToolTip.SetUltraToolTip(Me.txtIpServerBDD, UltraToolTipInfo10)
        '
        'lblTitreIpServerBDD
        '
        Me.lblTitreIpServerBDD.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreIpServerBDD.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreIpServerBDD.Location = New System.Drawing.Point(19, 33)
        Me.lblTitreIpServerBDD.Name = "lblTitreIpServerBDD"
        Me.lblTitreIpServerBDD.Size = New System.Drawing.Size(70, 16)
        Me.lblTitreIpServerBDD.TabIndex = 0
        Me.lblTitreIpServerBDD.Text = "Adresse IP"
        '
        'lblTitrePortServerBDD
        '
        Me.lblTitrePortServerBDD.BackColor = System.Drawing.Color.Transparent
        Me.lblTitrePortServerBDD.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitrePortServerBDD.Location = New System.Drawing.Point(220, 33)
        Me.lblTitrePortServerBDD.Name = "lblTitrePortServerBDD"
        Me.lblTitrePortServerBDD.Size = New System.Drawing.Size(33, 16)
        Me.lblTitrePortServerBDD.TabIndex = 0
        Me.lblTitrePortServerBDD.Text = "Port"
        '
        'txtPortServerBDD
        '
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance9.FontData.Name = "Verdana"
        Appearance9.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance9.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtPortServerBDD.Appearance = Appearance9
        Me.txtPortServerBDD.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.OfficeXP
        Me.txtPortServerBDD.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPortServerBDD.Location = New System.Drawing.Point(254, 27)
        Me.txtPortServerBDD.MaskInput = "nnnnn"
        Me.txtPortServerBDD.MaxValue = 65535
        Me.txtPortServerBDD.MinValue = 1
        Me.txtPortServerBDD.Name = "txtPortServerBDD"
        Me.txtPortServerBDD.NullText = "0"
        Me.txtPortServerBDD.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtPortServerBDD.Size = New System.Drawing.Size(51, 22)
        Me.txtPortServerBDD.TabIndex = 2
        UltraToolTipInfo11.ToolTipText = "Port IP de la machine où se trouve la base de données LorbeVo."
        Me.ToolTip.SetUltraToolTip(Me.txtPortServerBDD, UltraToolTipInfo11)
        '
        'cmdTestConnexion
        '
        Me.cmdTestConnexion.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTestConnexion.Location = New System.Drawing.Point(342, 27)
        Me.cmdTestConnexion.Name = "cmdTestConnexion"
        Me.cmdTestConnexion.Size = New System.Drawing.Size(115, 24)
        Me.cmdTestConnexion.TabIndex = 3
        Me.cmdTestConnexion.Text = "Tester la connexion"
        UltraToolTipInfo12.ToolTipText = "Test du bon fonctionnement du moteur de données."
        Me.ToolTip.SetUltraToolTip(Me.cmdTestConnexion, UltraToolTipInfo12)
        '
        'grpReseau
        '
        Appearance10.BackColor = System.Drawing.Color.Transparent
        Me.grpReseau.Appearance = Appearance10
        Me.grpReseau.Controls.Add(Me.txtCheminReseau)
        Me.grpReseau.Controls.Add(Me.lblTitreCheminReseau)
        Appearance11.ForeColor = System.Drawing.Color.Blue
        Appearance11.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpReseau.HeaderAppearance = Appearance11
        Me.grpReseau.Location = New System.Drawing.Point(23, 20)
        Me.grpReseau.Name = "grpReseau"
        Me.grpReseau.Size = New System.Drawing.Size(469, 73)
        Me.grpReseau.TabIndex = 1
        Me.grpReseau.Text = "Echanges de fichiers"
        '
        'txtCheminReseau
        '
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance12.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance12.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtCheminReseau.Appearance = Appearance12
        Me.txtCheminReseau.BackColor = System.Drawing.SystemColors.Window
        EditorButton1.AccessibleDescription = "Parcourrir"
        EditorButton1.AccessibleName = "Parcourrir"
        EditorButton1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2003ToolbarButton
        EditorButton1.Text = "..."
        Me.txtCheminReseau.ButtonsRight.Add(EditorButton1)
        Me.txtCheminReseau.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCheminReseau.Location = New System.Drawing.Point(210, 25)
        Me.txtCheminReseau.Name = "txtCheminReseau"
        Me.txtCheminReseau.Size = New System.Drawing.Size(247, 22)
        Me.txtCheminReseau.TabIndex = 1
        UltraToolTipInfo13.ToolTipText = "Dossier commun sur le serveur pour permettre l'échange" & vbCrLf & "de fichiers entre postes de travail utilisant LorbeVo." & vbCrLf & "exemple : F:\VELRELIA"
        Me.ToolTip.SetUltraToolTip(Me.txtCheminReseau, UltraToolTipInfo13)
        '
        'lblTitreCheminReseau
        '
        Me.lblTitreCheminReseau.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreCheminReseau.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCheminReseau.Location = New System.Drawing.Point(24, 23)
        Me.lblTitreCheminReseau.Name = "lblTitreCheminReseau"
        Me.lblTitreCheminReseau.Size = New System.Drawing.Size(186, 28)
        Me.lblTitreCheminReseau.TabIndex = 0
        Me.lblTitreCheminReseau.Text = "Chemin commun sur le réseau pour l'échange de fichiers"
        '
        'tabPageAffichage
        '
        Me.tabPageAffichage.Controls.Add(Me.UltraGroupBox2)
        Me.tabPageAffichage.Controls.Add(Me.grpDemarrage)
        Me.tabPageAffichage.Controls.Add(Me.grpAffichage)
        Me.tabPageAffichage.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPageAffichage.Location = New System.Drawing.Point(1, 23)
        Me.tabPageAffichage.Name = "tabPageAffichage"
        Me.tabPageAffichage.Size = New System.Drawing.Size(615, 521)
        '
        'UltraGroupBox2
        '
        Appearance13.BackColor = System.Drawing.Color.Transparent
        Me.UltraGroupBox2.Appearance = Appearance13
        Me.UltraGroupBox2.Controls.Add(Me.cmdTesterVeille)
        Me.UltraGroupBox2.Controls.Add(Me.cmdConfigurerVeille)
        Me.UltraGroupBox2.Controls.Add(Me.chkVeilleTS)
        Appearance14.ForeColor = System.Drawing.Color.Blue
        Appearance14.ForeColorDisabled = System.Drawing.Color.Blue
        Me.UltraGroupBox2.HeaderAppearance = Appearance14
        Me.UltraGroupBox2.Location = New System.Drawing.Point(27, 417)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(460, 79)
        Me.UltraGroupBox2.TabIndex = 3
        Me.UltraGroupBox2.Text = "Ecran de veille"
        '
        'cmdTesterVeille
        '
        Me.cmdTesterVeille.Enabled = False
        Me.cmdTesterVeille.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTesterVeille.Location = New System.Drawing.Point(363, 27)
        Me.cmdTesterVeille.Name = "cmdTesterVeille"
        Me.cmdTesterVeille.Size = New System.Drawing.Size(73, 24)
        Me.cmdTesterVeille.TabIndex = 7
        Me.cmdTesterVeille.Text = "Tester"
        UltraToolTipInfo14.ToolTipText = "Teste l'écran de veille"
        Me.ToolTip.SetUltraToolTip(Me.cmdTesterVeille, UltraToolTipInfo14)
        '
        'cmdConfigurerVeille
        '
        Me.cmdConfigurerVeille.Enabled = False
        Me.cmdConfigurerVeille.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConfigurerVeille.Location = New System.Drawing.Point(273, 27)
        Me.cmdConfigurerVeille.Name = "cmdConfigurerVeille"
        Me.cmdConfigurerVeille.Size = New System.Drawing.Size(73, 24)
        Me.cmdConfigurerVeille.TabIndex = 7
        Me.cmdConfigurerVeille.Text = "Configurer"
        UltraToolTipInfo15.ToolTipText = "Configurer l'écran de veille"
        Me.ToolTip.SetUltraToolTip(Me.cmdConfigurerVeille, UltraToolTipInfo15)
        '
        'chkVeilleTS
        '
        Me.chkVeilleTS.BackColor = System.Drawing.Color.Transparent
        Me.chkVeilleTS.Location = New System.Drawing.Point(28, 30)
        Me.chkVeilleTS.Name = "chkVeilleTS"
        Me.chkVeilleTS.Size = New System.Drawing.Size(226, 18)
        Me.chkVeilleTS.TabIndex = 6
        Me.chkVeilleTS.Text = "Utiliser l'écran de veille LorbeVo"
        Me.chkVeilleTS.UseVisualStyleBackColor = False
        '
        'grpDemarrage
        '
        Appearance15.BackColor = System.Drawing.Color.Transparent
        Me.grpDemarrage.Appearance = Appearance15
        Me.grpDemarrage.Controls.Add(Me.lblTitreFenetreStart)
        Me.grpDemarrage.Controls.Add(Me.cboFenetreStart)
        Me.grpDemarrage.Controls.Add(Me.lblTitreOngletStart)
        Me.grpDemarrage.Controls.Add(Me.cboOngletStart)
        Me.grpDemarrage.Controls.Add(Me.lblTitreTriStart)
        Me.grpDemarrage.Controls.Add(Me.cboTriStart)
        Me.grpDemarrage.Controls.Add(Me.lblTitreEtabStart)
        Me.grpDemarrage.Controls.Add(Me.cboEtabStart)
        Appearance16.ForeColor = System.Drawing.Color.Blue
        Appearance16.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpDemarrage.HeaderAppearance = Appearance16
        Me.grpDemarrage.Location = New System.Drawing.Point(27, 277)
        Me.grpDemarrage.Name = "grpDemarrage"
        Me.grpDemarrage.Size = New System.Drawing.Size(460, 133)
        Me.grpDemarrage.TabIndex = 2
        Me.grpDemarrage.Text = "Affichage au démarrage"
        '
        'lblTitreFenetreStart
        '
        Me.lblTitreFenetreStart.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreFenetreStart.Location = New System.Drawing.Point(25, 34)
        Me.lblTitreFenetreStart.Name = "lblTitreFenetreStart"
        Me.lblTitreFenetreStart.Size = New System.Drawing.Size(153, 19)
        Me.lblTitreFenetreStart.TabIndex = 6
        Me.lblTitreFenetreStart.Text = "Fenêtre de démarrage"
        '
        'cboFenetreStart
        '
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance17.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance17.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboFenetreStart.Appearance = Appearance17
        Me.cboFenetreStart.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboFenetreStart.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFenetreStart.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboFenetreStart.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboFenetreStart.Location = New System.Drawing.Point(178, 30)
        Me.cboFenetreStart.Name = "cboFenetreStart"
        Me.cboFenetreStart.Size = New System.Drawing.Size(168, 23)
        Me.cboFenetreStart.TabIndex = 1
        UltraToolTipInfo16.ToolTipText = "Choissisez la feuille à afficher après le lancement de Turbo-Slef."
        Me.ToolTip.SetUltraToolTip(Me.cboFenetreStart, UltraToolTipInfo16)
        '
        'lblTitreOngletStart
        '
        Me.lblTitreOngletStart.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreOngletStart.Location = New System.Drawing.Point(25, 56)
        Me.lblTitreOngletStart.Name = "lblTitreOngletStart"
        Me.lblTitreOngletStart.Size = New System.Drawing.Size(147, 17)
        Me.lblTitreOngletStart.TabIndex = 0
        Me.lblTitreOngletStart.Text = "Onglet à activer"
        '
        'cboOngletStart
        '
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Appearance18.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance18.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance18.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboOngletStart.Appearance = Appearance18
        Me.cboOngletStart.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboOngletStart.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cboOngletStart.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboOngletStart.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboOngletStart.Location = New System.Drawing.Point(178, 52)
        Me.cboOngletStart.Name = "cboOngletStart"
        Me.cboOngletStart.Size = New System.Drawing.Size(168, 23)
        Me.cboOngletStart.TabIndex = 2
        UltraToolTipInfo17.ToolTipText = "Onglet à activer sur la feuille sélectionnée ci-dessus."
        Me.ToolTip.SetUltraToolTip(Me.cboOngletStart, UltraToolTipInfo17)
        '
        'lblTitreTriStart
        '
        Me.lblTitreTriStart.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreTriStart.Location = New System.Drawing.Point(25, 78)
        Me.lblTitreTriStart.Name = "lblTitreTriStart"
        Me.lblTitreTriStart.Size = New System.Drawing.Size(88, 17)
        Me.lblTitreTriStart.TabIndex = 0
        Me.lblTitreTriStart.Text = "Ordre de tri"
        Me.lblTitreTriStart.Visible = False
        '
        'cboTriStart
        '
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance19.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance19.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboTriStart.Appearance = Appearance19
        Me.cboTriStart.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboTriStart.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cboTriStart.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboTriStart.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboTriStart.Location = New System.Drawing.Point(178, 74)
        Me.cboTriStart.Name = "cboTriStart"
        Me.cboTriStart.Size = New System.Drawing.Size(168, 23)
        Me.cboTriStart.TabIndex = 3
        UltraToolTipInfo18.ToolTipText = "Orde de tri par défaut pour la feuille affichée au démarrage."
        Me.ToolTip.SetUltraToolTip(Me.cboTriStart, UltraToolTipInfo18)
        Me.cboTriStart.Visible = False
        '
        'lblTitreEtabStart
        '
        Me.lblTitreEtabStart.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreEtabStart.Location = New System.Drawing.Point(25, 100)
        Me.lblTitreEtabStart.Name = "lblTitreEtabStart"
        Me.lblTitreEtabStart.Size = New System.Drawing.Size(147, 17)
        Me.lblTitreEtabStart.TabIndex = 0
        Me.lblTitreEtabStart.Text = "Etablissement à afficher"
        Me.lblTitreEtabStart.Visible = False
        '
        'cboEtabStart
        '
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Appearance20.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance20.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance20.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboEtabStart.Appearance = Appearance20
        Me.cboEtabStart.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboEtabStart.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cboEtabStart.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboEtabStart.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboEtabStart.Location = New System.Drawing.Point(178, 96)
        Me.cboEtabStart.Name = "cboEtabStart"
        Me.cboEtabStart.Size = New System.Drawing.Size(168, 23)
        Me.cboEtabStart.TabIndex = 4
        UltraToolTipInfo19.ToolTipText = "Etablissement sélectionné par défaut pour l'affichage des fiches des Hôtes."
        Me.ToolTip.SetUltraToolTip(Me.cboEtabStart, UltraToolTipInfo19)
        Me.cboEtabStart.Visible = False
        '
        'grpAffichage
        '
        Appearance21.BackColor = System.Drawing.Color.Transparent
        Me.grpAffichage.Appearance = Appearance21
        Me.grpAffichage.Controls.Add(Me.chkNotifImprimante)
        Me.grpAffichage.Controls.Add(Me.chkVisuLastEncaissEncaisser)
        Me.grpAffichage.Controls.Add(Me.chkVisuCalculatriceRepasEncaisser)
        Me.grpAffichage.Controls.Add(Me.chkVisuPresenceSousFormeAbsence)
        Me.grpAffichage.Controls.Add(Me.chkVisuFiltreGeneral)
        Me.grpAffichage.Controls.Add(Me.chkVisuPhoto)
        Me.grpAffichage.Controls.Add(Me.lblTitreFondEcran)
        Me.grpAffichage.Controls.Add(Me.chkAstuceStart)
        Me.grpAffichage.Controls.Add(Me.cboFondEcran)
        Me.grpAffichage.Controls.Add(Me.chkVisuPendule)
        Me.grpAffichage.Controls.Add(Me.chkVisuDivisionSortante)
        Appearance22.ForeColor = System.Drawing.Color.Blue
        Appearance22.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpAffichage.HeaderAppearance = Appearance22
        Me.grpAffichage.Location = New System.Drawing.Point(27, 13)
        Me.grpAffichage.Name = "grpAffichage"
        Me.grpAffichage.Size = New System.Drawing.Size(460, 252)
        Me.grpAffichage.TabIndex = 1
        Me.grpAffichage.Text = "Options d'affichage"
        '
        'chkNotifImprimante
        '
        Me.chkNotifImprimante.BackColor = System.Drawing.Color.Transparent
        Me.chkNotifImprimante.Checked = True
        Me.chkNotifImprimante.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkNotifImprimante.Location = New System.Drawing.Point(28, 182)
        Me.chkNotifImprimante.Name = "chkNotifImprimante"
        Me.chkNotifImprimante.Size = New System.Drawing.Size(408, 18)
        Me.chkNotifImprimante.TabIndex = 9
        Me.chkNotifImprimante.Text = "Afficher les notifications imprimante (Kiosk, Self, Lika)"
        UltraToolTipInfo20.ToolTipText = "Uniquement pour les imprimantes ticket TG2460H"
        Me.ToolTip.SetUltraToolTip(Me.chkNotifImprimante, UltraToolTipInfo20)
        Me.chkNotifImprimante.UseVisualStyleBackColor = False
        '
        'chkVisuLastEncaissEncaisser
        '
        Me.chkVisuLastEncaissEncaisser.BackColor = System.Drawing.Color.Transparent
        Me.chkVisuLastEncaissEncaisser.Location = New System.Drawing.Point(28, 162)
        Me.chkVisuLastEncaissEncaisser.Name = "chkVisuLastEncaissEncaisser"
        Me.chkVisuLastEncaissEncaisser.Size = New System.Drawing.Size(408, 18)
        Me.chkVisuLastEncaissEncaisser.TabIndex = 9
        Me.chkVisuLastEncaissEncaisser.Text = "Afficher la sélection de reprise des infos d'un ancien encaissement"
        UltraToolTipInfo21.ToolTipText = "Lors de la saisie d'un nouvel encaissement, affiche la fenêtre proposant" & vbCrLf & "de reprendre les informations des derniers encaissements saisis."
        Me.ToolTip.SetUltraToolTip(Me.chkVisuLastEncaissEncaisser, UltraToolTipInfo21)
        Me.chkVisuLastEncaissEncaisser.UseVisualStyleBackColor = False
        '
        'chkVisuCalculatriceRepasEncaisser
        '
        Me.chkVisuCalculatriceRepasEncaisser.BackColor = System.Drawing.Color.Transparent
        Me.chkVisuCalculatriceRepasEncaisser.Location = New System.Drawing.Point(28, 143)
        Me.chkVisuCalculatriceRepasEncaisser.Name = "chkVisuCalculatriceRepasEncaisser"
        Me.chkVisuCalculatriceRepasEncaisser.Size = New System.Drawing.Size(395, 18)
        Me.chkVisuCalculatriceRepasEncaisser.TabIndex = 8
        Me.chkVisuCalculatriceRepasEncaisser.Text = "Afficher la calculatrice de repas lors d'un nouvel encaissement"
        Me.chkVisuCalculatriceRepasEncaisser.UseVisualStyleBackColor = False
        '
        'chkVisuPresenceSousFormeAbsence
        '
        Me.chkVisuPresenceSousFormeAbsence.BackColor = System.Drawing.Color.Transparent
        Me.chkVisuPresenceSousFormeAbsence.Location = New System.Drawing.Point(28, 67)
        Me.chkVisuPresenceSousFormeAbsence.Name = "chkVisuPresenceSousFormeAbsence"
        Me.chkVisuPresenceSousFormeAbsence.Size = New System.Drawing.Size(395, 18)
        Me.chkVisuPresenceSousFormeAbsence.TabIndex = 7
        Me.chkVisuPresenceSousFormeAbsence.Text = "Afficher les absences au lieu des présences sur la fiche de l'hôte"
        UltraToolTipInfo22.ToolTipText = "Afficher les absences au lieu des présences dans le planning individuel sur la fiche de l'hôte."
        Me.ToolTip.SetUltraToolTip(Me.chkVisuPresenceSousFormeAbsence, UltraToolTipInfo22)
        Me.chkVisuPresenceSousFormeAbsence.UseVisualStyleBackColor = False
        '
        'chkVisuFiltreGeneral
        '
        Me.chkVisuFiltreGeneral.BackColor = System.Drawing.Color.Transparent
        Me.chkVisuFiltreGeneral.Location = New System.Drawing.Point(28, 105)
        Me.chkVisuFiltreGeneral.Name = "chkVisuFiltreGeneral"
        Me.chkVisuFiltreGeneral.Size = New System.Drawing.Size(264, 18)
        Me.chkVisuFiltreGeneral.TabIndex = 6
        Me.chkVisuFiltreGeneral.Text = "Afficher le filtre général"
        UltraToolTipInfo23.ToolTipText = "Affiche le filtre général dans la fiche d'un hôte."
        Me.ToolTip.SetUltraToolTip(Me.chkVisuFiltreGeneral, UltraToolTipInfo23)
        Me.chkVisuFiltreGeneral.UseVisualStyleBackColor = False
        '
        'chkVisuPhoto
        '
        Me.chkVisuPhoto.BackColor = System.Drawing.Color.Transparent
        Me.chkVisuPhoto.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVisuPhoto.Location = New System.Drawing.Point(28, 29)
        Me.chkVisuPhoto.Name = "chkVisuPhoto"
        Me.chkVisuPhoto.Size = New System.Drawing.Size(208, 18)
        Me.chkVisuPhoto.TabIndex = 1
        Me.chkVisuPhoto.Text = "Afficher les photos des Hôtes"
        UltraToolTipInfo24.ToolTipText = "Affiche la photo de la personne dans sa fiche"
        Me.ToolTip.SetUltraToolTip(Me.chkVisuPhoto, UltraToolTipInfo24)
        Me.chkVisuPhoto.UseVisualStyleBackColor = False
        '
        'lblTitreFondEcran
        '
        Me.lblTitreFondEcran.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreFondEcran.Location = New System.Drawing.Point(25, 214)
        Me.lblTitreFondEcran.Name = "lblTitreFondEcran"
        Me.lblTitreFondEcran.Size = New System.Drawing.Size(147, 17)
        Me.lblTitreFondEcran.TabIndex = 0
        Me.lblTitreFondEcran.Text = "Image en fond d'écran"
        '
        'chkAstuceStart
        '
        Me.chkAstuceStart.BackColor = System.Drawing.Color.Transparent
        Me.chkAstuceStart.Location = New System.Drawing.Point(28, 124)
        Me.chkAstuceStart.Name = "chkAstuceStart"
        Me.chkAstuceStart.Size = New System.Drawing.Size(264, 18)
        Me.chkAstuceStart.TabIndex = 3
        Me.chkAstuceStart.Text = "Afficher les astuces au démarrage"
        UltraToolTipInfo25.ToolTipText = "Affiche une nouvelle astuce à chaque démarrage de LorbeVo."
        Me.ToolTip.SetUltraToolTip(Me.chkAstuceStart, UltraToolTipInfo25)
        Me.chkAstuceStart.UseVisualStyleBackColor = False
        Me.chkAstuceStart.Visible = False
        '
        'cboFondEcran
        '
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance23.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance23.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboFondEcran.Appearance = Appearance23
        Me.cboFondEcran.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboFondEcran.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFondEcran.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboFondEcran.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboFondEcran.Location = New System.Drawing.Point(178, 210)
        Me.cboFondEcran.Name = "cboFondEcran"
        Me.cboFondEcran.Size = New System.Drawing.Size(168, 23)
        Me.cboFondEcran.TabIndex = 5
        UltraToolTipInfo26.ToolTipText = "Image en fond d'écran dans l'application LorbeVo."
        Me.ToolTip.SetUltraToolTip(Me.cboFondEcran, UltraToolTipInfo26)
        '
        'chkVisuPendule
        '
        Me.chkVisuPendule.BackColor = System.Drawing.Color.Transparent
        Me.chkVisuPendule.Location = New System.Drawing.Point(28, 86)
        Me.chkVisuPendule.Name = "chkVisuPendule"
        Me.chkVisuPendule.Size = New System.Drawing.Size(154, 18)
        Me.chkVisuPendule.TabIndex = 4
        Me.chkVisuPendule.Text = "Afficher la pendule"
        UltraToolTipInfo27.ToolTipText = "Affiche une pendule dans la fiche des Hôtes."
        Me.ToolTip.SetUltraToolTip(Me.chkVisuPendule, UltraToolTipInfo27)
        Me.chkVisuPendule.UseVisualStyleBackColor = False
        '
        'chkVisuDivisionSortante
        '
        Me.chkVisuDivisionSortante.BackColor = System.Drawing.Color.Transparent
        Me.chkVisuDivisionSortante.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVisuDivisionSortante.Location = New System.Drawing.Point(28, 48)
        Me.chkVisuDivisionSortante.Name = "chkVisuDivisionSortante"
        Me.chkVisuDivisionSortante.Size = New System.Drawing.Size(280, 18)
        Me.chkVisuDivisionSortante.TabIndex = 2
        Me.chkVisuDivisionSortante.Text = "Afficher les Hôtes en division sortante"
        UltraToolTipInfo28.ToolTipText = "Si vous ne sélectionnez pas cette option, les indivius " & vbCrLf & "qui ont quitté  l'Établissement ne seront pas affichés."
        Me.ToolTip.SetUltraToolTip(Me.chkVisuDivisionSortante, UltraToolTipInfo28)
        Me.chkVisuDivisionSortante.UseVisualStyleBackColor = False
        '
        'tabPageEditions
        '
        Me.tabPageEditions.Controls.Add(Me.cboUsage)
        Me.tabPageEditions.Controls.Add(Me.grpEdition)
        Me.tabPageEditions.Controls.Add(Me.Label4)
        Me.tabPageEditions.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageEditions.Name = "tabPageEditions"
        Me.tabPageEditions.Size = New System.Drawing.Size(615, 521)
        '
        'cboUsage
        '
        Appearance24.BackColor = System.Drawing.SystemColors.Window
        Appearance24.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance24.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance24.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboUsage.Appearance = Appearance24
        Me.cboUsage.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboUsage.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboUsage.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.None
        Me.cboUsage.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cboUsage.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboUsage.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboUsage.Location = New System.Drawing.Point(345, 250)
        Me.cboUsage.Name = "cboUsage"
        Me.cboUsage.Size = New System.Drawing.Size(117, 23)
        Me.cboUsage.TabIndex = 4
        '
        'grpEdition
        '
        Appearance25.BackColor = System.Drawing.Color.Transparent
        Me.grpEdition.Appearance = Appearance25
        Me.grpEdition.Controls.Add(Me.chkEntete)
        Me.grpEdition.Controls.Add(Me.txtMaxBE)
        Me.grpEdition.Controls.Add(Me.chkVisuEtat)
        Me.grpEdition.Controls.Add(Me.lblTitreMaxBE)
        Me.grpEdition.Controls.Add(Me.lblTitreCheminExport)
        Me.grpEdition.Controls.Add(Me.txtCheminExport)
        Appearance26.ForeColor = System.Drawing.Color.Blue
        Appearance26.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpEdition.HeaderAppearance = Appearance26
        Me.grpEdition.Location = New System.Drawing.Point(31, 36)
        Me.grpEdition.Name = "grpEdition"
        Me.grpEdition.Size = New System.Drawing.Size(446, 188)
        Me.grpEdition.TabIndex = 1
        Me.grpEdition.Text = "Options pour les éditions"
        '
        'chkEntete
        '
        Me.chkEntete.BackColor = System.Drawing.Color.Transparent
        Me.chkEntete.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEntete.Location = New System.Drawing.Point(20, 33)
        Me.chkEntete.Name = "chkEntete"
        Me.chkEntete.Size = New System.Drawing.Size(301, 18)
        Me.chkEntete.TabIndex = 1
        Me.chkEntete.Text = "Imprimer les entêtes dans les éditions"
        UltraToolTipInfo29.ToolTipText = "Décochez cette case si vous utilisez du papier à entête pré-imprimé."
        Me.ToolTip.SetUltraToolTip(Me.chkEntete, UltraToolTipInfo29)
        Me.chkEntete.UseVisualStyleBackColor = False
        '
        'txtMaxBE
        '
        Appearance27.BackColor = System.Drawing.SystemColors.Window
        Appearance27.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance27.FontData.Name = "Verdana"
        Appearance27.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance27.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtMaxBE.Appearance = Appearance27
        Me.txtMaxBE.Location = New System.Drawing.Point(280, 140)
        Me.txtMaxBE.MaskInput = "nnnn"
        Me.txtMaxBE.MaxValue = 9999
        Me.txtMaxBE.MinValue = 1
        Me.txtMaxBE.Name = "txtMaxBE"
        Me.txtMaxBE.NullText = "1"
        Me.txtMaxBE.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtMaxBE.Size = New System.Drawing.Size(72, 22)
        Me.txtMaxBE.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        Me.txtMaxBE.TabIndex = 4
        UltraToolTipInfo30.ToolTipText = "Le BE sera divisé en plusieurs éditions" & vbCrLf & "si le nombre de lignes dépasse cette limite."
        Me.ToolTip.SetUltraToolTip(Me.txtMaxBE, UltraToolTipInfo30)
        Me.txtMaxBE.Value = 200
        '
        'chkVisuEtat
        '
        Me.chkVisuEtat.BackColor = System.Drawing.Color.Transparent
        Me.chkVisuEtat.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVisuEtat.Location = New System.Drawing.Point(20, 57)
        Me.chkVisuEtat.Name = "chkVisuEtat"
        Me.chkVisuEtat.Size = New System.Drawing.Size(350, 18)
        Me.chkVisuEtat.TabIndex = 2
        Me.chkVisuEtat.Text = "Visualiser les éditions à l'ecran avant l'impression"
        UltraToolTipInfo31.ToolTipText = "Décochez cette case si vous soulez imprimer directement" & vbCrLf & "sans passer par la visualisation à l'écran. (déconseillé)"
        Me.ToolTip.SetUltraToolTip(Me.chkVisuEtat, UltraToolTipInfo31)
        Me.chkVisuEtat.UseVisualStyleBackColor = False
        '
        'lblTitreMaxBE
        '
        Me.lblTitreMaxBE.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreMaxBE.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreMaxBE.Location = New System.Drawing.Point(16, 144)
        Me.lblTitreMaxBE.Name = "lblTitreMaxBE"
        Me.lblTitreMaxBE.Size = New System.Drawing.Size(263, 20)
        Me.lblTitreMaxBE.TabIndex = 0
        Me.lblTitreMaxBE.Text = "Nombre de lignes max. pour l'édition du BE"
        '
        'lblTitreCheminExport
        '
        Me.lblTitreCheminExport.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreCheminExport.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreCheminExport.Location = New System.Drawing.Point(17, 94)
        Me.lblTitreCheminExport.Name = "lblTitreCheminExport"
        Me.lblTitreCheminExport.Size = New System.Drawing.Size(176, 16)
        Me.lblTitreCheminExport.TabIndex = 0
        Me.lblTitreCheminExport.Text = "Dossier pour les exportations"
        '
        'txtCheminExport
        '
        Appearance28.BackColor = System.Drawing.SystemColors.Window
        Appearance28.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance28.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance28.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtCheminExport.Appearance = Appearance28
        Me.txtCheminExport.BackColor = System.Drawing.SystemColors.Window
        EditorButton2.AccessibleDescription = "Parcourrir"
        EditorButton2.AccessibleName = "Parcourrir"
        EditorButton2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2003ToolbarButton
        EditorButton2.Text = "..."
        Me.txtCheminExport.ButtonsRight.Add(EditorButton2)
        Me.txtCheminExport.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCheminExport.Location = New System.Drawing.Point(199, 89)
        Me.txtCheminExport.Name = "txtCheminExport"
        Me.txtCheminExport.Size = New System.Drawing.Size(232, 22)
        Me.txtCheminExport.TabIndex = 3
        UltraToolTipInfo32.ToolTipText = "Dossier par défaut pour enregistrer les fichiers des exportations."
        Me.ToolTip.SetUltraToolTip(Me.txtCheminExport, UltraToolTipInfo32)
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(48, 253)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(304, 16)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Les oppositions au self s'appliquent par défaut sur"
        '
        'tabPageMateriel
        '
        Me.tabPageMateriel.Controls.Add(Me.UltraGroupBox1)
        Me.tabPageMateriel.Controls.Add(Me.grpLecteurBiometrie)
        Me.tabPageMateriel.Controls.Add(Me.grpRetard)
        Me.tabPageMateriel.Controls.Add(Me.grpLecteurConsultation)
        Me.tabPageMateriel.Controls.Add(Me.grpLecteurCheque)
        Me.tabPageMateriel.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageMateriel.Name = "tabPageMateriel"
        Me.tabPageMateriel.Size = New System.Drawing.Size(615, 521)
        '
        'UltraGroupBox1
        '
        Appearance29.BackColor = System.Drawing.Color.Transparent
        Me.UltraGroupBox1.Appearance = Appearance29
        Me.UltraGroupBox1.Controls.Add(Me.UltraPictureBox6)
        Me.UltraGroupBox1.Controls.Add(Me.pnlImprimante)
        Me.UltraGroupBox1.Controls.Add(Me.cboImprimanteType)
        Me.UltraGroupBox1.Controls.Add(Me.Label14)
        Appearance30.BackColor = System.Drawing.Color.Transparent
        Appearance30.ForeColor = System.Drawing.Color.Blue
        Appearance30.ForeColorDisabled = System.Drawing.Color.Blue
        Me.UltraGroupBox1.HeaderAppearance = Appearance30
        Me.UltraGroupBox1.Location = New System.Drawing.Point(19, 240)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(575, 75)
        Me.UltraGroupBox1.TabIndex = 5
        Me.UltraGroupBox1.Text = "Imprimante ticket"
        '
        'UltraPictureBox6
        '
        Appearance31.BackColor = System.Drawing.Color.Transparent
        Appearance31.ForeColor = System.Drawing.Color.Blue
        Appearance31.ForeColorDisabled = System.Drawing.Color.Blue
        Me.UltraPictureBox6.Appearance = Appearance31
        Me.UltraPictureBox6.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox6.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox6.Image = CType(resources.GetObject("UltraPictureBox6.Image"), Object)
        Me.UltraPictureBox6.Location = New System.Drawing.Point(20, 21)
        Me.UltraPictureBox6.Name = "UltraPictureBox6"
        Me.UltraPictureBox6.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox6.TabIndex = 73
        '
        'pnlImprimante
        '
        Me.pnlImprimante.Controls.Add(Me.txtImprimanteCOM)
        Me.pnlImprimante.Controls.Add(Me.Label13)
        Me.pnlImprimante.Location = New System.Drawing.Point(422, 17)
        Me.pnlImprimante.Name = "pnlImprimante"
        Me.pnlImprimante.Size = New System.Drawing.Size(149, 25)
        Me.pnlImprimante.TabIndex = 72
        '
        'txtImprimanteCOM
        '
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Appearance32.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance32.FontData.Name = "Verdana"
        Appearance32.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance32.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtImprimanteCOM.Appearance = Appearance32
        Me.txtImprimanteCOM.Location = New System.Drawing.Point(89, 1)
        Me.txtImprimanteCOM.MaskInput = "nn"
        Me.txtImprimanteCOM.MaxValue = 20
        Me.txtImprimanteCOM.MinValue = 1
        Me.txtImprimanteCOM.Name = "txtImprimanteCOM"
        Me.txtImprimanteCOM.NullText = "1"
        Me.txtImprimanteCOM.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtImprimanteCOM.Size = New System.Drawing.Size(45, 22)
        Me.txtImprimanteCOM.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        Me.txtImprimanteCOM.TabIndex = 4
        Me.txtImprimanteCOM.Value = 1
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(3, 5)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(80, 16)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Liaison COM"
        '
        'cboImprimanteType
        '
        Me.cboImprimanteType.BackColor = System.Drawing.Color.Transparent
        Me.cboImprimanteType.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.cboImprimanteType.IconeVisible = True
        Me.cboImprimanteType.Location = New System.Drawing.Point(444, 43)
        Me.cboImprimanteType.Name = "cboImprimanteType"
        Me.cboImprimanteType.Size = New System.Drawing.Size(128, 24)
        Me.cboImprimanteType.TabIndex = 71
        Me.cboImprimanteType.TypeImprimante = "Aucune"
        Me.cboImprimanteType.ValueImprimante = 0
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(50, 23)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(303, 31)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "Une imprimante ticket peut être connecté sur ce poste pour imprimer des tickets de remplacement."
        '
        'grpLecteurBiometrie
        '
        Me.grpLecteurBiometrie.Appearance = Appearance29
        Me.grpLecteurBiometrie.Controls.Add(Me.txtBiometriePic)
        Me.grpLecteurBiometrie.Controls.Add(Me.Label9)
        Me.grpLecteurBiometrie.Controls.Add(Me.txtBiometrieCOM)
        Me.grpLecteurBiometrie.Controls.Add(Me.Label10)
        Me.grpLecteurBiometrie.Controls.Add(Me.UltraPictureBox4)
        Me.grpLecteurBiometrie.Controls.Add(Me.Label8)
        Appearance33.ForeColor = System.Drawing.Color.Blue
        Appearance33.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpLecteurBiometrie.HeaderAppearance = Appearance33
        Me.grpLecteurBiometrie.Location = New System.Drawing.Point(19, 318)
        Me.grpLecteurBiometrie.Name = "grpLecteurBiometrie"
        Me.grpLecteurBiometrie.Size = New System.Drawing.Size(575, 89)
        Me.grpLecteurBiometrie.TabIndex = 5
        Me.grpLecteurBiometrie.Text = "Lecteur d'enrôlement de la biométrie"
        Me.grpLecteurBiometrie.Visible = False
        '
        'txtBiometriePic
        '
        Appearance34.BackColor = System.Drawing.SystemColors.Window
        Appearance34.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance34.FontData.Name = "Verdana"
        Appearance34.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance34.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtBiometriePic.Appearance = Appearance34
        Me.txtBiometriePic.Location = New System.Drawing.Point(510, 47)
        Me.txtBiometriePic.MaskInput = "nn"
        Me.txtBiometriePic.MaxValue = 78
        Me.txtBiometriePic.MinValue = 0
        Me.txtBiometriePic.Name = "txtBiometriePic"
        Me.txtBiometriePic.NullText = "0"
        Me.txtBiometriePic.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtBiometriePic.Size = New System.Drawing.Size(45, 22)
        Me.txtBiometriePic.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        Me.txtBiometriePic.TabIndex = 1
        UltraToolTipInfo33.ToolTipText = "Adresse électronique du lecteur de" & vbCrLf & "biométrie dédié à l'enrôlement."
        Me.ToolTip.SetUltraToolTip(Me.txtBiometriePic, UltraToolTipInfo33)
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(383, 42)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(131, 33)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Adresse PIC du lecteur d'enrôlement"
        '
        'txtBiometrieCOM
        '
        Me.txtBiometrieCOM.Appearance = Appearance32
        Me.txtBiometrieCOM.Location = New System.Drawing.Point(510, 20)
        Me.txtBiometrieCOM.MaskInput = "nn"
        Me.txtBiometrieCOM.MaxValue = 20
        Me.txtBiometrieCOM.MinValue = 1
        Me.txtBiometrieCOM.Name = "txtBiometrieCOM"
        Me.txtBiometrieCOM.NullText = "1"
        Me.txtBiometrieCOM.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtBiometrieCOM.Size = New System.Drawing.Size(45, 22)
        Me.txtBiometrieCOM.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        Me.txtBiometrieCOM.TabIndex = 4
        UltraToolTipInfo34.ToolTipText = "Port COM pour la communication avec le lecteur de biométrie dédié à l'enrôlement."
        Me.ToolTip.SetUltraToolTip(Me.txtBiometrieCOM, UltraToolTipInfo34)
        Me.txtBiometrieCOM.Value = 1
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(425, 23)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 16)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Liaison COM"
        '
        'UltraPictureBox4
        '
        Me.UltraPictureBox4.Appearance = Appearance30
        Me.UltraPictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox4.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox4.Image = CType(resources.GetObject("UltraPictureBox4.Image"), Object)
        Me.UltraPictureBox4.Location = New System.Drawing.Point(21, 22)
        Me.UltraPictureBox4.Name = "UltraPictureBox4"
        Me.UltraPictureBox4.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox4.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(50, 19)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(303, 59)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Un lecteur de biométrie peut être installé à l'intendance pour faciliter l'enrôlement." & vbCrLf & "Les mains ainsi enrôlées pourront être transférées vers les lecteurs du Self."
        '
        'grpRetard
        '
        Appearance35.BackColor = System.Drawing.Color.Transparent
        Me.grpRetard.Appearance = Appearance35
        Me.grpRetard.Controls.Add(Me.cboPcCentral)
        Me.grpRetard.Controls.Add(Me.lblTitreRetardPrint)
        Me.grpRetard.Controls.Add(Me.UltraPictureBox2)
        Me.grpRetard.Controls.Add(Me.Label5)
        Me.grpRetard.Controls.Add(Me.pnlPicRetard)
        Appearance36.ForeColor = System.Drawing.Color.Blue
        Appearance36.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpRetard.HeaderAppearance = Appearance36
        Me.grpRetard.Location = New System.Drawing.Point(19, 411)
        Me.grpRetard.Name = "grpRetard"
        Me.grpRetard.Size = New System.Drawing.Size(575, 103)
        Me.grpRetard.TabIndex = 4
        Me.grpRetard.Text = "Borne de retard"
        '
        'cboPcCentral
        '
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance37.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance37.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboPcCentral.Appearance = Appearance37
        Me.cboPcCentral.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cboPcCentral.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPcCentral.Location = New System.Drawing.Point(294, 73)
        Me.cboPcCentral.MRUList = New Object() {CType("ValueListItem0", Object)}
        Me.cboPcCentral.Name = "cboPcCentral"
        Me.cboPcCentral.Size = New System.Drawing.Size(261, 22)
        Me.cboPcCentral.TabIndex = 3
        UltraToolTipInfo35.ToolTipText = "PC Centrale (unité de Gestion pour les Accès ou les Retards)."
        Me.ToolTip.SetUltraToolTip(Me.cboPcCentral, UltraToolTipInfo35)
        '
        'lblTitreRetardPrint
        '
        Me.lblTitreRetardPrint.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreRetardPrint.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreRetardPrint.Location = New System.Drawing.Point(158, 77)
        Me.lblTitreRetardPrint.Name = "lblTitreRetardPrint"
        Me.lblTitreRetardPrint.Size = New System.Drawing.Size(137, 16)
        Me.lblTitreRetardPrint.TabIndex = 2
        Me.lblTitreRetardPrint.Text = "Nom du PC centrale :"
        '
        'UltraPictureBox2
        '
        Appearance38.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox2.Appearance = Appearance38
        Me.UltraPictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox2.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox2.Image = CType(resources.GetObject("UltraPictureBox2.Image"), Object)
        Me.UltraPictureBox2.Location = New System.Drawing.Point(21, 25)
        Me.UltraPictureBox2.Name = "UltraPictureBox2"
        Me.UltraPictureBox2.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox2.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(50, 17)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(316, 60)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Options d'impression d'un ticket de retard depuis LorbeVo vers une borne." & vbCrLf & "La liste des PC centrale peut être vide si l'ordinateur ""Centrale"" n'a jamais été démarré." & vbCrLf & vbCrLf
        '
        'pnlPicRetard
        '
        Me.pnlPicRetard.LoadingBegin()
        Me.pnlPicRetard.BackColor = System.Drawing.Color.Transparent
        Me.pnlPicRetard.Bevel.Visible = False
        Me.pnlPicRetard.Border.Style = Iocomp.Types.BorderStyleControl.None
        Me.pnlPicRetard.Controls.Add(Me.txtRetardPic)
        Me.pnlPicRetard.Controls.Add(Me.lblTitreRetardPic)
        Me.pnlPicRetard.Location = New System.Drawing.Point(390, 16)
        Me.pnlPicRetard.Name = "pnlPicRetard"
        Me.pnlPicRetard.Size = New System.Drawing.Size(185, 41)
        Me.pnlPicRetard.Title.Visible = False
        Me.pnlPicRetard.LoadingEnd()
        '
        'txtRetardPic
        '
        Appearance39.BackColor = System.Drawing.SystemColors.Window
        Appearance39.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance39.FontData.Name = "Verdana"
        Appearance39.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance39.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtRetardPic.Appearance = Appearance39
        Me.txtRetardPic.Location = New System.Drawing.Point(120, 11)
        Me.txtRetardPic.MaskInput = "nn"
        Me.txtRetardPic.MaxValue = 78
        Me.txtRetardPic.MinValue = 1
        Me.txtRetardPic.Name = "txtRetardPic"
        Me.txtRetardPic.NullText = "1"
        Me.txtRetardPic.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtRetardPic.Size = New System.Drawing.Size(45, 22)
        Me.txtRetardPic.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        Me.txtRetardPic.TabIndex = 1
        UltraToolTipInfo36.ToolTipText = "Adresse électronique de la borne de retard " & vbCrLf & "quand l'impression ne se fait pas en local."
        Me.ToolTip.SetUltraToolTip(Me.txtRetardPic, UltraToolTipInfo36)
        Me.txtRetardPic.Value = 1
        '
        'lblTitreRetardPic
        '
        Me.lblTitreRetardPic.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreRetardPic.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreRetardPic.Location = New System.Drawing.Point(-2, 6)
        Me.lblTitreRetardPic.Name = "lblTitreRetardPic"
        Me.lblTitreRetardPic.Size = New System.Drawing.Size(128, 28)
        Me.lblTitreRetardPic.TabIndex = 0
        Me.lblTitreRetardPic.Text = "Adresse PIC de l'imprimante tickets"
        '
        'grpLecteurConsultation
        '
        Appearance40.BackColor = System.Drawing.Color.Transparent
        Me.grpLecteurConsultation.Appearance = Appearance40
        Me.grpLecteurConsultation.Controls.Add(Me.cboLecteurConsult)
        Me.grpLecteurConsultation.Controls.Add(Me.Label1)
        Me.grpLecteurConsultation.Controls.Add(Me.UltraPictureBox1)
        Me.grpLecteurConsultation.Controls.Add(Me.Label2)
        Me.grpLecteurConsultation.Controls.Add(Me.txtConsultCOM)
        Me.grpLecteurConsultation.Controls.Add(Me.chkConsultActive)
        Me.grpLecteurConsultation.Controls.Add(Me.lblConsultCOM)
        Appearance41.ForeColor = System.Drawing.Color.Blue
        Appearance41.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpLecteurConsultation.HeaderAppearance = Appearance41
        Me.grpLecteurConsultation.Location = New System.Drawing.Point(19, 110)
        Me.grpLecteurConsultation.Name = "grpLecteurConsultation"
        Me.grpLecteurConsultation.Size = New System.Drawing.Size(575, 125)
        Me.grpLecteurConsultation.TabIndex = 1
        Me.grpLecteurConsultation.Text = "Lecteur de consultation ""Intendance"""
        '
        'cboLecteurConsult
        '
        Appearance42.BackColor = System.Drawing.SystemColors.Window
        Appearance42.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance42.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance42.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.cboLecteurConsult.Appearance = Appearance42
        Me.cboLecteurConsult.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboLecteurConsult.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboLecteurConsult.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cboLecteurConsult.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboLecteurConsult.Location = New System.Drawing.Point(294, 91)
        Me.cboLecteurConsult.Name = "cboLecteurConsult"
        Me.cboLecteurConsult.Size = New System.Drawing.Size(261, 23)
        Me.cboLecteurConsult.TabIndex = 6
        UltraToolTipInfo37.ToolTipText = "Action a exécuter après avoir trouvé la fiche."
        Me.ToolTip.SetUltraToolTip(Me.cboLecteurConsult, UltraToolTipInfo37)
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(22, 95)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(291, 15)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Action à exécuter après avoir trouvé la fiche :"
        '
        'UltraPictureBox1
        '
        Appearance43.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.Appearance = Appearance43
        Me.UltraPictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
        Me.UltraPictureBox1.Location = New System.Drawing.Point(20, 20)
        Me.UltraPictureBox1.Name = "UltraPictureBox1"
        Me.UltraPictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(46, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(296, 72)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Un lecteur de consultation est un lecteur connecté sur un port RS232 du PC." & vbCrLf & "Il permet de retrouver facilement une fiche sans utiliser le clavier." & vbCrLf & "N'importe quel lecteur RS232 peut être utilisé."
        '
        'txtConsultCOM
        '
        Appearance44.BackColor = System.Drawing.SystemColors.Window
        Appearance44.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance44.FontData.Name = "Verdana"
        Appearance44.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance44.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtConsultCOM.Appearance = Appearance44
        Me.txtConsultCOM.Location = New System.Drawing.Point(510, 17)
        Me.txtConsultCOM.MaskInput = "nn"
        Me.txtConsultCOM.MaxValue = 20
        Me.txtConsultCOM.MinValue = 1
        Me.txtConsultCOM.Name = "txtConsultCOM"
        Me.txtConsultCOM.NullText = "1"
        Me.txtConsultCOM.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtConsultCOM.Size = New System.Drawing.Size(45, 22)
        Me.txtConsultCOM.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        Me.txtConsultCOM.TabIndex = 4
        UltraToolTipInfo38.ToolTipText = "Port COM pour la communication avec le lecteur de consultation."
        Me.ToolTip.SetUltraToolTip(Me.txtConsultCOM, UltraToolTipInfo38)
        Me.txtConsultCOM.Value = 1
        '
        'chkConsultActive
        '
        Me.chkConsultActive.BackColor = System.Drawing.Color.Transparent
        Me.chkConsultActive.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkConsultActive.Location = New System.Drawing.Point(361, 46)
        Me.chkConsultActive.Name = "chkConsultActive"
        Me.chkConsultActive.Size = New System.Drawing.Size(200, 16)
        Me.chkConsultActive.TabIndex = 2
        Me.chkConsultActive.Text = "Activer lecteur de consultation"
        UltraToolTipInfo39.ToolTipText = "Permet de monopoliser le port COM défini pour le lecteur de consultation."
        Me.ToolTip.SetUltraToolTip(Me.chkConsultActive, UltraToolTipInfo39)
        Me.chkConsultActive.UseVisualStyleBackColor = False
        '
        'lblConsultCOM
        '
        Me.lblConsultCOM.BackColor = System.Drawing.Color.Transparent
        Me.lblConsultCOM.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConsultCOM.Location = New System.Drawing.Point(425, 21)
        Me.lblConsultCOM.Name = "lblConsultCOM"
        Me.lblConsultCOM.Size = New System.Drawing.Size(80, 16)
        Me.lblConsultCOM.TabIndex = 3
        Me.lblConsultCOM.Text = "Liaison COM"
        '
        'grpLecteurCheque
        '
        Appearance45.BackColor = System.Drawing.Color.Transparent
        Me.grpLecteurCheque.Appearance = Appearance45
        Me.grpLecteurCheque.Controls.Add(Me.txtChequeOrdre)
        Me.grpLecteurCheque.Controls.Add(Me.chkChequeActiveEcoutePermanenteSansF11)
        Me.grpLecteurCheque.Controls.Add(Me.Label6)
        Me.grpLecteurCheque.Controls.Add(Me.txtChequeCOM)
        Me.grpLecteurCheque.Controls.Add(Me.chkChequeActive)
        Me.grpLecteurCheque.Controls.Add(Me.lblChequeCOM)
        Appearance46.ForeColor = System.Drawing.Color.Blue
        Appearance46.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpLecteurCheque.HeaderAppearance = Appearance46
        Me.grpLecteurCheque.Location = New System.Drawing.Point(19, 6)
        Me.grpLecteurCheque.Name = "grpLecteurCheque"
        Me.grpLecteurCheque.Size = New System.Drawing.Size(575, 98)
        Me.grpLecteurCheque.TabIndex = 0
        Me.grpLecteurCheque.Text = "Lecteur de chèque"
        '
        'txtChequeOrdre
        '
        Appearance47.BackColor = System.Drawing.SystemColors.Window
        Appearance47.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance47.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance47.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtChequeOrdre.Appearance = Appearance47
        Me.txtChequeOrdre.BackColor = System.Drawing.SystemColors.Window
        Me.txtChequeOrdre.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtChequeOrdre.Location = New System.Drawing.Point(294, 66)
        Me.txtChequeOrdre.Name = "txtChequeOrdre"
        Me.txtChequeOrdre.Size = New System.Drawing.Size(261, 22)
        Me.txtChequeOrdre.TabIndex = 5
        UltraToolTipInfo40.ToolTipText = "Laissez ce champ vide si vous gérez plusieurs établissements." & vbCrLf & "Dans ce cas, l'ordre inscrit sur le chèque correspondera au nom de l'établissement du donateur."
        Me.ToolTip.SetUltraToolTip(Me.txtChequeOrdre, UltraToolTipInfo40)
        '
        'chkChequeActiveEcoutePermanenteSansF11
        '
        Me.chkChequeActiveEcoutePermanenteSansF11.BackColor = System.Drawing.Color.Transparent
        Me.chkChequeActiveEcoutePermanenteSansF11.Enabled = False
        Me.chkChequeActiveEcoutePermanenteSansF11.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkChequeActiveEcoutePermanenteSansF11.Location = New System.Drawing.Point(33, 42)
        Me.chkChequeActiveEcoutePermanenteSansF11.Name = "chkChequeActiveEcoutePermanenteSansF11"
        Me.chkChequeActiveEcoutePermanenteSansF11.Size = New System.Drawing.Size(539, 19)
        Me.chkChequeActiveEcoutePermanenteSansF11.TabIndex = 3
        Me.chkChequeActiveEcoutePermanenteSansF11.Text = "Ecoute permanente d'un chèque lu (sans avoir besoin d'appuyer sur F11) (Version BETA)"
        UltraToolTipInfo41.ToolTipText = resources.GetString("UltraToolTipInfo28.ToolTipText")
        Me.ToolTip.SetUltraToolTip(Me.chkChequeActiveEcoutePermanenteSansF11, UltraToolTipInfo41)
        Me.chkChequeActiveEcoutePermanenteSansF11.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(162, 69)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(141, 18)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Ordre sur le chèque :"
        '
        'txtChequeCOM
        '
        Appearance48.BackColor = System.Drawing.SystemColors.Window
        Appearance48.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance48.FontData.Name = "Verdana"
        Appearance48.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance48.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtChequeCOM.Appearance = Appearance48
        Me.txtChequeCOM.Location = New System.Drawing.Point(510, 20)
        Me.txtChequeCOM.MaskInput = "nn"
        Me.txtChequeCOM.MaxValue = 20
        Me.txtChequeCOM.MinValue = 1
        Me.txtChequeCOM.Name = "txtChequeCOM"
        Me.txtChequeCOM.NullText = "1"
        Me.txtChequeCOM.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtChequeCOM.Size = New System.Drawing.Size(45, 22)
        Me.txtChequeCOM.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
        Me.txtChequeCOM.TabIndex = 2
        UltraToolTipInfo42.ToolTipText = "Port COM pour la communication avec le lecteur de chèque."
        Me.ToolTip.SetUltraToolTip(Me.txtChequeCOM, UltraToolTipInfo42)
        Me.txtChequeCOM.Value = 1
        '
        'chkChequeActive
        '
        Me.chkChequeActive.BackColor = System.Drawing.Color.Transparent
        Me.chkChequeActive.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkChequeActive.Location = New System.Drawing.Point(21, 21)
        Me.chkChequeActive.Name = "chkChequeActive"
        Me.chkChequeActive.Size = New System.Drawing.Size(192, 19)
        Me.chkChequeActive.TabIndex = 0
        Me.chkChequeActive.Text = "Activer lecteur de chèque"
        UltraToolTipInfo43.ToolTipText = "Permet de monopoliser le port COM défini pour le lecteur de chèque."
        Me.ToolTip.SetUltraToolTip(Me.chkChequeActive, UltraToolTipInfo43)
        Me.chkChequeActive.UseVisualStyleBackColor = False
        '
        'lblChequeCOM
        '
        Me.lblChequeCOM.BackColor = System.Drawing.Color.Transparent
        Me.lblChequeCOM.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblChequeCOM.Location = New System.Drawing.Point(425, 23)
        Me.lblChequeCOM.Name = "lblChequeCOM"
        Me.lblChequeCOM.Size = New System.Drawing.Size(80, 16)
        Me.lblChequeCOM.TabIndex = 1
        Me.lblChequeCOM.Text = "Liaison COM"
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.GroupBox1)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(615, 521)
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.UltraPictureBox3)
        Me.GroupBox1.Controls.Add(Me.lnkMaConfig)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Location = New System.Drawing.Point(18, 36)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(577, 163)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        '
        'UltraPictureBox3
        '
        Appearance49.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox3.Appearance = Appearance49
        Me.UltraPictureBox3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.UltraPictureBox3.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox3.Image = CType(resources.GetObject("UltraPictureBox3.Image"), Object)
        Me.UltraPictureBox3.Location = New System.Drawing.Point(11, 0)
        Me.UltraPictureBox3.Name = "UltraPictureBox3"
        Me.UltraPictureBox3.Size = New System.Drawing.Size(24, 24)
        Me.UltraPictureBox3.TabIndex = 2
        '
        'lnkMaConfig
        '
        Me.lnkMaConfig.AutoSize = True
        Me.lnkMaConfig.BackColor = System.Drawing.Color.Transparent
        Me.lnkMaConfig.Location = New System.Drawing.Point(347, 41)
        Me.lnkMaConfig.Name = "lnkMaConfig"
        Me.lnkMaConfig.Size = New System.Drawing.Size(223, 13)
        Me.lnkMaConfig.TabIndex = 4
        Me.lnkMaConfig.TabStop = True
        Me.lnkMaConfig.Text = "Configuration / Configuration globale."
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(9, 41)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(562, 119)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Retrouver la configuration de la messagerie dans le menu" & vbCrLf & vbCrLf & "Les paramètres ne sont plus spécifiques au poste, mais global à l'ensemble des postes connectés." & vbCrLf
        '
        'tabPageSelf
        '
        Me.tabPageSelf.Controls.Add(Me.grpPreparationReception)
        Me.tabPageSelf.Controls.Add(Me.grpSelf)
        Me.tabPageSelf.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageSelf.Name = "tabPageSelf"
        Me.tabPageSelf.Size = New System.Drawing.Size(615, 521)
        '
        'grpPreparationReception
        '
        Appearance50.BackColor = System.Drawing.Color.Transparent
        Me.grpPreparationReception.Appearance = Appearance50
        Me.grpPreparationReception.Controls.Add(Me.pnlPreparationReceptionFTP)
        Me.grpPreparationReception.Controls.Add(Me.pnlPreparationReceptionUSB)
        Me.grpPreparationReception.Controls.Add(Me.optPreparationReceptionFTP)
        Me.grpPreparationReception.Controls.Add(Me.optPreparationReceptionUSB)
        Appearance51.ForeColor = System.Drawing.Color.Blue
        Appearance51.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpPreparationReception.HeaderAppearance = Appearance51
        Me.grpPreparationReception.Location = New System.Drawing.Point(12, 109)
        Me.grpPreparationReception.Name = "grpPreparationReception"
        Me.grpPreparationReception.Size = New System.Drawing.Size(489, 212)
        Me.grpPreparationReception.TabIndex = 3
        Me.grpPreparationReception.Text = "Configuration de la préparation / réception de repas"
        Me.grpPreparationReception.Visible = False
        '
        'pnlPreparationReceptionFTP
        '
        Me.pnlPreparationReceptionFTP.BackColor = System.Drawing.Color.Transparent
        Me.pnlPreparationReceptionFTP.Controls.Add(Me.FtpProgressBar)
        Me.pnlPreparationReceptionFTP.Controls.Add(Me.cmdPreparationReceptionFtpTestConnexion)
        Me.pnlPreparationReceptionFTP.Controls.Add(Me.Label16)
        Me.pnlPreparationReceptionFTP.Controls.Add(Me.txtPreparationReceptionFtpUrl)
        Me.pnlPreparationReceptionFTP.Controls.Add(Me.txtPreparationReceptionFtpPwd)
        Me.pnlPreparationReceptionFTP.Controls.Add(Me.Label17)
        Me.pnlPreparationReceptionFTP.Controls.Add(Me.Label15)
        Me.pnlPreparationReceptionFTP.Controls.Add(Me.txtPreparationReceptionFtpLogin)
        Me.pnlPreparationReceptionFTP.Enabled = False
        Me.pnlPreparationReceptionFTP.Location = New System.Drawing.Point(15, 109)
        Me.pnlPreparationReceptionFTP.Name = "pnlPreparationReceptionFTP"
        Me.pnlPreparationReceptionFTP.Size = New System.Drawing.Size(468, 97)
        Me.pnlPreparationReceptionFTP.TabIndex = 3
        '
        'FtpProgressBar
        '
        Me.FtpProgressBar.Location = New System.Drawing.Point(347, 73)
        Me.FtpProgressBar.Name = "FtpProgressBar"
        Me.FtpProgressBar.Size = New System.Drawing.Size(113, 15)
        Me.FtpProgressBar.TabIndex = 7
        Me.FtpProgressBar.Visible = False
        '
        'cmdPreparationReceptionFtpTestConnexion
        '
        Me.cmdPreparationReceptionFtpTestConnexion.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPreparationReceptionFtpTestConnexion.Location = New System.Drawing.Point(346, 49)
        Me.cmdPreparationReceptionFtpTestConnexion.Name = "cmdPreparationReceptionFtpTestConnexion"
        Me.cmdPreparationReceptionFtpTestConnexion.Size = New System.Drawing.Size(115, 24)
        Me.cmdPreparationReceptionFtpTestConnexion.TabIndex = 6
        Me.cmdPreparationReceptionFtpTestConnexion.Text = "Tester la connexion"
        UltraToolTipInfo44.ToolTipText = resources.GetString("UltraToolTipInfo31.ToolTipText")
        Me.ToolTip.SetUltraToolTip(Me.cmdPreparationReceptionFtpTestConnexion, UltraToolTipInfo44)
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(28, 69)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(82, 13)
        Me.Label16.TabIndex = 4
        Me.Label16.Text = "Mot de passe"
        '
        'txtPreparationReceptionFtpUrl
        '
        Me.txtPreparationReceptionFtpUrl.Location = New System.Drawing.Point(214, 6)
        Me.txtPreparationReceptionFtpUrl.Name = "txtPreparationReceptionFtpUrl"
        Me.txtPreparationReceptionFtpUrl.Size = New System.Drawing.Size(247, 21)
        Me.txtPreparationReceptionFtpUrl.TabIndex = 1
        '
        'txtPreparationReceptionFtpPwd
        '
        Me.txtPreparationReceptionFtpPwd.Location = New System.Drawing.Point(214, 66)
        Me.txtPreparationReceptionFtpPwd.Name = "txtPreparationReceptionFtpPwd"
        Me.txtPreparationReceptionFtpPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPreparationReceptionFtpPwd.Size = New System.Drawing.Size(121, 21)
        Me.txtPreparationReceptionFtpPwd.TabIndex = 5
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Location = New System.Drawing.Point(28, 39)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(64, 13)
        Me.Label17.TabIndex = 2
        Me.Label17.Text = "Utilisateur"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(28, 2)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(185, 33)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "URL par défaut pour le fichier de préparation de repas"
        UltraToolTipInfo45.ToolTipText = "Cette adresse doit commencer par ftp://"
        Me.ToolTip.SetUltraToolTip(Me.Label15, UltraToolTipInfo45)
        '
        'txtPreparationReceptionFtpLogin
        '
        Me.txtPreparationReceptionFtpLogin.Location = New System.Drawing.Point(214, 36)
        Me.txtPreparationReceptionFtpLogin.Name = "txtPreparationReceptionFtpLogin"
        Me.txtPreparationReceptionFtpLogin.Size = New System.Drawing.Size(121, 21)
        Me.txtPreparationReceptionFtpLogin.TabIndex = 3
        '
        'pnlPreparationReceptionUSB
        '
        Me.pnlPreparationReceptionUSB.BackColor = System.Drawing.Color.Transparent
        Me.pnlPreparationReceptionUSB.Controls.Add(Me.Label3)
        Me.pnlPreparationReceptionUSB.Controls.Add(Me.txtCheminPrepaRepas)
        Me.pnlPreparationReceptionUSB.Location = New System.Drawing.Point(15, 46)
        Me.pnlPreparationReceptionUSB.Name = "pnlPreparationReceptionUSB"
        Me.pnlPreparationReceptionUSB.Size = New System.Drawing.Size(468, 34)
        Me.pnlPreparationReceptionUSB.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(28, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(185, 30)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Chemin par défaut pour le fichier de préparation de repas"
        '
        'txtCheminPrepaRepas
        '
        Appearance52.BackColor = System.Drawing.SystemColors.Window
        Appearance52.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCheminPrepaRepas.Appearance = Appearance52
        Me.txtCheminPrepaRepas.BackColor = System.Drawing.SystemColors.Window
        EditorButton3.AccessibleDescription = "Parcourrir"
        EditorButton3.AccessibleName = "Parcourrir"
        EditorButton3.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2003ToolbarButton
        EditorButton3.Text = "..."
        Me.txtCheminPrepaRepas.ButtonsRight.Add(EditorButton3)
        Me.txtCheminPrepaRepas.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCheminPrepaRepas.Location = New System.Drawing.Point(214, 6)
        Me.txtCheminPrepaRepas.Name = "txtCheminPrepaRepas"
        Me.txtCheminPrepaRepas.Size = New System.Drawing.Size(247, 22)
        Me.txtCheminPrepaRepas.TabIndex = 1
        '
        'optPreparationReceptionFTP
        '
        Me.optPreparationReceptionFTP.AutoSize = True
        Me.optPreparationReceptionFTP.BackColor = System.Drawing.Color.Transparent
        Me.optPreparationReceptionFTP.Location = New System.Drawing.Point(15, 86)
        Me.optPreparationReceptionFTP.Name = "optPreparationReceptionFTP"
        Me.optPreparationReceptionFTP.Size = New System.Drawing.Size(68, 17)
        Me.optPreparationReceptionFTP.TabIndex = 2
        Me.optPreparationReceptionFTP.Text = "Par FTP"
        Me.optPreparationReceptionFTP.UseVisualStyleBackColor = False
        '
        'optPreparationReceptionUSB
        '
        Me.optPreparationReceptionUSB.AutoSize = True
        Me.optPreparationReceptionUSB.BackColor = System.Drawing.Color.Transparent
        Me.optPreparationReceptionUSB.Checked = True
        Me.optPreparationReceptionUSB.Location = New System.Drawing.Point(15, 25)
        Me.optPreparationReceptionUSB.Name = "optPreparationReceptionUSB"
        Me.optPreparationReceptionUSB.Size = New System.Drawing.Size(92, 17)
        Me.optPreparationReceptionUSB.TabIndex = 0
        Me.optPreparationReceptionUSB.TabStop = True
        Me.optPreparationReceptionUSB.Text = "Par clé USB"
        Me.optPreparationReceptionUSB.UseVisualStyleBackColor = False
        '
        'grpSelf
        '
        Appearance53.BackColor = System.Drawing.Color.Transparent
        Me.grpSelf.Appearance = Appearance53
        Me.grpSelf.Controls.Add(Me.chkSelfLecteurPortable)
        Me.grpSelf.Controls.Add(Me.chkSelfPreparationReception)
        Appearance54.ForeColor = System.Drawing.Color.Blue
        Appearance54.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpSelf.HeaderAppearance = Appearance54
        Me.grpSelf.Location = New System.Drawing.Point(12, 13)
        Me.grpSelf.Name = "grpSelf"
        Me.grpSelf.Size = New System.Drawing.Size(489, 85)
        Me.grpSelf.TabIndex = 2
        Me.grpSelf.Text = "Options du Self"
        '
        'chkSelfLecteurPortable
        '
        Me.chkSelfLecteurPortable.BackColor = System.Drawing.Color.Transparent
        Me.chkSelfLecteurPortable.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSelfLecteurPortable.Location = New System.Drawing.Point(28, 29)
        Me.chkSelfLecteurPortable.Name = "chkSelfLecteurPortable"
        Me.chkSelfLecteurPortable.Size = New System.Drawing.Size(264, 18)
        Me.chkSelfLecteurPortable.TabIndex = 0
        Me.chkSelfLecteurPortable.Text = "Activer la gestion du lecteur portable"
        UltraToolTipInfo46.ToolTipText = "Affiche le bouton de gestion du lecteur portable dans la barre de boutons"
        Me.ToolTip.SetUltraToolTip(Me.chkSelfLecteurPortable, UltraToolTipInfo46)
        Me.chkSelfLecteurPortable.UseVisualStyleBackColor = False
        '
        'chkSelfPreparationReception
        '
        Me.chkSelfPreparationReception.BackColor = System.Drawing.Color.Transparent
        Me.chkSelfPreparationReception.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSelfPreparationReception.Location = New System.Drawing.Point(28, 48)
        Me.chkSelfPreparationReception.Name = "chkSelfPreparationReception"
        Me.chkSelfPreparationReception.Size = New System.Drawing.Size(390, 18)
        Me.chkSelfPreparationReception.TabIndex = 1
        Me.chkSelfPreparationReception.Text = "Activer la gestion du self par préparation / réception de repas"
        UltraToolTipInfo47.ToolTipText = "Affiche les boutons de préparation et de réception de repas dans la barre de boutons"
        Me.ToolTip.SetUltraToolTip(Me.chkSelfPreparationReception, UltraToolTipInfo47)
        Me.chkSelfPreparationReception.UseVisualStyleBackColor = False
        '
        'tabPageRolmre
        '
        Me.tabPageRolmre.Controls.Add(Me.chkRolmre)
        Me.tabPageRolmre.Controls.Add(Me.grpRolmre)
        Me.tabPageRolmre.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageRolmre.Name = "tabPageRolmre"
        Me.tabPageRolmre.Size = New System.Drawing.Size(615, 521)
        '
        'chkRolmre
        '
        Me.chkRolmre.BackColor = System.Drawing.Color.Transparent
        Me.chkRolmre.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRolmre.Location = New System.Drawing.Point(36, 15)
        Me.chkRolmre.Name = "chkRolmre"
        Me.chkRolmre.Size = New System.Drawing.Size(259, 19)
        Me.chkRolmre.TabIndex = 0
        Me.chkRolmre.Text = "Exporter les factures au format ROLMRE"
        Me.chkRolmre.UseVisualStyleBackColor = False
        '
        'grpRolmre
        '
        Me.grpRolmre.BackColor = System.Drawing.Color.Transparent
        Me.grpRolmre.Controls.Add(Me.txtRolmreNumTitre)
        Me.grpRolmre.Controls.Add(Me.lblTitreRolmreNumTitre)
        Me.grpRolmre.Controls.Add(Me.txtRolmreNumPremiereDette)
        Me.grpRolmre.Controls.Add(Me.lblTitreRolmreNumPremiereDette)
        Me.grpRolmre.Controls.Add(Me.txtRolmreNumRole)
        Me.grpRolmre.Controls.Add(Me.lblTitreRolmreNumRole)
        Me.grpRolmre.Controls.Add(Me.txtRolmreCodeRecette)
        Me.grpRolmre.Controls.Add(Me.lblTitreRolmreCodeRecette)
        Me.grpRolmre.Controls.Add(Me.txtRolmreNatureRole)
        Me.grpRolmre.Controls.Add(Me.lblTitreRolmreNatureRole)
        Me.grpRolmre.Controls.Add(Me.txtRolmreCodeCollectivite)
        Me.grpRolmre.Controls.Add(Me.lblTitreRolmreCodeCollectivite)
        Me.grpRolmre.Controls.Add(Me.txtRolmreImputation)
        Me.grpRolmre.Controls.Add(Me.lblTitreRolmreImputation)
        Me.grpRolmre.Location = New System.Drawing.Point(24, 17)
        Me.grpRolmre.Name = "grpRolmre"
        Me.grpRolmre.Size = New System.Drawing.Size(467, 242)
        Me.grpRolmre.TabIndex = 1
        Me.grpRolmre.TabStop = False
        Me.grpRolmre.Text = "                                                               "
        '
        'txtRolmreNumTitre
        '
        Me.txtRolmreNumTitre.Location = New System.Drawing.Point(124, 139)
        Me.txtRolmreNumTitre.MaxLength = 10
        Me.txtRolmreNumTitre.Name = "txtRolmreNumTitre"
        Me.txtRolmreNumTitre.Size = New System.Drawing.Size(75, 22)
        Me.txtRolmreNumTitre.TabIndex = 9
        UltraToolTipInfo48.ToolTipText = "Le numéro de titre et le numéro de dette" & vbCrLf & "seront imprimés sur la facture sou la forme :" & vbCrLf & "Code facture : [n° Titre] / [n° Dette]"
        Me.ToolTip.SetUltraToolTip(Me.txtRolmreNumTitre, UltraToolTipInfo48)
        '
        'lblTitreRolmreNumTitre
        '
        Me.lblTitreRolmreNumTitre.AutoSize = True
        Me.lblTitreRolmreNumTitre.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreRolmreNumTitre.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreRolmreNumTitre.Location = New System.Drawing.Point(17, 143)
        Me.lblTitreRolmreNumTitre.Name = "lblTitreRolmreNumTitre"
        Me.lblTitreRolmreNumTitre.Size = New System.Drawing.Size(100, 13)
        Me.lblTitreRolmreNumTitre.TabIndex = 8
        Me.lblTitreRolmreNumTitre.Text = "Numéro de Titre"
        UltraToolTipInfo49.ToolTipText = "Le numéro de titre et le numéro de dette" & vbCrLf & "seront imprimés sur la facture sou la forme :" & vbCrLf & "Code facture : [n° Titre] / [n° Dette]"
        Me.ToolTip.SetUltraToolTip(Me.lblTitreRolmreNumTitre, UltraToolTipInfo49)
        '
        'txtRolmreNumPremiereDette
        '
        Me.txtRolmreNumPremiereDette.Location = New System.Drawing.Point(124, 210)
        Me.txtRolmreNumPremiereDette.MaxLength = 9
        Me.txtRolmreNumPremiereDette.Name = "txtRolmreNumPremiereDette"
        Me.txtRolmreNumPremiereDette.Size = New System.Drawing.Size(75, 22)
        Me.txtRolmreNumPremiereDette.TabIndex = 13
        UltraToolTipInfo50.ToolTipText = "Le numéro de titre et le numéro de dette" & vbCrLf & "seront imprimés sur la facture sou la forme :" & vbCrLf & "Code facture : [n° Titre] / [n° Dette]"
        Me.ToolTip.SetUltraToolTip(Me.txtRolmreNumPremiereDette, UltraToolTipInfo50)
        '
        'lblTitreRolmreNumPremiereDette
        '
        Me.lblTitreRolmreNumPremiereDette.AutoSize = True
        Me.lblTitreRolmreNumPremiereDette.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreRolmreNumPremiereDette.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreRolmreNumPremiereDette.Location = New System.Drawing.Point(17, 214)
        Me.lblTitreRolmreNumPremiereDette.Name = "lblTitreRolmreNumPremiereDette"
        Me.lblTitreRolmreNumPremiereDette.Size = New System.Drawing.Size(96, 13)
        Me.lblTitreRolmreNumPremiereDette.TabIndex = 12
        Me.lblTitreRolmreNumPremiereDette.Text = "Prochaine dette"
        UltraToolTipInfo51.ToolTipText = "Le numéro de titre et le numéro de dette" & vbCrLf & "seront imprimés sur la facture sou la forme :" & vbCrLf & "Code facture : [n° Titre] / [n° Dette]"
        Me.ToolTip.SetUltraToolTip(Me.lblTitreRolmreNumPremiereDette, UltraToolTipInfo51)
        '
        'txtRolmreNumRole
        '
        Me.txtRolmreNumRole.Location = New System.Drawing.Point(124, 182)
        Me.txtRolmreNumRole.MaxLength = 2
        Me.txtRolmreNumRole.Name = "txtRolmreNumRole"
        Me.txtRolmreNumRole.Size = New System.Drawing.Size(28, 22)
        Me.txtRolmreNumRole.TabIndex = 11
        '
        'lblTitreRolmreNumRole
        '
        Me.lblTitreRolmreNumRole.AutoSize = True
        Me.lblTitreRolmreNumRole.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreRolmreNumRole.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreRolmreNumRole.Location = New System.Drawing.Point(17, 186)
        Me.lblTitreRolmreNumRole.Name = "lblTitreRolmreNumRole"
        Me.lblTitreRolmreNumRole.Size = New System.Drawing.Size(82, 13)
        Me.lblTitreRolmreNumRole.TabIndex = 10
        Me.lblTitreRolmreNumRole.Text = "Prochain rôle"
        '
        'txtRolmreCodeRecette
        '
        Me.txtRolmreCodeRecette.Location = New System.Drawing.Point(124, 83)
        Me.txtRolmreCodeRecette.MaxLength = 2
        Me.txtRolmreCodeRecette.Name = "txtRolmreCodeRecette"
        Me.txtRolmreCodeRecette.Size = New System.Drawing.Size(28, 22)
        Me.txtRolmreCodeRecette.TabIndex = 5
        '
        'lblTitreRolmreCodeRecette
        '
        Me.lblTitreRolmreCodeRecette.AutoSize = True
        Me.lblTitreRolmreCodeRecette.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreRolmreCodeRecette.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreRolmreCodeRecette.Location = New System.Drawing.Point(17, 87)
        Me.lblTitreRolmreCodeRecette.Name = "lblTitreRolmreCodeRecette"
        Me.lblTitreRolmreCodeRecette.Size = New System.Drawing.Size(81, 13)
        Me.lblTitreRolmreCodeRecette.TabIndex = 4
        Me.lblTitreRolmreCodeRecette.Text = "Code recette"
        '
        'txtRolmreNatureRole
        '
        Appearance55.FontData.Name = "Verdana"
        Me.txtRolmreNatureRole.Appearance = Appearance55
        Me.txtRolmreNatureRole.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.[Integer]
        Me.txtRolmreNatureRole.InputMask = "99"
        Me.txtRolmreNatureRole.Location = New System.Drawing.Point(124, 56)
        Me.txtRolmreNatureRole.Name = "txtRolmreNatureRole"
        Me.txtRolmreNatureRole.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtRolmreNatureRole.Size = New System.Drawing.Size(28, 21)
        Me.txtRolmreNatureRole.TabIndex = 3
        '
        'lblTitreRolmreNatureRole
        '
        Me.lblTitreRolmreNatureRole.AutoSize = True
        Me.lblTitreRolmreNatureRole.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreRolmreNatureRole.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreRolmreNatureRole.Location = New System.Drawing.Point(17, 60)
        Me.lblTitreRolmreNatureRole.Name = "lblTitreRolmreNatureRole"
        Me.lblTitreRolmreNatureRole.Size = New System.Drawing.Size(89, 13)
        Me.lblTitreRolmreNatureRole.TabIndex = 2
        Me.lblTitreRolmreNatureRole.Text = "Nature du rôle"
        '
        'txtRolmreCodeCollectivite
        '
        Me.txtRolmreCodeCollectivite.Location = New System.Drawing.Point(124, 28)
        Me.txtRolmreCodeCollectivite.MaxLength = 2
        Me.txtRolmreCodeCollectivite.Name = "txtRolmreCodeCollectivite"
        Me.txtRolmreCodeCollectivite.Size = New System.Drawing.Size(28, 22)
        Me.txtRolmreCodeCollectivite.TabIndex = 1
        '
        'lblTitreRolmreCodeCollectivite
        '
        Me.lblTitreRolmreCodeCollectivite.AutoSize = True
        Me.lblTitreRolmreCodeCollectivite.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreRolmreCodeCollectivite.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreRolmreCodeCollectivite.Location = New System.Drawing.Point(17, 32)
        Me.lblTitreRolmreCodeCollectivite.Name = "lblTitreRolmreCodeCollectivite"
        Me.lblTitreRolmreCodeCollectivite.Size = New System.Drawing.Size(101, 13)
        Me.lblTitreRolmreCodeCollectivite.TabIndex = 0
        Me.lblTitreRolmreCodeCollectivite.Text = "Code collectivité"
        '
        'txtRolmreImputation
        '
        Me.txtRolmreImputation.Location = New System.Drawing.Point(124, 111)
        Me.txtRolmreImputation.MaxLength = 23
        Me.txtRolmreImputation.Name = "txtRolmreImputation"
        Me.txtRolmreImputation.Size = New System.Drawing.Size(75, 22)
        Me.txtRolmreImputation.TabIndex = 7
        '
        'lblTitreRolmreImputation
        '
        Me.lblTitreRolmreImputation.AutoSize = True
        Me.lblTitreRolmreImputation.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreRolmreImputation.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreRolmreImputation.Location = New System.Drawing.Point(17, 115)
        Me.lblTitreRolmreImputation.Name = "lblTitreRolmreImputation"
        Me.lblTitreRolmreImputation.Size = New System.Drawing.Size(69, 13)
        Me.lblTitreRolmreImputation.TabIndex = 6
        Me.lblTitreRolmreImputation.Text = "Imputation"
        '
        'tabPageService
        '
        Me.tabPageService.Controls.Add(Me.grpSvgBDD)
        Me.tabPageService.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageService.Name = "tabPageService"
        Me.tabPageService.Size = New System.Drawing.Size(615, 521)
        '
        'grpSvgBDD
        '
        Appearance56.BackColor = System.Drawing.Color.Transparent
        Me.grpSvgBDD.Appearance = Appearance56
        Me.grpSvgBDD.Controls.Add(Me.grpUserSvgBdd)
        Me.grpSvgBDD.Controls.Add(Me.txtSaveAutoLocalHeure)
        Me.grpSvgBDD.Controls.Add(Me.txtCheminSauvegarde)
        Me.grpSvgBDD.Controls.Add(Me.chkSaveAutoLocal)
        Me.grpSvgBDD.Controls.Add(Me.lblTitreCheminSauvegarde)
        Appearance57.ForeColor = System.Drawing.Color.Blue
        Appearance57.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpSvgBDD.HeaderAppearance = Appearance57
        Me.grpSvgBDD.Location = New System.Drawing.Point(23, 20)
        Me.grpSvgBDD.Name = "grpSvgBDD"
        Me.grpSvgBDD.Size = New System.Drawing.Size(570, 215)
        Me.grpSvgBDD.TabIndex = 8
        Me.grpSvgBDD.Text = "Sauvegarde de la Base de données"
        '
        'grpUserSvgBdd
        '
        Appearance58.BackColor = System.Drawing.Color.Transparent
        Me.grpUserSvgBdd.Appearance = Appearance58
        Me.grpUserSvgBdd.Controls.Add(Me.cmdTesterSauvegardeUser)
        Me.grpUserSvgBdd.Controls.Add(Me.txtSauvegardeUser)
        Me.grpUserSvgBdd.Controls.Add(Me.txtSauvegardeDomain)
        Me.grpUserSvgBdd.Controls.Add(Me.Label18)
        Me.grpUserSvgBdd.Controls.Add(Me.Label20)
        Me.grpUserSvgBdd.Controls.Add(Me.txtSauvegardePwd)
        Me.grpUserSvgBdd.Controls.Add(Me.Label19)
        Appearance59.ForeColor = System.Drawing.Color.Blue
        Appearance59.ForeColorDisabled = System.Drawing.Color.Blue
        Me.grpUserSvgBdd.HeaderAppearance = Appearance59
        Me.grpUserSvgBdd.Location = New System.Drawing.Point(16, 86)
        Me.grpUserSvgBdd.Name = "grpUserSvgBdd"
        Me.grpUserSvgBdd.Size = New System.Drawing.Size(538, 111)
        Me.grpUserSvgBdd.TabIndex = 4
        Me.grpUserSvgBdd.Text = "Effectuer cette copie de sauvegarde en utilisant les droits de l'utilisateur suivant"
        '
        'cmdTesterSauvegardeUser
        '
        Me.cmdTesterSauvegardeUser.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdTesterSauvegardeUser.Location = New System.Drawing.Point(370, 40)
        Me.cmdTesterSauvegardeUser.Name = "cmdTesterSauvegardeUser"
        Me.cmdTesterSauvegardeUser.Size = New System.Drawing.Size(132, 39)
        Me.cmdTesterSauvegardeUser.TabIndex = 6
        Me.cmdTesterSauvegardeUser.Text = "Tester l'accès avec cette authentification"
        UltraToolTipInfo52.ToolTipText = "Test du bon fonctionnement du moteur de données."
        Me.ToolTip.SetUltraToolTip(Me.cmdTesterSauvegardeUser, UltraToolTipInfo52)
        '
        'txtSauvegardeUser
        '
        Me.txtSauvegardeUser.Location = New System.Drawing.Point(105, 22)
        Me.txtSauvegardeUser.Name = "txtSauvegardeUser"
        Me.txtSauvegardeUser.Size = New System.Drawing.Size(213, 22)
        Me.txtSauvegardeUser.TabIndex = 1
        UltraToolTipInfo53.ToolTipTitle = "Mot de passe pour la mise à jour via Internet."
        Me.ToolTip.SetUltraToolTip(Me.txtSauvegardeUser, UltraToolTipInfo53)
        '
        'txtSauvegardeDomain
        '
        Me.txtSauvegardeDomain.Location = New System.Drawing.Point(105, 50)
        Me.txtSauvegardeDomain.Name = "txtSauvegardeDomain"
        Me.txtSauvegardeDomain.Size = New System.Drawing.Size(213, 22)
        Me.txtSauvegardeDomain.TabIndex = 3
        UltraToolTipInfo54.ToolTipTitle = "Mot de passe pour la mise à jour via Internet."
        Me.ToolTip.SetUltraToolTip(Me.txtSauvegardeDomain, UltraToolTipInfo54)
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(21, 82)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(82, 20)
        Me.Label18.TabIndex = 4
        Me.Label18.Text = "Mot de passe"
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(21, 54)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(82, 20)
        Me.Label20.TabIndex = 2
        Me.Label20.Text = "Domaine"
        '
        'txtSauvegardePwd
        '
        Me.txtSauvegardePwd.Location = New System.Drawing.Point(105, 78)
        Me.txtSauvegardePwd.Name = "txtSauvegardePwd"
        Me.txtSauvegardePwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSauvegardePwd.Size = New System.Drawing.Size(213, 22)
        Me.txtSauvegardePwd.TabIndex = 5
        UltraToolTipInfo55.ToolTipTitle = "Mot de passe pour la mise à jour via Internet."
        Me.ToolTip.SetUltraToolTip(Me.txtSauvegardePwd, UltraToolTipInfo55)
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(21, 26)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(82, 20)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Utilisateur"
        '
        'txtSaveAutoLocalHeure
        '
        Me.txtSaveAutoLocalHeure.EditAs = Infragistics.Win.UltraWinMaskedEdit.EditAsType.Time
        Me.txtSaveAutoLocalHeure.Enabled = False
        Me.txtSaveAutoLocalHeure.Location = New System.Drawing.Point(334, 24)
        Me.txtSaveAutoLocalHeure.Name = "txtSaveAutoLocalHeure"
        Me.txtSaveAutoLocalHeure.Nullable = False
        Me.txtSaveAutoLocalHeure.Size = New System.Drawing.Size(60, 21)
        Me.txtSaveAutoLocalHeure.SpinButtonDisplayStyle = Infragistics.Win.SpinButtonDisplayStyle.OnRight
        Me.txtSaveAutoLocalHeure.TabIndex = 1
        Me.txtSaveAutoLocalHeure.Text = "01:00"
        '
        'txtCheminSauvegarde
        '
        Appearance60.BackColor = System.Drawing.SystemColors.Window
        Appearance60.BackColorDisabled = System.Drawing.SystemColors.Window
        Appearance60.ForeColor = System.Drawing.SystemColors.WindowText
        Appearance60.ForeColorDisabled = System.Drawing.SystemColors.WindowText
        Me.txtCheminSauvegarde.Appearance = Appearance60
        Me.txtCheminSauvegarde.BackColor = System.Drawing.SystemColors.Window
        EditorButton4.AccessibleDescription = "Parcourrir"
        EditorButton4.AccessibleName = "Parcourrir"
        EditorButton4.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2003ToolbarButton
        EditorButton4.Text = "..."
        Me.txtCheminSauvegarde.ButtonsRight.Add(EditorButton4)
        Me.txtCheminSauvegarde.Enabled = False
        Me.txtCheminSauvegarde.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCheminSauvegarde.Location = New System.Drawing.Point(239, 58)
        Me.txtCheminSauvegarde.Name = "txtCheminSauvegarde"
        Me.txtCheminSauvegarde.Size = New System.Drawing.Size(315, 22)
        Me.txtCheminSauvegarde.TabIndex = 3
        UltraToolTipInfo56.ToolTipText = resources.GetString("UltraToolTipInfo43.ToolTipText")
        Me.ToolTip.SetUltraToolTip(Me.txtCheminSauvegarde, UltraToolTipInfo56)
        '
        'chkSaveAutoLocal
        '
        Me.chkSaveAutoLocal.BackColor = System.Drawing.Color.Transparent
        Me.chkSaveAutoLocal.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSaveAutoLocal.Location = New System.Drawing.Point(16, 27)
        Me.chkSaveAutoLocal.Name = "chkSaveAutoLocal"
        Me.chkSaveAutoLocal.Size = New System.Drawing.Size(318, 17)
        Me.chkSaveAutoLocal.TabIndex = 0
        Me.chkSaveAutoLocal.Text = "Faire une sauvegarde automatique tous les jours à "
        Me.chkSaveAutoLocal.UseVisualStyleBackColor = False
        '
        'lblTitreCheminSauvegarde
        '
        Me.lblTitreCheminSauvegarde.BackColor = System.Drawing.Color.Transparent
        Me.lblTitreCheminSauvegarde.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.lblTitreCheminSauvegarde.Location = New System.Drawing.Point(13, 62)
        Me.lblTitreCheminSauvegarde.Name = "lblTitreCheminSauvegarde"
        Me.lblTitreCheminSauvegarde.Size = New System.Drawing.Size(220, 16)
        Me.lblTitreCheminSauvegarde.TabIndex = 2
        Me.lblTitreCheminSauvegarde.Text = "Chemin de recopie de la sauvegarde"
        '
        'tabOptions
        '
        Me.tabOptions.Controls.Add(Me.tabSharedOptions)
        Me.tabOptions.Controls.Add(Me.tabPageAffichage)
        Me.tabOptions.Controls.Add(Me.tabPageEditions)
        Me.tabOptions.Controls.Add(Me.tabPageGeneral)
        Me.tabOptions.Controls.Add(Me.tabPageMateriel)
        Me.tabOptions.Controls.Add(Me.tabPageSelf)
        Me.tabOptions.Controls.Add(Me.tabPageRolmre)
        Me.tabOptions.Controls.Add(Me.tabPageService)
        Me.tabOptions.Controls.Add(Me.UltraTabPageControl1)
        Me.tabOptions.Location = New System.Drawing.Point(165, 15)
        Me.tabOptions.Name = "tabOptions"
        Me.tabOptions.SharedControlsPage = Me.tabSharedOptions
        Me.tabOptions.ShowTabListButton = Infragistics.Win.DefaultableBoolean.[False]
        Me.tabOptions.Size = New System.Drawing.Size(619, 547)
        Me.tabOptions.TabIndex = 1
        Me.tabOptions.TabLayoutStyle = Infragistics.Win.UltraWinTabs.TabLayoutStyle.SingleRowSizeToFit
        UltraTab1.Key = "general"
        UltraTab1.TabPage = Me.tabPageGeneral
        UltraTab1.Text = "Général"
        UltraTab2.Key = "affichage"
        UltraTab2.TabPage = Me.tabPageAffichage
        UltraTab2.Text = "Affichage"
        UltraTab3.Key = "edition"
        UltraTab3.TabPage = Me.tabPageEditions
        UltraTab3.Text = "Editions"
        UltraTab4.Key = "materiel"
        UltraTab4.TabPage = Me.tabPageMateriel
        UltraTab4.Text = "Matériel"
        UltraTab5.Key = "messagerie"
        UltraTab5.TabPage = Me.UltraTabPageControl1
        UltraTab5.Text = "Messagerie"
        UltraTab6.Key = "self"
        UltraTab6.TabPage = Me.tabPageSelf
        UltraTab6.Text = "Self"
        UltraTab7.Key = "facture"
        UltraTab7.TabPage = Me.tabPageRolmre
        UltraTab7.Text = "Factures"
        UltraTab8.Key = "service"
        UltraTab8.TabPage = Me.tabPageService
        UltraTab8.Text = "Service"
        Me.tabOptions.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab5, UltraTab6, UltraTab7, UltraTab8})
        Me.tabOptions.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.tabOptions.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.VisualStudio2005
        '
        'tabSharedOptions
        '
        Me.tabSharedOptions.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabSharedOptions.Name = "tabSharedOptions"
        Me.tabSharedOptions.Size = New System.Drawing.Size(615, 521)
        '
        'ErrorProvider
        '
        Me.ErrorProvider.BlinkRate = 150
        Me.ErrorProvider.ContainerControl = Me
        '
        'ToolTip
        '
        Me.ToolTip.AutoPopDelay = 15000
        Me.ToolTip.ContainingControl = Me
        Me.ToolTip.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.BalloonTip
        Me.ToolTip.InitialDelay = 200
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdAnnuler.Location = New System.Drawing.Point(800, 74)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(78, 28)
        Me.cmdAnnuler.TabIndex = 3
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.Color.Transparent
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdOk.Location = New System.Drawing.Point(800, 33)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(78, 33)
        Me.cmdOk.TabIndex = 2
        '
        'frmOptions
        '
        Me.ClientSize = New System.Drawing.Size(890, 569)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.tabOptions)
        Me.Name = "frmOptions"
        Me.Text = " Options"
        Me.Titre = "Configuration des options"
        Me.Controls.SetChildIndex(Me.tabOptions, 0)
        Me.Controls.SetChildIndex(Me.cmdOk, 0)
        Me.Controls.SetChildIndex(Me.cmdAnnuler, 0)
        Me.tabPageGeneral.ResumeLayout(False)
        CType(Me.grpEnvironnement, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpEnvironnement.ResumeLayout(False)
        Me.grpEnvironnement.PerformLayout()
        CType(Me.cboLangue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpParamRegionaux, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpParamRegionaux.ResumeLayout(False)
        CType(Me.grpInternet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpInternet.ResumeLayout(False)
        Me.grpInternet.PerformLayout()
        CType(Me.txtMdpMajNet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpBDD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBDD.ResumeLayout(False)
        Me.grpBDD.PerformLayout()
        CType(Me.txtPortServerBDD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpReseau, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpReseau.ResumeLayout(False)
        Me.grpReseau.PerformLayout()
        CType(Me.txtCheminReseau, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageAffichage.ResumeLayout(False)
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        CType(Me.grpDemarrage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDemarrage.ResumeLayout(False)
        Me.grpDemarrage.PerformLayout()
        CType(Me.cboFenetreStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboOngletStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTriStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEtabStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAffichage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpAffichage.ResumeLayout(False)
        Me.grpAffichage.PerformLayout()
        CType(Me.cboFondEcran, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageEditions.ResumeLayout(False)
        Me.tabPageEditions.PerformLayout()
        CType(Me.cboUsage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpEdition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpEdition.ResumeLayout(False)
        Me.grpEdition.PerformLayout()
        CType(Me.txtMaxBE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCheminExport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageMateriel.ResumeLayout(False)
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.pnlImprimante.ResumeLayout(False)
        Me.pnlImprimante.PerformLayout()
        CType(Me.txtImprimanteCOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpLecteurBiometrie, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLecteurBiometrie.ResumeLayout(False)
        Me.grpLecteurBiometrie.PerformLayout()
        CType(Me.txtBiometriePic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBiometrieCOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpRetard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRetard.ResumeLayout(False)
        Me.grpRetard.PerformLayout()
        CType(Me.cboPcCentral, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPicRetard.ResumeLayout(False)
        Me.pnlPicRetard.PerformLayout()
        CType(Me.txtRetardPic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpLecteurConsultation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLecteurConsultation.ResumeLayout(False)
        Me.grpLecteurConsultation.PerformLayout()
        CType(Me.cboLecteurConsult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtConsultCOM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpLecteurCheque, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpLecteurCheque.ResumeLayout(False)
        Me.grpLecteurCheque.PerformLayout()
        CType(Me.txtChequeOrdre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtChequeCOM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tabPageSelf.ResumeLayout(False)
        CType(Me.grpPreparationReception, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPreparationReception.ResumeLayout(False)
        Me.grpPreparationReception.PerformLayout()
        Me.pnlPreparationReceptionFTP.ResumeLayout(False)
        Me.pnlPreparationReceptionFTP.PerformLayout()
        Me.pnlPreparationReceptionUSB.ResumeLayout(False)
        Me.pnlPreparationReceptionUSB.PerformLayout()
        CType(Me.txtCheminPrepaRepas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSelf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSelf.ResumeLayout(False)
        Me.tabPageRolmre.ResumeLayout(False)
        Me.grpRolmre.ResumeLayout(False)
        Me.grpRolmre.PerformLayout()
        CType(Me.txtRolmreNumTitre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRolmreNumPremiereDette, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRolmreNumRole, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRolmreCodeRecette, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRolmreCodeCollectivite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRolmreImputation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageService.ResumeLayout(False)
        CType(Me.grpSvgBDD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSvgBDD.ResumeLayout(False)
        Me.grpSvgBDD.PerformLayout()
        CType(Me.grpUserSvgBdd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpUserSvgBdd.ResumeLayout(False)
        Me.grpUserSvgBdd.PerformLayout()
        CType(Me.txtSauvegardeUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSauvegardeDomain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSauvegardePwd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCheminSauvegarde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabOptions.ResumeLayout(False)
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tabPageGeneral As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grpEnvironnement As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkMultiInstance As System.Windows.Forms.CheckBox
    Friend WithEvents chkTranfertZero As System.Windows.Forms.CheckBox
    Friend WithEvents lblTitreLangue As System.Windows.Forms.Label
    Friend WithEvents chkConfirmQuitter As System.Windows.Forms.CheckBox
    Friend WithEvents chkNotSaveMdp As System.Windows.Forms.CheckBox
    Friend WithEvents chkBlocOrderPcDistant As System.Windows.Forms.CheckBox
    Friend WithEvents cboLangue As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents grpParamRegionaux As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmdParametresRegionaux As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblTitreSymboleMonetaire As System.Windows.Forms.Label
    Friend WithEvents lblSymboleMonetaire As System.Windows.Forms.Label
    Friend WithEvents lblFormatHeure As System.Windows.Forms.Label
    Friend WithEvents lblTitreFormatHeure As System.Windows.Forms.Label
    Friend WithEvents lblFormatDate As System.Windows.Forms.Label
    Friend WithEvents lblTitreFormatDate As System.Windows.Forms.Label
    Friend WithEvents lblLangue As System.Windows.Forms.Label
    Friend WithEvents lblTitreParamLangue As System.Windows.Forms.Label
    Friend WithEvents lblMilliers As System.Windows.Forms.Label
    Friend WithEvents lblTitreParamMilliers As System.Windows.Forms.Label
    Friend WithEvents lblDecimal As System.Windows.Forms.Label
    Friend WithEvents lblTitreDecimal As System.Windows.Forms.Label
    Friend WithEvents grpInternet As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkCheckUpdateInternet As System.Windows.Forms.CheckBox
    Friend WithEvents txtMdpMajNet As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreMdpMajNet As System.Windows.Forms.Label
    Friend WithEvents cmdTestMajNet As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grpBDD As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtIpServerBDD As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents lblTitreIpServerBDD As System.Windows.Forms.Label
    Friend WithEvents lblTitrePortServerBDD As System.Windows.Forms.Label
    Friend WithEvents txtPortServerBDD As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents cmdTestConnexion As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grpReseau As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtCheminReseau As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreCheminReseau As System.Windows.Forms.Label
    Friend WithEvents tabPageAffichage As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmdTesterVeille As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdConfigurerVeille As Infragistics.Win.Misc.UltraButton
    Friend WithEvents chkVeilleTS As System.Windows.Forms.CheckBox
    Friend WithEvents grpDemarrage As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblTitreFenetreStart As System.Windows.Forms.Label
    Friend WithEvents cboFenetreStart As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblTitreOngletStart As System.Windows.Forms.Label
    Friend WithEvents cboOngletStart As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblTitreTriStart As System.Windows.Forms.Label
    Friend WithEvents cboTriStart As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblTitreEtabStart As System.Windows.Forms.Label
    Friend WithEvents cboEtabStart As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents grpAffichage As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkNotifImprimante As System.Windows.Forms.CheckBox
    Friend WithEvents chkVisuLastEncaissEncaisser As System.Windows.Forms.CheckBox
    Friend WithEvents chkVisuCalculatriceRepasEncaisser As System.Windows.Forms.CheckBox
    Friend WithEvents chkVisuPresenceSousFormeAbsence As System.Windows.Forms.CheckBox
    Friend WithEvents chkVisuFiltreGeneral As System.Windows.Forms.CheckBox
    Friend WithEvents chkVisuPhoto As System.Windows.Forms.CheckBox
    Friend WithEvents lblTitreFondEcran As System.Windows.Forms.Label
    Friend WithEvents chkAstuceStart As System.Windows.Forms.CheckBox
    Friend WithEvents cboFondEcran As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkVisuPendule As System.Windows.Forms.CheckBox
    Friend WithEvents chkVisuDivisionSortante As System.Windows.Forms.CheckBox
    Friend WithEvents tabPageEditions As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cboUsage As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents grpEdition As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkEntete As System.Windows.Forms.CheckBox
    Friend WithEvents txtMaxBE As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents chkVisuEtat As System.Windows.Forms.CheckBox
    Friend WithEvents lblTitreMaxBE As System.Windows.Forms.Label
    Friend WithEvents lblTitreCheminExport As System.Windows.Forms.Label
    Friend WithEvents txtCheminExport As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tabPageMateriel As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraPictureBox6 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents pnlImprimante As System.Windows.Forms.Panel
    Friend WithEvents txtImprimanteCOM As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cboImprimanteType As VELRELIA.ControlsLook.TS_ImprimanteTicket
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents grpLecteurBiometrie As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtBiometriePic As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtBiometrieCOM As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents UltraPictureBox4 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents grpRetard As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboPcCentral As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblTitreRetardPrint As System.Windows.Forms.Label
    Friend WithEvents UltraPictureBox2 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnlPicRetard As Iocomp.Instrumentation.Professional.Panel
    Friend WithEvents txtRetardPic As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblTitreRetardPic As System.Windows.Forms.Label
    Friend WithEvents grpLecteurConsultation As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboLecteurConsult As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtConsultCOM As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents chkConsultActive As System.Windows.Forms.CheckBox
    Friend WithEvents lblConsultCOM As System.Windows.Forms.Label
    Friend WithEvents grpLecteurCheque As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtChequeOrdre As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents chkChequeActiveEcoutePermanenteSansF11 As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtChequeCOM As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents chkChequeActive As System.Windows.Forms.CheckBox
    Friend WithEvents lblChequeCOM As System.Windows.Forms.Label
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents UltraPictureBox3 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lnkMaConfig As System.Windows.Forms.LinkLabel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tabPageSelf As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grpPreparationReception As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents pnlPreparationReceptionFTP As System.Windows.Forms.Panel
    Friend WithEvents FtpProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents cmdPreparationReceptionFtpTestConnexion As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtPreparationReceptionFtpUrl As System.Windows.Forms.TextBox
    Friend WithEvents txtPreparationReceptionFtpPwd As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtPreparationReceptionFtpLogin As System.Windows.Forms.TextBox
    Friend WithEvents pnlPreparationReceptionUSB As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCheminPrepaRepas As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents optPreparationReceptionFTP As System.Windows.Forms.RadioButton
    Friend WithEvents optPreparationReceptionUSB As System.Windows.Forms.RadioButton
    Friend WithEvents grpSelf As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkSelfLecteurPortable As System.Windows.Forms.CheckBox
    Friend WithEvents chkSelfPreparationReception As System.Windows.Forms.CheckBox
    Friend WithEvents tabPageRolmre As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents chkRolmre As System.Windows.Forms.CheckBox
    Friend WithEvents grpRolmre As System.Windows.Forms.GroupBox
    Friend WithEvents txtRolmreNumTitre As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreRolmreNumTitre As System.Windows.Forms.Label
    Friend WithEvents txtRolmreNumPremiereDette As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreRolmreNumPremiereDette As System.Windows.Forms.Label
    Friend WithEvents txtRolmreNumRole As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreRolmreNumRole As System.Windows.Forms.Label
    Friend WithEvents txtRolmreCodeRecette As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreRolmreCodeRecette As System.Windows.Forms.Label
    Friend WithEvents txtRolmreNatureRole As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents lblTitreRolmreNatureRole As System.Windows.Forms.Label
    Friend WithEvents txtRolmreCodeCollectivite As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreRolmreCodeCollectivite As System.Windows.Forms.Label
    Friend WithEvents txtRolmreImputation As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreRolmreImputation As System.Windows.Forms.Label
    Friend WithEvents tabPageService As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grpSvgBDD As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grpUserSvgBdd As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmdTesterSauvegardeUser As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtSauvegardeUser As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtSauvegardeDomain As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtSauvegardePwd As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtSaveAutoLocalHeure As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents txtCheminSauvegarde As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents chkSaveAutoLocal As System.Windows.Forms.CheckBox
    Friend WithEvents lblTitreCheminSauvegarde As System.Windows.Forms.Label
    Friend WithEvents tabOptions As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents tabSharedOptions As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents cmdAnnuler As VELRELIA.ControlsLook.TS_BoutonAnnuler
    Friend WithEvents cmdOk As VELRELIA.ControlsLook.TS_BoutonOk
End Class
