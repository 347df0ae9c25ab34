Imports System.Reflection
Imports System.Security.Policy

Public Class Assembly

    Public Shared Function GetVersionAssembly(ByVal sAssemblyFile As String) As String

        'creer un domaine d'application chargeable
        Dim entreeEvidence As Evidence = AppDomain.CurrentDomain.Evidence
        Dim sortieEvidence As New Evidence(entreeEvidence)

        ' A separate domain lets the inspected file be unloaded afterwards; loading it here would
        ' keep it loaded until the process ends.
        Dim domaineDeChargement As AppDomain = AppDomain.CreateDomain("DomaineDechargeable", sortieEvidence)

        'creer une instance de AgentInAppDomain dans ce domaine d'application
        Dim sVersion As String = ""

        Try
            ' The agent derives from MarshalByRefObject, so this is a proxy whose calls run inside
            ' the new domain.
            Dim agentDedie As AgentInAppDomain = domaineDeChargement.CreateInstanceAndUnwrap(GetType(AgentInAppDomain).Assembly.GetName().FullName, GetType(AgentInAppDomain).FullName)

            'AgentInAppDomain peut alors être utiliser comme un objet du domaine courant
            'bien que l'assembly éventuellement dechargé soit charge par la classe AgentInAppDomain dans un autre domaine d'application

            'charger un assembly dans ce domaine
            sVersion = agentDedie.VersionAssembly(sAssemblyFile)


        Catch e As Exception

        Finally

            'liberer le domaine
            Try

                AppDomain.Unload(domaineDeChargement)

            Catch e As Exception


            End Try

        End Try


        ' Any load or read failure leaves an empty string.
        Return sVersion

    End Function
End Class

Friend Class AgentInAppDomain
    Inherits MarshalByRefObject

    Public Function VersionAssembly(ByVal sAssemblyFile As String) As String

        'charger un assembly dans ce domaine
        Dim ass As System.Reflection.Assembly = Reflection.Assembly.LoadFrom(sAssemblyFile)

        Return ass.GetName().Version.ToString(3)

    End Function
End Class
