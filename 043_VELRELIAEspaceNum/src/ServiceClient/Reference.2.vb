' Defines data classes that XmlSerializer reads and writes for messages exchanged with a web
' service; properties only wrap private fields, and attributes fix namespaces, element names and
' nil handling. Optional values use the serializer's Specified pattern: a Boolean XxxSpecified
' property, hidden from the XML by XmlIgnore, decides whether element Xxx is written and is set
' True when Xxx is read. Classes nest only through arrays: PAIEMENT holds PAIEMENTCOMPTE items,
' HOTE holds COMPTESOLDE items, RESULTAT holds HOTE items and strings, and
' HOTE_RESERVATION_SEMAINE holds RESERVATION_SEMAINE items, which hold RESERVATION_JOUR items.
' Nothing validates values, so callers keep each value and its flag in step.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ServiceClient
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.8773"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays")>  _
    Partial Public Class ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime
        
        ''' <summary>
        ''' AnonymousType:=true maps this class to an unnamed schema type nested in its parent
        ''' element, one instance per int-to-dateTime pair. Key has no Specified partner, so the
        ''' serializer writes it every time, and an instance whose key was never assigned goes out
        ''' with key 0 rather than being left out.
        ''' </summary>
        Private keyField As Integer
        
        ''' <summary>
        ''' Value likewise has no flag or nil option, so a pair whose date was never set is still
        ''' written, carrying the Date default instead of being dropped; the property hands the
        ''' stored value back unchanged, with no time-zone conversion of its own.
        ''' </summary>
        Private valueField As Date
        
        '''<remarks/>
        Public Property Key() As Integer
            Get
                Return Me.keyField
            End Get
            Set
                ' Any Integer is accepted, negative and duplicate keys included; nothing here
                ' compares a key with those of other instances.
                Me.keyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Value() As Date
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.8773"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService")>  _
    Partial Public Class CREATIONCOMPTE
        
        ''' <summary>
        ''' Date is a value type and cannot be Nothing, so whether this date reaches the XML rests
        ''' only on creationCompte_DateHeureFieldSpecified; a new instance holds the Date default
        ''' with a False flag and therefore writes no date element.
        ''' </summary>
        Private creationCompte_DateHeureField As Date
        
        ''' <summary>
        ''' Like every Boolean field it starts False, which keeps each optional member out of the
        ''' output until its flag is set. SerializableAttribute also lets binary serialization copy
        ''' these private fields, flags included, and that path ignores all the XML attributes.
        ''' </summary>
        Private creationCompte_DateHeureFieldSpecified As Boolean
        
        ''' <summary>
        ''' Worked case: CreationCompte_Id = 42 with CreationCompte_IdSpecified left False writes no
        ''' id element, so the receiver never sees 42; setting the flag True writes the element with
        ''' text 42.
        ''' </summary>
        Private creationCompte_IdField As Integer
        
        Private creationCompte_IdFieldSpecified As Boolean
        
        ''' <summary>
        ''' After a read, EtabIdOrig = 0 with EtabIdOrigSpecified False means the element was
        ''' absent, while 0 with the flag True means a zero was really received.
        ''' </summary>
        Private etabIdOrigField As Integer
        
        Private etabIdOrigFieldSpecified As Boolean
        
        ''' <summary>
        ''' The four string members have no Specified flag; IsNullable:=true makes the serializer
        ''' write a Nothing value as an element marked xsi:nil instead of dropping it, so all four
        ''' elements appear in every serialized CREATIONCOMPTE.
        ''' </summary>
        Private hoteCarteField As String
        
        Private hoteEmailField As String
        
        Private hoteNomField As String
        
        Private hotePrenomField As String
        
        '''<remarks/>
        Public Property CreationCompte_DateHeure() As Date
            Get
                Return Me.creationCompte_DateHeureField
            End Get
            Set
                Me.creationCompte_DateHeureField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property CreationCompte_DateHeureSpecified() As Boolean
            Get
                ' Read this after deserialization before trusting CreationCompte_DateHeure: False
                ' means the element was missing and the date is only the type's default.
                Return Me.creationCompte_DateHeureFieldSpecified
            End Get
            Set
                ' Setting the date alone changes nothing in the output; this flag must be set True
                ' as well, and the setter of either property never touches the other.
                Me.creationCompte_DateHeureFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property CreationCompte_Id() As Integer
            Get
                Return Me.creationCompte_IdField
            End Get
            Set
                Me.creationCompte_IdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property CreationCompte_IdSpecified() As Boolean
            Get
                Return Me.creationCompte_IdFieldSpecified
            End Get
            Set
                Me.creationCompte_IdFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property EtabIdOrig() As Integer
            Get
                Return Me.etabIdOrigField
            End Get
            Set
                Me.etabIdOrigField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EtabIdOrigSpecified() As Boolean
            Get
                Return Me.etabIdOrigFieldSpecified
            End Get
            Set
                Me.etabIdOrigFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property HoteCarte() As String
            Get
                ' The value is returned as stored; no trimming, length or format check happens
                ' anywhere in this class.
                Return Me.hoteCarteField
            End Get
            Set
                Me.hoteCarteField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property HoteEmail() As String
            Get
                Return Me.hoteEmailField
            End Get
            Set
                Me.hoteEmailField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property HoteNom() As String
            Get
                Return Me.hoteNomField
            End Get
            Set
                Me.hoteNomField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property HotePrenom() As String
            Get
                Return Me.hotePrenomField
            End Get
            Set
                Me.hotePrenomField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.8773"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService")>  _
    Partial Public Class PAIEMENTCOMPTE
        
        ''' <summary>
        ''' Nullable integers paired with a flag give three outcomes when writing: flag False omits
        ''' the element whatever the value, flag True with Nothing writes an xsi:nil element, and
        ''' flag True with a number writes that number.
        ''' </summary>
        Private appliIdOrigField As System.Nullable(Of Integer)
        
        ''' <summary>
        ''' On reading, the serializer sets this True when it meets the element, so True together
        ''' with a Nothing AppliIdOrig means a nil element arrived, while False means there was no
        ''' element at all.
        ''' </summary>
        Private appliIdOrigFieldSpecified As Boolean
        
        Private compteIdOrigField As System.Nullable(Of Integer)
        
        Private compteIdOrigFieldSpecified As Boolean
        
        ''' <summary>
        ''' The id is the one non-nullable integer of PAIEMENTCOMPTE, so it can never go out as nil:
        ''' it is either omitted through paiementCompteIdFieldSpecified or written as a number, 0
        ''' included.
        ''' </summary>
        Private paiementCompteIdField As Integer
        
        Private paiementCompteIdFieldSpecified As Boolean
        
        ''' <summary>
        ''' Worked case: PaiementCompteMontant = 250 with PaiementCompteMontantSpecified = True
        ''' writes 250; if the value is later set back to Nothing while the flag stays True, a nil
        ''' element is written rather than no element.
        ''' </summary>
        Private paiementCompteMontantField As System.Nullable(Of Integer)
        
        Private paiementCompteMontantFieldSpecified As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property AppliIdOrig() As System.Nullable(Of Integer)
            Get
                Return Me.appliIdOrigField
            End Get
            Set
                ' Assigning here leaves AppliIdOrigSpecified as it was; the two are separate
                ' fields and only the caller keeps them consistent.
                Me.appliIdOrigField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property AppliIdOrigSpecified() As Boolean
            Get
                Return Me.appliIdOrigFieldSpecified
            End Get
            Set
                Me.appliIdOrigFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property CompteIdOrig() As System.Nullable(Of Integer)
            Get
                Return Me.compteIdOrigField
            End Get
            Set
                Me.compteIdOrigField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property CompteIdOrigSpecified() As Boolean
            Get
                Return Me.compteIdOrigFieldSpecified
            End Get
            Set
                Me.compteIdOrigFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PaiementCompteId() As Integer
            Get
                Return Me.paiementCompteIdField
            End Get
            Set
                Me.paiementCompteIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property PaiementCompteIdSpecified() As Boolean
            Get
                Return Me.paiementCompteIdFieldSpecified
            End Get
            Set
                Me.paiementCompteIdFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property PaiementCompteMontant() As System.Nullable(Of Integer)
            Get
                Return Me.paiementCompteMontantField
            End Get
            Set
                Me.paiementCompteMontantField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property PaiementCompteMontantSpecified() As Boolean
            Get
                Return Me.paiementCompteMontantFieldSpecified
            End Get
            Set
                Me.paiementCompteMontantFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.8773"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService")>  _
    Partial Public Class PAIEMENT
        
        ''' <summary>
        ''' PAIEMENT mixes plain integers, nullable integers and nullable dates, each with its own
        ''' flag, plus three strings and one array that have none and are therefore written on every
        ''' serialization.
        ''' </summary>
        Private hoteIdOrigField As Integer
        
        Private hoteIdOrigFieldSpecified As Boolean
        
        ''' <summary>
        ''' As with HoteIdOrig, a PaiementAppli of 0 is only sent when PaiementAppliSpecified is
        ''' True; a zero value with a False flag looks the same on the wire as an unset one, namely
        ''' absent.
        ''' </summary>
        Private paiementAppliField As Integer
        
        Private paiementAppliFieldSpecified As Boolean
        
        ''' <summary>
        ''' Serialized under an XmlArray wrapper element: Nothing gives a wrapper marked xsi:nil
        ''' because of IsNullable:=true, a zero-length array gives an empty wrapper, and each entry
        ''' becomes a child element named after the PAIEMENTCOMPTE type since no XmlArrayItem
        ''' attribute renames it.
        ''' </summary>
        Private paiementComptesField() As PAIEMENTCOMPTE
        
        ''' <summary>
        ''' These dates are nullable, unlike the one in CREATIONCOMPTE, so PaiementDate and
        ''' PaiementDateMaj follow the same three-way scheme as the nullable integers: absent, nil,
        ''' or a dateTime value.
        ''' </summary>
        Private paiementDateField As System.Nullable(Of Date)
        
        Private paiementDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Independent of PaiementDate: each date has its own flag, and nothing here orders the two
        ''' or checks that one follows the other.
        ''' </summary>
        Private paiementDateMajField As System.Nullable(Of Date)
        
        Private paiementDateMajFieldSpecified As Boolean
        
        Private paiementIdField As Integer
        
        ''' <summary>
        ''' An object that was read and then sent back keeps the flags set during the read, so every
        ''' element that arrived goes out again, PaiementId included, unless its flag is cleared
        ''' first.
        ''' </summary>
        Private paiementIdFieldSpecified As Boolean
        
        ''' <summary>
        ''' String members of PAIEMENT carry no flag, so each is emitted on every write, as a nil
        ''' element when Nothing.
        ''' </summary>
        Private paiementIdTransactionField As String
        
        ''' <summary>
        ''' Worked case: a PAIEMENT read back with PaiementMontantSpecified = True and
        ''' PaiementMontant = Nothing received an explicit nil, and with the flag False the element
        ''' was missing; code that adds these values must test HasValue too, since reading .Value of
        ''' Nothing throws InvalidOperationException.
        ''' </summary>
        Private paiementMontantField As System.Nullable(Of Integer)
        
        Private paiementMontantFieldSpecified As Boolean
        
        ''' <summary>
        ''' Held as free text; nothing in this class limits it to a fixed set of values.
        ''' </summary>
        Private paiementStatutField As String
        
        Private paiementTypeField As String
        
        '''<remarks/>
        Public Property HoteIdOrig() As Integer
            Get
                Return Me.hoteIdOrigField
            End Get
            Set
                Me.hoteIdOrigField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property HoteIdOrigSpecified() As Boolean
            Get
                Return Me.hoteIdOrigFieldSpecified
            End Get
            Set
                Me.hoteIdOrigFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PaiementAppli() As Integer
            Get
                Return Me.paiementAppliField
            End Get
            Set
                Me.paiementAppliField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property PaiementAppliSpecified() As Boolean
            Get
                Return Me.paiementAppliFieldSpecified
            End Get
            Set
                Me.paiementAppliFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true)>  _
        Public Property PaiementComptes() As PAIEMENTCOMPTE()
            Get
                ' The getter returns the same array object that is stored, so changing an entry
                ' through it changes this PAIEMENT directly.
                Return Me.paiementComptesField
            End Get
            Set
                ' Assigning replaces the whole array reference; the entries are neither copied nor
                ' checked for Nothing.
                Me.paiementComptesField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property PaiementDate() As System.Nullable(Of Date)
            Get
                Return Me.paiementDateField
            End Get
            Set
                Me.paiementDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property PaiementDateSpecified() As Boolean
            Get
                Return Me.paiementDateFieldSpecified
            End Get
            Set
                Me.paiementDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property PaiementDateMaj() As System.Nullable(Of Date)
            Get
                Return Me.paiementDateMajField
            End Get
            Set
                Me.paiementDateMajField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property PaiementDateMajSpecified() As Boolean
            Get
                Return Me.paiementDateMajFieldSpecified
            End Get
            Set
                Me.paiementDateMajFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PaiementId() As Integer
            Get
                Return Me.paiementIdField
            End Get
            Set
                Me.paiementIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property PaiementIdSpecified() As Boolean
            Get
                Return Me.paiementIdFieldSpecified
            End Get
            Set
                Me.paiementIdFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property PaiementIdTransaction() As String
            Get
                ' Unlike the nullable members there is no flag here, so Nothing can mean either
                ' that a nil element arrived or that no element arrived at all; the two cannot be
                ' told apart after a read.
                Return Me.paiementIdTransactionField
            End Get
            Set
                Me.paiementIdTransactionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property PaiementMontant() As System.Nullable(Of Integer)
            Get
                Return Me.paiementMontantField
            End Get
            Set
                Me.paiementMontantField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property PaiementMontantSpecified() As Boolean
            Get
                Return Me.paiementMontantFieldSpecified
            End Get
            Set
                Me.paiementMontantFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property PaiementStatut() As String
            Get
                Return Me.paiementStatutField
            End Get
            Set
                Me.paiementStatutField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property PaiementType() As String
            Get
                Return Me.paiementTypeField
            End Get
            Set
                Me.paiementTypeField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.8773"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService")>  _
    Partial Public Class BORNE
        
        ''' <summary>
        ''' BORNE pairs one flagged integer with one string that is always written; a default 0 id
        ''' stays out of the XML unless RsvWebBorneIdOrigSpecified is set.
        ''' </summary>
        Private rsvWebBorneIdOrigField As Integer
        
        Private rsvWebBorneIdOrigFieldSpecified As Boolean
        
        Private rsvWebBorneLibField As String
        
        '''<remarks/>
        Public Property RsvWebBorneIdOrig() As Integer
            Get
                Return Me.rsvWebBorneIdOrigField
            End Get
            Set
                Me.rsvWebBorneIdOrigField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property RsvWebBorneIdOrigSpecified() As Boolean
            Get
                Return Me.rsvWebBorneIdOrigFieldSpecified
            End Get
            Set
                Me.rsvWebBorneIdOrigFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property RsvWebBorneLib() As String
            Get
                Return Me.rsvWebBorneLibField
            End Get
            Set
                Me.rsvWebBorneLibField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.8773"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService")>  _
    Partial Public Class RESERVATION_JOUR
        
        ''' <summary>
        ''' The only member of RESERVATION_JOUR without a flag, so every serialized day entry
        ''' contains it, as xsi:nil when Nothing.
        ''' </summary>
        Private rsvWebDayMsgField As String
        
        ''' <summary>
        ''' Stored as a plain Integer with no range check, so any value, negative ones included, is
        ''' kept and sent as given; nothing here ties it to System.DayOfWeek numbering.
        ''' </summary>
        Private rsvWebDayOfWeekField As Integer
        
        Private rsvWebDayOfWeekFieldSpecified As Boolean
        
        ''' <summary>
        ''' Each integer of RESERVATION_JOUR has its own flag, so an entry can carry any subset of
        ''' them; for example RsvWebDayOfWeek = 3 with only its flag True writes the message element
        ''' plus a single element holding 3.
        ''' </summary>
        Private rsvWebDayReservField As Integer
        
        Private rsvWebDayReservFieldSpecified As Boolean
        
        Private rsvWebDayReservDernSynchroField As Integer
        
        Private rsvWebDayReservDernSynchroFieldSpecified As Boolean
        
        ''' <summary>
        ''' Like its siblings, left at 0 and omitted until both value and flag are set; after a
        ''' read, absent and zero differ only by rsvWebDayReservHorsKioskFieldSpecified.
        ''' </summary>
        Private rsvWebDayReservHorsKioskField As Integer
        
        Private rsvWebDayReservHorsKioskFieldSpecified As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property RsvWebDayMsg() As String
            Get
                Return Me.rsvWebDayMsgField
            End Get
            Set
                Me.rsvWebDayMsgField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property RsvWebDayOfWeek() As Integer
            Get
                Return Me.rsvWebDayOfWeekField
            End Get
            Set
                Me.rsvWebDayOfWeekField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property RsvWebDayOfWeekSpecified() As Boolean
            Get
                Return Me.rsvWebDayOfWeekFieldSpecified
            End Get
            Set
                Me.rsvWebDayOfWeekFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property RsvWebDayReserv() As Integer
            Get
                Return Me.rsvWebDayReservField
            End Get
            Set
                Me.rsvWebDayReservField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property RsvWebDayReservSpecified() As Boolean
            Get
                Return Me.rsvWebDayReservFieldSpecified
            End Get
            Set
                Me.rsvWebDayReservFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property RsvWebDayReservDernSynchro() As Integer
            Get
                Return Me.rsvWebDayReservDernSynchroField
            End Get
            Set
                Me.rsvWebDayReservDernSynchroField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property RsvWebDayReservDernSynchroSpecified() As Boolean
            Get
                Return Me.rsvWebDayReservDernSynchroFieldSpecified
            End Get
            Set
                Me.rsvWebDayReservDernSynchroFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property RsvWebDayReservHorsKiosk() As Integer
            Get
                Return Me.rsvWebDayReservHorsKioskField
            End Get
            Set
                Me.rsvWebDayReservHorsKioskField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property RsvWebDayReservHorsKioskSpecified() As Boolean
            Get
                Return Me.rsvWebDayReservHorsKioskFieldSpecified
            End Get
            Set
                Me.rsvWebDayReservHorsKioskFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.8773"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService")>  _
    Partial Public Class RESERVATION_SEMAINE
        
        ''' <summary>
        ''' No check relates RsvWebAnnee and RsvWebSemaine to a real calendar week; both are stored
        ''' and sent exactly as set once their flags are True.
        ''' </summary>
        Private rsvWebAnneeField As Integer
        
        Private rsvWebAnneeFieldSpecified As Boolean
        
        ''' <summary>
        ''' Same member name and type as RsvWebBorneIdOrig in BORNE, but the classes share no base
        ''' type, so moving an id from one to the other means copying the value and its flag by
        ''' hand.
        ''' </summary>
        Private rsvWebBorneIdOrigField As Integer
        
        Private rsvWebBorneIdOrigFieldSpecified As Boolean
        
        ''' <summary>
        ''' Holds the RESERVATION_JOUR entries under a nil-capable wrapper element; the class does
        ''' not check how many entries there are or relate their count to RsvWebJoursAutorises.
        ''' </summary>
        Private rsvWebJoursField() As RESERVATION_JOUR
        
        ''' <summary>
        ''' Kept as an Integer with its own flag; nothing here derives it from RsvWebJours or
        ''' updates it when that array changes.
        ''' </summary>
        Private rsvWebJoursAutorisesField As Integer
        
        Private rsvWebJoursAutorisesFieldSpecified As Boolean
        
        Private rsvWebSemaineField As Integer
        
        Private rsvWebSemaineFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property RsvWebAnnee() As Integer
            Get
                Return Me.rsvWebAnneeField
            End Get
            Set
                ' Accepts any Integer, zero and negative values included, without complaint.
                Me.rsvWebAnneeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property RsvWebAnneeSpecified() As Boolean
            Get
                Return Me.rsvWebAnneeFieldSpecified
            End Get
            Set
                Me.rsvWebAnneeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property RsvWebBorneIdOrig() As Integer
            Get
                Return Me.rsvWebBorneIdOrigField
            End Get
            Set
                Me.rsvWebBorneIdOrigField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property RsvWebBorneIdOrigSpecified() As Boolean
            Get
                Return Me.rsvWebBorneIdOrigFieldSpecified
            End Get
            Set
                Me.rsvWebBorneIdOrigFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true)>  _
        Public Property RsvWebJours() As RESERVATION_JOUR()
            Get
                ' Nothing when the wrapper arrived nil or was absent; a present but empty wrapper
                ' yields a zero-length array, so both cases need handling before indexing.
                Return Me.rsvWebJoursField
            End Get
            Set
                Me.rsvWebJoursField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property RsvWebJoursAutorises() As Integer
            Get
                Return Me.rsvWebJoursAutorisesField
            End Get
            Set
                Me.rsvWebJoursAutorisesField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property RsvWebJoursAutorisesSpecified() As Boolean
            Get
                Return Me.rsvWebJoursAutorisesFieldSpecified
            End Get
            Set
                Me.rsvWebJoursAutorisesFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property RsvWebSemaine() As Integer
            Get
                Return Me.rsvWebSemaineField
            End Get
            Set
                Me.rsvWebSemaineField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property RsvWebSemaineSpecified() As Boolean
            Get
                Return Me.rsvWebSemaineFieldSpecified
            End Get
            Set
                Me.rsvWebSemaineFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.8773"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService")>  _
    Partial Public Class HOTE_RESERVATION_SEMAINE
        
        ''' <summary>
        ''' Properties of this class start with a lower-case letter, and with no element name given
        ''' the XML elements are called hoteIdOrig and reservation exactly; renaming a property,
        ''' even only its case, changes the name on the wire.
        ''' </summary>
        Private hoteIdOrigField As Integer
        
        Private hoteIdOrigFieldSpecified As Boolean
        
        ''' <summary>
        ''' Nests RESERVATION_SEMAINE entries, each of which nests RESERVATION_JOUR entries, so one
        ''' object serializes to a three-level tree; any array level may be Nothing and is then
        ''' written as nil.
        ''' </summary>
        Private reservationField() As RESERVATION_SEMAINE
        
        '''<remarks/>
        Public Property hoteIdOrig() As Integer
            Get
                Return Me.hoteIdOrigField
            End Get
            Set
                Me.hoteIdOrigField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property hoteIdOrigSpecified() As Boolean
            Get
                ' The serializer pairs this flag with hoteIdOrig only through its name, the
                ' property name plus Specified; if the names stop matching, the integer is written
                ' every time.
                Return Me.hoteIdOrigFieldSpecified
            End Get
            Set
                Me.hoteIdOrigFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true)>  _
        Public Property reservation() As RESERVATION_SEMAINE()
            Get
                Return Me.reservationField
            End Get
            Set
                ' Replaces the reference only; the entries stay shared with whoever built the
                ' array, so later changes to them show up in this object too.
                Me.reservationField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.8773"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService")>  _
    Partial Public Class RESULTAT
        
        ''' <summary>
        ''' RESULTAT joins a Boolean outcome, a list of strings and a HOTE array. Readers should
        ''' check ResultatSpecified before relying on Resultat, because a missing element leaves it
        ''' False exactly like a received False.
        ''' </summary>
        Private hotesAvecErreursField() As HOTE
        
        ''' <summary>
        ''' The string items are placed in the namespace given by XmlArrayItem, which differs from
        ''' the class namespace, while the Messages wrapper stays in the class namespace; dropping
        ''' that attribute would move the items into the class namespace.
        ''' </summary>
        Private messagesField() As String
        
        Private resultatField As Boolean
        
        Private resultatFieldSpecified As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true)>  _
        Public Property HotesAvecErreurs() As HOTE()
            Get
                ' Returns Nothing when the received wrapper was nil or missing, so callers must
                ' test for Nothing before looping; an empty wrapper gives a zero-length array
                ' instead.
                Return Me.hotesAvecErreursField
            End Get
            Set
                Me.hotesAvecErreursField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
         System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays")>  _
        Public Property Messages() As String()
            Get
                Return Me.messagesField
            End Get
            Set
                Me.messagesField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Resultat() As Boolean
            Get
                ' A plain Boolean can only be True or False; unlike the Nullable(Of Boolean)
                ' members of HOTE it can never be sent as nil.
                Return Me.resultatField
            End Get
            Set
                Me.resultatField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ResultatSpecified() As Boolean
            Get
                ' True only if a Resultat element was present when the object was read, or if the
                ' caller set it; it is the only signal that Resultat came from the data rather
                ' than from the default.
                Return Me.resultatFieldSpecified
            End Get
            Set
                Me.resultatFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.8773"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService")>  _
    Partial Public Class HOTE
        
        ''' <summary>
        ''' HOTE is the widest class: most scalar members are nullable with a flag, the strings have
        ''' no flag and are always written, and HoteIdOrig is its lone non-nullable integer.
        ''' </summary>
        Private etabIdField As System.Nullable(Of Integer)
        
        Private etabIdFieldSpecified As Boolean
        
        ''' <summary>
        ''' Nullable(Of Boolean) plus a flag allows four results on the wire: absent, nil, true or
        ''' false. A test such as If h.HoteAutorisePaiement Then sends Nothing down the same branch
        ''' as False, so code that must tell them apart should check HasValue first.
        ''' </summary>
        Private hoteAutorisePaiementField As System.Nullable(Of Boolean)
        
        Private hoteAutorisePaiementFieldSpecified As Boolean
        
        ''' <summary>
        ''' Has its own flag, separate from that of HoteAutorisePaiement, so one can be sent while
        ''' the other is omitted.
        ''' </summary>
        Private hoteAutoriseReservField As System.Nullable(Of Boolean)
        
        Private hoteAutoriseReservFieldSpecified As Boolean
        
        Private hoteAutoriseReservSoldeInsField As System.Nullable(Of Boolean)
        
        Private hoteAutoriseReservSoldeInsFieldSpecified As Boolean
        
        ''' <summary>
        ''' Each HOTE holds its own COMPTESOLDE array, so an entry of RESULTAT.HotesAvecErreurs can
        ''' carry a nested COMPTESOLDE list, written as nil when Nothing.
        ''' </summary>
        Private hoteComptesSoldesField() As COMPTESOLDE
        
        Private hoteDivisionField As String
        
        Private hoteEleComField As System.Nullable(Of Integer)
        
        Private hoteEleComFieldSpecified As Boolean
        
        Private hoteEmailServiceField As String
        
        Private hoteIdOrigField As Integer
        
        Private hoteIdOrigFieldSpecified As Boolean
        
        ''' <summary>
        ''' Like the other HOTE strings, written on every serialization and marked nil when Nothing;
        ''' the class passes the value through exactly as assigned.
        ''' </summary>
        Private hoteLoginServiceField As String
        
        Private hoteMdpServiceField As String
        
        Private hoteModeField As String
        
        Private hoteNomField As String
        
        Private hotePrenomField As String
        
        ''' <summary>
        ''' Worked case: HotePrixDej = 700 with HotePrixDejSpecified = True writes 700; the class
        ''' adds no unit or scale, so the number is sent exactly as the caller set it.
        ''' </summary>
        Private hotePrixDejField As System.Nullable(Of Integer)
        
        Private hotePrixDejFieldSpecified As Boolean
        
        ''' <summary>
        ''' Another nullable integer with its own flag; a value set here without
        ''' HoteProfilForfaitModuleSpecified = True is dropped from the output just like the others.
        ''' </summary>
        Private hoteProfilForfaitModuleField As System.Nullable(Of Integer)
        
        Private hoteProfilForfaitModuleFieldSpecified As Boolean
        
        Private hoteQualiteField As String
        
        ''' <summary>
        ''' Held as an Int32, so a received number above 2147483647 or below -2147483648 cannot be
        ''' stored; the serializer then fails the whole read with an exception rather than wrapping
        ''' the value.
        ''' </summary>
        Private hoteSoldeCourantField As System.Nullable(Of Integer)
        
        Private hoteSoldeCourantFieldSpecified As Boolean
        
        ''' <summary>
        ''' Same overflow and three-way rules as HoteSoldeCourant; the class does not relate the two
        ''' values to each other or to the COMPTESOLDE entries.
        ''' </summary>
        Private hoteTotaleCreanceField As System.Nullable(Of Integer)
        
        Private hoteTotaleCreanceFieldSpecified As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property EtabId() As System.Nullable(Of Integer)
            Get
                Return Me.etabIdField
            End Get
            Set
                Me.etabIdField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property EtabIdSpecified() As Boolean
            Get
                Return Me.etabIdFieldSpecified
            End Get
            Set
                Me.etabIdFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property HoteAutorisePaiement() As System.Nullable(Of Boolean)
            Get
                Return Me.hoteAutorisePaiementField
            End Get
            Set
                Me.hoteAutorisePaiementField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property HoteAutorisePaiementSpecified() As Boolean
            Get
                Return Me.hoteAutorisePaiementFieldSpecified
            End Get
            Set
                Me.hoteAutorisePaiementFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property HoteAutoriseReserv() As System.Nullable(Of Boolean)
            Get
                Return Me.hoteAutoriseReservField
            End Get
            Set
                Me.hoteAutoriseReservField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property HoteAutoriseReservSpecified() As Boolean
            Get
                Return Me.hoteAutoriseReservFieldSpecified
            End Get
            Set
                Me.hoteAutoriseReservFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property HoteAutoriseReservSoldeIns() As System.Nullable(Of Boolean)
            Get
                Return Me.hoteAutoriseReservSoldeInsField
            End Get
            Set
                Me.hoteAutoriseReservSoldeInsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property HoteAutoriseReservSoldeInsSpecified() As Boolean
            Get
                Return Me.hoteAutoriseReservSoldeInsFieldSpecified
            End Get
            Set
                Me.hoteAutoriseReservSoldeInsFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true)>  _
        Public Property HoteComptesSoldes() As COMPTESOLDE()
            Get
                ' Returns the stored array itself, so callers that sort or edit it change this
                ' HOTE.
                Return Me.hoteComptesSoldesField
            End Get
            Set
                Me.hoteComptesSoldesField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property HoteDivision() As String
            Get
                Return Me.hoteDivisionField
            End Get
            Set
                Me.hoteDivisionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property HoteEleCom() As System.Nullable(Of Integer)
            Get
                Return Me.hoteEleComField
            End Get
            Set
                Me.hoteEleComField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property HoteEleComSpecified() As Boolean
            Get
                Return Me.hoteEleComFieldSpecified
            End Get
            Set
                Me.hoteEleComFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property HoteEmailService() As String
            Get
                Return Me.hoteEmailServiceField
            End Get
            Set
                Me.hoteEmailServiceField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property HoteIdOrig() As Integer
            Get
                ' Returns 0 both when 0 was received and when the element was absent;
                ' HoteIdOrigSpecified is the only way to tell the two apart.
                Return Me.hoteIdOrigField
            End Get
            Set
                Me.hoteIdOrigField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property HoteIdOrigSpecified() As Boolean
            Get
                Return Me.hoteIdOrigFieldSpecified
            End Get
            Set
                Me.hoteIdOrigFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property HoteLoginService() As String
            Get
                Return Me.hoteLoginServiceField
            End Get
            Set
                Me.hoteLoginServiceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property HoteMdpService() As String
            Get
                Return Me.hoteMdpServiceField
            End Get
            Set
                Me.hoteMdpServiceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property HoteMode() As String
            Get
                Return Me.hoteModeField
            End Get
            Set
                Me.hoteModeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property HoteNom() As String
            Get
                Return Me.hoteNomField
            End Get
            Set
                Me.hoteNomField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property HotePrenom() As String
            Get
                Return Me.hotePrenomField
            End Get
            Set
                Me.hotePrenomField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property HotePrixDej() As System.Nullable(Of Integer)
            Get
                Return Me.hotePrixDejField
            End Get
            Set
                Me.hotePrixDejField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property HotePrixDejSpecified() As Boolean
            Get
                Return Me.hotePrixDejFieldSpecified
            End Get
            Set
                Me.hotePrixDejFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property HoteProfilForfaitModule() As System.Nullable(Of Integer)
            Get
                Return Me.hoteProfilForfaitModuleField
            End Get
            Set
                Me.hoteProfilForfaitModuleField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property HoteProfilForfaitModuleSpecified() As Boolean
            Get
                Return Me.hoteProfilForfaitModuleFieldSpecified
            End Get
            Set
                Me.hoteProfilForfaitModuleFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property HoteQualite() As String
            Get
                Return Me.hoteQualiteField
            End Get
            Set
                Me.hoteQualiteField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property HoteSoldeCourant() As System.Nullable(Of Integer)
            Get
                Return Me.hoteSoldeCourantField
            End Get
            Set
                Me.hoteSoldeCourantField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property HoteSoldeCourantSpecified() As Boolean
            Get
                Return Me.hoteSoldeCourantFieldSpecified
            End Get
            Set
                Me.hoteSoldeCourantFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property HoteTotaleCreance() As System.Nullable(Of Integer)
            Get
                Return Me.hoteTotaleCreanceField
            End Get
            Set
                Me.hoteTotaleCreanceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property HoteTotaleCreanceSpecified() As Boolean
            Get
                Return Me.hoteTotaleCreanceFieldSpecified
            End Get
            Set
                Me.hoteTotaleCreanceFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.8773"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService")>  _
    Partial Public Class COMPTESOLDE
        
        ''' <summary>
        ''' COMPTESOLDE repeats the AppliIdOrig and CompteIdOrig members of PAIEMENTCOMPTE with the
        ''' same types and flags, but the two are unrelated types, so converting between them means
        ''' copying each value and flag by hand.
        ''' </summary>
        Private appliIdOrigField As System.Nullable(Of Integer)
        
        Private appliIdOrigFieldSpecified As Boolean
        
        Private compteIdOrigField As System.Nullable(Of Integer)
        
        Private compteIdOrigFieldSpecified As Boolean
        
        ''' <summary>
        ''' The third member here is a plain Integer, unlike the nullable PaiementCompteMontant of
        ''' PAIEMENTCOMPTE, so it can only be left out through CompteSoldeSoldeSpecified and never
        ''' sent as nil.
        ''' </summary>
        Private compteSoldeSoldeField As Integer
        
        Private compteSoldeSoldeFieldSpecified As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property AppliIdOrig() As System.Nullable(Of Integer)
            Get
                ' Returns Nothing both for a nil element and for an unset value;
                ' AppliIdOrigSpecified separates those two cases.
                Return Me.appliIdOrigField
            End Get
            Set
                Me.appliIdOrigField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property AppliIdOrigSpecified() As Boolean
            Get
                Return Me.appliIdOrigFieldSpecified
            End Get
            Set
                Me.appliIdOrigFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property CompteIdOrig() As System.Nullable(Of Integer)
            Get
                Return Me.compteIdOrigField
            End Get
            Set
                Me.compteIdOrigField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property CompteIdOrigSpecified() As Boolean
            Get
                Return Me.compteIdOrigFieldSpecified
            End Get
            Set
                Me.compteIdOrigFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property CompteSoldeSolde() As Integer
            Get
                Return Me.compteSoldeSoldeField
            End Get
            Set
                Me.compteSoldeSoldeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property CompteSoldeSoldeSpecified() As Boolean
            Get
                Return Me.compteSoldeSoldeFieldSpecified
            End Get
            Set
                ' Clearing this flag is how CompteSoldeSolde is withheld from the output;
                ' resetting the integer to 0 while the flag stays True still writes 0.
                Me.compteSoldeSoldeFieldSpecified = value
            End Set
        End Property
    End Class
    
End Namespace
