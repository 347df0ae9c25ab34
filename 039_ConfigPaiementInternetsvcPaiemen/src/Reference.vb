' Declares the data types that XmlSerializer maps to and from the SOAP messages of a web service,
' along with the argument and handler types for its asynchronous completions. Each data class is a
' set of private fields behind plain properties. The XML attributes on those properties, not any
' logic, decide the wire format, so renaming a property or changing its type or attributes changes
' what is sent and accepted. Outside the two key/value pair classes, every value-type property has
' a companion XxxSpecified flag that XmlSerializer consults before writing the element and sets
' when it reads one back. The completion argument classes keep the object array an asynchronous
' call produced and unpack it by position, throwing first if the call failed or was cancelled.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.5485"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays")>  _
Partial Public Class ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime
    
    ''' <summary>
    ''' Key/value item used as the element type of the array returned by
    ''' ObtenirDatesDernieresMiseAJourCompletedEventArgs.Result. AnonymousType makes the serializer
    ''' treat it as an unnamed nested type rather than a named schema type. Neither member has a
    ''' Specified flag, so both are always written: an instance that was never filled in sends Key 0
    ''' and Value Date.MinValue.
    ''' </summary>
    Private keyField As Integer
    
    Private valueField As Date
    
    Public Property Key() As Integer
        Get
            Return Me.keyField
        End Get
        Set
            Me.keyField = value
        End Set
    End Property
    
    ''' <summary>
    ''' A Date that was never assigned reads as Date.MinValue, and it is serialized like any other
    ''' date, because nothing here can mark it as absent.
    ''' </summary>
    Public Property Value() As Date
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.5485"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService")>  _
Partial Public Class CREATIONCOMPTE
    
    ''' <summary>
    ''' Record holding three value-type members, each gated by its own Specified flag, and four
    ''' strings that travel as nil elements when Nothing. An array of these is what
    ''' ObtenirCreationsCompteCompletedEventArgs.Result returns.
    ''' </summary>
    Private creationCompte_DateHeureField As Date
    
    ''' <summary>
    ''' Starts out False, so a freshly built instance sends no date element at all. A caller must
    ''' set CreationCompte_DateHeureSpecified to True alongside the date for the value to reach the
    ''' service.
    ''' </summary>
    Private creationCompte_DateHeureFieldSpecified As Boolean
    
    Private creationCompte_IdField As Integer
    
    Private creationCompte_IdFieldSpecified As Boolean
    
    Private etabIdOrigField As Integer
    
    Private etabIdOrigFieldSpecified As Boolean
    
    Private hoteCarteField As String
    
    Private hoteEmailField As String
    
    Private hoteNomField As String
    
    Private hotePrenomField As String
    
    Public Property CreationCompte_DateHeure() As Date
        Get
            Return Me.creationCompte_DateHeureField
        End Get
        Set
            Me.creationCompte_DateHeureField = value
        End Set
    End Property
    
    ''' <summary>
    ''' XmlIgnore keeps this flag itself off the wire. XmlSerializer recognises the XxxSpecified
    ''' naming, checks the flag when writing, and sets it to True after reading a
    ''' CreationCompte_DateHeure element. Example: if the date is set but this flag is left False,
    ''' the outgoing XML omits the element.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property CreationCompte_DateHeureSpecified() As Boolean
        Get
            Return Me.creationCompte_DateHeureFieldSpecified
        End Get
        Set
            Me.creationCompte_DateHeureFieldSpecified = value
        End Set
    End Property
    
    ''' <summary>
    ''' An Integer defaults to 0, which cannot be told apart from a real 0 after deserialization
    ''' unless CreationCompte_IdSpecified is checked.
    ''' </summary>
    Public Property CreationCompte_Id() As Integer
        Get
            Return Me.creationCompte_IdField
        End Get
        Set
            Me.creationCompte_IdField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property CreationCompte_IdSpecified() As Boolean
        Get
            Return Me.creationCompte_IdFieldSpecified
        End Get
        Set
            Me.creationCompte_IdFieldSpecified = value
        End Set
    End Property
    
    ''' <summary>
    ''' Follows the same pattern: without EtabIdOrigSpecified set to True, this value is dropped on
    ''' the way out.
    ''' </summary>
    Public Property EtabIdOrig() As Integer
        Get
            Return Me.etabIdOrigField
        End Get
        Set
            Me.etabIdOrigField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property EtabIdOrigSpecified() As Boolean
        Get
            Return Me.etabIdOrigFieldSpecified
        End Get
        Set
            Me.etabIdOrigFieldSpecified = value
        End Set
    End Property
    
    ''' <summary>
    ''' IsNullable makes a Nothing string serialize as an element marked xsi:nil instead of being
    ''' left out, and a nil element read back becomes Nothing. An empty string produces an element
    ''' with no content, so Nothing and an empty string stay distinct on the wire.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property HoteCarte() As String
        Get
            Return Me.hoteCarteField
        End Get
        Set
            Me.hoteCarteField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property HoteEmail() As String
        Get
            Return Me.hoteEmailField
        End Get
        Set
            Me.hoteEmailField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property HoteNom() As String
        Get
            Return Me.hoteNomField
        End Get
        Set
            Me.hoteNomField = value
        End Set
    End Property
    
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

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.5485"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService")>  _
Partial Public Class PAIEMENT
    
    ''' <summary>
    ''' Mixes the two ways of marking absence. HoteIdOrig and PaiementId are plain Integers whose
    ''' presence only the Specified flags record. PaiementDate and PaiementMontant are Nullable and
    ''' can also carry an explicit nil. An array of these is what
    ''' ObtenirPaiementsCompletedEventArgs.Result returns.
    ''' </summary>
    Private hoteIdOrigField As Integer
    
    Private hoteIdOrigFieldSpecified As Boolean
    
    Private paiementDateField As System.Nullable(Of Date)
    
    Private paiementDateFieldSpecified As Boolean
    
    Private paiementIdField As Integer
    
    Private paiementIdFieldSpecified As Boolean
    
    Private paiementIdTransactionField As String
    
    Private paiementMontantField As System.Nullable(Of Integer)
    
    Private paiementMontantFieldSpecified As Boolean
    
    Private paiementStatutField As String
    
    Private paiementTypeField As String
    
    Public Property HoteIdOrig() As Integer
        Get
            Return Me.hoteIdOrigField
        End Get
        Set
            Me.hoteIdOrigField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property HoteIdOrigSpecified() As Boolean
        Get
            Return Me.hoteIdOrigFieldSpecified
        End Get
        Set
            Me.hoteIdOrigFieldSpecified = value
        End Set
    End Property
    
    ''' <summary>
    ''' Nullable plus a Specified flag gives three wire states. With Specified False the element is
    ''' omitted. With Specified True and Nothing, an xsi:nil element is written. With Specified True
    ''' and a date, that date is written. Reading a nil element gives Nothing with
    ''' PaiementDateSpecified True.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property PaiementDate() As System.Nullable(Of Date)
        Get
            Return Me.paiementDateField
        End Get
        Set
            Me.paiementDateField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property PaiementDateSpecified() As Boolean
        Get
            Return Me.paiementDateFieldSpecified
        End Get
        Set
            Me.paiementDateFieldSpecified = value
        End Set
    End Property
    
    Public Property PaiementId() As Integer
        Get
            Return Me.paiementIdField
        End Get
        Set
            Me.paiementIdField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property PaiementIdSpecified() As Boolean
        Get
            Return Me.paiementIdFieldSpecified
        End Get
        Set
            Me.paiementIdFieldSpecified = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property PaiementIdTransaction() As String
        Get
            Return Me.paiementIdTransactionField
        End Get
        Set
            Me.paiementIdTransactionField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Follows the same three-state rule as PaiementDate. A reader must test both
    ''' PaiementMontantSpecified and HasValue before using .Value, because .Value on a Nullable
    ''' without a value throws InvalidOperationException.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property PaiementMontant() As System.Nullable(Of Integer)
        Get
            Return Me.paiementMontantField
        End Get
        Set
            Me.paiementMontantField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property PaiementMontantSpecified() As Boolean
        Get
            Return Me.paiementMontantFieldSpecified
        End Get
        Set
            Me.paiementMontantFieldSpecified = value
        End Set
    End Property
    
    ''' <summary>
    ''' This string and PaiementType carry no Specified flag. Their only absence marker is Nothing,
    ''' which goes out as nil.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property PaiementStatut() As String
        Get
            Return Me.paiementStatutField
        End Get
        Set
            Me.paiementStatutField = value
        End Set
    End Property
    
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

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.5485"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService")>  _
Partial Public Class RESULTAT
    
    ''' <summary>
    ''' Outcome object: a Boolean gated by ResultatSpecified, a string list and a list of HOTE
    ''' entries. It is the Result type of five of the completion argument classes below. Both arrays
    ''' come back as Nothing, not as empty arrays, when the service sends nil, so callers must
    ''' null-check before iterating.
    ''' </summary>
    Private hotesAvecErreursField() As HOTE
    
    Private messagesField() As String
    
    Private resultatField As Boolean
    
    Private resultatFieldSpecified As Boolean
    
    ''' <summary>
    ''' XmlArray writes a wrapper element with one child per HOTE. With IsNullable, Nothing goes out
    ''' as a nil wrapper and an empty array as an empty wrapper, so the two remain distinguishable
    ''' after a round trip.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true)>  _
    Public Property HotesAvecErreurs() As HOTE()
        Get
            Return Me.hotesAvecErreursField
        End Get
        Set
            Me.hotesAvecErreursField = value
        End Set
    End Property
    
    ''' <summary>
    ''' XmlArrayItem places each string item in a namespace different from the one declared on
    ''' RESULTAT. The serializer matches items by that namespace, so changing or removing it here
    ''' would stop the service's items from being recognised.
    ''' </summary>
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
    
    ''' <summary>
    ''' A False value is ambiguous on its own, because it is also the default when the element was
    ''' absent. ResultatSpecified tells the two cases apart.
    ''' </summary>
    Public Property Resultat() As Boolean
        Get
            Return Me.resultatField
        End Get
        Set
            Me.resultatField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property ResultatSpecified() As Boolean
        Get
            Return Me.resultatFieldSpecified
        End Get
        Set
            Me.resultatFieldSpecified = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.5485"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService")>  _
Partial Public Class HOTE
    
    ''' <summary>
    ''' Record made of strings, one Integer and three nullable integers, with each value-type member
    ''' paired with a Specified flag. It travels inside RESULTAT.HotesAvecErreurs and
    ''' HOTE_HISTORIQUE.hote.
    ''' </summary>
    Private hoteDivisionField As String
    
    Private hoteEmailServiceField As String
    
    Private hoteIdOrigField As Integer
    
    Private hoteIdOrigFieldSpecified As Boolean
    
    Private hoteLoginServiceField As String
    
    Private hoteMdpServiceField As String
    
    Private hoteModeField As String
    
    Private hoteNomField As String
    
    Private hotePrenomField As String
    
    Private hotePrixDejField As System.Nullable(Of Integer)
    
    Private hotePrixDejFieldSpecified As Boolean
    
    Private hoteQualiteField As String
    
    Private hoteSoldeCourantField As System.Nullable(Of Integer)
    
    Private hoteSoldeCourantFieldSpecified As Boolean
    
    Private hoteTotaleCreanceField As System.Nullable(Of Integer)
    
    Private hoteTotaleCreanceFieldSpecified As Boolean
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property HoteDivision() As String
        Get
            Return Me.hoteDivisionField
        End Get
        Set
            Me.hoteDivisionField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property HoteEmailService() As String
        Get
            Return Me.hoteEmailServiceField
        End Get
        Set
            Me.hoteEmailServiceField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Unlike the three Nullable members of this class, this identifier cannot be sent as nil.
    ''' Leaving HoteIdOrigSpecified False is the only way to omit it.
    ''' </summary>
    Public Property HoteIdOrig() As Integer
        Get
            Return Me.hoteIdOrigField
        End Get
        Set
            Me.hoteIdOrigField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property HoteIdOrigSpecified() As Boolean
        Get
            Return Me.hoteIdOrigFieldSpecified
        End Get
        Set
            Me.hoteIdOrigFieldSpecified = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property HoteLoginService() As String
        Get
            Return Me.hoteLoginServiceField
        End Get
        Set
            Me.hoteLoginServiceField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property HoteMdpService() As String
        Get
            Return Me.hoteMdpServiceField
        End Get
        Set
            Me.hoteMdpServiceField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property HoteMode() As String
        Get
            Return Me.hoteModeField
        End Get
        Set
            Me.hoteModeField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property HoteNom() As String
        Get
            Return Me.hoteNomField
        End Get
        Set
            Me.hoteNomField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property HotePrenom() As String
        Get
            Return Me.hotePrenomField
        End Get
        Set
            Me.hotePrenomField = value
        End Set
    End Property
    
    ''' <summary>
    ''' As with the other nullable integers here, an outgoing value is dropped unless
    ''' HotePrixDejSpecified is True, even when HasValue is True.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property HotePrixDej() As System.Nullable(Of Integer)
        Get
            Return Me.hotePrixDejField
        End Get
        Set
            Me.hotePrixDejField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property HotePrixDejSpecified() As Boolean
        Get
            Return Me.hotePrixDejFieldSpecified
        End Get
        Set
            Me.hotePrixDejFieldSpecified = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property HoteQualite() As String
        Get
            Return Me.hoteQualiteField
        End Get
        Set
            Me.hoteQualiteField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property HoteSoldeCourant() As System.Nullable(Of Integer)
        Get
            Return Me.hoteSoldeCourantField
        End Get
        Set
            Me.hoteSoldeCourantField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property HoteSoldeCourantSpecified() As Boolean
        Get
            Return Me.hoteSoldeCourantFieldSpecified
        End Get
        Set
            Me.hoteSoldeCourantFieldSpecified = value
        End Set
    End Property
    
    ''' <summary>
    ''' Nothing in this class ties HoteTotaleCreance to HoteSoldeCourant. Each is set, sent and read
    ''' independently with its own flag.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property HoteTotaleCreance() As System.Nullable(Of Integer)
        Get
            Return Me.hoteTotaleCreanceField
        End Get
        Set
            Me.hoteTotaleCreanceField = value
        End Set
    End Property
    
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

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.5485"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService")>  _
Partial Public Class HISTORIQUE
    
    ''' <summary>
    ''' One entry in the HOTE_HISTORIQUE list. HistoDate is a plain Date while the other value
    ''' members are Nullable, so the date is the only value member here that cannot be sent as nil.
    ''' A missing date reads back as Date.MinValue with HistoDateSpecified False.
    ''' </summary>
    Private histoCreditField As System.Nullable(Of Integer)
    
    Private histoCreditFieldSpecified As Boolean
    
    Private histoDateField As Date
    
    Private histoDateFieldSpecified As Boolean
    
    Private histoDebitField As System.Nullable(Of Integer)
    
    Private histoDebitFieldSpecified As Boolean
    
    Private histoDetailField As String
    
    Private histoIdOrigField As System.Nullable(Of Integer)
    
    Private histoIdOrigFieldSpecified As Boolean
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property HistoCredit() As System.Nullable(Of Integer)
        Get
            Return Me.histoCreditField
        End Get
        Set
            Me.histoCreditField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property HistoCreditSpecified() As Boolean
        Get
            Return Me.histoCreditFieldSpecified
        End Get
        Set
            Me.histoCreditFieldSpecified = value
        End Set
    End Property
    
    Public Property HistoDate() As Date
        Get
            Return Me.histoDateField
        End Get
        Set
            Me.histoDateField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property HistoDateSpecified() As Boolean
        Get
            Return Me.histoDateFieldSpecified
        End Get
        Set
            Me.histoDateFieldSpecified = value
        End Set
    End Property
    
    ''' <summary>
    ''' Credit and debit are independent nullable members. Nothing here enforces that only one of
    ''' them is set, or that either one is.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property HistoDebit() As System.Nullable(Of Integer)
        Get
            Return Me.histoDebitField
        End Get
        Set
            Me.histoDebitField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property HistoDebitSpecified() As Boolean
        Get
            Return Me.histoDebitFieldSpecified
        End Get
        Set
            Me.histoDebitFieldSpecified = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property HistoDetail() As String
        Get
            Return Me.histoDetailField
        End Get
        Set
            Me.histoDetailField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Nullable here, whereas the matching identifiers on HOTE and PAIEMENT are plain Integers. A
    ''' nil element therefore reads back as Nothing rather than 0.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property HistoIdOrig() As System.Nullable(Of Integer)
        Get
            Return Me.histoIdOrigField
        End Get
        Set
            Me.histoIdOrigField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property HistoIdOrigSpecified() As Boolean
        Get
            Return Me.histoIdOrigFieldSpecified
        End Get
        Set
            Me.histoIdOrigFieldSpecified = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.5485"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService")>  _
Partial Public Class HOTE_HISTORIQUE
    
    ''' <summary>
    ''' Pairs one HOTE with its HISTORIQUE entries. The property names are lowercase and carry no
    ''' ElementName, so XmlSerializer uses them verbatim as element names. Renaming them to match
    ''' the casing of the other classes would change which elements are expected on the wire.
    ''' </summary>
    Private historiqueField() As HISTORIQUE
    
    Private hoteField As HOTE
    
    ''' <summary>
    ''' A nil wrapper reads back as Nothing, and an empty wrapper as a zero-length array. Code that
    ''' walks the history must handle both.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true)>  _
    Public Property historique() As HISTORIQUE()
        Get
            Return Me.historiqueField
        End Get
        Set
            Me.historiqueField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property hote() As HOTE
        Get
            Return Me.hoteField
        End Get
        Set
            Me.hoteField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.5485"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService")>  _
Partial Public Class ETABLISSEMENT
    
    ''' <summary>
    ''' Every member is a string that serializes as nil when Nothing, except EtabIdOrig and
    ''' EtabPort, which follow the Specified pattern. Nothing in this class checks the contents of
    ''' the strings or the range of EtabPort.
    ''' </summary>
    Private etabAdr1Field As String
    
    Private etabAdr2Field As String
    
    Private etabCPField As String
    
    Private etabEMailField As String
    
    Private etabFaxField As String
    
    Private etabIPField As String
    
    Private etabIdOrigField As Integer
    
    Private etabIdOrigFieldSpecified As Boolean
    
    Private etabNomField As String
    
    Private etabPortField As System.Nullable(Of Integer)
    
    Private etabPortFieldSpecified As Boolean
    
    Private etabTelField As String
    
    Private etabVilleField As String
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property EtabAdr1() As String
        Get
            Return Me.etabAdr1Field
        End Get
        Set
            Me.etabAdr1Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property EtabAdr2() As String
        Get
            Return Me.etabAdr2Field
        End Get
        Set
            Me.etabAdr2Field = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property EtabCP() As String
        Get
            Return Me.etabCPField
        End Get
        Set
            Me.etabCPField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property EtabEMail() As String
        Get
            Return Me.etabEMailField
        End Get
        Set
            Me.etabEMailField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property EtabFax() As String
        Get
            Return Me.etabFaxField
        End Get
        Set
            Me.etabFaxField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property EtabIP() As String
        Get
            Return Me.etabIPField
        End Get
        Set
            Me.etabIPField = value
        End Set
    End Property
    
    Public Property EtabIdOrig() As Integer
        Get
            Return Me.etabIdOrigField
        End Get
        Set
            Me.etabIdOrigField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property EtabIdOrigSpecified() As Boolean
        Get
            Return Me.etabIdOrigFieldSpecified
        End Get
        Set
            Me.etabIdOrigFieldSpecified = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property EtabNom() As String
        Get
            Return Me.etabNomField
        End Get
        Set
            Me.etabNomField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Even with a value set, the element is omitted unless EtabPortSpecified is True. Setting
    ''' Nothing with the flag True sends an explicit nil instead.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property EtabPort() As System.Nullable(Of Integer)
        Get
            Return Me.etabPortField
        End Get
        Set
            Me.etabPortField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property EtabPortSpecified() As Boolean
        Get
            Return Me.etabPortFieldSpecified
        End Get
        Set
            Me.etabPortFieldSpecified = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property EtabTel() As String
        Get
            Return Me.etabTelField
        End Get
        Set
            Me.etabTelField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property EtabVille() As String
        Get
            Return Me.etabVilleField
        End Get
        Set
            Me.etabVilleField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.5485"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays")>  _
Partial Public Class ArrayOfKeyValueOfintArrayOfstringty7Ep6D1KeyValueOfintArrayOfstringty7Ep6D1
    
    ''' <summary>
    ''' Key/value item whose value is a string array. Like the integer-to-date pair, it is an
    ''' anonymous type whose namespace is set by its XmlType attribute.
    ''' </summary>
    Private keyField As Integer
    
    Private valueField() As String
    
    Public Property Key() As Integer
        Get
            Return Me.keyField
        End Get
        Set
            Me.keyField = value
        End Set
    End Property
    
    ''' <summary>
    ''' IsNullable lets a Nothing array travel as a nil element. A pair can therefore arrive with
    ''' Value set to Nothing rather than an empty array, and readers must handle both.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true)>  _
    Public Property Value() As String()
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class LoginCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' The constructor stores the caller's array as is, without copying it or checking its length.
    ''' The properties then read it by position, and later changes to that array show through them.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' Friend limits construction to the same assembly. The exception, cancelled and userState
    ''' arguments go to AsyncCompletedEventArgs, which exposes them as Error, Cancelled and
    ''' UserState.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property LoginResult() As Boolean
        Get
            ' RaiseExceptionIfNecessary throws before any result is read. It throws a
            ' TargetInvocationException wrapping Error if the call failed, or an
            ' InvalidOperationException if it was cancelled, so results is only touched after a
            ' successful call.
            Me.RaiseExceptionIfNecessary
            ' Position 0 holds the operation's return value. CType unboxes it, and a Nothing slot
            ' would come back as False rather than throwing.
            Return CType(Me.results(0),Boolean)
        End Get
    End Property
    
    Public ReadOnly Property LoginResultSpecified() As Boolean
        Get
            Me.RaiseExceptionIfNecessary
            ' Position 1 holds a second value the Login operation reports, named in the Specified
            ' style. The results array must therefore have two elements; a shorter one makes this
            ' getter throw IndexOutOfRangeException.
            Return CType(Me.results(1),Boolean)
        End Get
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class ExecuteQueryCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Same layout as LoginCompletedEventArgs, but with a single string at position 0.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' CType to String accepts Nothing, so a call that returned no string gives a Result of
            ' Nothing rather than an exception.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class ObtenirNomPcServeurCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As String
        Get
            ' As in the other completion classes, reading Result on a failed or cancelled call
            ' throws instead of returning Nothing.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class ObtenirDatesDernieresMiseAJourCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' The result is an array of integer-to-date pairs, which is how a dictionary-like mapping
    ''' crosses the XML boundary. Callers who need lookup by Key must build that themselves and
    ''' decide how to handle duplicate keys.
    ''' </summary>
    Public ReadOnly Property Result() As ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime()
        Get
            Me.RaiseExceptionIfNecessary
            ' The cast needs position 0 to hold that exact array type or Nothing. Any other object
            ' there throws InvalidCastException.
            Return CType(Me.results(0),ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime())
        End Get
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class MettreAJourDonneesCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' Returns the RESULTAT object itself. Its Resultat, ResultatSpecified and arrays still need
    ''' checking, because a call can succeed here while the service reports failure inside the
    ''' object.
    ''' </summary>
    Public ReadOnly Property Result() As RESULTAT
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),RESULTAT)
        End Get
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class SupprimerHoteCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Identical in shape to MettreAJourDonneesCompletedEventArgs; only the operation it reports
    ''' differs.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As RESULTAT
        Get
            Me.RaiseExceptionIfNecessary
            ' The returned RESULTAT may carry HotesAvecErreurs entries. Callers cannot treat a
            ' non-throwing Result as proof that every item was processed.
            Return CType(Me.results(0),RESULTAT)
        End Get
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class DesactiveHoteCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Another RESULTAT-returning completion. The same rule applies: check e.Error or catch the
    ''' exception before using Result.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As RESULTAT
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),RESULTAT)
        End Get
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class SupprimerCreationCompteCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Shares the single-slot layout. Position 0 must hold a RESULTAT or Nothing.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As RESULTAT
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),RESULTAT)
        End Get
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class ObtenirPaiementsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' Yields an array of PAIEMENT records. Nothing and an empty array are both possible, depending
    ''' on what the service sent.
    ''' </summary>
    Public ReadOnly Property Result() As PAIEMENT()
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),PAIEMENT())
        End Get
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class MettreAJourDatesIntegrationPaiementsCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' Same RESULTAT-at-position-0 layout as the other update-style completions above.
    ''' </summary>
    Public ReadOnly Property Result() As RESULTAT
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),RESULTAT)
        End Get
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class ObtenirCreationsCompteCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' The cast to an array of CREATIONCOMPTE fails with InvalidCastException if position 0 holds
    ''' any other type.
    ''' </summary>
    Public ReadOnly Property Result() As CREATIONCOMPTE()
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),CREATIONCOMPTE())
        End Get
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class TEST_LISTECompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' A single string result. As everywhere in these classes, the exception check comes first, so
    ''' a failed call never reaches the cast.
    ''' </summary>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Partial Public Class TEST_CONNEXIONCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    ''' <summary>
    ''' Reads position 0 as a string. A results array with no elements would throw
    ''' IndexOutOfRangeException here after the exception check.
    ''' </summary>
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <summary>
''' Handler signature for the DesactiveHote completion. Sender is the object that raised the event,
''' and e carries either the RESULTAT or the failure. Reading e.Result when e.Error is set, or when
''' e.Cancelled is True, throws, so handlers should check those first.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483")>  _
Public Delegate Sub DesactiveHoteCompletedEventHandler(ByVal sender As Object, ByVal e As DesactiveHoteCompletedEventArgs)

''' <summary>
''' Handler signature for the ExecuteQuery completion. The string arrives through e.Result under the
''' same rule: check e.Error and e.Cancelled first.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483")>  _
Public Delegate Sub ExecuteQueryCompletedEventHandler(ByVal sender As Object, ByVal e As ExecuteQueryCompletedEventArgs)

''' <summary>
''' Handler signature for the Login completion. Its arguments expose two values, LoginResult and
''' LoginResultSpecified, and both throw if the call failed or was cancelled.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5483")>  _
Public Delegate Sub LoginCompletedEventHandler(ByVal sender As Object, ByVal e As LoginCompletedEventArgs)
