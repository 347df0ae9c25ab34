' Declares one event-handler delegate per asynchronous web service operation, each taking the
' sender and an event-arguments object of a type specific to that operation. A caller attaches a
' method with the matching signature to the corresponding completion event and reads the outcome
' from the typed e argument rather than from a return value. Option Strict Off permits late
' binding and implicit narrowing conversions throughout this file.
Option Strict Off
Option Explicit On

Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


''' <summary>
''' Subscribers to TEST_CONNEXION completion receive the sender plus a
''' TEST_CONNEXIONCompletedEventArgs, so each handler sees arguments typed to this one operation.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483")>  _
Public Delegate Sub TEST_CONNEXIONCompletedEventHandler(ByVal sender As Object, ByVal e As TEST_CONNEXIONCompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483")>  _
Public Delegate Sub TEST_LISTECompletedEventHandler(ByVal sender As Object, ByVal e As TEST_LISTECompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483")>  _
Public Delegate Sub MettreAJourDonneesCompletedEventHandler(ByVal sender As Object, ByVal e As MettreAJourDonneesCompletedEventArgs)

''' <summary>
''' Each delegate names its own arguments type, so a MettreAJourDatesIntegrationPaiements handler is
''' declared against a different e type than the MettreAJourDonnees one.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483")>  _
Public Delegate Sub MettreAJourDatesIntegrationPaiementsCompletedEventHandler(ByVal sender As Object, ByVal e As MettreAJourDatesIntegrationPaiementsCompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483")>  _
Public Delegate Sub ObtenirPaiementsCompletedEventHandler(ByVal sender As Object, ByVal e As ObtenirPaiementsCompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483")>  _
Public Delegate Sub ObtenirCreationsCompteCompletedEventHandler(ByVal sender As Object, ByVal e As ObtenirCreationsCompteCompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483")>  _
Public Delegate Sub SupprimerCreationCompteCompletedEventHandler(ByVal sender As Object, ByVal e As SupprimerCreationCompteCompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483")>  _
Public Delegate Sub ObtenirDatesDernieresMiseAJourCompletedEventHandler(ByVal sender As Object, ByVal e As ObtenirDatesDernieresMiseAJourCompletedEventArgs)

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483")>  _
Public Delegate Sub ObtenirNomPcServeurCompletedEventHandler(ByVal sender As Object, ByVal e As ObtenirNomPcServeurCompletedEventArgs)

''' <summary>
''' SupprimerHote keeps the same sender-plus-typed-arguments shape as every delegate above.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483")>  _
Public Delegate Sub SupprimerHoteCompletedEventHandler(ByVal sender As Object, ByVal e As SupprimerHoteCompletedEventArgs)
