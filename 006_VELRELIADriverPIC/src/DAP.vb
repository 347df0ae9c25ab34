' A Windows Forms user control that shows each DAP input and output as an image and logs state
' changes to a text file. SetEtat picks an image for each flag through getImage, and Init gives
' every image its off state when the control is built. SaveEtat calls EtatDapChanged, which reads
' every property of EntreesDAP and SortiesDAP by reflection and compares its text value with the
' one cached in htbEtatDAP. The whole table is written to the log only when at least one cached
' value has changed.
Imports System.Reflection

Imports VELRELIA.IO

Public Partial Class DAP
	Inherits UserControl
	
	''' <summary>
	''' Maps a property name to the ToString text of its last seen value. Inputs and outputs share
	''' this table, and it keeps its contents across calls.
	''' </summary>
	Private htbEtatDAP As Hashtable = new Hashtable
	
	Public Sub New()
		' This call is required by the designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		Init()
	End Sub
	
	' Positionné un nouvel état de la DAP
	Public Sub SetEtat(Etat As EtatDAPEventArgs)
		imgButeeBasse.Image = getImage(Etat.EntreeDAP.AscenseurEnBas, true)
		imgAscenseurEnHaut.Image = getImage(Etat.EntreeDAP.AscenseurEnHaut, true)
		imgNiveauMoins15Pltx.Image = getImage(Etat.EntreeDAP.NiveauMoins15Pltx, true)
		imgCelluleC4.Image = getImage(Etat.EntreeDAP.GaletSortiePlateau, true)
		imgCelluleNiveau.Image = getImage(Etat.EntreeDAP.CelluleNiveau, true)
		imgPoussoirMontee.Image = getImage(Etat.EntreeDAP.PoussoirMontee, true)
		imgPoussoirDescente.Image = getImage(Etat.EntreeDAP.PoussoirDescente, true)
		imgPoussoirArret.Image = getImage(Etat.EntreeDAP.PoussoirArret, true)
		imgClef.Image = getImage(Etat.EntreeDAP.Clef, true)
		imgCelluleC1.Image = getImage(Etat.EntreeDAP.ArretUrgence, true)
		
		imgMarcheMoteur.Image = getImage(Etat.SortieDAP.MarcheMoteur, false)
		imgFrein.Image = getImage(Etat.SortieDAP.Frein, false)
		imgDescente.Image = getImage(Etat.SortieDAP.Descente, false)
		imgMontee.Image = getImage(Etat.SortieDAP.Montee, false)
		
		imgSecuPlexi.Image = getImage(Etat.EntreeDAP.SecuPlexiLeve, true)
		imgSecu2.Image = getImage(Etat.EntreeDAP.ElectroAimantDeverouille, true)
		imgBuzzer.Image = getImage(Etat.SortieDAP.Buzzer, false)
		imgButeeRoues.Image = getImage(Etat.EntreeDAP.ButeeRoues, true)
		imgBPInhibe.Image = getImage(Etat.EntreeDAP.BPPoussoirInhibe, true)
	End Sub
	
	'Sauvegarder l'état de la DAP dans un log
	Public Sub SaveEtat(Etat As EtatDAPEventArgs, FileName As String)
		
		' On the first call the table is only filled and nothing is logged. After that, an entry
		' is appended only when a previously seen value differs.
		If EtatDapChanged(Etat) Then
			' The log path is built from the process's current working directory.
			Dim sFichierEtat As String = System.Environment.CurrentDirectory & "\LogDAP.txt"
			Dim sEtatDAP aS String = Constants.vbCrLf
			
			' Hashtable gives no fixed enumeration order, so the name lines may not follow
			' property declaration order.
			For Each key As String In htbEtatDAP.Keys
				sEtatDAP &= key & " = " & htbEtatDAP.Item(key) & Constants.vbCrLf
			Next
			
			FileRW.AddToLogFile(sFichierEtat, sEtatDAP)
		End If
	End Sub

	
	' Déterimne la bonne image à affichée en fonctions des états
	Private Function getImage(EtatOn As Boolean, Optional Entree As Boolean = true) As Drawing.Image
		' Entree picks the image set: inputs use green or red, outputs use on or off. For example,
		' getImage(True, False) returns the onsortie image.
		If Entree Then
			If EtatOn Then
				Return My.Resources.remote_green
			Else
				Return My.Resources.remote_red
			End If
		Else
			If EtatOn Then
				Return My.Resources.onsortie
			Else
				Return My.Resources.offsortie
			End If		
		End If
	End Function
	
	
	' Initialisation par défaut des images
	Private Sub Init()
		imgButeeBasse.Image = getImage(False)
		imgAscenseurEnHaut.Image = getImage(False)
		imgNiveauMoins15Pltx.Image = getImage(False)
		imgCelluleC4.Image = getImage(False)
		imgCelluleNiveau.Image = getImage(False)
		imgPoussoirMontee.Image = getImage(False)
		imgPoussoirDescente.Image = getImage(False)
		imgPoussoirArret.Image = getImage(False)
		imgClef.Image = getImage(False)
		imgCelluleC1.Image = getImage(False)
		
		imgMarcheMoteur.Image = getImage(False, false)
		imgFrein.Image = getImage(False, false)
		imgDescente.Image = getImage(False, false)
		imgMontee.Image = getImage(False, false)
		
		imgSecuPlexi.Image = getImage(False)
		imgSecu2.Image = getImage(False)
		imgBuzzer.Image = getImage(False, false)
		imgButeeRoues.Image = getImage(False)
		imgBPInhibe.Image = getImage(False)
	End Sub
	
	Private Function EtatDapChanged(Etat As EtatDAPEventArgs) As Boolean
		Dim etatDAP As EntreesDAP = Etat.EntreeDAP
		
		' The result starts False and becomes True when any property changes. The loops still run
		' to the end, so every cached value is refreshed.
		EtatDapChanged = False
		
		For Each info As PropertyInfo In GetType(DriverPIC.EntreesDAP).GetProperties()
			If Not htbEtatDAP.ContainsKey(info.Name) Then
				htbEtatDAP.Add(info.Name, info.GetValue(etatDAP, Nothing).ToString)
			Else
				' Both sides are compared as text, for example "True" against "False".
				If htbEtatDAP(info.Name) <> info.GetValue(etatDAP, Nothing).ToString Then
					htbEtatDAP(info.Name) = info.GetValue(etatDAP, Nothing).ToString
					EtatDapChanged = True
				End If
			End If
		Next
		
		Dim etatSortieDAP As SortiesDAP = Etat.SortieDAP
		
		For Each info As PropertyInfo In GetType(DriverPIC.SortiesDAP).GetProperties()
			If Not htbEtatDAP.ContainsKey(info.Name) Then
				htbEtatDAP.Add(info.Name, info.GetValue(etatSortieDAP, Nothing).ToString)
			Else
				If htbEtatDAP(info.Name) <> info.GetValue(etatSortieDAP, Nothing).ToString Then
					htbEtatDAP(info.Name) = info.GetValue(etatSortieDAP, Nothing).ToString
					EtatDapChanged = True
				End If
			End If
		Next
	End Function
End Class
