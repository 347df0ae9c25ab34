' Holds one hote's data loaded from a DataRow. The constructor copies each column into a private
' field exposed through read-only properties, and derives two values on the way. It asks the
' journal once for the account balance, using Compte_Id4 and Hote_Id. It also builds a
' comma-joined e-mail list from up to three contact columns chosen by the MailSortant parameter.
' Oppositions is the only writable member and is not filled here, so callers assign it before
' HoteReserv.IsInOpposition walks it.
Imports VELRELIA.Conversion.Convert

Friend Class Hote
    Private _Compte_Id4 As Integer
    Private _Etab_Id As Integer
    Private _Hote_Id As Integer
    Private _Hote_Elepre As String
    Private _Hote_Elenom As String
    Private _Hote_Emails As String
    Private _Prix_Repas As Integer
    ''' <summary>
    ''' Set once in the constructor and never refreshed afterwards, so IsSoldeSuffisant works from
    ''' the balance at load time.
    ''' </summary>
    Private _SoldeCompteSelf As Integer
    Private _Hote_Cas_Particulier As Boolean
    Private _HoteProfil_Forfait_Module As Integer
    Private _HoteProfil_Self As Integer
    Private _ExploitSelf_Autorisations As Long
    Private _Hote_Mode As [Global].Mode
    Private _Hote_Elecom As [Global].TypeHote
    ''' <summary>
    ''' Comes through SiDbNull with RetourDbNull.Indefini when the column is DBNull; HoteReserv
    ''' passes it to Data.IsCarteValide.
    ''' </summary>
    Private _Hote_Carte_Expiration As Date
    Private _HoteProfil_Reserve As Integer

    ''' <summary>
    ''' Nothing until a caller assigns it through the Oppositions property.
    ''' </summary>
    Private _Oppositions As List(Of Opposition)

    Public ReadOnly Property Compte_Id4() As Integer
        Get
            Return _Compte_Id4
        End Get
    End Property

    Public ReadOnly Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
    End Property

    Public ReadOnly Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
    End Property

    Public ReadOnly Property Hote_Elepre() As String
        Get
            Return _Hote_Elepre
        End Get
    End Property

    Public ReadOnly Property Hote_Elenom() As String
        Get
            Return _Hote_Elenom
        End Get
    End Property

    Public ReadOnly Property Hote_Emails() As String
        Get
            Return _Hote_Emails
        End Get
    End Property

    Public ReadOnly Property Prix_Repas() As Integer
        Get
            Return _Prix_Repas
        End Get
    End Property

    Public ReadOnly Property SoldeCompteSelf() As Integer
        Get
            Return _SoldeCompteSelf
        End Get
    End Property

    Public ReadOnly Property Hote_Cas_Particulier() As Boolean
        Get
            Return _Hote_Cas_Particulier
        End Get
    End Property

    Public ReadOnly Property HoteProfil_Forfait_Module() As Integer
        Get
            Return _HoteProfil_Forfait_Module
        End Get
    End Property

    Public ReadOnly Property HoteProfil_Self() As Integer
        Get
            Return _HoteProfil_Self
        End Get
    End Property

    Public ReadOnly Property ExploitSelf_Autorisations() As Long
        Get
            Return _ExploitSelf_Autorisations
        End Get
    End Property

    Public ReadOnly Property Hote_Mode() As [Global].Mode
        Get
            Return _Hote_Mode
        End Get
    End Property

    Public ReadOnly Property Hote_Elecom() As [Global].TypeHote
        Get
            Return _Hote_Elecom
        End Get
    End Property

    Public ReadOnly Property Hote_Carte_Expiration() As Date
        Get
            Return _Hote_Carte_Expiration
        End Get
    End Property

    Public ReadOnly Property HoteProfil_Reserve() As Integer
        Get
            Return _HoteProfil_Reserve
        End Get
    End Property

    Public Property Oppositions() As List(Of Opposition)
        Get
            Return _Oppositions
        End Get
        Set(ByVal value As List(Of Opposition))
            _Oppositions = value
        End Set
    End Property

    ''' <summary>
    ''' Expects a row holding every column named below, including the three HoteInfos mail columns,
    ''' since row.Item throws for a column the table lacks.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        _Hote_Carte_Expiration = SiDbNull(row.Item("Hote_Carte_Expiration"), RetourDbNull.Indefini)
        _HoteProfil_Reserve = SiDbNull(row.Item("HoteProfil_Reserve"), RetourDbNull.Zero)

        ' These columns are read without SiDbNull, so the row must carry non-null values for them.
        _Hote_Id = row.Item("Hote_Id")
        _Etab_Id = row.Item("Etab_Id")
        _Hote_Elecom = row.Item("Hote_EleCom")
        _Hote_Mode = row.Item("Hote_Mode")
        _ExploitSelf_Autorisations = row.Item("ExploitSelf_Autorisations")
        _Hote_Cas_Particulier = row.Item("Hote_Cas_Particulier")
        _HoteProfil_Self = SiDbNull(row.Item("HoteProfil_Self"), RetourDbNull.Zero)
        _HoteProfil_Forfait_Module = SiDbNull(row.Item("HoteProfil_Forfait_Module"), RetourDbNull.Zero)
        ' Taken from the HotePrixDej column; zero when DBNull, which makes IsSoldeSuffisant skip
        ' its balance test.
        _Prix_Repas = SiDbNull(row.Item("HotePrixDej"), RetourDbNull.Zero)
        _Hote_Elenom = row.Item("Hote_Elenom")
        _Hote_Elepre = row.Item("Hote_Elepre")
        _Compte_Id4 = SiDbNull(row.Item("Compte_Id4"), RetourDbNull.Zero)

        ' Needs _Compte_Id4 and _Hote_Id already assigned, so it must stay after those lines.
        _SoldeCompteSelf = [Global].Journal.GetSoldeCompte(_Compte_Id4, _Hote_Id)

        Dim emails As New List(Of String)
        ' Flags 1, 2 and 3 of this parameter, tested with IsBitTrue, select Mail1, Mail2 and
        ' Mail2_Bis; an address is kept only when its flag is set and the column is neither DBNull
        ' nor empty.
        Dim ParamMailSortant As Integer = [Global].Variables.ListParametre("MailSortant").Parametre_Valeur

        If IsBitTrue(ParamMailSortant, 1) _
                AndAlso Not IsDBNull(row.Item("HoteInfos_Mail1")) AndAlso row.Item("HoteInfos_Mail1") <> "" Then
            emails.Add(row.Item("HoteInfos_Mail1"))
        End If

        If IsBitTrue(ParamMailSortant, 2) _
                AndAlso Not IsDBNull(row.Item("HoteInfos_Mail2")) AndAlso row.Item("HoteInfos_Mail2") <> "" Then
            emails.Add(row.Item("HoteInfos_Mail2"))
        End If

        If IsBitTrue(ParamMailSortant, 3) _
                AndAlso Not IsDBNull(row.Item("HoteInfos_Mail2_Bis")) AndAlso row.Item("HoteInfos_Mail2_Bis") <> "" Then
            emails.Add(row.Item("HoteInfos_Mail2_Bis"))
        End If

        ' With no address kept, _Hote_Emails stays Nothing rather than an empty string; two kept
        ' addresses give one string with a single comma between them.
        If emails.Count > 0 Then
            _Hote_Emails = String.Join(",", emails.ToArray())
        End If
    End Sub

    ''' <summary>
    ''' One opposition period; HoteReserv.IsInOpposition treats a default Fin as open-ended and a
    ''' Borne of 0 as matching every borne.
    ''' </summary>
    Friend Structure Opposition
        Dim Borne As Integer
        Dim Debut As Date
        Dim Fin As Date
        Dim Raison As String

        Public Sub New(ByVal borneOpposition As Integer, ByVal dtDebut As Date, ByVal dtFin As Date, ByVal raisonOpposition As String)
            Borne = borneOpposition
            Debut = dtDebut
            Fin = dtFin
            Raison = raisonOpposition
        End Sub
    End Structure
End Class
