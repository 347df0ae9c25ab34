' Converts a Pronote XML export into a LorbeVo XML document for Charlemagne.
' TransformerXmlPronoteEnXmlCharlemagne loads the source and creates an empty LorbeVo root, then
' calls one AjouterPartie method per section; each reads its own list from the Pronote document
' and appends one section under that root before the result is saved. The pupil section relies on
' helper lookups that pick, for each pupil, the establishment and class valid on a reference day,
' the first diet with its meal-day masks, and the matching entries of the Responsables list. Every
' section uses RemplirInnerTextSiAttributExiste to copy optional attributes. No state is kept
' between calls: both documents are passed as parameters.
Option Strict On
Option Explicit On
Imports System.Xml
Imports System.Text
Imports System.Drawing
Imports VELRELIA.Conversion
Imports VELRELIA.Divers
Imports VELRELIA.Database
Imports VELRELIA.Config
Imports System.Net.Mail 'Pour avoir la classe MailMessage.
Imports System.IO

''' <summary>
''' Fonctions permettant de transformer un XML de Pronote en XML Charlemagne (LorbeVo)
''' </summary>
Public Class Pronote
#Region "Transformation XML Pronote en XML LorbeVo"
    ''' <summary>
    ''' Entry point: it reads sFichierSourcePronote and overwrites sFichierDestCharlemagne. The
    ''' section calls run in a fixed order, and that order is the order of the sections in the
    ''' output file. An exception from loading, from a missing mandatory section or attribute, or
    ''' from saving lands in the empty Catch, so the method returns normally. If the failure comes
    ''' before Save, nothing is written to the destination.
    ''' </summary>
    Public Shared Sub TransformerXmlPronoteEnXmlCharlemagne(sFichierSourcePronote As String, sFichierDestCharlemagne As String)
        Try
            Dim docPronote As New XmlDocument
            ' With XmlResolver set to Nothing, Load does not fetch external DTDs or entities that
            ' the Pronote file references.
            docPronote.XmlResolver = Nothing
            docPronote.Load(sFichierSourcePronote)
            Dim docCharlemagne As New XmlDocument
            docCharlemagne.CreateXmlDeclaration("1.0", "UTF-8", "")
            ' Every AjouterPartie method appends its section to doc.FirstChild, so this LorbeVo
            ' element must stay the document's first child node; any node inserted before it would
            ' receive the sections instead.
            docCharlemagne.AppendChild(docCharlemagne.CreateElement("LorbeVo"))
            AjouterPartieEtablissements(docCharlemagne, docPronote)
            AjouterPartieClasses(docCharlemagne, docPronote)
            AjouterPartieRegimes(docCharlemagne, docPronote)
            AjouterPartieResponsables(docCharlemagne, docPronote)
            ' The pupil section reads the Responsables list again for each pupil, so it does not
            ' depend on AjouterPartieResponsables having run first; the call order only decides
            ' where each section sits in the output.
            AjouterPartieEleves(docCharlemagne, docPronote)
            AjouterPartieEnseignants(docCharlemagne, docPronote)
            AjouterPartiePersonnels(docCharlemagne, docPronote)
            ' False overwrites an existing file instead of appending to it, and Encoding.UTF8
            ' writes a byte order mark before the XML.
            Using writer As New StreamWriter(sFichierDestCharlemagne, False, System.Text.Encoding.UTF8)
                docCharlemagne.Save(writer)
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Copies one attribute of elemSource into the text of elemDest. When the attribute is absent,
    ''' elemDest keeps its empty text, so the output still contains the element with no content.
    ''' When dict is given, the attribute value is used as a key and the mapped value is written, so
    ''' "Masculin" becomes "M". A value that is not a key raises KeyNotFoundException, which ends
    ''' the whole conversion through the Catch of the entry point.
    ''' </summary>
    Private Shared Sub RemplirInnerTextSiAttributExiste(elemDest As XmlElement, elemSource As XmlElement, attributeName As String, Optional dict As Dictionary(Of String, String) = Nothing)
        If elemSource.Attributes(attributeName) IsNot Nothing Then
            If dict Is Nothing Then
                elemDest.InnerText = elemSource.Attributes(attributeName).Value
            Else
                elemDest.InnerText = dict(elemSource.Attributes(attributeName).Value)
            End If
        End If
    End Sub

#Region "Virgule"

    ''' <summary>
    ''' Builds ETABLISSEMENTS with one ETABLISSEMENT for each child of the first Pronote
    ''' Etablissements element. Ident is mandatory on each child, because reading Value on a missing
    ''' attribute throws; it feeds both Identifiant and Code, and Nom feeds Libelle.
    ''' </summary>
    Private Shared Sub AjouterPartieEtablissements(doc As XmlDocument, docPronote As XmlDocument)
        Dim elemEtablissements As XmlElement = doc.CreateElement("ETABLISSEMENTS")
        ' Only the first Etablissements element is read, and each of its child nodes is cast to
        ' XmlElement. If the source has no Etablissements element, indexing (0) yields Nothing and
        ' the loop throws, which ends the conversion.
        For Each eltPronoteEtablissement As XmlElement In docPronote.GetElementsByTagName("Etablissements")(0).ChildNodes
            Dim elemEtablissement As XmlElement = doc.CreateElement("ETABLISSEMENT")
            Dim elemIdentifiant As XmlElement = doc.CreateElement("Identifiant")
            Dim elemCode As XmlElement = doc.CreateElement("Code")
            Dim elemLibelle As XmlElement = doc.CreateElement("Libelle")

            elemIdentifiant.InnerText = eltPronoteEtablissement.Attributes("Ident").Value
            elemCode.InnerText = eltPronoteEtablissement.Attributes("Ident").Value
            elemLibelle.InnerText = eltPronoteEtablissement.Attributes("Nom").Value

            elemEtablissement.AppendChild(elemIdentifiant)
            elemEtablissement.AppendChild(elemCode)
            elemEtablissement.AppendChild(elemLibelle)
            elemEtablissements.AppendChild(elemEtablissement)
        Next
        doc.FirstChild.AppendChild(elemEtablissements)
    End Sub

    ''' <summary>
    ''' Identifiant takes Ident, and Code and Libelle both take Nom. Etablissement takes the Ident
    ''' of the first Etablissement element found anywhere under the class element, which is the same
    ''' kind of value as the Identifiant written in ETABLISSEMENTS.
    ''' </summary>
    Private Shared Sub AjouterPartieClasses(doc As XmlDocument, docPronote As XmlDocument)
        Dim elemClasses As XmlElement = doc.CreateElement("CLASSES")
        For Each eltPronoteClasse As XmlElement In docPronote.GetElementsByTagName("Classes")(0).ChildNodes
            Dim elemClasse As XmlElement = doc.CreateElement("CLASSE")
            Dim elemIdentifiant As XmlElement = doc.CreateElement("Identifiant")
            Dim elemCode As XmlElement = doc.CreateElement("Code")
            Dim elemLibelle As XmlElement = doc.CreateElement("Libelle")
            Dim elemEtablissement As XmlElement = doc.CreateElement("Etablissement")

            elemIdentifiant.InnerText = eltPronoteClasse.Attributes("Ident").Value
            elemCode.InnerText = eltPronoteClasse.Attributes("Nom").Value
            elemLibelle.InnerText = eltPronoteClasse.Attributes("Nom").Value
            ' GetElementsByTagName searches every descendant of the class; a class with no
            ' Etablissement element gives Nothing at index 0, and the conversion stops.
            elemEtablissement.InnerText = eltPronoteClasse.GetElementsByTagName("Etablissement")(0).Attributes("Ident").Value

            elemClasse.AppendChild(elemIdentifiant)
            elemClasse.AppendChild(elemCode)
            elemClasse.AppendChild(elemLibelle)
            elemClasse.AppendChild(elemEtablissement)
            elemClasses.AppendChild(elemClasse)
        Next
        doc.FirstChild.AppendChild(elemClasses)
    End Sub

    ''' <summary>
    ''' Identifiant is always Ident, while Code and Libelle come from the labels. LibelleLong is
    ''' applied first and LibelleCourt second, so a non-blank LibelleCourt overrides it. Labels that
    ''' are blank or only whitespace are ignored; when neither label is usable, Code and Libelle
    ''' stay empty.
    ''' </summary>
    Private Shared Sub AjouterPartieRegimes(doc As XmlDocument, docPronote As XmlDocument)
        Dim elemRegimes As XmlElement = doc.CreateElement("REGIMES")
        For Each eltPronoteRegime As XmlElement In docPronote.GetElementsByTagName("Regimes")(0).ChildNodes
            Dim elemRegime As XmlElement = doc.CreateElement("REGIME")
            Dim elemIdentifiant As XmlElement = doc.CreateElement("Identifiant")
            Dim elemCode As XmlElement = doc.CreateElement("Code")
            Dim elemLibelle As XmlElement = doc.CreateElement("Libelle")

            elemIdentifiant.InnerText = eltPronoteRegime.Attributes("Ident").Value
            If eltPronoteRegime.Attributes("LibelleLong") IsNot Nothing AndAlso eltPronoteRegime.Attributes("LibelleLong").Value.Trim().Length > 0 Then
                elemCode.InnerText = eltPronoteRegime.Attributes("LibelleLong").Value
                ' Libelle is cut to 30 characters but Code is not. A 42-character LibelleLong with
                ' no LibelleCourt gives a 42-character Code and a Libelle made of its first 30
                ' characters. Math.Min keeps Substring in range for shorter labels.
                elemLibelle.InnerText = eltPronoteRegime.Attributes("LibelleLong").Value.Substring(0, Math.Min(30, eltPronoteRegime.Attributes("LibelleLong").Value.Length))
            End If
            If eltPronoteRegime.Attributes("LibelleCourt") IsNot Nothing AndAlso eltPronoteRegime.Attributes("LibelleCourt").Value.Trim().Length > 0 Then
                elemCode.InnerText = eltPronoteRegime.Attributes("LibelleCourt").Value
                elemLibelle.InnerText = eltPronoteRegime.Attributes("LibelleCourt").Value.Substring(0, Math.Min(30, eltPronoteRegime.Attributes("LibelleCourt").Value.Length))
            End If

            elemRegime.AppendChild(elemIdentifiant)
            elemRegime.AppendChild(elemCode)
            elemRegime.AppendChild(elemLibelle)
            elemRegimes.AppendChild(elemRegime)
        Next
        doc.FirstChild.AppendChild(elemRegimes)
    End Sub

    ''' <summary>
    ''' Ident is mandatory. Address, postcode, town, first name, surname, home phone, mobile phone
    ''' and e-mail are copied when present. The particle, work phone, second-person and payment
    ''' elements are created but never filled, so every RESPONSABLE has the same 22 children. Their
    ''' output order is the order of the AppendChild calls below, not the order in which they are
    ''' filled.
    ''' </summary>
    Private Shared Sub AjouterPartieResponsables(doc As XmlDocument, docPronote As XmlDocument)
        Dim elemResponsables As XmlElement = doc.CreateElement("RESPONSABLES")
        For Each eltPronoteResponsable As XmlElement In docPronote.GetElementsByTagName("Responsables")(0).ChildNodes
            Dim elemResponsable As XmlElement = doc.CreateElement("RESPONSABLE")
            Dim elemIdentifiant As XmlElement = doc.CreateElement("Identifiant")
            Dim elemAdr1 As XmlElement = doc.CreateElement("Adr1")
            Dim elemAdr2 As XmlElement = doc.CreateElement("Adr2")
            Dim elemAdr3 As XmlElement = doc.CreateElement("Adr3")
            Dim elemCP As XmlElement = doc.CreateElement("CP")
            Dim elemVille As XmlElement = doc.CreateElement("Ville")
            Dim elemTelDomicile As XmlElement = doc.CreateElement("TelDomicile")
            Dim elemParticule1 As XmlElement = doc.CreateElement("Particule1")
            Dim elemNom1 As XmlElement = doc.CreateElement("Nom1")
            Dim elemPrenom1 As XmlElement = doc.CreateElement("Prenom1")
            Dim elemTelPro1 As XmlElement = doc.CreateElement("TelPro1")
            Dim elemMail1 As XmlElement = doc.CreateElement("Mail1")
            Dim elemTelPortable1 As XmlElement = doc.CreateElement("TelPortable1")
            Dim elemParticule2 As XmlElement = doc.CreateElement("Particule2")
            Dim elemNom2 As XmlElement = doc.CreateElement("Nom2")
            Dim elemPrenom2 As XmlElement = doc.CreateElement("Prenom2")
            Dim elemTelPortable2 As XmlElement = doc.CreateElement("TelPortable2")
            Dim elemTelPro2 As XmlElement = doc.CreateElement("TelPro2")
            Dim elemMail2 As XmlElement = doc.CreateElement("Mail2")
            Dim elemModeReglement As XmlElement = doc.CreateElement("ModeReglement")
            Dim elemIban As XmlElement = doc.CreateElement("Iban")
            Dim elemBic As XmlElement = doc.CreateElement("Bic")

            ' Ident is read directly, so a guardian without it throws and ends the conversion,
            ' unlike the optional fields that follow.
            elemIdentifiant.InnerText = eltPronoteResponsable.Attributes("Ident").Value

            RemplirInnerTextSiAttributExiste(elemAdr1, eltPronoteResponsable, "Adresse1")
            RemplirInnerTextSiAttributExiste(elemAdr2, eltPronoteResponsable, "Adresse2")
            RemplirInnerTextSiAttributExiste(elemAdr3, eltPronoteResponsable, "Adresse3")
            RemplirInnerTextSiAttributExiste(elemCP, eltPronoteResponsable, "CodePostal")
            RemplirInnerTextSiAttributExiste(elemVille, eltPronoteResponsable, "Ville")
            RemplirInnerTextSiAttributExiste(elemNom1, eltPronoteResponsable, "Nom")
            RemplirInnerTextSiAttributExiste(elemPrenom1, eltPronoteResponsable, "Prenom")
            RemplirInnerTextSiAttributExiste(elemTelDomicile, eltPronoteResponsable, "TelFixe")
            RemplirInnerTextSiAttributExiste(elemTelPortable1, eltPronoteResponsable, "TelPortable")
            RemplirInnerTextSiAttributExiste(elemMail1, eltPronoteResponsable, "EMail")

            elemResponsable.AppendChild(elemIdentifiant)
            elemResponsable.AppendChild(elemAdr1)
            elemResponsable.AppendChild(elemAdr2)
            elemResponsable.AppendChild(elemAdr3)
            elemResponsable.AppendChild(elemCP)
            elemResponsable.AppendChild(elemVille)
            elemResponsable.AppendChild(elemTelDomicile)
            elemResponsable.AppendChild(elemParticule1)
            elemResponsable.AppendChild(elemNom1)
            elemResponsable.AppendChild(elemPrenom1)
            elemResponsable.AppendChild(elemTelPro1)
            elemResponsable.AppendChild(elemMail1)
            elemResponsable.AppendChild(elemTelPortable1)
            elemResponsable.AppendChild(elemParticule2)
            elemResponsable.AppendChild(elemNom2)
            elemResponsable.AppendChild(elemPrenom2)
            elemResponsable.AppendChild(elemTelPortable2)
            elemResponsable.AppendChild(elemTelPro2)
            elemResponsable.AppendChild(elemMail2)
            elemResponsable.AppendChild(elemModeReglement)
            elemResponsable.AppendChild(elemIban)
            elemResponsable.AppendChild(elemBic)

            elemResponsables.AppendChild(elemResponsable)
        Next
        doc.FirstChild.AppendChild(elemResponsables)
    End Sub


    ''' <summary>
    ''' A pupil is written only when both an establishment and a class are found for the reference
    ''' day dDateJour; a pupil lacking either is left out of ELEVES entirely, while their guardians
    ''' still appear in RESPONSABLES. The diet is optional: without one, Regime and the fourteen
    ''' meal-day elements stay empty.
    ''' </summary>
    Private Shared Sub AjouterPartieEleves(doc As XmlDocument, docPronote As XmlDocument)
        Dim elemEleves As XmlElement = doc.CreateElement("ELEVES")
        Dim dictSexe As New Dictionary(Of String, String)
        dictSexe.Add("Masculin", "M")
        dictSexe.Add("Feminin", "F")

        ' The reference day is today, clamped into the school year when the source has an
        ' AnneeScolaire element. Run after DateFin, it becomes DateFin; run before DateDebut, it
        ' becomes DateDebut. So after the year ends, pupils are still matched as they stood on its
        ' last day. Without AnneeScolaire, today is used as it is.
        Dim dDateJour As Date = Now.Date
        Dim nodesAnneeScolaire As XmlNodeList = docPronote.GetElementsByTagName("AnneeScolaire")
        If nodesAnneeScolaire.Count > 0 Then
            ' CDate parses DateDebut and DateFin with the current culture's rules, unlike the
            ' class and establishment dates, which go through ConvertFromStringToDate.
            Dim dDateDebutEnsFinDeCours As Date = CDate(nodesAnneeScolaire(0).Attributes("DateDebut").Value)
            Dim dDateFinEnsDebutDeCours As Date = CDate(nodesAnneeScolaire(0).Attributes("DateFin").Value)
            If dDateJour > dDateFinEnsDebutDeCours Then
                dDateJour = dDateFinEnsDebutDeCours
            ElseIf dDateJour < dDateDebutEnsFinDeCours Then
                dDateJour = dDateDebutEnsFinDeCours
            End If
        End If

        ' The lookup is the same as in the other sections: the first Eleves element, with each
        ' child cast to XmlElement. Ident, Nom and Prenom are mandatory; the remaining attributes
        ' are optional.
        For Each eltPronoteEleve As XmlElement In docPronote.GetElementsByTagName("Eleves")(0).ChildNodes
            Dim elemEleve As XmlElement = doc.CreateElement("ELEVE")
            Dim elemIdEleve As XmlElement = doc.CreateElement("Ideleve")
            Dim elemBadge As XmlElement = doc.CreateElement("Badge")
            Dim elemNom As XmlElement = doc.CreateElement("Nom")
            Dim elemPrenom As XmlElement = doc.CreateElement("Prenom")
            Dim elemNumeroNational As XmlElement = doc.CreateElement("NumeroNational")
            Dim elemSexe As XmlElement = doc.CreateElement("Sexe")
            Dim elemDatenaissance As XmlElement = doc.CreateElement("Datenaissance")
            Dim elemPhotos As XmlElement = doc.CreateElement("Photos")
            Dim elemEtablissement As XmlElement = doc.CreateElement("Etablissement")
            Dim elemClasse As XmlElement = doc.CreateElement("Classe")
            Dim elemRegime As XmlElement = doc.CreateElement("Regime")
            Dim elemEmail As XmlElement = doc.CreateElement("Mail")
            Dim elemLundi As XmlElement = doc.CreateElement("Lundi")
            Dim elemMardi As XmlElement = doc.CreateElement("Mardi")
            Dim elemMercredi As XmlElement = doc.CreateElement("Mercredi")
            Dim elemJeudi As XmlElement = doc.CreateElement("Jeudi")
            Dim elemVendredi As XmlElement = doc.CreateElement("Vendredi")
            Dim elemSamedi As XmlElement = doc.CreateElement("Samedi")
            Dim elemDimanche As XmlElement = doc.CreateElement("Dimanche")
            Dim elemLundiSoir As XmlElement = doc.CreateElement("LundiSoir")
            Dim elemMardiSoir As XmlElement = doc.CreateElement("MardiSoir")
            Dim elemMercrediSoir As XmlElement = doc.CreateElement("MercrediSoir")
            Dim elemJeudiSoir As XmlElement = doc.CreateElement("JeudiSoir")
            Dim elemVendrediSoir As XmlElement = doc.CreateElement("VendrediSoir")
            Dim elemSamediSoir As XmlElement = doc.CreateElement("SamediSoir")
            Dim elemDimancheSoir As XmlElement = doc.CreateElement("DimancheSoir")

            elemIdEleve.InnerText = eltPronoteEleve.Attributes("Ident").Value
            elemNom.InnerText = eltPronoteEleve.Attributes("Nom").Value
            elemPrenom.InnerText = eltPronoteEleve.Attributes("Prenom").Value
            RemplirInnerTextSiAttributExiste(elemNumeroNational, eltPronoteEleve, "NumeroNational")
            ' Sexe goes through dictSexe, so only "Masculin" and "Feminin" are accepted; any other
            ' value stops the conversion, as described for RemplirInnerTextSiAttributExiste.
            RemplirInnerTextSiAttributExiste(elemSexe, eltPronoteEleve, "Sexe", dictSexe)
            RemplirInnerTextSiAttributExiste(elemDatenaissance, eltPronoteEleve, "DateNaissance")

            ' The class is looked up only once an establishment has matched, and both lookups use
            ' the same clamped dDateJour.
            Dim eltPronoteEleve_Etablissement As XmlElement = TrouverEtablissementEleve(eltPronoteEleve, dDateJour)
            If eltPronoteEleve_Etablissement IsNot Nothing Then
                RemplirInnerTextSiAttributExiste(elemEtablissement, eltPronoteEleve_Etablissement, "Ident")

                Dim eltPronoteEleve_Classe As XmlElement = TrouverClasseEleve(eltPronoteEleve, dDateJour)
                If eltPronoteEleve_Classe IsNot Nothing Then
                    RemplirInnerTextSiAttributExiste(elemClasse, eltPronoteEleve_Classe, "Ident")

                    Dim eltPronoteEleve_Regime As XmlElement
                    Dim iJourRepasMidi As Integer = 0 'Lundi =1, Mardi =2, Mercredi =4, Jeudi =8, Vendredi =16
                    Dim iJourRepasSoir As Integer = 0 'Lundi-soir =1, Mardi-soir =2, Mercredi-soir =4, Jeudi-soir =8, Vendredi-soir =16
                    ' Both masks start at 0 here because TrouverRegimeEleve adds to the values it
                    ' receives rather than resetting them.
                    eltPronoteEleve_Regime = TrouverRegimeEleve(eltPronoteEleve, iJourRepasMidi, iJourRepasSoir)
                    If eltPronoteEleve_Regime IsNot Nothing Then
                        RemplirInnerTextSiAttributExiste(elemRegime, eltPronoteEleve_Regime, "Ident")
                    End If
                    Call RemplirInnerTextSiAttributExiste(elemEmail, eltPronoteEleve, "Email")
                    ' The day elements are filled only when at least one day was found; a mask of
                    ' 0 leaves all seven elements empty instead of writing seven "0" values.
                    ' Positions 1 to 7 are passed for Lundi through Dimanche, and
                    ' TrouverRegimeEleve builds the mask with weight 2^(Jour-1) for day Jour, so
                    ' Jour 3 adds 4.
                    If iJourRepasMidi > 0 Then
                        elemLundi.InnerText = CStr(IIf(Convert.IsBitTrue(iJourRepasMidi, 1) = True, "1", "0"))
                        elemMardi.InnerText = CStr(IIf(Convert.IsBitTrue(iJourRepasMidi, 2) = True, "1", "0"))
                        elemMercredi.InnerText = CStr(IIf(Convert.IsBitTrue(iJourRepasMidi, 3) = True, "1", "0"))
                        elemJeudi.InnerText = CStr(IIf(Convert.IsBitTrue(iJourRepasMidi, 4) = True, "1", "0"))
                        elemVendredi.InnerText = CStr(IIf(Convert.IsBitTrue(iJourRepasMidi, 5) = True, "1", "0"))
                        elemSamedi.InnerText = CStr(IIf(Convert.IsBitTrue(iJourRepasMidi, 6) = True, "1", "0"))
                        elemDimanche.InnerText = CStr(IIf(Convert.IsBitTrue(iJourRepasMidi, 7) = True, "1", "0"))
                    End If

                    ' Same handling as the midday block, applied to the evening mask built from
                    ' SR_Soir services.
                    If iJourRepasSoir > 0 Then
                        elemLundiSoir.InnerText = CStr(IIf(Convert.IsBitTrue(iJourRepasSoir, 1) = True, "1", "0"))
                        elemMardiSoir.InnerText = CStr(IIf(Convert.IsBitTrue(iJourRepasSoir, 2) = True, "1", "0"))
                        elemMercrediSoir.InnerText = CStr(IIf(Convert.IsBitTrue(iJourRepasSoir, 3) = True, "1", "0"))
                        elemJeudiSoir.InnerText = CStr(IIf(Convert.IsBitTrue(iJourRepasSoir, 4) = True, "1", "0"))
                        elemVendrediSoir.InnerText = CStr(IIf(Convert.IsBitTrue(iJourRepasSoir, 5) = True, "1", "0"))
                        elemSamediSoir.InnerText = CStr(IIf(Convert.IsBitTrue(iJourRepasSoir, 6) = True, "1", "0"))
                        elemDimancheSoir.InnerText = CStr(IIf(Convert.IsBitTrue(iJourRepasSoir, 7) = True, "1", "0"))
                    End If

                    ' Pronote dates of the form YYYY-MM-DD are written as YYYY/MM/DD. An absent
                    ' DateNaissance leaves the element empty, and the replacement is skipped.
                    If elemDatenaissance.InnerText IsNot Nothing AndAlso elemDatenaissance.InnerText.Length > 0 Then
                        elemDatenaissance.InnerText = elemDatenaissance.InnerText.Replace("-", "/")
                    End If

                    elemEleve.AppendChild(elemIdEleve)
                    elemEleve.AppendChild(elemBadge)
                    elemEleve.AppendChild(elemNom)
                    elemEleve.AppendChild(elemPrenom)
                    elemEleve.AppendChild(elemNumeroNational)
                    elemEleve.AppendChild(elemSexe)
                    elemEleve.AppendChild(elemDatenaissance)
                    elemEleve.AppendChild(elemPhotos)
                    elemEleve.AppendChild(elemEtablissement)
                    elemEleve.AppendChild(elemClasse)
                    elemEleve.AppendChild(elemRegime)
                    elemEleve.AppendChild(elemEmail)
                    elemEleve.AppendChild(elemLundi)
                    elemEleve.AppendChild(elemMardi)
                    elemEleve.AppendChild(elemMercredi)
                    elemEleve.AppendChild(elemJeudi)
                    elemEleve.AppendChild(elemVendredi)
                    elemEleve.AppendChild(elemSamedi)
                    elemEleve.AppendChild(elemDimanche)
                    elemEleve.AppendChild(elemLundiSoir)
                    elemEleve.AppendChild(elemMardiSoir)
                    elemEleve.AppendChild(elemMercrediSoir)
                    elemEleve.AppendChild(elemJeudiSoir)
                    elemEleve.AppendChild(elemVendrediSoir)
                    elemEleve.AppendChild(elemSamediSoir)
                    elemEleve.AppendChild(elemDimancheSoir)
                    ' The guardian list is nested inside the pupil after the meal days and holds
                    ' only Identifiant, Nom and Prenom; the full guardian details stay in the
                    ' RESPONSABLES section.
                    elemEleve.AppendChild(PreparerPartieResponsablesEleve(doc, eltPronoteEleve, docPronote))

                    elemEleves.AppendChild(elemEleve)
                End If
            End If
        Next
        doc.FirstChild.AppendChild(elemEleves)
    End Sub

    ''' <summary>
    ''' For each Responsable element found at any depth under the pupil, this scans every child of
    ''' the first Responsables section and copies the entry whose Ident is equal, so the work grows
    ''' with the number of references times the number of guardians. A reference whose Ident matches
    ''' no entry adds nothing. Nom and Prenom are mandatory on a matched entry.
    ''' </summary>
    Private Shared Function PreparerPartieResponsablesEleve(doc As XmlDocument, elevePronote As XmlElement, docPronote As XmlDocument) As XmlElement
        Dim elemResponsables_Eleve As XmlElement = doc.CreateElement("RESPONSABLES_ELEVE")
        'Boucle sur les 2 (maximum) référents responsable de l'élève.
        '   Recherche du responsable correspondant dans la partie Responsables et alimentation des infos.
        For Each eltRefonsable As XmlElement In elevePronote.GetElementsByTagName("Responsable")
            For Each eltResponsable As XmlElement In docPronote.GetElementsByTagName("Responsables")(0).ChildNodes
                If eltResponsable.Attributes("Ident").Value = eltRefonsable.Attributes("Ident").Value Then
                    Dim elemResp As XmlElement = doc.CreateElement("RESP")
                    Dim elemIdentifiant As XmlElement = doc.CreateElement("Identifiant")
                    Dim elemNom As XmlElement = doc.CreateElement("Nom")
                    Dim elemPrenom As XmlElement = doc.CreateElement("Prenom")

                    elemIdentifiant.InnerText = eltResponsable.Attributes("Ident").Value
                    elemNom.InnerText = eltResponsable.Attributes("Nom").Value
                    elemPrenom.InnerText = eltResponsable.Attributes("Prenom").Value

                    elemResp.AppendChild(elemIdentifiant)
                    elemResp.AppendChild(elemNom)
                    elemResp.AppendChild(elemPrenom)
                    elemResponsables_Eleve.AppendChild(elemResp)
                    ' The count is checked right after each append. Exit For leaves only the inner
                    ' scan over Responsables; the outer loop then moves on to the pupil's next
                    ' reference.
                    If elemResponsables_Eleve.ChildNodes.Count = 2 Then Exit For 'au plus 2 responsables pour l'élève
                End If
            Next
        Next
        Return elemResponsables_Eleve
    End Function

    ''' <summary>
    ''' Parses a fixed-position YYYY-MM-DD string: characters 0 to 3 are the year, 5 to 6 the month
    ''' and 8 to 9 the day, and the separators at positions 4 and 7 are not checked. Any other
    ''' length, a non-numeric part or an impossible date returns Nothing, which for Date is
    ''' Date.MinValue.
    ''' </summary>
    Private Shared Function ConvertFromStringToDate(sDateYYYY_MM_DD As String) As Date
        Try
            If sDateYYYY_MM_DD.Length = 10 Then
                Return New Date(CInt(sDateYYYY_MM_DD.Substring(0, 4)),
                                CInt(sDateYYYY_MM_DD.Substring(5, 2)),
                                CInt(sDateYYYY_MM_DD.Substring(8, 2)))
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the first Classe element, in document order and at any depth under the pupil, whose
    ''' range contains dateJour with both ends inclusive; a missing DateEntree or DateSortie leaves
    ''' that side open. A DateEntree that fails to parse becomes Date.MinValue and never excludes
    ''' the class. A DateSortie that fails to parse also becomes Date.MinValue and excludes it. If
    ''' no class covers the day, Nothing is returned and the caller drops the pupil.
    ''' </summary>
    Private Shared Function TrouverClasseEleve(eleve As XmlElement, dateJour As Date) As XmlElement
        Dim nodesClasses As XmlNodeList = eleve.GetElementsByTagName("Classe")
        If nodesClasses.Count = 0 Then Return Nothing

        For Each eltClasse As XmlElement In nodesClasses
            If eltClasse.HasAttribute("DateEntree") Then
                Dim dDateEntreeClasse As Date = ConvertFromStringToDate(eltClasse.Attributes("DateEntree").Value)
                ' The comparison uses a strict <, so a class entered on dateJour itself is kept;
                ' in the same way, the strict > below keeps a class left on dateJour.
                If dateJour.Date < dDateEntreeClasse Then
                    Continue For
                End If
            End If
            If eltClasse.HasAttribute("DateSortie") Then
                Dim dDateSortieClasse As Date = ConvertFromStringToDate(eltClasse.Attributes("DateSortie").Value)
                If dateJour.Date > dDateSortieClasse Then
                    Continue For
                End If
            End If
            Return eltClasse
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Applies the same rule as TrouverClasseEleve to Etablissement elements: the first one in
    ''' document order whose inclusive DateEntree to DateSortie range holds dateJour, open on any
    ''' missing side. It returns Nothing when none matches.
    ''' </summary>
    Private Shared Function TrouverEtablissementEleve(eleve As XmlElement, dateJour As Date) As XmlElement
        Dim nodesEtablissements As XmlNodeList = eleve.GetElementsByTagName("Etablissement")
        If nodesEtablissements.Count = 0 Then Return Nothing

        For Each eltEtablissement As XmlElement In nodesEtablissements
            If eltEtablissement.HasAttribute("DateEntree") Then
                Dim dDateEntreeEtablissement As Date = ConvertFromStringToDate(eltEtablissement.Attributes("DateEntree").Value)
                If dateJour.Date < dDateEntreeEtablissement Then
                    Continue For
                End If
            End If
            If eltEtablissement.HasAttribute("DateSortie") Then
                Dim dDateSortieEtablissement As Date = ConvertFromStringToDate(eltEtablissement.Attributes("DateSortie").Value)
                If dateJour.Date > dDateSortieEtablissement Then
                    Continue For
                End If
            End If
            Return eltEtablissement
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Adds the meal days from every ServiceRestauration of every Regime under the pupil to the two
    ''' ByRef masks: SR_Midi to the midday mask and SR_Soir to the evening mask. Services with
    ''' another Genre or none are ignored. Only the first Regime in document order is returned,
    ''' whatever its dates, so a pupil with several diets gets one diet Ident and the days of all of
    ''' them.
    ''' </summary>
    Private Shared Function TrouverRegimeEleve(eleve As XmlElement, ByRef iJourRepasMidiBits As Integer, ByRef iJourRepasSoirBits As Integer) As XmlElement
        'Traite le bug de Charlemagne : si vous avez plusieurs régimes pour une période
        'avec au moins un Repas-Midi et un Repas-Soir dans ces régimes, il ne traite pas
        'correctement les repas soirs (il ne gère pas bien). Donc il faut aggléger ces régimes
        'en 1 SEUL régime qui ne traite que les repas soirs ! 

        'A défaut, si vous prévoyez un seul régime pour l'élève, alors il gérera parfaitement
        'les repas du midi et repas soirs de l'élève. Mais nos remontées en Janvier 2018
        'doivent auparavant traiter ce bug, c'est pourquoi on retourne bien le 1er régime
        'trouvé ET on renseigne les 2 variables ByRef .

        Dim nodesRegimes As XmlNodeList = eleve.GetElementsByTagName("Regime")
        ' Without any Regime, the masks are left unchanged and the caller writes no diet.
        If nodesRegimes.Count = 0 Then Return Nothing

        For Each eltRegime As XmlElement In nodesRegimes
            Dim nodesServiceRestauration As XmlNodeList = eltRegime.GetElementsByTagName("ServiceRestauration")
            If nodesServiceRestauration IsNot Nothing Then
                For Each eltSR As XmlElement In nodesServiceRestauration
                    If eltSR.HasAttribute("Genre") = True AndAlso eltSR.Attributes("Genre").Value = "SR_Midi" Then
                        For Each eltJourRepas As XmlElement In eltSR.GetElementsByTagName("JourRestauration")
                            ' Each JourRestauration adds 2^(Jour-1), so Jour 1, 2, 4 and 5 give 1
                            ' + 2 + 8 + 16 = 27. The power is computed as a Double and CInt brings
                            ' it back to Integer. A non-numeric Jour makes Integer.Parse throw,
                            ' which ends the conversion in the Catch of the entry point.
                            iJourRepasMidiBits = CInt(iJourRepasMidiBits + 2 ^ (Integer.Parse(eltJourRepas.Attributes("Jour").Value) - 1))
                        Next
                    End If
                    If eltSR.HasAttribute("Genre") = True AndAlso eltSR.Attributes("Genre").Value = "SR_Soir" Then
                        For Each eltJourRepas As XmlElement In eltSR.GetElementsByTagName("JourRestauration")
                            iJourRepasSoirBits = CInt(iJourRepasSoirBits + 2 ^ (Integer.Parse(eltJourRepas.Attributes("Jour").Value) - 1))
                        Next
                    End If
                Next
            End If
        Next

        ' The cast holds because GetElementsByTagName on an element returns only elements, and
        ' Count was checked above, so index 0 exists.
        Return CType(nodesRegimes(0), XmlElement)
    End Function

    ''' <summary>
    ''' Teachers come from the Pronote Professeurs section. Only Ident is mandatory; name, birth
    ''' date, address, phones and e-mail are copied when present, and Badge and Photos are always
    ''' empty. The output order of the 14 children follows the AppendChild calls.
    ''' </summary>
    Private Shared Sub AjouterPartieEnseignants(doc As XmlDocument, docPronote As XmlDocument)
        Dim elemEnseignants As XmlElement = doc.CreateElement("ENSEIGNANTS")
        For Each eltPronoteProfesseur As XmlElement In docPronote.GetElementsByTagName("Professeurs")(0).ChildNodes
            Dim elemEnseignant As XmlElement = doc.CreateElement("ENSEIGNANT")
            Dim elemIdentifiant As XmlElement = doc.CreateElement("Identifiant")
            Dim elemBadge As XmlElement = doc.CreateElement("Badge")
            Dim elemNom As XmlElement = doc.CreateElement("Nom")
            Dim elemPrenom As XmlElement = doc.CreateElement("Prenom")
            Dim elemDatenaissance As XmlElement = doc.CreateElement("Datenaissance")
            Dim elemPhotos As XmlElement = doc.CreateElement("Photos")
            Dim elemAdr1 As XmlElement = doc.CreateElement("Adr1")
            Dim elemAdr2 As XmlElement = doc.CreateElement("Adr2")
            Dim elemAdr3 As XmlElement = doc.CreateElement("Adr3")
            Dim elemCP As XmlElement = doc.CreateElement("CP")
            Dim elemVille As XmlElement = doc.CreateElement("Ville")
            Dim elemTel1 As XmlElement = doc.CreateElement("Tel1")
            Dim elemTelport As XmlElement = doc.CreateElement("Telport")
            Dim elemEmail As XmlElement = doc.CreateElement("Mail")

            elemIdentifiant.InnerText = eltPronoteProfesseur.Attributes("Ident").Value
            RemplirInnerTextSiAttributExiste(elemNom, eltPronoteProfesseur, "Nom")
            RemplirInnerTextSiAttributExiste(elemPrenom, eltPronoteProfesseur, "Prenom")
            RemplirInnerTextSiAttributExiste(elemDatenaissance, eltPronoteProfesseur, "DateNaissance")
            RemplirInnerTextSiAttributExiste(elemAdr1, eltPronoteProfesseur, "Adresse1")
            RemplirInnerTextSiAttributExiste(elemAdr2, eltPronoteProfesseur, "Adresse2")
            RemplirInnerTextSiAttributExiste(elemAdr3, eltPronoteProfesseur, "Adresse3")
            RemplirInnerTextSiAttributExiste(elemCP, eltPronoteProfesseur, "CodePostal")
            RemplirInnerTextSiAttributExiste(elemVille, eltPronoteProfesseur, "Ville")
            RemplirInnerTextSiAttributExiste(elemTel1, eltPronoteProfesseur, "TelFixe")
            RemplirInnerTextSiAttributExiste(elemTelport, eltPronoteProfesseur, "TelPortable")
            RemplirInnerTextSiAttributExiste(elemEmail, eltPronoteProfesseur, "EMail")

            ' This is the same YYYY-MM-DD to YYYY/MM/DD rewrite as for pupils, done after the copy
            ' so that an absent birth date stays empty.
            If elemDatenaissance.InnerText IsNot Nothing AndAlso elemDatenaissance.InnerText.Length > 0 Then
                elemDatenaissance.InnerText = elemDatenaissance.InnerText.Replace("-", "/")
            End If
            elemEnseignant.AppendChild(elemIdentifiant)
            elemEnseignant.AppendChild(elemBadge)
            elemEnseignant.AppendChild(elemNom)
            elemEnseignant.AppendChild(elemPrenom)
            elemEnseignant.AppendChild(elemDatenaissance)
            elemEnseignant.AppendChild(elemPhotos)
            elemEnseignant.AppendChild(elemAdr1)
            elemEnseignant.AppendChild(elemAdr2)
            elemEnseignant.AppendChild(elemAdr3)
            elemEnseignant.AppendChild(elemCP)
            elemEnseignant.AppendChild(elemVille)
            elemEnseignant.AppendChild(elemTel1)
            elemEnseignant.AppendChild(elemTelport)
            elemEnseignant.AppendChild(elemEmail)

            elemEnseignants.AppendChild(elemEnseignant)
        Next
        doc.FirstChild.AppendChild(elemEnseignants)
    End Sub

    ''' <summary>
    ''' Staff use the same mapping and element layout as teachers, reading the Pronote Personnels
    ''' section and writing PERSONNEL elements under PERSONNELS.
    ''' </summary>
    Private Shared Sub AjouterPartiePersonnels(doc As XmlDocument, docPronote As XmlDocument)
        Dim elemPersonnels As XmlElement = doc.CreateElement("PERSONNELS")
        For Each eltPronotePersonnel As XmlElement In docPronote.GetElementsByTagName("Personnels")(0).ChildNodes
            Dim elemPersonnel As XmlElement = doc.CreateElement("PERSONNEL")
            Dim elemIdentifiant As XmlElement = doc.CreateElement("Identifiant")
            Dim elemBadge As XmlElement = doc.CreateElement("Badge")
            Dim elemNom As XmlElement = doc.CreateElement("Nom")
            Dim elemPrenom As XmlElement = doc.CreateElement("Prenom")
            Dim elemDatenaissance As XmlElement = doc.CreateElement("Datenaissance")
            Dim elemPhotos As XmlElement = doc.CreateElement("Photos")
            Dim elemAdr1 As XmlElement = doc.CreateElement("Adr1")
            Dim elemAdr2 As XmlElement = doc.CreateElement("Adr2")
            Dim elemAdr3 As XmlElement = doc.CreateElement("Adr3")
            Dim elemCP As XmlElement = doc.CreateElement("CP")
            Dim elemVille As XmlElement = doc.CreateElement("Ville")
            Dim elemTel1 As XmlElement = doc.CreateElement("Tel1")
            Dim elemTelport As XmlElement = doc.CreateElement("Telport")
            Dim elemEmail As XmlElement = doc.CreateElement("Mail")

            elemIdentifiant.InnerText = eltPronotePersonnel.Attributes("Ident").Value
            RemplirInnerTextSiAttributExiste(elemNom, eltPronotePersonnel, "Nom")
            RemplirInnerTextSiAttributExiste(elemPrenom, eltPronotePersonnel, "Prenom")
            RemplirInnerTextSiAttributExiste(elemDatenaissance, eltPronotePersonnel, "DateNaissance")
            RemplirInnerTextSiAttributExiste(elemAdr1, eltPronotePersonnel, "Adresse1")
            RemplirInnerTextSiAttributExiste(elemAdr2, eltPronotePersonnel, "Adresse2")
            RemplirInnerTextSiAttributExiste(elemAdr3, eltPronotePersonnel, "Adresse3")
            RemplirInnerTextSiAttributExiste(elemCP, eltPronotePersonnel, "CodePostal")
            RemplirInnerTextSiAttributExiste(elemVille, eltPronotePersonnel, "Ville")
            RemplirInnerTextSiAttributExiste(elemTel1, eltPronotePersonnel, "TelFixe")
            RemplirInnerTextSiAttributExiste(elemTelport, eltPronotePersonnel, "TelPortable")
            RemplirInnerTextSiAttributExiste(elemEmail, eltPronotePersonnel, "EMail")

            If elemDatenaissance.InnerText IsNot Nothing AndAlso elemDatenaissance.InnerText.Length > 0 Then
                elemDatenaissance.InnerText = elemDatenaissance.InnerText.Replace("-", "/")
            End If

            elemPersonnel.AppendChild(elemIdentifiant)
            elemPersonnel.AppendChild(elemBadge)
            elemPersonnel.AppendChild(elemNom)
            elemPersonnel.AppendChild(elemPrenom)
            elemPersonnel.AppendChild(elemDatenaissance)
            elemPersonnel.AppendChild(elemPhotos)
            elemPersonnel.AppendChild(elemAdr1)
            elemPersonnel.AppendChild(elemAdr2)
            elemPersonnel.AppendChild(elemAdr3)
            elemPersonnel.AppendChild(elemCP)
            elemPersonnel.AppendChild(elemVille)
            elemPersonnel.AppendChild(elemTel1)
            elemPersonnel.AppendChild(elemTelport)
            elemPersonnel.AppendChild(elemEmail)

            elemPersonnels.AppendChild(elemPersonnel)
        Next
        ' Appended last, so PERSONNELS closes the LorbeVo root after ENSEIGNANTS.
        doc.FirstChild.AppendChild(elemPersonnels)
    End Sub
#End Region
#End Region

End Class
