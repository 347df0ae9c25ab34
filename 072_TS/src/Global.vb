' Builds lists of Item objects, each pairing an integer Code with a localized Libelle from the
' shared resources assembly, for the startup window, startup tab and reader-consult action
' settings. ListFenetreStart and ListOngletStart walk their enum in value order and use each
' integer as the resource key. ListOngletStart also drops tabs whose module is not activated in
' Variables.ListAppli, unless that list is Nothing. ListActionLecteurConsult holds three fixed
' codes.
#Region " Imports "
Imports System.Resources
#End Region

#Region " Enumérations "
''' <summary>
''' Fenêtre ouverte au lancement (iFenetreStart de TS.CFG, lue par FenetreDemarrage).
''' </summary>
Public Enum FenetreStart
    ''' <summary>
    ''' Later members number on from 0, so Eleves is 1, Commensaux 2 and Stagiaires 3; these
    ''' integers become the Item codes and resource keys.
    ''' </summary>
    Aucune = 0
    Eleves
    Commensaux
    Stagiaires
End Enum

''' <summary>
''' Onglet proposé au lancement (iOngletStart de TS.CFG).
''' </summary>
Public Enum OngletStart
    ''' <summary>
    ''' Tab codes run from 0 to 6 in this order, which is also the order ListOngletStart adds them.
    ''' </summary>
    Collectivites = 0
    Reservation
    Retard
    Annexes
    Bail
    Comptabilite
    Maintenance
End Enum
#End Region

#Region " Classe ListFenetreStart "
Public Class ListFenetreStart : Inherits ArrayList

    Public Sub New()
        MyBase.New()

        Dim ressource As New ResourceManager("VELRELIA.Ressources.FenetreStart", GetType(VELRELIA.Ressources.Ressources).Assembly)

        Dim iFenetre As Integer
        Dim item As VELRELIA.Global.Item

        ' Enum.GetValues returns members sorted by value, so the list starts with Aucune at code
        ' 0.
        For Each iFenetre In [Enum].GetValues(GetType(FenetreStart))
            item = New VELRELIA.Global.Item

            item.Code = iFenetre
            ' The integer is converted to text to form the key, so Commensaux reads the resource
            ' named "2".
            item.Libelle = ressource.GetObject(iFenetre)

            MyBase.Add(item)
        Next

    End Sub

End Class
#End Region

#Region " Classe ListOngletStart "
Public Class ListOngletStart : Inherits ArrayList

    Public Sub New()
        MyBase.New()

        Dim ressource As New ResourceManager("VELRELIA.Ressources.OngletStart", GetType(VELRELIA.Ressources.Ressources).Assembly)

        Dim iOnglet As Integer
        Dim item As VELRELIA.Global.Item
        Dim iAppli As VELRELIA.Global.Appli

        For Each iOnglet In [Enum].GetValues(GetType(OngletStart))

            item = New VELRELIA.Global.Item

            'Récupéartion de l'appli en fonction de l'onglet
            Select Case iOnglet
                ' Each tab is tied to the module that must be active for it to be offered.
                Case OngletStart.Collectivites : iAppli = VELRELIA.Global.Appli.Module_Restaurant
                Case OngletStart.Annexes : iAppli = VELRELIA.Global.Appli.Module_Annexe
                Case OngletStart.Retard : iAppli = VELRELIA.Global.Appli.Module_Retard
                Case OngletStart.Reservation : iAppli = VELRELIA.Global.Appli.Module_Resa
                Case OngletStart.Bail : iAppli = VELRELIA.Global.Appli.Module_Bail
                Case OngletStart.Comptabilite : iAppli = VELRELIA.Global.Appli.Module_Compta
                Case OngletStart.Maintenance : iAppli = VELRELIA.Global.Appli.Module_Maintenance
                ' A value with no module mapping is added without checking activation.
                Case Else
                    item.Code = iOnglet
                    item.Libelle = ressource.GetObject(iOnglet)
                    MyBase.Add(item)
                    Continue For
            End Select

            'Si le liste des applications est null donc en mode config : ajout de tous les onglets
            'Sinon ajout des onglets dont l'appli est activée
            If VELRELIA.Global.Variables.ListAppli Is Nothing OrElse VELRELIA.Global.Variables.ListAppli(iAppli).IsActivate Then
                    ' With ListAppli set and the retard module inactive, Retard (code 2) is
                    ' skipped, so codes in the list can have gaps.
                    item.Code = iOnglet
                    item.Libelle = ressource.GetObject(iOnglet)
                    MyBase.Add(item)
            End If

        Next

    End Sub

End Class
#End Region

#Region " Classe ListActionLecteurConsult "
Public Class ListActionLecteurConsult : Inherits ArrayList

    Public Sub New()
        MyBase.New()

        Dim ressource As New ResourceManager("VELRELIA.Ressources.Libelle_TS", GetType(VELRELIA.Ressources.Ressources).Assembly)

        Dim item As VELRELIA.Global.Item

        ' Codes are fixed at 1 to 3, with no 0 entry, unlike the enum-based lists.
        item = New VELRELIA.Global.Item
        item.Code = 1
        item.Libelle = ressource.GetObject("frmOptions.action1_lecteurconsult")
        MyBase.Add(item)

        item = New VELRELIA.Global.Item
        item.Code = 2
        item.Libelle = ressource.GetObject("frmOptions.action2_lecteurconsult")
        MyBase.Add(item)

        item = New VELRELIA.Global.Item
        item.Code = 3
        item.Libelle = ressource.GetObject("frmOptions.action3_lecteurconsult")
        MyBase.Add(item)

    End Sub

End Class
#End Region
