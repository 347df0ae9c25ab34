Imports System.IO
Imports System.Windows.Forms
Imports PortableDeviceApiLib
Imports PortableDeviceTypesLib

''' <summary>
''' Classe regroupant des fonctions permettant de manipuler la tablette LorbeVo (ou tout autre appareil
''' compatible MTP) sous Windows via les APIs PortableDevice.
''' 
''' REMARQUE sur le PortableDeviceApiLib.dll requis : le code qui traîne sur Internet utilise alternativement
''' le 1.0 ou le 6.2 (selon la date du code).  Le 1.0 ne fonctionne pas sous Windows 7 et les GUID différent
''' alors il faut la version 6.2 ou supérieure du dll.
''' </summary>
Public Class TabletteAndroid

	Private Shared collection As PortableDeviceCollection
	Private appareil As PortableDevice = Nothing
	Private fichierBDD As PortableDeviceFile = Nothing
	Private dirLorbeVo As PortableDeviceFolder = Nothing
	Private dirPhotos As PortableDeviceFolder = Nothing

	''' <summary>
	''' Retourne le nom de l'appareil connecté.
	''' </summary>
	Public ReadOnly Property getNom()
		Get
			' appareil is Nothing when no device matched the name in the constructor, and this
			' call then throws.
			Return appareil.FriendlyName
		End Get
	End Property

	''' <summary>
	''' Constructeur cherchant à se connecter au nom d'appareil spécifié. S'il est
	''' trouvé, ses "dossiers d'accueil" sont recherchés (si l'application LorbeVo
	''' a été lancée précédemment sur la tablette, un dossier "LorbeVoDAP" se trouve
	''' à sa racine). Ensuite, ce dossier est cherché à la recherche du fichier de
	''' base de données SQLite "bdd_ts_pda.pda".
	''' </summary>
	''' <param name="nomTablette">Nom de l'appareil à rechercher et manipuler,
	''' exactement comme il apparaît dans l'Explorateur de fichiers Windows.</param>
	Public Sub New(ByVal nomTablette As String)
		' InitialiserListeTablettes must be called first, since it creates the shared collection;
		' until then the loop has nothing to enumerate.
		For Each tablette As PortableDevice In collection
			tablette.Connect()

			' La tablette est-elle celle recherchée ?
			If tablette.FriendlyName.Equals(nomTablette) Then
				appareil = tablette
				' Recherche directe du répertoire "LorbeVoDAP" dans tous les sous-répertoires du
				' système de fichiers interne du terminal (en l'absence d'indication).
				dirLorbeVo = GetRepertoireAppli()
				' This must run after GetRepertoireAppli because it reads dirLorbeVo; it stays
				' Nothing when the app folder is missing.
				dirPhotos = GetRepertoirePhotos()

				' Recherche du fichier de BDD s'il y en a un.
				If dirLorbeVo IsNot Nothing Then
					Try
						For Each oFichier As PortableDeviceObject In dirLorbeVo.Files
							' The database may appear with or without its extension; the first
							' match is kept.
							If oFichier.Name = "bdd_ts_pda.pda" OrElse oFichier.Name = "bdd_ts_pda" Then
								fichierBDD = CType(oFichier, PortableDeviceFile)
								Exit For
							End If
						Next
					Catch ex As Exception
						' A listing error leaves fichierBDD as Nothing, so HasFichierBdd returns
						' False while construction still completes.
						MessageBox.Show(ex.Message, Application.ProductName,
							MessageBoxButtons.OK, MessageBoxIcon.Error)
					End Try
				End If
			End If

			' Folder and file objects are kept after disconnecting, so every public method
			' reconnects before using them.
			tablette.Disconnect()

			' Si l'appareil a été trouvé, sortir de la boucle de recherche
			' pour stopper la recherche.
			If appareil IsNot Nothing Then
				' The first device with a matching name wins; if two tablettes share a name, later
				' ones are never reached.
				Exit Sub
			End If
		Next
	End Sub

	''' <summary>
	''' Envoie un fichier présent sur le PC dans un répertoire de la
	''' tablette sélectionnée par l'énumération.
	''' Les fichiers de même nom sont écrasés lors de la copie (pas de vérification pour allouer.
	''' Vérifie la présence de l'application REMOTE-Self sur la tablette avant la copie.
	''' </summary>
	''' <param name="fichierSource">Chemin du fichier source à copier sur la tablette.</param>
	''' <param name="emplacementFichier">Répertoire de destination du fichier source sur la tablette.</param>
	''' <returns>Vrai si envoyé avec succèes.</returns>
	Public Function EnvoyerFichierVersTablette(ByVal fichierSource As String, ByVal emplacementFichier As EmplacementFichier) As Boolean
		Dim auMoinsUneFois As Boolean = False
		appareil.Connect()

		Try
			' On effectue ici deux opérations : d'abord on supprime s'il existe
			' le fichier destination dans le répertoire demandé, puis ensuite on rajoute
			' le fichier source vers la destination demandée.
			' Attention, pour détecter le fichier destination même si une extension accolée au fichier fait défaut, cherche
			' avec et aussi sans extension.
			Dim dirRecherche As PortableDeviceFolder = Nothing
			Select Case emplacementFichier
				Case EmplacementFichier.Appli
					dirRecherche = dirLorbeVo
				Case EmplacementFichier.Photo
					dirRecherche = dirPhotos
			End Select

			If dirRecherche Is Nothing Then
				MessageBox.Show("L'application REMOTE-Self ne semble pas installée sur votre appareil mobile." + vbNewLine +
					vbNewLine +
					"Veuillez la lancer au moins une fois pour préparer les échanges de fichier LorbeVo avec votre appareil.",
					Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
				' Exit Try skips the transfer but still reaches Disconnect, and the function
				' returns False.
				Exit Try
			End If

			Dim nomFichier As String = Path.GetFileName(fichierSource)
			For Each o As PortableDeviceObject In dirRecherche.Files
				If TypeOf o Is PortableDeviceFile Then
					' Both forms are deleted so no stale copy remains, e.g. sending "menu.csv"
					' removes both "menu.csv" and "menu".
					If o.Name.Equals(nomFichier) OrElse
					 o.Name.Equals(Path.GetFileNameWithoutExtension(nomFichier)) Then
						appareil.DeleteFile(CType(o, PortableDeviceFile))
					End If
				End If
			Next

			' Envoi du fichier à destination de la tablette.
			appareil.TransferContentToDevice(fichierSource, dirRecherche)
			' True only when the transfer did not throw.
			auMoinsUneFois = True
		Catch ex As Exception
			MessageBox.Show(ex.Message, Application.ProductName,
				MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try

		' Reached after any caught error, so the device is not left connected.
		appareil.Disconnect()
		Return auMoinsUneFois
	End Function

	''' <summary>
	''' Retourne un flag indiquant si la tablette sélectionnée comporte ou non un fichier de base de données
	''' dans le répertoire racine de LorbeVo (sous 'LorbeVoDAP').
	''' </summary>
	''' <returns>Vrai si l'appareil mobile contient une BDD.</returns>
	Public Function HasFichierBdd() As Boolean
		Return fichierBDD IsNot Nothing
	End Function

	''' <summary>
	''' Retourne la liste des appareils MTP connectés susceptible d'être des
	''' tablettes Android LorbeVo ou OVIC (ou autre périphérique MTP).
	''' </summary>
	''' <returns>Objet ArrayList contenant une liste des noms des terminaux mobiles connectés.</returns>
	Public Shared Function InitialiserListeTablettes() As ArrayList
		' The shared list is rebuilt here; instances already created keep their own device
		' reference.
		collection = New PortableDeviceCollection
		collection.Refresh()

		Dim resultat As New ArrayList
		For Each appareil As PortableDevice In collection
			appareil.Connect()
			' Names may repeat; the constructor only ever picks the first one.
			resultat.Add(appareil.FriendlyName)
			appareil.Disconnect()
		Next
		Return resultat
	End Function

	''' <summary>
	''' Retourne un flag indiquant si la tablette sélectionnée est un
	''' appareil LorbeVo (s'il comporte un répertoire d'accueil LorbeVoDAP).
	''' </summary>
	''' <returns>Vrai si l'appareil mobile connecté possède l'application LorbeVo.</returns>
	Public Function IsAppareilVELRELIA() As Boolean
		Return dirLorbeVo IsNot Nothing
	End Function

	''' <summary>
	''' Rappatrie le fichier de BDD LorbeVo au cas où il existerait
	''' sur la tablette sélectionnée pour les besoins d'une sauvegarde
	''' journalière des tablettes connectées.
	''' </summary>
	''' <param name="fichierDestination">Chemin de destination du fichier de BDD sur le PC.</param>
	''' <returns>Vrai si le fichier de BDD a été récupéré.</returns>
	Public Function RecupererFichierBdd(ByVal fichierDestination As String) As Boolean
		Dim auMoinsUneFois As Boolean = False
		appareil.Connect()

		Try
			' Without a database the destination file is left untouched and False is returned.
			If fichierBDD IsNot Nothing Then
				' Suppression de la destination si elle existe déjà.
				If File.Exists(fichierDestination) Then File.Delete(fichierDestination)
				' Récupère le fichier.
				appareil.DownloadFile(fichierBDD, fichierDestination)
				auMoinsUneFois = True
			End If
		Catch ex As Exception
			MessageBox.Show(ex.Message, Application.ProductName,
				MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try

		appareil.Disconnect()
		Return auMoinsUneFois
	End Function

	''' <summary>
	''' Retourne le dossier LorbeVo situé en principe à la racine de l'appareil MTP
	''' s'il existe déjà (donc s'il a déjà été lancé auparavant).
	''' </summary>
	Private Function GetRepertoireAppli() As PortableDeviceFolder
		Try
			Dim dossier As PortableDeviceFolder = appareil.GetContents(True)
			Dim dossierResultat As PortableDeviceFolder = Nothing
			If dossier.Files.Count > 0 Then
				' Only the first top-level object is searched for "LorbeVoDAP"; if it is not a
				' folder, the cast throws and Nothing is returned.
				For Each oDossier As PortableDeviceObject In CType(dossier.Files(0), PortableDeviceFolder).Files
					If TypeOf oDossier Is PortableDeviceFolder AndAlso oDossier.Name.Equals("LorbeVoDAP") Then
						dossierResultat = CType(oDossier, PortableDeviceFolder)
						Exit For
					End If
				Next
			End If

			Return dossierResultat
		Catch ex As Exception
			' Any failure is reported as a missing app folder, never as an error.
			Return Nothing
		End Try
	End Function

	''' <summary>
	''' Retourne le répertoire Photos_PDA dans le dossier "LorbeVoDAP"
	''' (ou Nothing s'il n'existe pas).
	''' </summary>
	Private Function GetRepertoirePhotos() As PortableDeviceFolder
		Try
			Dim dossierResultat As PortableDeviceFolder = Nothing
			If dirLorbeVo IsNot Nothing Then
				For Each oDossier As PortableDeviceObject In dirLorbeVo.Files
					If TypeOf oDossier Is PortableDeviceFolder AndAlso oDossier.Name.Equals("Photos_PDA") Then
						dossierResultat = CType(oDossier, PortableDeviceFolder)
						Exit For
					End If
				Next
			End If

			Return dossierResultat
		Catch ex As Exception
			Return Nothing
		End Try
	End Function

	''' <summary>
	''' Classe utilisée pour désigner un emplacement privilégié de fichier dans la tablette
	''' lors des opérations d'envoi de fichier.
	''' </summary>
	Enum EmplacementFichier
		Appli   ' Répertoire racine de LorbeVo
		Photo   ' Répertoire Photos_PDA de LorbeVo
		SorliensTSFiles = Appli
		SorliensTSFiles_Images = Photo
	End Enum
End Class
