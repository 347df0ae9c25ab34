' Holds the XML message types and asynchronous completion arguments for a SOAP client of the
' PaiementService web service. XmlSerializer turns each data class into and out of elements in the
' service's data-contract namespace, and pairs every value-type member with a companion
' "Specified" flag that decides whether the member is sent at all. The ArrayOfKeyValueOf classes
' each carry one Key/Value pair, and arrays of them are the results of the date-lookup calls. Each
' CompletedEventArgs class wraps the positional results array of one finished asynchronous call
' and rethrows the call's failure or cancellation before any result is read. Option Strict On
' forbids implicit narrowing, which is why every result is cast with CStr, CBool or CType.
Option Strict On

Imports System.Web.Services

Namespace ServiceClient

    ''' <summary>
    ''' Record exchanged with the service: its six properties become child elements of the same
    ''' names, in the data-contract namespace fixed by XmlType, so a property rename changes the
    ''' element name and breaks matching with the service. Members are declared in alphabetical
    ''' order, which XmlSerializer follows when writing and which the data-contract side expects by
    ''' default, so new members must keep that order.
    ''' </summary>
    <System.Serializable(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.CodeDom.Compiler.GeneratedCode("System.Xml", "2.0.50727.8773"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.Xml.Serialization.XmlType([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService")> _
    Public Class HISTORIQUE

        ''' <summary>
        ''' Nullable credit with its own flag gives three wire states: flag False means no element
        ''' at all, flag True with Nothing means a nil element, flag True with 12 means an element
        ''' holding 12.
        ''' </summary>
        Private histoCreditField As Integer?

        ''' <summary>
        ''' Defaults to False, so a credit assigned without also setting this flag is silently left
        ''' out of the outgoing message.
        ''' </summary>
        Private histoCreditFieldSpecified As Boolean

        ''' <summary>
        ''' Plain Date cannot hold Nothing; an unset value stays at Date.MinValue, so only the flag
        ''' below tells a real date from an absent one.
        ''' </summary>
        Private histoDateField As Date

        Private histoDateFieldSpecified As Boolean

        Private histoDebitField As Integer?

        Private histoDebitFieldSpecified As Boolean

        ''' <summary>
        ''' Strings have no flag: with IsNullable on the property, Nothing is always written as a
        ''' nil element rather than omitted.
        ''' </summary>
        Private histoDetailField As String

        Private histoIdOrigField As Integer?

        Private histoIdOrigFieldSpecified As Boolean

        Private histoNumSerieField As String

        ''' <summary>
        ''' IsNullable lets a specified Nothing go out as an explicit nil element instead of being
        ''' dropped.
        ''' </summary>
        <System.Xml.Serialization.XmlElement(IsNullable:=True)> _
        Public Property HistoCredit() As Integer?
            Get
                Return Me.histoCreditField
            End Get
            Set(ByVal value As Integer?)
                Me.histoCreditField = value
            End Set
        End Property

        ''' <summary>
        ''' XmlIgnore keeps the flag off the wire; XmlSerializer finds it by the "Specified" name
        ''' suffix, consults it when writing HistoCredit and sets it to True when reading finds that
        ''' element.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Property HistoCreditSpecified() As Boolean
            Get
                Return Me.histoCreditFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.histoCreditFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' No IsNullable here because Date is a value type; absence is expressed only through
        ''' HistoDateSpecified.
        ''' </summary>
        Public Property HistoDate() As Date
            Get
                Return Me.histoDateField
            End Get
            Set(ByVal value As Date)
                Me.histoDateField = value
            End Set
        End Property

        ''' <summary>
        ''' After deserialization, check this before trusting HistoDate: False means the element was
        ''' absent and HistoDate is just Date.MinValue.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Property HistoDateSpecified() As Boolean
            Get
                Return Me.histoDateFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.histoDateFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Independent of the credit: setting HistoDebit = 40 and HistoDebitSpecified = True while
        ''' HistoCreditSpecified stays False sends a debit element and no credit element.
        ''' </summary>
        <System.Xml.Serialization.XmlElement(IsNullable:=True)> _
        Public Property HistoDebit() As Integer?
            Get
                Return Me.histoDebitField
            End Get
            Set(ByVal value As Integer?)
                Me.histoDebitField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property HistoDebitSpecified() As Boolean
            Get
                Return Me.histoDebitFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.histoDebitFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Always written: a Nothing detail becomes a nil element, an empty string becomes an empty
        ''' element.
        ''' </summary>
        <System.Xml.Serialization.XmlElement(IsNullable:=True)> _
        Public Property HistoDetail() As String
            Get
                Return Me.histoDetailField
            End Get
            Set(ByVal value As String)
                Me.histoDetailField = value
            End Set
        End Property

        ''' <summary>
        ''' Same three-state pattern as HistoCredit, controlled by HistoIdOrigSpecified.
        ''' </summary>
        <System.Xml.Serialization.XmlElement(IsNullable:=True)> _
        Public Property HistoIdOrig() As Integer?
            Get
                Return Me.histoIdOrigField
            End Get
            Set(ByVal value As Integer?)
                Me.histoIdOrigField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property HistoIdOrigSpecified() As Boolean
            Get
                Return Me.histoIdOrigFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.histoIdOrigFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Last in alphabetical order; like HistoDetail it has no flag, so it is always present in
        ''' the output.
        ''' </summary>
        <System.Xml.Serialization.XmlElement(IsNullable:=True)> _
        Public Property HistoNumSerie() As String
            Get
                Return Me.histoNumSerieField
            End Get
            Set(ByVal value As String)
                Me.histoNumSerieField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Pairs one HOTE with the array of HISTORIQUE records belonging to it; both members are always
    ''' written because neither has a flag.
    ''' </summary>
    <System.Serializable(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.CodeDom.Compiler.GeneratedCode("System.Xml", "2.0.50727.8773"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.Xml.Serialization.XmlType([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService")> _
    Public Class HOTE_HISTORIQUE

        ''' <summary>
        ''' Nothing and an empty array differ on the wire: Nothing becomes a nil wrapper element, an
        ''' empty array becomes an empty wrapper element.
        ''' </summary>
        Private historiqueField() As HISTORIQUE

        Private hoteField As HOTE

        ''' <summary>
        ''' XmlArray wraps the items in a "historique" element, each HISTORIQUE inside as its own
        ''' child; IsNullable emits nil when the array is Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlArray(IsNullable:=True)> _
        Public Property historique() As HISTORIQUE()
            Get
                Return Me.historiqueField
            End Get
            Set(ByVal value As HISTORIQUE())
                Me.historiqueField = value
            End Set
        End Property

        ''' <summary>
        ''' Lower-case property names here are the element names the service uses; changing their
        ''' case changes the XML and the service would no longer match them.
        ''' </summary>
        <System.Xml.Serialization.XmlElement(IsNullable:=True)> _
        Public Property hote() As HOTE
            Get
                Return Me.hoteField
            End Get
            Set(ByVal value As HOTE)
                Me.hoteField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Settings block nested in ETABLISSEMENT.ExploitSelf, mixing three kinds of members: strings
    ''' always written, plain integers with flags, and nullable integers with flags.
    ''' </summary>
    <System.Serializable(), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.CodeDom.Compiler.GeneratedCode("System.Xml", "2.0.50727.8773"), _
     System.Xml.Serialization.XmlType([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService"), _
     System.ComponentModel.DesignerCategory("code")> _
    Public Class EXPLOITSELF

        ''' <summary>
        ''' Plain Integer, unlike ETABLISSEMENT's nullable EtabId; an absent element reads back as 0
        ''' with EtabIdSpecified False.
        ''' </summary>
        Private etabIdField As Integer

        Private etabIdFieldSpecified As Boolean

        ''' <summary>
        ''' The three FinReserv strings have no flags, so each one is always emitted, nil when
        ''' Nothing.
        ''' </summary>
        Private exploitselfFinReservComField As String

        Private exploitselfFinReservElvField As String

        Private exploitselfFinReservStgField As String

        ''' <summary>
        ''' Each of the six Nbmulti integers has its own flag; a value of 0 with its flag False is
        ''' not sent, while 0 with its flag True sends an element holding 0.
        ''' </summary>
        Private exploitselfNbmultiComArgField As Integer

        Private exploitselfNbmultiComArgFieldSpecified As Boolean

        Private exploitselfNbmultiComForField As Integer

        Private exploitselfNbmultiComForFieldSpecified As Boolean

        Private exploitselfNbmultiElvArgField As Integer

        Private exploitselfNbmultiElvArgFieldSpecified As Boolean

        Private exploitselfNbmultiElvForField As Integer

        Private exploitselfNbmultiElvForFieldSpecified As Boolean

        Private exploitselfNbmultiStgArgField As Integer

        Private exploitselfNbmultiStgArgFieldSpecified As Boolean

        Private exploitselfNbmultiStgForField As Integer

        Private exploitselfNbmultiStgForFieldSpecified As Boolean

        ''' <summary>
        ''' The three Nbrepasneg counts are nullable and flagged, so they can be omitted, sent as
        ''' nil or sent with a number.
        ''' </summary>
        Private exploitselfNbrepasnegComField As Integer?

        Private exploitselfNbrepasnegComFieldSpecified As Boolean

        Private exploitselfNbrepasnegElvField As Integer?

        Private exploitselfNbrepasnegElvFieldSpecified As Boolean

        Private exploitselfNbrepasnegStgField As Integer?

        Private exploitselfNbrepasnegStgFieldSpecified As Boolean

        ''' <summary>
        ''' Copying from ETABLISSEMENT.EtabId (Integer?) needs .Value under Option Strict, which
        ''' throws when that value is Nothing; check HasValue first.
        ''' </summary>
        Public Property EtabId() As Integer
            Get
                Return Me.etabIdField
            End Get
            Set(ByVal value As Integer)
                Me.etabIdField = value
            End Set
        End Property

        ''' <summary>
        ''' Must be set True for EtabId to be written; deserialization sets it only when the element
        ''' was present.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Property EtabIdSpecified() As Boolean
            Get
                Return Me.etabIdFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.etabIdFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Nothing here goes out as nil; there is no way to omit this element.
        ''' </summary>
        <System.Xml.Serialization.XmlElement(IsNullable:=True)> _
        Public Property ExploitselfFinReservCom() As String
            Get
                Return Me.exploitselfFinReservComField
            End Get
            Set(ByVal value As String)
                Me.exploitselfFinReservComField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElement(IsNullable:=True)> _
        Public Property ExploitselfFinReservElv() As String
            Get
                Return Me.exploitselfFinReservElvField
            End Get
            Set(ByVal value As String)
                Me.exploitselfFinReservElvField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElement(IsNullable:=True)> _
        Public Property ExploitselfFinReservStg() As String
            Get
                Return Me.exploitselfFinReservStgField
            End Get
            Set(ByVal value As String)
                Me.exploitselfFinReservStgField = value
            End Set
        End Property

        ''' <summary>
        ''' Example: ExploitselfNbmultiComArg = 3 with ExploitselfNbmultiComArgSpecified = True
        ''' sends 3; leaving the flag False drops the element and the service sees no value at all.
        ''' </summary>
        Public Property ExploitselfNbmultiComArg() As Integer
            Get
                Return Me.exploitselfNbmultiComArgField
            End Get
            Set(ByVal value As Integer)
                Me.exploitselfNbmultiComArgField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property ExploitselfNbmultiComArgSpecified() As Boolean
            Get
                Return Me.exploitselfNbmultiComArgFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.exploitselfNbmultiComArgFieldSpecified = value
            End Set
        End Property

        Public Property ExploitselfNbmultiComFor() As Integer
            Get
                Return Me.exploitselfNbmultiComForField
            End Get
            Set(ByVal value As Integer)
                Me.exploitselfNbmultiComForField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property ExploitselfNbmultiComForSpecified() As Boolean
            Get
                Return Me.exploitselfNbmultiComForFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.exploitselfNbmultiComForFieldSpecified = value
            End Set
        End Property

        Public Property ExploitselfNbmultiElvArg() As Integer
            Get
                Return Me.exploitselfNbmultiElvArgField
            End Get
            Set(ByVal value As Integer)
                Me.exploitselfNbmultiElvArgField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property ExploitselfNbmultiElvArgSpecified() As Boolean
            Get
                Return Me.exploitselfNbmultiElvArgFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.exploitselfNbmultiElvArgFieldSpecified = value
            End Set
        End Property

        Public Property ExploitselfNbmultiElvFor() As Integer
            Get
                Return Me.exploitselfNbmultiElvForField
            End Get
            Set(ByVal value As Integer)
                Me.exploitselfNbmultiElvForField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property ExploitselfNbmultiElvForSpecified() As Boolean
            Get
                Return Me.exploitselfNbmultiElvForFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.exploitselfNbmultiElvForFieldSpecified = value
            End Set
        End Property

        Public Property ExploitselfNbmultiStgArg() As Integer
            Get
                Return Me.exploitselfNbmultiStgArgField
            End Get
            Set(ByVal value As Integer)
                Me.exploitselfNbmultiStgArgField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property ExploitselfNbmultiStgArgSpecified() As Boolean
            Get
                Return Me.exploitselfNbmultiStgArgFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.exploitselfNbmultiStgArgFieldSpecified = value
            End Set
        End Property

        Public Property ExploitselfNbmultiStgFor() As Integer
            Get
                Return Me.exploitselfNbmultiStgForField
            End Get
            Set(ByVal value As Integer)
                Me.exploitselfNbmultiStgForField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property ExploitselfNbmultiStgForSpecified() As Boolean
            Get
                Return Me.exploitselfNbmultiStgForFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.exploitselfNbmultiStgForFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Nullable with IsNullable: flag True and Nothing sends an explicit nil, which is distinct
        ''' from omitting the element.
        ''' </summary>
        <System.Xml.Serialization.XmlElement(IsNullable:=True)> _
        Public Property ExploitselfNbrepasnegCom() As Integer?
            Get
                Return Me.exploitselfNbrepasnegComField
            End Get
            Set(ByVal value As Integer?)
                Me.exploitselfNbrepasnegComField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property ExploitselfNbrepasnegComSpecified() As Boolean
            Get
                Return Me.exploitselfNbrepasnegComFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.exploitselfNbrepasnegComFieldSpecified = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElement(IsNullable:=True)> _
        Public Property ExploitselfNbrepasnegElv() As Integer?
            Get
                Return Me.exploitselfNbrepasnegElvField
            End Get
            Set(ByVal value As Integer?)
                Me.exploitselfNbrepasnegElvField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property ExploitselfNbrepasnegElvSpecified() As Boolean
            Get
                Return Me.exploitselfNbrepasnegElvFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.exploitselfNbrepasnegElvFieldSpecified = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElement(IsNullable:=True)> _
        Public Property ExploitselfNbrepasnegStg() As Integer?
            Get
                Return Me.exploitselfNbrepasnegStgField
            End Get
            Set(ByVal value As Integer?)
                Me.exploitselfNbrepasnegStgField = value
            End Set
        End Property

        ''' <summary>
        ''' Last member in alphabetical order; new members must be inserted in that order to keep
        ''' element order consistent.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Property ExploitselfNbrepasnegStgSpecified() As Boolean
            Get
                Return Me.exploitselfNbrepasnegStgFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.exploitselfNbrepasnegStgFieldSpecified = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Account entry carried in ETABLISSEMENT.Comptes: an integer identifier with a presence flag
    ''' and an always-written label.
    ''' </summary>
    <System.Serializable(), _
     System.Xml.Serialization.XmlType([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.CodeDom.Compiler.GeneratedCode("System.Xml", "2.0.50727.8773"), _
     System.ComponentModel.DesignerCategory("code")> _
    Public Class COMPTE

        ''' <summary>
        ''' Unset identifier stays 0; only CompteIdOrigSpecified distinguishes a real 0 from an
        ''' absent element.
        ''' </summary>
        Private compteIdOrigField As Integer

        Private compteIdOrigFieldSpecified As Boolean

        Private compteLibField As String

        Public Property CompteIdOrig() As Integer
            Get
                Return Me.compteIdOrigField
            End Get
            Set(ByVal value As Integer)
                Me.compteIdOrigField = value
            End Set
        End Property

        ''' <summary>
        ''' Leave False to omit the identifier; set True whenever CompteIdOrig is assigned for
        ''' sending.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Property CompteIdOrigSpecified() As Boolean
            Get
                Return Me.compteIdOrigFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.compteIdOrigFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Nothing becomes a nil element.
        ''' </summary>
        <System.Xml.Serialization.XmlElement(IsNullable:=True)> _
        Public Property CompteLib() As String
            Get
                Return Me.compteLibField
            End Get
            Set(ByVal value As String)
                Me.compteLibField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Same shape as COMPTE, used for the entries of ETABLISSEMENT.Applis.
    ''' </summary>
    <System.Serializable(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.Xml.Serialization.XmlType([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService"), _
     System.CodeDom.Compiler.GeneratedCode("System.Xml", "2.0.50727.8773")> _
    Public Class APPLI

        Private appliIdOrigField As Integer

        Private appliIdOrigFieldSpecified As Boolean

        Private appliLibField As String

        ''' <summary>
        ''' Only written when AppliIdOrigSpecified is True; reading an absent element leaves 0.
        ''' </summary>
        Public Property AppliIdOrig() As Integer
            Get
                Return Me.appliIdOrigField
            End Get
            Set(ByVal value As Integer)
                Me.appliIdOrigField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property AppliIdOrigSpecified() As Boolean
            Get
                Return Me.appliIdOrigFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.appliIdOrigFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Always written; Nothing becomes a nil element.
        ''' </summary>
        <System.Xml.Serialization.XmlElement(IsNullable:=True)> _
        Public Property AppliLib() As String
            Get
                Return Me.appliLibField
            End Get
            Set(ByVal value As String)
                Me.appliLibField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Top-level record that aggregates arrays of APPLI and COMPTE, contact and network strings,
    ''' three flagged integers and one nested EXPLOITSELF, all written in alphabetical member order.
    ''' </summary>
    <System.Serializable(), _
     System.CodeDom.Compiler.GeneratedCode("System.Xml", "2.0.50727.8773"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.Xml.Serialization.XmlType([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService"), _
     System.ComponentModel.DesignerCategory("code")> _
    Public Class ETABLISSEMENT

        ''' <summary>
        ''' Both arrays follow the XmlArray rule: Nothing goes out as nil, an empty array as an
        ''' empty wrapper element.
        ''' </summary>
        Private applisField() As APPLI

        Private comptesField() As COMPTE

        Private etabAdr1Field As String

        Private etabAdr2Field As String

        Private etabCPField As String

        Private etabEMailField As String

        Private etabFaxField As String

        Private etabIPField As String

        ''' <summary>
        ''' Nullable EtabId sits beside a non-nullable EtabIdOrig; the former can be sent as nil,
        ''' the latter only present or absent.
        ''' </summary>
        Private etabIdField As Integer?

        Private etabIdFieldSpecified As Boolean

        Private etabIdOrigField As Integer

        Private etabIdOrigFieldSpecified As Boolean

        ''' <summary>
        ''' Nullable and flagged, so it has the same three wire states as EtabPort.
        ''' </summary>
        Private etabJoursOuvresField As Integer?

        Private etabJoursOuvresFieldSpecified As Boolean

        Private etabNomField As String

        Private etabNumEtabField As String

        ''' <summary>
        ''' Port is an Integer? rather than a string, unlike EtabIP; a missing port reads back as
        ''' Nothing with EtabPortSpecified False.
        ''' </summary>
        Private etabPortField As Integer?

        Private etabPortFieldSpecified As Boolean

        Private etabTelField As String

        Private etabVersionTSField As String

        Private etabVilleField As String

        ''' <summary>
        ''' Nested record; when Nothing it is written as a nil element, so the service still
        ''' receives an ExploitSelf element.
        ''' </summary>
        Private exploitSelfField As EXPLOITSELF

        ''' <summary>
        ''' Each APPLI is written as a child of the "Applis" wrapper element.
        ''' </summary>
        <System.Xml.Serialization.XmlArray(IsNullable:=True)> _
        Public Property Applis() As APPLI()
            Get
                Return Me.applisField
            End Get
            Set(ByVal value As APPLI())
                Me.applisField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlArray(IsNullable:=True)> _
        Public Property Comptes() As COMPTE()
            Get
                Return Me.comptesField
            End Get
            Set(ByVal value As COMPTE())
                Me.comptesField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElement(IsNullable:=True)> _
        Public Property EtabAdr1() As String
            Get
                Return Me.etabAdr1Field
            End Get
            Set(ByVal value As String)
                Me.etabAdr1Field = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElement(IsNullable:=True)> _
        Public Property EtabAdr2() As String
            Get
                Return Me.etabAdr2Field
            End Get
            Set(ByVal value As String)
                Me.etabAdr2Field = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElement(IsNullable:=True)> _
        Public Property EtabCP() As String
            Get
                Return Me.etabCPField
            End Get
            Set(ByVal value As String)
                Me.etabCPField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElement(IsNullable:=True)> _
        Public Property EtabEMail() As String
            Get
                Return Me.etabEMailField
            End Get
            Set(ByVal value As String)
                Me.etabEMailField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElement(IsNullable:=True)> _
        Public Property EtabFax() As String
            Get
                Return Me.etabFaxField
            End Get
            Set(ByVal value As String)
                Me.etabFaxField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElement(IsNullable:=True)> _
        Public Property EtabIP() As String
            Get
                Return Me.etabIPField
            End Get
            Set(ByVal value As String)
                Me.etabIPField = value
            End Set
        End Property

        ''' <summary>
        ''' Three states: EtabIdSpecified False omits it, True with Nothing sends nil, True with 7
        ''' sends 7.
        ''' </summary>
        <System.Xml.Serialization.XmlElement(IsNullable:=True)> _
        Public Property EtabId() As Integer?
            Get
                Return Me.etabIdField
            End Get
            Set(ByVal value As Integer?)
                Me.etabIdField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property EtabIdSpecified() As Boolean
            Get
                Return Me.etabIdFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.etabIdFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Plain Integer: when EtabIdOrigSpecified is False the element is omitted; there is no nil
        ''' form for it.
        ''' </summary>
        Public Property EtabIdOrig() As Integer
            Get
                Return Me.etabIdOrigField
            End Get
            Set(ByVal value As Integer)
                Me.etabIdOrigField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property EtabIdOrigSpecified() As Boolean
            Get
                Return Me.etabIdOrigFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.etabIdOrigFieldSpecified = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElement(IsNullable:=True)> _
        Public Property EtabJoursOuvres() As Integer?
            Get
                Return Me.etabJoursOuvresField
            End Get
            Set(ByVal value As Integer?)
                Me.etabJoursOuvresField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property EtabJoursOuvresSpecified() As Boolean
            Get
                Return Me.etabJoursOuvresFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.etabJoursOuvresFieldSpecified = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElement(IsNullable:=True)> _
        Public Property EtabNom() As String
            Get
                Return Me.etabNomField
            End Get
            Set(ByVal value As String)
                Me.etabNomField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElement(IsNullable:=True)> _
        Public Property EtabNumEtab() As String
            Get
                Return Me.etabNumEtabField
            End Get
            Set(ByVal value As String)
                Me.etabNumEtabField = value
            End Set
        End Property

        ''' <summary>
        ''' Set EtabPortSpecified as well, otherwise the port is never sent even when EtabPort holds
        ''' a number.
        ''' </summary>
        <System.Xml.Serialization.XmlElement(IsNullable:=True)> _
        Public Property EtabPort() As Integer?
            Get
                Return Me.etabPortField
            End Get
            Set(ByVal value As Integer?)
                Me.etabPortField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property EtabPortSpecified() As Boolean
            Get
                Return Me.etabPortFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.etabPortFieldSpecified = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElement(IsNullable:=True)> _
        Public Property EtabTel() As String
            Get
                Return Me.etabTelField
            End Get
            Set(ByVal value As String)
                Me.etabTelField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElement(IsNullable:=True)> _
        Public Property EtabVersionTS() As String
            Get
                Return Me.etabVersionTSField
            End Get
            Set(ByVal value As String)
                Me.etabVersionTSField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElement(IsNullable:=True)> _
        Public Property EtabVille() As String
            Get
                Return Me.etabVilleField
            End Get
            Set(ByVal value As String)
                Me.etabVilleField = value
            End Set
        End Property

        ''' <summary>
        ''' Nested object is serialized with EXPLOITSELF's own rules, including its per-member
        ''' flags.
        ''' </summary>
        <System.Xml.Serialization.XmlElement(IsNullable:=True)> _
        Public Property ExploitSelf() As EXPLOITSELF
            Get
                Return Me.exploitSelfField
            End Get
            Set(ByVal value As EXPLOITSELF)
                Me.exploitSelfField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Value side of the ArrayOfKeyValueOfintHOTE_DATEMAJEtgblx3I... entries returned by the
    ''' ObtenirDatesDernMiseAJour calls: a date and a boolean, each flagged, plus a string array.
    ''' </summary>
    <System.Serializable(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.CodeDom.Compiler.GeneratedCode("System.Xml", "2.0.50727.8773"), _
     System.Xml.Serialization.XmlType([Namespace]:="http://schemas.datacontract.org/2004/07/PaiementService"), _
     System.Diagnostics.DebuggerStepThrough()> _
    Public Class HOTE_DATEMAJ

        ''' <summary>
        ''' Date.MinValue when unset; read HoteDateDernSynchroSpecified to know whether the service
        ''' sent a date.
        ''' </summary>
        Private hoteDateDernSynchroField As Date

        Private hoteDateDernSynchroFieldSpecified As Boolean

        ''' <summary>
        ''' An unsent boolean reads as False, the same as an explicit False, so the flag below is
        ''' the only way to tell them apart.
        ''' </summary>
        Private hoteMdpPriveField As Boolean

        Private hoteMdpPriveFieldSpecified As Boolean

        ''' <summary>
        ''' String array with no flag: always written, nil when Nothing.
        ''' </summary>
        Private origEmailNewEmailField() As String

        Public Property HoteDateDernSynchro() As Date
            Get
                Return Me.hoteDateDernSynchroField
            End Get
            Set(ByVal value As Date)
                Me.hoteDateDernSynchroField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property HoteDateDernSynchroSpecified() As Boolean
            Get
                Return Me.hoteDateDernSynchroFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.hoteDateDernSynchroFieldSpecified = value
            End Set
        End Property

        Public Property HoteMdpPrive() As Boolean
            Get
                Return Me.hoteMdpPriveField
            End Get
            Set(ByVal value As Boolean)
                Me.hoteMdpPriveField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore()> _
        Public Property HoteMdpPriveSpecified() As Boolean
            Get
                Return Me.hoteMdpPriveFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.hoteMdpPriveFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' XmlArrayItem places each string item in the serialization Arrays namespace rather than
        ''' the PaiementService one, matching how the data-contract side encodes string arrays.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItem([Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays"), _
         System.Xml.Serialization.XmlArray(IsNullable:=True)> _
        Public Property OrigEmailNewEmail() As String()
            Get
                Return Me.origEmailNewEmailField
            End Get
            Set(ByVal value As String())
                Me.origEmailNewEmailField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One Key/Value pair with an integer key and a HOTE_DATEMAJ value; AnonymousType means the
    ''' entry has no schema type of its own and is read only inside its containing array element.
    ''' </summary>
    <System.Serializable(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.Xml.Serialization.XmlType(AnonymousType:=True, [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays"), _
     System.CodeDom.Compiler.GeneratedCode("System.Xml", "2.0.50727.8773")> _
    Public Class ArrayOfKeyValueOfintHOTE_DATEMAJEtgblx3IKeyValueOfintHOTE_DATEMAJEtgblx3I

        ''' <summary>
        ''' Integer key with no flag, so it is always written; an entry built without setting it
        ''' carries key 0.
        ''' </summary>
        Private keyField As Integer

        Private valueField As HOTE_DATEMAJ

        Public Property Key() As Integer
            Get
                Return Me.keyField
            End Get
            Set(ByVal value As Integer)
                Me.keyField = value
            End Set
        End Property

        ''' <summary>
        ''' Nothing value goes out as a nil element, keeping the key present.
        ''' </summary>
        <System.Xml.Serialization.XmlElement(IsNullable:=True)> _
        Public Property Value() As HOTE_DATEMAJ
            Get
                Return Me.valueField
            End Get
            Set(ByVal value As HOTE_DATEMAJ)
                Me.valueField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Key/Value pair whose value is a string array, placed in the serialization Arrays namespace
    ''' like the other entry classes.
    ''' </summary>
    <System.Serializable(), _
     System.CodeDom.Compiler.GeneratedCode("System.Xml", "2.0.50727.8773"), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.Xml.Serialization.XmlType(AnonymousType:=True, [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays"), _
     System.ComponentModel.DesignerCategory("code")> _
    Public Class ArrayOfKeyValueOfintArrayOfstringty7Ep6D1KeyValueOfintArrayOfstringty7Ep6D1

        ''' <summary>
        ''' Always-written integer key; duplicate keys in an array of these are not prevented here.
        ''' </summary>
        Private keyField As Integer

        Private valueField() As String

        Public Property Key() As Integer
            Get
                Return Me.keyField
            End Get
            Set(ByVal value As Integer)
                Me.keyField = value
            End Set
        End Property

        ''' <summary>
        ''' A Nothing value is sent as nil and an empty array as an empty element, so the two stay
        ''' distinguishable after a round trip.
        ''' </summary>
        <System.Xml.Serialization.XmlArray(IsNullable:=True)> _
        Public Property Value() As String()
            Get
                Return Me.valueField
            End Get
            Set(ByVal value As String())
                Me.valueField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Key/Value pair with a string key and an integer value, the reverse of the other two entry
    ''' classes.
    ''' </summary>
    <System.Serializable(), _
     System.Diagnostics.DebuggerStepThrough(), _
     System.CodeDom.Compiler.GeneratedCode("System.Xml", "2.0.50727.8773"), _
     System.ComponentModel.DesignerCategory("code"), _
     System.Xml.Serialization.XmlType(AnonymousType:=True, [Namespace]:="http://schemas.microsoft.com/2003/10/Serialization/Arrays")> _
    Public Class ArrayOfKeyValueOfstringintKeyValueOfstringint

        Private keyField As String

        Private valueField As Integer

        ''' <summary>
        ''' String key marked IsNullable, so a Nothing key is sent as a nil element rather than
        ''' dropped.
        ''' </summary>
        <System.Xml.Serialization.XmlElement(IsNullable:=True)> _
        Public Property Key() As String
            Get
                Return Me.keyField
            End Get
            Set(ByVal value As String)
                Me.keyField = value
            End Set
        End Property

        ''' <summary>
        ''' No flag and not nullable: the value is always written, and 0 when never set.
        ''' </summary>
        Public Property Value() As Integer
            Get
                Return Me.valueField
            End Get
            Set(ByVal value As Integer)
                Me.valueField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Completion arguments for the asynchronous GetMinOptimumVersionRequired call, exposing its
    ''' single string result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.7905"), _
     System.ComponentModel.DesignerCategory("code"), _
     System.Diagnostics.DebuggerStepThrough()> _
    Public Class GetMinOptimumVersionRequiredCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Positional results of the finished call; index 0 holds the return value, and any later
        ''' slots hold extra output values in declaration order.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend keeps construction inside this assembly; error, cancellation and user state go to
        ''' AsyncCompletedEventArgs, which later decides whether Result may be read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                ' Throws before touching the array: TargetInvocationException wrapping Error when
                ' the call failed, InvalidOperationException when it was cancelled.
                Me.RaiseExceptionIfNecessary()
                ' CStr is required by Option Strict to narrow the Object slot to String.
                Return CStr(Me.results(0))
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Completion arguments for Login; its results array carries the boolean result in slot 0 and
    ''' its presence flag in slot 1.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), _
     System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.7905"), _
     System.ComponentModel.DesignerCategory("code")> _
    Public Class LoginCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Reads slot 0; a failed or cancelled call throws here instead of returning False.
        ''' </summary>
        Public ReadOnly Property LoginResult() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CBool(Me.results(0))
            End Get
        End Property

        ''' <summary>
        ''' Reads slot 1: False means the service did not send a login result, so LoginResult should
        ''' not be trusted; for results {True, True} both properties return True.
        ''' </summary>
        Public ReadOnly Property LoginResultSpecified() As Boolean
            Get
                Me.RaiseExceptionIfNecessary()
                Return CBool(Me.results(1))
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Completion arguments for ExecuteQuery, exposing the returned DataSet.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.7905")> _
    Public Class ExecuteQueryCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary()
                ' CType throws InvalidCastException if slot 0 holds anything other than a DataSet;
                ' a Nothing slot returns Nothing.
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Completion arguments for ObtenirNomPcServeur, exposing a single string result taken from
    ''' slot 0.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.7905")> _
    Public Class ObtenirNomPcServeurCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary()
                Return CStr(Me.results(0))
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Completion arguments for ObtenirDatesDernieresMiseAJour; the result is an array of
    ''' integer-to-date entries.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.7905"), _
     System.ComponentModel.DesignerCategory("code"), _
     System.Diagnostics.DebuggerStepThrough()> _
    Public Class ObtenirDatesDernieresMiseAJourCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime()
            Get
                Me.RaiseExceptionIfNecessary()
                ' Returns the array held in slot 0 as is, after any failure or cancellation has
                ' been rethrown.
                Return CType(Me.results(0), ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same shape and result type as ObtenirDatesDernieresMiseAJourCompletedEventArgs, for the
    ''' second variant of that call.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), _
     System.ComponentModel.DesignerCategory("code"), _
     System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.7905")> _
    Public Class ObtenirDatesDernieresMiseAJour2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime()
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Completion arguments for ObtenirDatesDernMiseAJour; each returned entry pairs an integer key
    ''' with a HOTE_DATEMAJ value.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), _
     System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.7905"), _
     System.ComponentModel.DesignerCategory("code")> _
    Public Class ObtenirDatesDernMiseAJourCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As ArrayOfKeyValueOfintHOTE_DATEMAJEtgblx3IKeyValueOfintHOTE_DATEMAJEtgblx3I()
            Get
                Me.RaiseExceptionIfNecessary()
                ' Cast under Option Strict; each entry's Value may still be Nothing if the service
                ' sent a nil element for it.
                Return CType(Me.results(0), ArrayOfKeyValueOfintHOTE_DATEMAJEtgblx3IKeyValueOfintHOTE_DATEMAJEtgblx3I())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same shape and result type as ObtenirDatesDernMiseAJourCompletedEventArgs, for the second
    ''' variant of that call.
    ''' </summary>
    <System.ComponentModel.DesignerCategory("code"), _
     System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.7905"), _
     System.Diagnostics.DebuggerStepThrough()> _
    Public Class ObtenirDatesDernMiseAJour2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As ArrayOfKeyValueOfintHOTE_DATEMAJEtgblx3IKeyValueOfintHOTE_DATEMAJEtgblx3I()
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), ArrayOfKeyValueOfintHOTE_DATEMAJEtgblx3IKeyValueOfintHOTE_DATEMAJEtgblx3I())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Completion arguments for MettreAJourDonnees, returning the RESULTAT from slot 0 once failure
    ''' and cancellation have been checked.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough(), _
     System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "2.0.50727.7905"), _
     System.ComponentModel.DesignerCategory("code")> _
    Public Class MettreAJourDonneesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As RESULTAT
            Get
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), RESULTAT)
            End Get
        End Property
    End Class
End Namespace
