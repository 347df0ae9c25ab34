Imports System.Reflection
Imports Infragistics.Win.UltraWinTabControl

' La disposition de frmELRETRA n'est pas dans le code livré, seules ses déclarations de contrôles le
' sont : elle est refaite ici à partir d'elles. Chaque contrôle déclaré est créé, les onglets prennent
' les clés que le code emploie, et chaque contrôle va, selon son nom, sur la page de son onglet.
Partial Public Class frmELRETRA

    ' Page de chaque contrôle selon un mot de son nom, dans cet ordre (le premier trouvé l'emporte).
    Private Shared ReadOnly PagesParNom(,) As String = { _
        {"Histo", "tabPageHistorique"}, {"Duplicata", "tabPageHistorique"}, {"GestionFinance", "tabPageEditionGestionFinance"}, _
        {"Contentieux", "tabPageEditionContentieux"}, {"Poursuite", "tabPageEditionContentieux"}, {"Recouv", "tabPageEditionContentieux"}, _
        {"Executoire", "tabPageEditionContentieux"}, {"LettreCont", "tabPageEditionContentieux"}, {"BourSubvRap", "tabPageEditionBourSubvRap"}, _
        {"Bourse", "tabPageEditionBourSubvRap"}, {"Subvention", "tabPageEditionBourSubvRap"}, {"Rappel", "tabPageEditionBourSubvRap"}, _
        {"Avis", "tabPageEditionAvis"}, {"Relance", "tabPageEditionAvis"}, {"Facture", "tabPageEditionAvis"}, _
        {"TypeAvance", "tabPageConfigurationSourceTypeAvance"}, {"Source", "tabPageConfigurationSourceTypeAvance"}, _
        {"EtabConfig", "tabPageConfigurationEtab"}, {"Compte", "tabPageConfigurationEtab"}, {"Global", "tabPageConfigurationGlobal"}, _
        {"chk", "tabPageConfigurationGlobal"}, {"Config", "tabPageConfigurationGlobal"}, {"Constat", "tabPageEditionConstat"}, _
        {"Edition", "tabPageEditionConstat"}, {"Visa", "tabPageEditionConstat"}}

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Proprietes As New List(Of PropertyInfo)
        For Each f As FieldInfo In GetType(frmELRETRA).GetFields(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
            Dim a As System.Runtime.CompilerServices.AccessedThroughPropertyAttribute = f.GetCustomAttribute(Of System.Runtime.CompilerServices.AccessedThroughPropertyAttribute)()
            If a Is Nothing Then Continue For
            Dim p As PropertyInfo = GetType(frmELRETRA).GetProperty(a.PropertyName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
            Try
                p.SetValue(Me, Activator.CreateInstance(f.FieldType))
                Proprietes.Add(p)
            Catch
            End Try
        Next
        Me.SuspendLayout()
        Me.pnlForm.SuspendLayout()
        For Each t As UltraTabControl In {tabELRETRA, tabEdition, tabConfiguration}
            t.BeginInit()
        Next

        ' Les choix d'édition : les valeurs que leurs ValueChanged (et les éditions) attendent.
        Options(optEditionConstat, "BordereauConstat", "StatistiquesConstat", "RemisesPrincipe", "RemisesOrdre", "DuplicataBordereau", "ControleCoherence")
        Options(optEditionAvis, "AvisDetaille", "Relance1", "Relance2", "Relance3", "Facture")
        Options(optEditionBourSubvRap, "BordereauBourse", "BoursesAttribuees", "SubventionsAttribuees", "StatistiquesBoursesSubventions", "RappelsAttribues")
        Options(optEditionGestionFinance, "CreancesEnAttente", "AvancesEnAttente", "Encaissement", "AppelPaiement", "HistoriqueELRETRA")
        Options(optEditionContentieux, "AutorisationPoursuite", "LettreContentieuse", "LettreRecouvrement", "EtatExecutoire")
        Options(optEditionSubvention, "Deductibles", "NonDeductibles")

        Onglets(tabELRETRA, {"Historique", "Editions", "Configuration"}, {tabPageHistorique, tabPageELRETRAEdition, tabPageELRETRAConfiguration})
        Onglets(tabEdition, {"Constat", "Avis", "BourSubvRap", "GestionFinance", "Contentieux"}, _
                {tabPageEditionConstat, tabPageEditionAvis, tabPageEditionBourSubvRap, tabPageEditionGestionFinance, tabPageEditionContentieux})
        Onglets(tabConfiguration, {"Global", "Etab", "Source_TypeAvance"}, {tabPageConfigurationGlobal, tabPageConfigurationEtab, tabPageConfigurationSourceTypeAvance})
        tabPageELRETRAEdition.Controls.Add(tabEdition)
        tabPageELRETRAConfiguration.Controls.Add(tabConfiguration)

        Dim Bas As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36}
        Dim Flux As New Dictionary(Of String, FlowLayoutPanel)
        For Each p As PropertyInfo In Proprietes
            Dim c As Control = TryCast(p.GetValue(Me), Control)
            If c Is Nothing OrElse TypeOf c Is Form OrElse TypeOf c Is UltraTabControl OrElse TypeOf c Is UltraTabPageControl OrElse TypeOf c Is UltraTabSharedControlsPage Then Continue For
            c.Name = p.Name
            If TypeOf c Is Infragistics.Win.UltraWinGrid.UltraGrid Then c.Size = New Size(560, 220)
            Dim Page As String = Nothing
            For i As Integer = 0 To PagesParNom.GetUpperBound(0)
                If p.Name.IndexOf(PagesParNom(i, 0), StringComparison.OrdinalIgnoreCase) >= 0 Then Page = PagesParNom(i, 1) : Exit For
            Next
            If Page Is Nothing Then
                Bas.Controls.Add(c)
            Else
                If Not Flux.ContainsKey(Page) Then
                    Flux(Page) = New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True}
                    CType(GetType(frmELRETRA).GetProperty(Page, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Me), Control).Controls.Add(Flux(Page))
                End If
                Flux(Page).Controls.Add(c)
            End If
        Next
        tabELRETRA.Dock = DockStyle.Fill
        Me.pnlForm.Controls.Add(tabELRETRA)
        Me.pnlForm.Controls.Add(Bas)
        For Each t As UltraTabControl In {tabELRETRA, tabEdition, tabConfiguration}
            t.EndInit()
        Next
        Me.Name = "frmELRETRA"
        Me.Text = "Droits Constatés"
        Me.pnlForm.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Private Shared Sub Options(ByVal opt As Infragistics.Win.UltraWinEditors.UltraOptionSet, ByVal ParamArray Valeurs() As String)
        For Each v As String In Valeurs
            opt.Items.Add(v, v)
        Next
    End Sub

    Private Shared Sub Onglets(ByVal tab As UltraTabControl, ByVal Cles() As String, ByVal Pages() As UltraTabPageControl)
        For i As Integer = 0 To Cles.Length - 1
            Dim t As New UltraTab(Cles(i), Cles(i))
            Pages(i).Name = Cles(i)
            t.TabPage = Pages(i)
            tab.Controls.Add(Pages(i))
            tab.Tabs.Add(t)
        Next
        tab.Dock = DockStyle.Fill
    End Sub

End Class
