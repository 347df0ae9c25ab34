' Loads a data file into a DataTable and helps map its columns onto the application's target
' fields before import. For text formats ReadFileTxt must run first: it reads the file into
' _Lines, forces the separator and delimiter according to TypeFile and, for TypeImport.SCONET,
' drops consecutive lines with the same N° Interne. ImportFile then builds _dtSourceFile, either
' from _Lines through ImportFileText (which calls ModifValues after each row to merge rows of the
' same person) or from dBase files through an OLE DB query, and lists the source columns in
' _ListAllFields. SelectChamp builds the target-field grid, and a RempliFieldsSelect overload
' stores the chosen pairs in _ListFieldsSelect, which GetKey, GetValueList,
' GetGroupesDivisionSelect, GetSourceFile and IsFieldsSelectDansAllFields all read. FormatValue,
' AddFieldPreview and PreparerCarte2 then shape values and columns for the preview, and two
' methods wrap an OmtLvs web-service client.
Option Strict Off
Option Explicit On
Imports VELRELIA.Global
Imports VELRELIA.Database
Imports VELRELIA.Web
Imports VELRELIA.Message
Imports VELRELIA.Ressources
Imports System.IO
Public Class ImportData

#Region " Donnees membres "
    ''' <summary>
    ''' Raw table of the loaded file, replaced on each ImportFile; the lookups, value lists and
    ''' GetSourceFile overloads read its rows, so ImportFile must have succeeded before any of them
    ''' runs.
    ''' </summary>
    Private _dtSourceFile As DataTable
    ''' <summary>
    ''' Per-column type and maximum length consulted by FormatValue; it is queried with target names
    ''' such as Hote_Naissance, not with source headers.
    ''' </summary>
    Private _ColProperties As New clsBaseTS
    ''' <summary>
    ''' Mapping grid built by SelectChamp with the columns NameTS, Text and Selection; the
    ''' parameterless RempliFieldsSelect turns its filled Selection cells into _ListFieldsSelect.
    ''' </summary>
    Public _dtAssociation As DataTable
    ''' <summary>
    ''' Preview table whose Hote_Carte2 column PreparerCarte2 rewrites; PreparerCarte2 reaches it
    ''' through oImport, so the table changed is that object's one.
    ''' </summary>
    Public _dtPreview As DataTable
    Public _dtImportFinal As DataTable
    Public _dtDivisionSortante As DataTable

    ''' <summary>
    ''' Web-service client created by WsOmtLvs_InitialiserConnexion; WsOmtLvs_GetEleves uses
    ''' whatever client that call left here.
    ''' </summary>
    Private _wsOmtLvs As OmtLvs

    ''' <summary>
    ''' Message texts looked up by key, such as the rejected-lines text built in ImportFileText.
    ''' </summary>
    Private rmMessage As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Message_Import", GetType(VELRELIA.Ressources.Ressources).Assembly)
#End Region

#Region " Propriétés "

    ''' <summary>
    ''' Decides in ImportFile whether a DBF import joins several table files found under FileName
    ''' (GEP) or reads the single file FileName names, and in ReadFileTxt which separator and
    ''' delimiter are forced.
    ''' </summary>
    Private _TypeFile As TypeImport = TypeImport.GEP
    Public Property TypeFile() As TypeImport
        Get
            Return _TypeFile
        End Get
        Set(ByVal Value As TypeImport)
            _TypeFile = Value
        End Set
    End Property

    ''' <summary>
    ''' Full path of the source; for a GEP DBF import it is a folder prefix to which F_ELE.dbf,
    ''' F_ERE.dbf and F_RCB.dbf are appended directly, so it must already end with a directory
    ''' separator.
    ''' </summary>
    Private _FileName As String = String.Empty
    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal Value As String)
            _FileName = Value
        End Set
    End Property

    ''' <summary>
    ''' Field separator used to split every text line; ReadFileTxt overwrites it for each TypeFile
    ''' it recognises, so a value set here only survives for the other types.
    ''' </summary>
    Private _Separateur As Char = CChar("")
    Public Property Separateur() As Char
        Get
            Return _Separateur
        End Get
        Set(ByVal Value As Char)
            _Separateur = Value
        End Set
    End Property

    ''' <summary>
    ''' Character trimmed from both ends of each field in ImportFileText when it is not Nothing;
    ''' ReadFileTxt sets it to Nothing for most recognised types and to a double quote for
    ''' TypeImport.CHARLEMAGNE.
    ''' </summary>
    Private _Delimiteur As Char = CChar("")
    Public Property Delimiteur() As Char
        Get
            Return _Delimiteur
        End Get
        Set(ByVal Value As Char)
            _Delimiteur = Value
        End Set
    End Property

    Private _Etab As Integer = -1
    Public Property Etab() As Integer
        Get
            Return _Etab
        End Get
        Set(ByVal Value As Integer)
            ' Setting the id also loads the establishment name into EtabNom by query. On a query
            ' error the name is cleared and a message box is shown; when the query succeeds but
            ' finds no row, EtabNom keeps the name from the previous id, so id and name can
            ' disagree.
            Dim ds As DataSet = Nothing

            _Etab = Value

            '-> Recupération du nom de l'établissement
            If Variables.BDD.ExecuteSelect("SELECT Etab_Nom FROM TSF_Etab WHERE Etab_Id = " & _Etab, "EtabNom", ds) = False Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                _EtabNom = ""
                Exit Property
            Else
                If ds.Tables(0).Rows.Count > 0 Then
                    _EtabNom = CStr(ds.Tables(0).Rows(0).Item("Etab_Nom"))
                End If
            End If
        End Set
    End Property

    Private _EtabNom As String = ""
    Public ReadOnly Property EtabNom() As String
        Get
            Return _EtabNom
        End Get
    End Property

    Private _TypeHote As TypeHote = -1
    Public Property TypeHote() As TypeHote
        Get
            Return _TypeHote
        End Get
        Set(ByVal Value As TypeHote)
            _TypeHote = Value
        End Set
    End Property

    Private _TypeDonnees As TypeDonnees = -1
    Public Property TypeDonnees() As TypeDonnees
        Get
            Return _TypeDonnees
        End Get
        Set(ByVal Value As TypeDonnees)
            _TypeDonnees = Value
        End Set
    End Property

#Region "Imports Restaurant"

    '***********************************************
    'Options pour les Opps
    '***********************************************
    Private _BoursePeriode As Integer = -1
    Public Property BoursePeriode() As Integer
        Get
            Return _BoursePeriode
        End Get
        Set(ByVal Value As Integer)
            _BoursePeriode = Value
        End Set
    End Property

    Private _OppositionAppli As Appli = -1
    Public Property OppositionAppli() As Appli
        Get
            Return _OppositionAppli
        End Get
        Set(ByVal Value As Appli)
            _OppositionAppli = Value
        End Set
    End Property

    Private _OppositionUsage As Usage = -1
    Public Property OppositionUsage() As Usage
        Get
            Return _OppositionUsage
        End Get
        Set(ByVal Value As Usage)
            _OppositionUsage = Value
        End Set
    End Property

    ''' <summary>
    ''' Both hours default to 11:30, combined with the default date part CDate gives a time-only
    ''' string, so start and end are equal until set.
    ''' </summary>
    Private _OppositionHeureDebut As Date = CDate("11:30")
    Public Property OppositionHeureDebut() As Date
        Get
            Return _OppositionHeureDebut
        End Get
        Set(ByVal Value As Date)
            _OppositionHeureDebut = Value
        End Set
    End Property

    Private _OppositionHeureFin As Date = CDate("11:30")
    Public Property OppositionHeureFin() As Date
        Get
            Return _OppositionHeureFin
        End Get
        Set(ByVal Value As Date)
            _OppositionHeureFin = Value
        End Set
    End Property

    Private _OppositionTrancheComplete As Boolean = False
    Public Property OppositionTrancheComplete() As Boolean
        Get
            Return _OppositionTrancheComplete
        End Get
        Set(ByVal Value As Boolean)
            _OppositionTrancheComplete = Value
        End Set
    End Property

    Private _OppositionQueOppositionsDuJour As Boolean = False
    Public Property OppositionQueOppositionsDuJour() As Boolean
        Get
            Return _OppositionQueOppositionsDuJour
        End Get
        Set(ByVal Value As Boolean)
            _OppositionQueOppositionsDuJour = Value
        End Set
    End Property

    '***********************************************
    'Options pour les Credits
    '***********************************************
    Private _EncaissCredit As Integer = -1
    Public Property EncaissCredit() As Integer
        Get
            Return _EncaissCredit
        End Get
        Set(ByVal Value As Integer)
            _EncaissCredit = Value
        End Set
    End Property
    '***********************************************
    'Options pour les Debits
    '***********************************************
    Private _EncaissDebit As Integer = -1
    Public Property EncaissDebit() As Integer
        Get
            Return _EncaissDebit
        End Get
        Set(ByVal Value As Integer)
            _EncaissDebit = Value
        End Set
    End Property

    '***********************************************
    'Options pour les Créances
    '***********************************************
    Private _AideELRETRAPeriode As Integer = -1
    Public Property AideELRETRAPeriode() As Integer
        Get
            Return _AideELRETRAPeriode
        End Get
        Set(ByVal Value As Integer)
            _AideELRETRAPeriode = Value
        End Set
    End Property

    Private _AideELRETRA As Integer = -1
    Public Property AideELRETRA() As Integer
        Get
            Return _AideELRETRA
        End Get
        Set(ByVal Value As Integer)
            ' Same pattern as Etab: AideELRETRALib is reloaded by query, cleared with a message
            ' box on error, and left unchanged when no row matches the id.
            Dim ds As DataSet = Nothing

            _AideELRETRA = Value

            '-> Recupération du nom de l'aide
            If Variables.BDD.ExecuteSelect("SELECT Subvention_Lib FROM ELRETRA_Subvention WHERE Subvention_Id = " & _AideELRETRA, "AideELRETRALib", ds) = False Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                _AideELRETRALib = ""
                Exit Property
            Else
                If ds.Tables(0).Rows.Count > 0 Then
                    _AideELRETRALib = CStr(ds.Tables(0).Rows(0).Item("Subvention_Lib"))
                End If
            End If
        End Set
    End Property

    Private _AideELRETRALib As String = ""
    Public ReadOnly Property AideELRETRALib() As String
        Get
            Return _AideELRETRALib
        End Get
    End Property

#End Region

    Private _FichierChamps As String = "-1"
    Public Property FichierChamps() As String
        Get
            Return _FichierChamps
        End Get
        Set(ByVal Value As String)
            _FichierChamps = Value
        End Set
    End Property

    Private _ChampIdentification As String = ""
    Public Property ChampIdentification() As String
        Get
            Return _ChampIdentification
        End Get
        Set(ByVal Value As String)
            _ChampIdentification = Value
        End Set
    End Property

    Private _ParLigneDeCommande As Boolean = False
    Public Property ParLigneDeCommande() As Boolean
        Get
            Return _ParLigneDeCommande
        End Get
        Set(ByVal Value As Boolean)
            _ParLigneDeCommande = Value
        End Set
    End Property

    Private _RazCartes As Boolean = False
    Public Property RazCartes() As Boolean
        Get
            Return _RazCartes
        End Get
        Set(ByVal Value As Boolean)
            _RazCartes = Value
        End Set
    End Property

    Private _RevenuELRETRAPeriode As Integer = -1
    Public Property RevenuELRETRAPeriode() As Integer
        Get
            Return _RevenuELRETRAPeriode
        End Get
        Set(ByVal Value As Integer)
            _RevenuELRETRAPeriode = Value
        End Set
    End Property

#Region "Propriétés servant à modifier la tarification des élèves lors d'un import"

    ''' <summary>
    ''' Read by AddFieldPreview: TypeMaj.Update suppresses the Hote_Mode and Tarif_Id preview
    ''' columns unless Regime_Lib is mapped.
    ''' </summary>
    Private _TypeMaj As TypeMaj = -1
    Public Property TypeMaj() As TypeMaj
        Get
            Return _TypeMaj
        End Get
        Set(ByVal Value As TypeMaj)
            _TypeMaj = Value
        End Set
    End Property

    Private _MoyPaiementRecupSolde As Integer = 1 ' par defaut 1=CB 
    Public Property MoyPaiementRecupSolde() As Integer
        Get
            Return _MoyPaiementRecupSolde
        End Get
        Set(ByVal Value As Integer)
            _MoyPaiementRecupSolde = Value
        End Set
    End Property

#End Region

#Region "Propriétés servant à la préparation du numéro de carte 2"
    Private _Carte2Raz As Boolean = False
    Public Property Carte2Raz() As Boolean
        Get
            Return _Carte2Raz
        End Get
        Set(ByVal Value As Boolean)
            _Carte2Raz = Value
        End Set
    End Property

    ''' <summary>
    ''' When set, PreparerCarte2 reverses the order of the four two-character pairs of each
    ''' Hote_Carte2 value; the worked example is there.
    ''' </summary>
    Private _Carte2InverserBitPoidsFortPoidsFaible As Boolean = False
    Public Property Carte2InverserBitPoidsFortPoidsFaible() As Boolean
        Get
            Return _Carte2InverserBitPoidsFortPoidsFaible
        End Get
        Set(ByVal Value As Boolean)
            _Carte2InverserBitPoidsFortPoidsFaible = Value
        End Set
    End Property

    ''' <summary>
    ''' When set, PreparerCarte2 upper-cases each Hote_Carte2 value after any pair reversal.
    ''' </summary>
    Private _Carte2ImporterMajuscules As Boolean = False
    Public Property Carte2ImporterMajuscules() As Boolean
        Get
            Return _Carte2ImporterMajuscules
        End Get
        Set(ByVal Value As Boolean)
            _Carte2ImporterMajuscules = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Chooses the loader in ImportFile: DBF goes through OLE DB, TXT and CSV through the already
    ''' read _Lines, and any other value raises an error.
    ''' </summary>
    Private _FileExt As TypeExt = TypeExt.DBF
    Public Property FileExt() As TypeExt
        Get
            Return _FileExt
        End Get
        Set(ByVal Value As TypeExt)
            _FileExt = Value
        End Set
    End Property

    ''' <summary>
    ''' Selects the code page ReadFileTxt decodes with: DOS gives code page 437, ANSI code page
    ''' 1252. A byte order mark at the start of the file still takes precedence, because the reader
    ''' is opened with BOM detection on.
    ''' </summary>
    Private _TypeEncodage As TypeEncoding = TypeEncoding.ANSI
    Public Property TypeEncodage() As TypeEncoding
        Get
            Return _TypeEncodage
        End Get
        Set(ByVal Value As TypeEncoding)
            _TypeEncodage = Value
        End Set
    End Property

    ''' <summary>
    ''' Raw lines from ReadFileTxt, header first; ImportFileText treats element 0 as the header and
    ''' every later element as a data row.
    ''' </summary>
    Private _Lines As ArrayList
    Public ReadOnly Property Lines() As ArrayList
        Get
            Return _Lines
        End Get
    End Property

    ''' <summary>
    ''' Field mapping: key is the target field name (NameTS), value is the chosen source column
    ''' name. GetKey reverses it, and several lookups read it, so a RempliFieldsSelect overload must
    ''' have filled it first.
    ''' </summary>
    Private _ListFieldsSelect As Hashtable = Nothing
    Public ReadOnly Property ListFieldsSelect() As Hashtable
        Get
            Return _ListFieldsSelect
        End Get
    End Property

    ''' <summary>
    ''' Source column names, rebuilt by RempliListAllFields after each ImportFile;
    ''' FindCorrespondance and IsFieldsSelectDansAllFields search it.
    ''' </summary>
    Private _ListAllFields As Infragistics.Win.ValueList = Nothing
    Public Property ListAllFields() As Infragistics.Win.ValueList
        Get
            Return _ListAllFields
        End Get
        Set(ByVal Value As Infragistics.Win.ValueList)
            _ListAllFields = Value
        End Set
    End Property

    Private _ErrorMessage As String = String.Empty
    Public ReadOnly Property ErrorMessage() As String
        Get
            Return _ErrorMessage
        End Get
    End Property

#End Region

#Region "Méthodes privées"


    '--> Création des champs du DataTable
    Private Sub CreateFields(ByVal Champs() As String)
        ' Adds one String column per header token, in order, so column ordinal i matches field i
        ' of every later line handed to LoadDataRow.
        Dim i As Integer
        Dim sField As String

        For i = 0 To Champs.Length - 1
            ' Each header is trimmed first, so " Nom " and "Nom" give the same column name.
            sField = Champs(i).Trim

            'Suppression des caractères qui perturbent le fonctionnement des colonnes du DataTable
            sField = sField.Replace(".", "")
            sField = sField.Replace("!", "")
            sField = sField.Replace("[", "")
            sField = sField.Replace("]", "")
            sField = sField.Replace(vbTab, "")
            sField = sField.Replace("`", "")
            sField = sField.Replace("?", "")
            sField = sField.Replace("""", "")

            'Gestion des noms de colonne éronné ou identique
            If _dtSourceFile.Columns.Contains(sField) Then
                ' Duplicates get a positional name: headers Nom and Nom. both become Nom after
                ' stripping, so the second one, at index 1, is added as Col1.
                sField = "Col" & i.ToString
            End If
            _dtSourceFile.Columns.Add(sField)
        Next
    End Sub
#End Region

#Region "Fonctions Public"
    ''' <summary>
    ''' Suggests a source column for a target field: each name in _ListAllFields is translated by
    ''' GetOtherName and compared case-insensitively with FieldName, and the first hit is returned,
    ''' otherwise an empty string. Example: FieldName Hote_Elepre and a column named Prénom give
    ''' PRÉNOM, which GetOtherName maps to Hote_Elepre, so Prénom is returned. _ListAllFields must
    ''' have been built by ImportFile; FieldName is passed ByRef but never changed.
    ''' </summary>
    Public Function FindCorrespondance(ByRef FieldName As String) As String
        Dim vli As Infragistics.Win.ValueListItem
        For Each vli In _ListAllFields.ValueListItems
            If FieldName.ToLower.Equals(GetOtherName(vli.DisplayText).ToLower) Then
                FindCorrespondance = vli.DisplayText
                Exit Function
            End If
        Next
        Return String.Empty

    End Function

#Region "Gestion Value List"
    ''' <summary>
    ''' Reverse lookup in _ListFieldsSelect: returns the target field whose chosen source column
    ''' equals Valeur ignoring case, or an empty string. If two targets share one source column,
    ''' which one is returned depends on the Hashtable's enumeration order.
    ''' </summary>
    Public Function GetKey(ByVal Valeur As String) As String
        Dim Key As String = String.Empty

        For Each Key In _ListFieldsSelect.Keys
            If _ListFieldsSelect.Item(Key).ToString.ToLower = Valeur.ToLower Then
                Return Key
            End If
        Next
        Return String.Empty
    End Function

    ''' <summary>
    ''' Builds a pick list of the distinct values found in the source column mapped to FieldName.
    ''' When FieldName has no mapping the list comes back empty, without even the blank item added
    ''' below.
    ''' </summary>
    Public Function GetValueList(ByVal FieldName As String) As Infragistics.Win.ValueList
        Dim Vlist As New Infragistics.Win.ValueList
        Dim row As DataRow = Nothing
        Dim Cle As String = String.Empty
        Dim strValue As String = String.Empty
        Dim sColumnName As String = String.Empty

        If _ListFieldsSelect.ContainsKey(FieldName) Then
            sColumnName = _ListFieldsSelect.Item(FieldName)

            For Each row In _dtSourceFile.Rows
                ' Null or blank cells are skipped, but the value added keeps its original spacing;
                ' only the emptiness test uses the trimmed text.
                If Not IsDBNull(row.Item(sColumnName)) AndAlso (Not row.Item(sColumnName).ToString.Trim = "") Then
                    strValue = CStr(row.Item(sColumnName))

                    If Vlist.FindStringExact(strValue) = -1 Then
                        Vlist.ValueListItems.Add(CStr(strValue))
                    End If
                Else
                    ' For divisions only, blank cells become a single " Sans division" entry.
                    ' Example: cells 3A, empty, 3A and null give the items 3A and " Sans
                    ' division", plus the blank item added after the loop.
                    If FieldName.Equals("Division_Divcod") Then
                        strValue = " Sans division"

                        If Vlist.FindStringExact(strValue) = -1 Then
                            Vlist.ValueListItems.Add(CStr(strValue))
                        End If
                    End If
                End If
            Next

            ' A final item with no data value and empty text lets the user choose nothing; the
            ' whole list is then sorted ascending.
            Vlist.ValueListItems.Add(Nothing, String.Empty)
            Vlist.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        End If

        Return Vlist
    End Function

    ''' <summary>
    ''' Lists group values for the chosen divisions. With no division chosen it falls back to every
    ''' group value through GetValueList; otherwise it filters source rows division by division and
    ''' gathers their distinct group values, so both Division_Divcod and Groupe_Lib must be keys of
    ''' ListFieldsSelect.
    ''' </summary>
    Public Function GetGroupesDivisionSelect(ByVal lstDivSelect As Infragistics.Win.ValueList) As Infragistics.Win.ValueList
        ' Description : recuperer la liste des groupes pour les divisions selectionnees

        Dim lst As New Infragistics.Win.ValueList
        Dim vlItem As Infragistics.Win.ValueListItem
        Dim divCod As String = ""
        Dim groupeLib As String = ""
        Dim rows() As DataRow
        If lstDivSelect.ValueListItems.Count = 0 Then
            lst = GetValueList("Groupe_Lib")
        Else

            divCod = ListFieldsSelect.Item("Division_Divcod")
            groupeLib = ListFieldsSelect.Item("Groupe_Lib")

            For Each vlItem In lstDivSelect.ValueListItems
                ' The mapped column name goes into a DataTable.Select expression and the division
                ' text into a quoted literal with single quotes doubled; for a column Classe and
                ' division L'A the filter is Classe = 'L''A'.
                rows = _dtSourceFile.Select(divCod & " = '" & vlItem.DisplayText.Replace("'", "''") & "'")

                Dim row As DataRow
                For Each row In rows

                    ' Remplir la liste
                    If lst.FindStringExact(row.Item(groupeLib)) = -1 Then
                        lst.ValueListItems.Add(New Infragistics.Win.ValueListItem(row.Item(groupeLib), row.Item(groupeLib)))
                    End If

                Next

            Next

        End If

        Return lst

    End Function
#End Region

    ''' <summary>
    ''' Converts imported text to the type _ColProperties gives for target column ColName. Empty
    ''' text becomes DBNull for numbers, False for Boolean and, for dates, an empty string for
    ''' expiry and birth dates or today's date otherwise. Strings are cut to the column's maximum
    ''' length. Any conversion error is swallowed and the value held so far is returned.
    ''' </summary>
    Public Function FormatValue(ByVal Text As String, ByVal ColName As String) As Object
        ' Formater le texte selon le type de la colonne

        Dim obj As Object = Text
        Dim dt As Type = _ColProperties.DataType(ColName)

        Try

            ' REMARQUE IMPORTANTE NE PAS CONTINUER SUR DES IF TYPE Is sinon Exception 
            Select Case dt
                Case GetType(Integer)
                    If Text = "" Then
                        obj = DBNull.Value
                    Else
                        obj = CInt(Text)
                    End If

                Case GetType(Double)
                    If Text = "" Then
                        obj = DBNull.Value
                    Else
                        obj = CDbl(Text)
                    End If

                Case GetType(Date)
                    If Text = "" Then
                        If ColName = "Hote_Carte_Expiration" = True OrElse ColName = "Hote_Naissance" = True Then
                            obj = ""
                        Else
                            obj = Date.Today
                        End If
                    Else
                        Try
                            ' A five-character day/month value such as 15/10 gets the year of the
                            ' twelve-month span starting in September that contains today. For a
                            ' current year Y: in October, 15/10 (month 9 or more) becomes 15/10/Y
                            ' and 15/03 becomes 15/03/Y+1; in March, 15/10 becomes 15/10/Y-1 and
                            ' 15/03 becomes 15/03/Y. The completed value is returned as a string,
                            ' not as a Date.
                            If Text.Length = 5 AndAlso Text.Chars(2) = "/"c Then ' Ajouter annee scolaire
                                If CInt(Text.Substring(3)) >= 9 Then
                                    If Now.Month >= 9 Then
                                        Text = Text & "/" & CStr(Now.Year)
                                    Else
                                        ' Subtraction binds tighter than &, so the year is
                                        ' computed before it is appended; the same holds for the
                                        ' Year + 1 case.
                                        Text = Text & "/" & Now.Year - 1
                                    End If
                                Else
                                    If Now.Month >= 9 Then
                                        Text = Text & "/" & Now.Year + 1
                                    Else
                                        Text = Text & "/" & Now.Year
                                    End If
                                End If
                                obj = Text
                            Else
                                obj = CDate(Text)
                            End If
                        Catch ex As Exception
                            ' When the month part is not numeric, CDate is tried on the raw text;
                            ' if that fails too, the outer Catch returns the original text.
                            obj = CDate(Text)
                        End Try
                    End If

                Case GetType(Boolean)
                    If Text = "" Then
                        obj = False
                    Else
                        obj = CBool(Text)
                    End If

                Case GetType(String)
                    ' Truncation applies to the incoming text; the phone clean-up that follows
                    ' works on the possibly shortened value.
                    If Text.Length > _ColProperties.MaxLength(ColName) Then
                        obj = Text.Substring(0, _ColProperties.MaxLength(ColName))
                    End If

                    ' For these six phone columns, dashes, dots and underscores become spaces, so
                    ' 01-23.45_67 is stored as 01 23 45 67.
                    If ColName = "HoteInfos_Tel_Dom" OrElse ColName = "HoteInfos_Tel_Dom_Bis" OrElse ColName = "HoteInfos_Tel_Bur" OrElse ColName = "HoteInfos_Tel_Bur_Bis" OrElse ColName = "HoteInfos_Gsm_Tuteur" OrElse ColName = "HoteInfos_Gsm_Tuteur_Bis" Then
                        obj = obj.ToString.Replace("-", " ").Replace(".", " ").Replace("_", " ")
                    End If

            End Select
        Catch
            ' Whatever obj held when the exception occurred is returned, so a failed CInt or CDbl
            ' yields the original string rather than an error.
            Return obj
        End Try

        Return obj
    End Function

    ''' <summary>
    ''' Fills _dtSourceFile according to FileExt, then rebuilds _ListAllFields. Text formats rely on
    ''' _Lines from an earlier ReadFileTxt call. Every failure is rethrown as a new Exception
    ''' carrying only the message.
    ''' </summary>
    Public Sub ImportFile()
        ' Le pilote OLE DB n'est créé que pour un fichier dBase : sous Mono il n'existe pas.
        Dim Ole As BddOleDb = Nothing
        Dim strQuery As String = String.Empty
        Dim ds As New DataSet

        Try
            Select Case _FileExt
                Case TypeExt.DBF
                    ' For GEP the data source is the folder prefix in FileName and the query joins
                    ' up to three table files there; for the other types the file's directory is
                    ' the data source and its file name is the table.
                    Ole = New BddOleDb
                    ' Param connexion Ole
                    If _TypeFile = TypeImport.GEP Then
                        'paramétrage de la connexion pour le format gep 
                        Ole.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                               "Data Source=" & _FileName & ";" & _
                                               "Extended Properties=dBASE IV;User ID=Admin;Password="

                        ' The query depends on which table files exist. F_ERE and F_RCB are joined
                        ' on ERENO with LEFT JOIN, so each F_ELE row is kept even without a match,
                        ' and a key found several times in a joined table repeats that F_ELE row.
                        ' When F_ELE.dbf is absent no branch matches and strQuery stays empty.
                        If System.IO.File.Exists(_FileName & "F_ELE.dbf") AndAlso System.IO.File.Exists(_FileName & "F_ERE.dbf") AndAlso System.IO.File.Exists(_FileName & "F_RCB.dbf") Then

                            'jointures
                            strQuery = " SELECT "
                            strQuery &= " F_ELE.*, F_ERE.* ,F_RCB.*"
                            ' Jet SQL needs the first join in parentheses when two joins are
                            ' chained.
                            strQuery &= " FROM (F_ELE"
                            strQuery &= " LEFT JOIN F_ERE ON F_ELE.ERENO = F_ERE.ERENO)"
                            strQuery &= " LEFT JOIN F_RCB ON F_ELE.ERENO = F_RCB.ERENO"

                        ElseIf System.IO.File.Exists(_FileName & "F_ELE.dbf") AndAlso System.IO.File.Exists(_FileName & "F_ERE.dbf") AndAlso Not System.IO.File.Exists(_FileName & "F_RCB.dbf") Then

                            'jointures
                            strQuery = " SELECT "
                            strQuery &= " F_ELE.*, F_ERE.*"
                            strQuery &= " FROM (F_ELE"
                            strQuery &= " LEFT JOIN F_ERE ON F_ELE.ERENO = F_ERE.ERENO)"

                        ElseIf System.IO.File.Exists(_FileName & "F_ELE.dbf") AndAlso Not System.IO.File.Exists(_FileName & "F_ERE.dbf") AndAlso Not System.IO.File.Exists(_FileName & "F_RCB.dbf") Then

                            strQuery = " SELECT "
                            strQuery &= " F_ELE.*"
                            strQuery &= " FROM F_ELE"

                        ElseIf System.IO.File.Exists(_FileName & "F_ELE.dbf") AndAlso Not System.IO.File.Exists(_FileName & "F_ERE.dbf") AndAlso System.IO.File.Exists(_FileName & "F_RCB.dbf") Then

                            'jointures
                            strQuery = " SELECT "
                            strQuery &= " F_ELE.*, F_RCB.*"
                            strQuery &= " FROM (F_ELE"
                            strQuery &= " LEFT JOIN F_RCB ON F_ELE.ERENO = F_RCB.ERENO)"

                        End If
                    Else

                        Ole.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                               "Data Source=" & IO.Path.GetDirectoryName(_FileName) & ";" & _
                                               "Extended Properties=dBASE IV;User ID=Admin;Password="

                        strQuery = " SELECT *"
                        ' Brackets let the file name, dot and extension included, serve as the
                        ' table name.
                        strQuery &= " FROM [" & IO.Path.GetFileName(_FileName) & "]"
                    End If

                    If Ole.ExecuteSelect(strQuery, "Import", ds) = False Then
                        Throw New Exception(Ole.ErrorMessage)
                    End If
                    ' The query result replaces any table loaded before.
                    _dtSourceFile = ds.Tables(0)

                ' No file is read here; ImportFileText works on the lines ReadFileTxt stored.
                Case TypeExt.TXT, TypeExt.CSV
                    ImportFileText()

                Case Else
                    'Generate exception pour format non reconnu
                    Throw New Exception("Format non reconnu.")

            End Select
            ' Rebuilds the source column list from the table just loaded, whichever branch
            ' produced it.
            RempliListAllFields()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the text file into _Lines and, for recognised text types, forces the separator and
    ''' delimiter ImportFileText will use. _Lines is reset first, so a missing file leaves it empty
    ''' without any error.
    ''' </summary>
    Public Sub ReadFileTxt()

        Dim Encod As System.Text.Encoding = Nothing

        Try
            _Lines = New ArrayList

            If File.Exists(_FileName) Then

                Select Case _TypeEncodage
                    Case TypeEncoding.DOS
                        Encod = System.Text.ASCIIEncoding.GetEncoding(437)
                    Case TypeEncoding.ANSI
                        Encod = System.Text.Encoding.GetEncoding(1252)
                End Select

                ' The third argument turns on byte order mark detection, which overrides the
                ' chosen encoding when a BOM is present.
                Dim sr As New StreamReader(_FileName, Encod, True)
                Dim line As String = Nothing

                Dim NumColNomFamille As Integer = -1
                Dim NomFamille As String = ""
                Dim Champs() As String

                ' Lecture du header
                line = sr.ReadLine

                ' Si la première ligne est vide c'est que le fichier est vide
                If Not String.IsNullOrEmpty(line) Then

                    ' Only TypeImport.SCONET also sets NumColNomFamille, which switches the loop
                    ' below into de-duplication mode; every other type keeps all lines.
                    If _TypeFile = TypeImport.SCONET Then

                        ' importer 
                        _Separateur = ";"c
                        _Delimiteur = Nothing

                        ' Vérification utile par rapport au format des fichiers SCONET
                        ' exporté par le certificat
                        Champs = Split(line, _Separateur)
                        ' Array.IndexOf needs an exact match, so the header must hold N° Interne
                        ' with no surrounding spaces; it is the only column looked for.
                        NumColNomFamille = Array.IndexOf(Champs, "N° Interne")

                        ' Si le champs Nom, Prénom , N° Interne n'existe pas, là c'est plus un fichier
                        '  SCONET
                        If NumColNomFamille = -1 Then
                            Throw New Exception("Les champs Nom, Prénom, N° Interne sont obligatoires pour un fichier Sconet/Siècle.")
                        End If

                        ' Si le max de "Separateur" est 0 c'est qu'il n'y a pas de "," ce n'est pas SCONET
                        If Champs.Length = 0 Then
                            Throw New Exception("Séparateur de champs non valide." & vbNewLine & "Le séparateur doit être un "";"" pour les fichiers Sconet/Siècle")
                        End If

                    ElseIf _TypeFile = TypeImport.APLON Then

                        ' importer 
                        _Separateur = ","c
                        _Delimiteur = Nothing

                    ElseIf _TypeFile = TypeImport.CHARLEMAGNE Then

                        ' importer 
                        _Separateur = vbTab
                        ' Chr(34) is the double quote, which ImportFileText later trims from both
                        ' ends of each field.
                        _Delimiteur = Chr(34)

                    ElseIf _TypeFile = TypeImport.IDENTIFIANTS_PRONOTE Then

                        ' importer 
                        _Separateur = ","c
                        _Delimiteur = Nothing

                    ElseIf _TypeFile = TypeImport.IDENTIFIANTS_OMT_LVS Then

                        ' importer 
                        _Separateur = ";"c
                        _Delimiteur = Nothing

                    ElseIf _TypeFile = TypeImport.IDENTIFIANTS_CHARLEMAGNE Then

                        ' importer 
                        _Separateur = ";"c
                        _Delimiteur = Nothing

                    ElseIf _TypeFile = TypeImport.ABSENCES_CHARLEMAGNE Then

                        ' importer 
                        _Separateur = ";"c
                        _Delimiteur = Nothing

                    End If

                End If

                ' The header read above is the first line handled by this loop, so it lands in
                ' _Lines too and becomes element 0; in SCONET mode its N° Interne field differs
                ' from the initial empty name, so it is kept.
                Do While Not line Is Nothing

                    If NumColNomFamille = -1 Then
                        _Lines.Add(line)
                    Else
                        Champs = Split(line, _Separateur)

                        If Champs.Length > NumColNomFamille Then
                            ' In SCONET mode a line is kept only when its trimmed N° Interne
                            ' differs from the last kept line, so only consecutive repeats drop.
                            ' Example: values 12, 12, 15, 12 keep the first, third and fourth
                            ' lines. Lines with too few fields to reach that column are dropped.
                            If Not Champs(NumColNomFamille).Trim = NomFamille Then
                                _Lines.Add(line)
                                NomFamille = Champs(NumColNomFamille).Trim
                            End If
                        End If
                    End If

                    line = sr.ReadLine
                Loop
                sr.Close()
            End If

        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

#Region "Méthodes d'accès aux données"

    ''' <summary>
    ''' Returns the loaded table itself, not a copy, so a caller's changes are seen by every other
    ''' method.
    ''' </summary>
    Public Function GetSourceFile() As DataTable
        Return GetSourceFile(-1)
    End Function

    ''' <summary>
    ''' With -1 the live table is returned; otherwise a table with the same schema receives copies
    ''' of the first NbLine rows. Example: NbLine 20 on 5 rows gives 5 rows, while 0 or any other
    ''' negative value gives an empty table.
    ''' </summary>
    Public Function GetSourceFile(ByVal NbLine As Integer) As DataTable
        Dim dtResult As DataTable = Nothing
        Dim j As Integer

        If NbLine = -1 Then
            Return _dtSourceFile
        End If

        dtResult = New DataTable

        dtResult = _dtSourceFile.Clone
        For j = 0 To _dtSourceFile.Rows.Count - 1
            If j >= NbLine Then Exit For
            dtResult.ImportRow(_dtSourceFile.Rows.Item(j))
        Next

        Return dtResult
    End Function

    Public Function GetSourceFile(ByVal hListField As Hashtable) As DataTable
        Dim dtResult As DataTable = Nothing
        Dim dc As DataColumn

        dtResult = New DataTable
        dtResult = _dtSourceFile.Copy
        ' Works on a full copy and walks the columns from last to first, so removing one never
        ' shifts the ordinal of a column still to be visited. Example: for A, B, C with A and C
        ' mapped, C is renamed, B removed, then A renamed.
        For i As Integer = _dtSourceFile.Columns.Count - 1 To 0 Step -1
            dc = _dtSourceFile.Columns.Item(i)
            If hListField.ContainsValue(dc.ColumnName) Then
                ' Membership is tested against hListField, but the new name comes from GetKey,
                ' which reads _ListFieldsSelect, so both maps are expected to hold the same pairs.
                dtResult.Columns(dc.Ordinal).ColumnName = GetKey(dc.ColumnName)
            Else
                dtResult.Columns.RemoveAt(dc.Ordinal)
            End If
        Next
        Return dtResult
    End Function

    ''' <summary>
    ''' Rebuilds the mapping from grid rows whose selection cell is non-empty: the NameTS text
    ''' becomes the key and the selection text the value. Hashtable.Add throws if two rows carry the
    ''' same NameTS.
    ''' </summary>
    Public Sub RempliFieldsSelect(ByVal grd As Infragistics.Win.UltraWinGrid.UltraGrid)

        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        _ListFieldsSelect = New Hashtable

        For Each row In grd.Rows
            If Not row.Cells("selection").Text.Equals(String.Empty) Then
                _ListFieldsSelect.Add(row.Cells("NameTS").Text, row.Cells("selection").Text)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Same mapping built from _dtAssociation, so SelectChamp must have run. The lookup of
    ''' "selection" finds the Selection column because DataTable column names are matched without
    ''' case when only one column fits.
    ''' </summary>
    Public Sub RempliFieldsSelect()

        Dim row As DataRow
        _ListFieldsSelect = New Hashtable

        For Each row In _dtAssociation.Rows
            If Not row.Item("selection").ToString.Equals(String.Empty) Then
                _ListFieldsSelect.Add(row.Item("NameTS"), row.Item("selection"))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds _dtAssociation from scratch with one row per ChampsDispo value that passes the
    ''' visibility rules below; Selection starts empty in every row.
    ''' </summary>
    Public Function SelectChamp() As DataTable
        Dim row As DataRow
        Dim bShow As Boolean
        Dim iTemp As Integer
        Dim sValue As String

        _dtAssociation = New DataTable("Association")

        _dtAssociation.Columns.Add("NameTS")
        _dtAssociation.Columns.Add("Text")
        _dtAssociation.Columns.Add("Selection")

        _dtAssociation.Columns("NameTS").DataType = GetType(String)
        _dtAssociation.Columns("Text").DataType = GetType(String)
        _dtAssociation.Columns("Selection").DataType = GetType(String)

        ' Only the captions come from resources; the column names stay fixed because both
        ' RempliFieldsSelect overloads and GetKey depend on NameTS and Selection.
        _dtAssociation.Columns("Text").Caption = rmLibelle.GetString("frmMain.text")
        _dtAssociation.Columns("Selection").Caption = rmLibelle.GetString("frmMain.list_champ")

        ' Which fields are offered depends on bands of ChampsDispo values: 0 to 4 always, 5 to 249
        ' Fiche, then 50-wide bands for Bourse, Opposition, Encaiss, AideELRETRA, Revenu and
        ' RevenuELRETRA. A new member must be numbered inside the band of its import type. A value of
        ' 550 or more matches no Case and is always shown. The type is read from oImport, not from
        ' this instance.
        For Each iTemp In (System.Enum.GetValues(GetType(ChampsDispo)))
            bShow = True

            Select Case iTemp
                Case 0 To 4 ' Opt. standard
                    bShow = True
                Case 5 To 49
                    bShow = (oImport.TypeDonnees = TypeDonnees.Fiche)
                Case 50 To 99
                    bShow = (oImport.TypeDonnees = TypeDonnees.Fiche)
                Case 100 To 149
                    bShow = (oImport.TypeDonnees = TypeDonnees.Fiche)
                Case 150 To 199
                    bShow = (oImport.TypeDonnees = TypeDonnees.Fiche)
                Case 200 To 249
                    bShow = (oImport.TypeDonnees = TypeDonnees.Fiche)
                Case 250 To 299
                    bShow = (oImport.TypeDonnees = TypeDonnees.Bourse)
                Case 300 To 349
                    bShow = (oImport.TypeDonnees = TypeDonnees.Opposition)
                Case 350 To 399
                    bShow = (oImport.TypeDonnees = TypeDonnees.Encaiss)
                Case 400 To 449
                    bShow = (oImport.TypeDonnees = TypeDonnees.AideELRETRA)
                Case 450 To 499
                    ' In this band HoteInfos_Nb_Enfants_Charge is then hidden when the
                    ' UseRevenuFiscalAuLieuDeQF parameter is false; its value goes through CBool,
                    ' so it must convert to Boolean.
                    bShow = (oImport.TypeDonnees = TypeDonnees.Revenu)

                    '--> Cacher le nombre d'enfants si on est en QF
                    If Not CBool(Variables.ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) AndAlso iTemp = ChampsDispo.HoteInfos_Nb_Enfants_Charge Then bShow = False

                Case 500 To 549
                    ' Same rule for Creance_Nb_Enfants_Charge in the RevenuELRETRA band.
                    bShow = (oImport.TypeDonnees = TypeDonnees.RevenuELRETRA)

                    '--> Cacher le nombre d'enfants si on est en QF
                    If Not CBool(Variables.ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) AndAlso iTemp = ChampsDispo.Creance_Nb_Enfants_Charge Then bShow = False
            End Select

            '----> Opt. particulieres vip, diabe et PondusPlus
            '➩ HoteInfos_Redoublant = Vip
            If iTemp = ChampsDispo.HoteInfos_Redoublant Then bShow = bShow = True AndAlso Variables.ListAppli.Item(Appli.VIP).IsActivate() = True
            '➩ Dossier médical = diabe
            If iTemp = ChampsDispo.HoteInfos_Medical Then bShow = bShow = True AndAlso Variables.ListAppli.Item(Appli.DIABE).IsActivate() = True
            '➩ Proprietaire carte2 = PondusPlus
            If iTemp = ChampsDispo.Hote_Proprietaire_Carte2 Then bShow = bShow = True AndAlso Variables.ListAppli.Item(Appli.PondusPlus).IsActivate() = True

            ' The three application checks just above parse as bShow = ((bShow = True) AndAlso
            ' active): the first = assigns and the second compares, so such a field stays visible
            ' only if its band already showed it and Appli.VIP, Appli.DIABE or Appli.PondusPlus
            ' respectively is activated.
            If bShow = True Then

                row = _dtAssociation.NewRow

                ' The enum member name is stored in NameTS and also serves as the resource key for
                ' the label, so renaming a member needs a matching resource entry.
                sValue = System.Enum.GetName(GetType(ChampsDispo), iTemp)

                row.Item("NameTS") = sValue
                row.Item("Text") = rmChampsDispo.GetString(sValue.ToString)

                '--> Renommer les champs QF si on utilise le revenu au lieu du QF
                If Not CBool(Variables.ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) Then
                    ' With UseRevenuFiscalAuLieuDeQF false, both revenue fields are labelled
                    ' Quotient familial instead of their resource text.
                    If iTemp = ChampsDispo.Creance_Revenu_Fiscal OrElse iTemp = ChampsDispo.HoteInfos_Revenu_Fiscal Then row.Item("Text") = "Quotient familial"
                End If

                _dtAssociation.Rows.Add(row)

            End If

        Next

        Return _dtAssociation

    End Function

    ''' <summary>
    ''' Adds the working columns the preview needs to dt. Each name must be absent from dt, because
    ''' DataColumnCollection.Add rejects duplicate names.
    ''' </summary>
    Public Sub AddFieldPreview(ByRef dt As DataTable)
        ' Ajoute des champs utiles au programme

        dt.Columns.Add("EtatFiche", GetType(Integer))

        dt.Columns.Add("Selection", GetType(Boolean))

        dt.Columns.Add("Hote_Id", GetType(Integer))
        dt.Columns.Add("Etab_Id", GetType(Integer))
        dt.Columns.Add("Hote_Elecom", GetType(Integer))

        ' Ces champs rajouté seulement si on n'est pas dans le cas d'une MAJ
        ' Problèmes lors de maj
        If _TypeMaj <> TypeMaj.Update OrElse oImport.ListFieldsSelect.Contains("Regime_Lib") Then
            ' Hote_Mode and Tarif_Id are added unless TypeMaj is Update without a Regime_Lib
            ' mapping; Regime_Lib itself is added as Integer only when not mapped. Example: Update
            ' with Regime_Lib mapped adds Hote_Mode and Tarif_Id only; any other TypeMaj without
            ' the mapping adds all three. TypeMaj is read from this instance, the mapping from
            ' oImport.
            dt.Columns.Add("Hote_Mode", GetType(Integer))
            dt.Columns.Add("Tarif_Id", GetType(Integer))
            If Not oImport.ListFieldsSelect.Contains("Regime_Lib") Then
                dt.Columns.Add("Regime_Lib", GetType(Integer))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Normalises Hote_Carte2 in oImport's preview table: each non-null value is trimmed and
    ''' written back even when neither option is set.
    ''' </summary>
    Public Sub PreparerCarte2()
        Dim row As DataRow
        Dim value As String
        For Each row In oImport._dtPreview.Rows
            If Not IsDBNull(row("Hote_Carte2")) Then
                value = row("Hote_Carte2").ToString.Trim
                If value.Length > 0 Then
                    If _Carte2InverserBitPoidsFortPoidsFaible Then
                        ' Pair reversal reads the first eight characters: A1B2C3D4 becomes
                        ' D4C3B2A1. Characters after the eighth are dropped, and the value needs
                        ' at least eight characters, since Substring throws on a shorter one.
                        value = value.Substring(6, 2) & value.Substring(4, 2) & value.Substring(2, 2) & value.Substring(0, 2)
                    End If
                    If _Carte2ImporterMajuscules Then
                        value = value.ToUpper
                    End If
                End If
                row("Hote_Carte2") = value
            End If
        Next
    End Sub

#End Region


#Region "Interface OMT-LVS"
    ''' <summary>
    ''' Each call builds a new client, replacing the previous one, and returns its connection test;
    ''' any exception is reported as False rather than thrown.
    ''' </summary>
    Public Function WsOmtLvs_InitialiserConnexion(ByVal sLogin As String, ByVal sPwd As String, ByVal sURL As String) As Boolean

        Try

            _wsOmtLvs = New OmtLvs(True)
            _wsOmtLvs.Login = sLogin
            _wsOmtLvs.Pwd = sPwd
            _wsOmtLvs.URL = sURL

            Return _wsOmtLvs.IsConnexionOK

        Catch ex As Exception
            Return False
        End Try

    End Function

    Public Function WsOmtLvs_GetEleves(ByRef dsEleves As DataSet) As Boolean

        Try

            ' Cleared first so that, unless GetEleves fills it, the caller gets Nothing rather
            ' than an older DataSet.
            dsEleves = Nothing

            Select Case _wsOmtLvs.GetEleves(dsEleves, 0)

                ' Statuses 200, 201 and 204 count as success; any other status, or an exception
                ' such as one raised when WsOmtLvs_InitialiserConnexion was never called, gives
                ' False.
                Case System.Net.HttpStatusCode.OK, System.Net.HttpStatusCode.Created, System.Net.HttpStatusCode.NoContent
                    Return True

                Case Else
                    Return False

            End Select

        Catch ex As Exception
            Return False
        End Try

    End Function

#End Region

#End Region

#Region "Méthodes privées"

    ''' <summary>
    ''' Builds _dtSourceFile from _Lines: element 0 becomes the columns through CreateFields, and
    ''' each later line becomes a row when it has no more fields than there are columns. Lines with
    ''' more fields are counted and reported in one message box after the loop instead of stopping
    ''' the import.
    ''' </summary>
    Private Sub ImportFileText()
        ' ImportFileText remplie le dataTable avec les informations du fichier.

        Dim nbLigneBug As Integer = 0

        Dim i, iField As Integer
        Dim strData() As String = Nothing
        Dim strLigneBug As String = String.Empty
        Dim sMessage As String

        _dtSourceFile = New DataTable("Source")

        For i = 0 To _Lines.Count - 1

            ' Each line is cut at every occurrence of the separator character held in _Separateur.
            strData = Split(_Lines(i), _Separateur)

            If strData.Length > 0 Then

                ' Supprimer les Delimiteurs
                If Not _Delimiteur = Nothing Then
                    ' Trim removes every leading and trailing delimiter, so a field "Dupont"
                    ' wrapped in quotes becomes Dupont while quotes inside the field stay.
                    For iField = 0 To strData.Length - 1
                        strData(iField) = strData(iField).Trim(_Delimiteur)
                    Next
                End If

                If i = 0 Then
                    CreateFields(strData)

                ElseIf strData.Length <= _dtSourceFile.Columns.Count Then
                    ' Without a primary key LoadDataRow appends a new row; a line with fewer
                    ' fields leaves the remaining columns null.
                    _dtSourceFile.LoadDataRow(strData, LoadOption.OverwriteChanges)
                    ' ModifValues runs right after each row is added because it only looks at the
                    ' last row of the table.
                    ModifValues()

                Else
                    nbLigneBug += 1
                    ' Only the first nine rejected lines are quoted, up to 60 characters each; the
                    ' tenth adds an ellipsis. Example: 12 bad lines report a count of 12, list
                    ' nine lines, then a final "...".
                    If nbLigneBug < 10 Then
                        strLigneBug += ControlChars.NewLine & Left(_Lines.Item(i).ToString, 60) & " ..."
                    End If
                    If nbLigneBug = 10 Then strLigneBug += ControlChars.NewLine & "..."
                End If
            End If
        Next

        If nbLigneBug > 0 Then
            sMessage = ""
            ' The [NBLIGNES] and [CONTENULIGNES] markers in the resource text receive the count
            ' and the quoted lines.
            sMessage = rmMessage.GetString("frmMain.MsgBoxLignesNonRecup").Replace("[NBLIGNES]", nbLigneBug).Replace("[CONTENULIGNES]", strLigneBug)
            MessageBox.Show(sMessage, Application.ProductName & " - " & "Fichier corrompu", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End If
    End Sub

    ''' <summary>
    ''' Returns the usage name instead of the family name when sChamp contains "de famille", the
    ''' matching "d'usage" column exists and holds a non-blank value; otherwise the trimmed value of
    ''' sChamp itself. Example: for Nom de famille the companion column is Nom d'usage. A missing
    ''' sChamp column makes the indexer throw, which ModifValues catches.
    ''' </summary>
    Private Function UtiliserNomDeFamilleSaufSiNomDUsageRenseigne(ByVal dr As DataRow, ByVal sChamp As String) As String
        If sChamp.Contains("de famille") AndAlso dr.Table.Columns.Contains(sChamp.Replace("de famille", "d'usage")) Then
            Dim sNomUsage As String = dr(sChamp.Replace("de famille", "d'usage")).ToString.Trim
            If sNomUsage.Length > 0 Then
                Return sNomUsage
            End If
        End If

        Return dr(sChamp).ToString.Trim

    End Function

    ''' <summary>
    ''' For TypeImport.SCONET only, tidies the row just loaded and merges it into an earlier row
    ''' describing the same person.
    ''' </summary>
    Private Sub ModifValues()

        Dim sValue As String
        Dim dr, drValue As DataRow
        Dim strNomPrenom, strPrenom, strInternNo, strINE, strInternNoValue, strINEValue As String
        Dim j, iValueColumns As Integer
        Dim dc As DataColumn
        Dim sMessage As String

        If _TypeFile = TypeImport.SCONET Then

            If _dtSourceFile.Rows.Count > 0 Then
                ' Only the last row is handled, which is why ImportFileText calls this after every
                ' LoadDataRow.
                dr = _dtSourceFile.Rows(_dtSourceFile.Rows.Count - 1)

                'supprimer les guillemets et le égal dans le champs Division
                If _dtSourceFile.Columns.Contains("Division") AndAlso Not IsDBNull(dr.Item("Division")) Then
                    ' Quotes and equals signs are removed, so ="3A" becomes 3A; the same clean-up
                    ' follows for each of the RIB column spellings.
                    sValue = dr.Item("Division").ToString
                    sValue = sValue.Replace("""", "")
                    sValue = sValue.Replace("=", "")
                    dr.Item("Division") = sValue
                End If

                ' pour mise a jour des nouveaux rib (sans RIB financ.)
                'supprimer les guillemets et le égal dans le champs RIB financ.
                If _dtSourceFile.Columns.Contains("RIB financ.") AndAlso Not IsDBNull(dr.Item("RIB financ.")) Then
                    sValue = dr.Item("RIB financ.").ToString
                    sValue = sValue.Replace("""", "")
                    sValue = sValue.Replace("=", "")
                    dr.Item("RIB financ.") = sValue
                End If

                'supprimer les guillemets et le égal dans le champs RIB financ.
                If _dtSourceFile.Columns.Contains("RIB financ") AndAlso Not IsDBNull(dr.Item("RIB financ")) Then
                    sValue = dr.Item("RIB financ").ToString
                    sValue = sValue.Replace("""", "")
                    sValue = sValue.Replace("=", "")
                    dr.Item("RIB financ") = sValue
                End If

                'supprimer les guillemets et le égal dans le champs RIB légal1
                If _dtSourceFile.Columns.Contains("RIB légal1") AndAlso Not IsDBNull(dr.Item("RIB légal1")) Then
                    sValue = dr.Item("RIB légal1").ToString
                    sValue = sValue.Replace("""", "")
                    sValue = sValue.Replace("=", "")
                    dr.Item("RIB légal1") = sValue
                End If
                'supprimer les guillemets et le égal dans le champs RIB légal
                If _dtSourceFile.Columns.Contains("RIB légal") AndAlso Not IsDBNull(dr.Item("RIB légal")) Then
                    sValue = dr.Item("RIB légal").ToString
                    sValue = sValue.Replace("""", "")
                    sValue = sValue.Replace("=", "")
                    dr.Item("RIB légal") = sValue
                End If


                'supprimer les responsables légaux identiques (même n° interne + même nom + même prénom) et recupérer les données du deuxième
                strNomPrenom = ""
                ' Both names are initialised before the Try so the error message can tell whether
                ' the name had been read before the failure.
                strPrenom = ""

                Try
                    ' The usage name is preferred here as well, so the comparison matches earlier
                    ' rows whose family column has already been overwritten further down.
                    strNomPrenom = UtiliserNomDeFamilleSaufSiNomDUsageRenseigne(dr, "Nom de famille")
                    strPrenom = dr.Item("Prénom 1").ToString

                    strInternNo = ""
                    strINE = ""
                    If _dtSourceFile.Columns.Contains("N° Interne") AndAlso Not IsDBNull(dr.Item("N° Interne")) Then
                        strInternNo = dr.Item("N° Interne").ToString
                    End If

                    If _dtSourceFile.Columns.Contains("INE") AndAlso Not IsDBNull(dr.Item("INE")) Then
                        strINE = dr.Item("INE").ToString
                    End If

                    ' Stops one row before the end so the last row is never compared with itself.
                    For j = 0 To _dtSourceFile.Rows.Count - 2
                        drValue = _dtSourceFile.Rows.Item(j)

                        strInternNoValue = ""
                        strINEValue = ""
                        If _dtSourceFile.Columns.Contains("N° Interne") AndAlso Not IsDBNull(drValue.Item("N° Interne")) Then
                            strInternNoValue = drValue.Item("N° Interne").ToString
                        End If
                        If _dtSourceFile.Columns.Contains("INE") AndAlso Not IsDBNull(drValue.Item("INE")) Then
                            strINEValue = drValue.Item("INE").ToString
                        End If

                        ' Rows match only when name, Prénom 1, N° Interne and INE are all equal; a
                        ' missing N° Interne or INE column, or a null value, counts as empty text
                        ' on both sides.
                        If strNomPrenom.CompareTo(UtiliserNomDeFamilleSaufSiNomDUsageRenseigne(drValue, "Nom de famille")) = 0 AndAlso strPrenom.CompareTo(drValue.Item("Prénom 1").ToString) = 0 AndAlso strInternNo.CompareTo(strInternNoValue) = 0 AndAlso strINE.CompareTo(strINEValue) = 0 Then

                            For iValueColumns = 0 To _dtSourceFile.Columns.Count - 1
                                dc = _dtSourceFile.Columns.Item(iValueColumns)

                                ' Each column whose lower-cased name ends with légal is copied
                                ' into a column of the same name plus 2 on the earlier row,
                                ' created on first use with the same type. Example: Prénom repr
                                ' légal is copied to Prénom repr légal2, which GetOtherName maps
                                ' to HoteInfos_Erepre_Bis.
                                If dc.ColumnName.ToLower.EndsWith("légal") Then
                                    If Not _dtSourceFile.Columns.Contains(dc.ColumnName & "2") Then
                                        _dtSourceFile.Columns.Add(dc.ColumnName & "2", dc.DataType)
                                    End If

                                    drValue(dc.ColumnName & "2") = dr.Item(dc.ColumnName).ToString
                                End If

                            Next
                            ' The merged last row is removed and the search stops at the first
                            ' match, so a third line for the same person overwrites the same "2"
                            ' columns.
                            _dtSourceFile.Rows.RemoveAt(_dtSourceFile.Rows.Count - 1)
                            Exit For

                        End If
                    Next
                    ' Pour une raison propre a la methode sconet le nom de famille est maintenant le nom d'usage
                    ' s'il a été renseigné. Pour avoir la fiche complete comme pour les autres systemes d'importation 
                    ' la fiche garde deux nom (de famille et d'usage)

                    For Each dc In _dtSourceFile.Columns
                        ' Every family-name column with a usage companion is then overwritten in
                        ' all rows with the usage name when one is present; repeating this for
                        ' each loaded row leaves already processed rows unchanged.
                        If dc.ColumnName.Contains("de famille") AndAlso _dtSourceFile.Columns.Contains(dc.ColumnName.Replace("de famille", "d'usage")) Then
                            For Each drValue In _dtSourceFile.Rows
                                drValue(dc.ColumnName) = UtiliserNomDeFamilleSaufSiNomDUsageRenseigne(drValue, dc.ColumnName)
                            Next
                        End If
                    Next

                Catch ex As Exception
                    ' Any failure, such as a missing Nom de famille or Prénom 1 column, is shown
                    ' to the user and the row stays unmerged; the person's name is added to the
                    ' message only when it had been read.
                    sMessage = "Erreur lors de la fusion des lignes d'élève ayant plusieurs reponsables légaux." & _
                                IIf(strNomPrenom.Length > 0, vbNewLine & "Elève concerné : " & _
                                strNomPrenom & " " & strPrenom & vbNewLine & "Détail : " & ex.Message, "")
                    MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds _ListAllFields from the source column names, but only when the table has at least
    ''' one row; a file with a header and no data leaves the list empty, so FindCorrespondance finds
    ''' nothing. ImportFile ignores the returned list and relies on the field.
    ''' </summary>
    Private Function RempliListAllFields() As Infragistics.Win.ValueList
        If _dtSourceFile Is Nothing Then
            Return Nothing
        End If
        Dim dc As DataColumn = Nothing
        _ListAllFields = New Infragistics.Win.ValueList

        If _dtSourceFile.Rows.Count > 0 Then
            For Each dc In _dtSourceFile.Columns
                _ListAllFields.ValueListItems.Add(dc.ColumnName)
            Next
        End If

        Return _ListAllFields
    End Function

    Public Function IsFieldsSelectDansAllFields() As Boolean
        Dim key As String = Nothing
        For Each key In _ListFieldsSelect.Keys
            ' Returns False at the first mapped source column that FindString does not locate in
            ' _ListAllFields; an empty mapping gives True.
            If Not _ListAllFields.FindString(_ListFieldsSelect.Item(key).ToString) >= 0 Then
                Return False
            End If
        Next

        Return True
    End Function


    ''' <summary>
    ''' Translates a source header into the target field it usually feeds: the name is upper-cased
    ''' and its dots removed, then compared with known spellings; unknown names give an empty
    ''' string. Accented and plain spellings are listed separately because ToUpper keeps accents.
    ''' Example: Nom de famille becomes NOM DE FAMILLE and maps to Hote_Elenom.
    ''' </summary>
    Private Function GetOtherName(ByVal Name As String) As String
        '-> Elecom
        Select Case Name.ToUpper.Replace(".", "")
            Case "ELECOM" : Return "Hote_Elecom"
            Case "ELENOM", "NOM", "NOMELEVE", "NOM DE FAMILLE" : Return "Hote_Elenom"
            Case "ELEPRE", "PRENOM 1", "PRÉNOM 1", "PRENOM", "PRÉNOM", "PRENOMELEVE", "PRENOMS" : Return "Hote_Elepre"
            Case "DIVCOD", "DIVISION", "CLASSE" : Return "Division_Divcod"
            Case "ELEREG", "REGIME", "RÉGIME", "CATEGORIE" : Return "Regime_Lib"
            Case "ELESEXE", "SEXE" : Return "Hote_Elesexe"
            Case "ELEDOUBL", "REDOUBLANT", "DOUBLEMENT" : Return "HoteInfos_Redoublant"
            Case "ELEDATNAIS", "DATE DE NAISSANCE" : Return "Hote_Naissance"
            Case "NUMCARTE" : Return "Hote_Carte"
            Case "NUMCARTE2" : Return "Hote_Carte2"
            Case "EXPIRATION", "DATE D'EXPIRATION" : Return "Hote_Carte_Expiration"
            Case "SITE WEB", "UNITÉ PÉDAGOGIQUE APLON" : Return "HoteInfos_Web"
            Case "PHOTO" : Return "Hote_Photo"
            Case "COURRIEL ELEVE", "EMAIL ELEVE" : Return "HoteInfos_Mail1"
                '-> Elre principal
            Case "ERENOM", "NOM RESP LÉGAL1", "NOMRESP", "NOM DE FAMILLE RESP LÉGAL1", _
                 "NOM DE FAMILLE REPR LÉGAL", "NOM DE FAMILLE REPR LÉGAL1" : Return "HoteInfos_Erenom"
            ' Spellings ending in 1, or with no number, feed the first contact's fields; those
            ' ending in 2 or containing AUTRE feed the _Bis fields further down, which is where
            ' the légal2 columns built by ModifValues land.
            Case "EREPRE", "PRENOM RESP LÉGAL1", "PRÉNOM RESP LÉGAL1", "PRENOMRESP", _
                 "PRENOM REPR LÉGAL", "PRÉNOM REPR LÉGAL", _
                 "PRENOM REPR LÉGAL1", "PRÉNOM REPR LÉGAL1" : Return "HoteInfos_Erepre"
            Case "EREADR", "LIGNE 1 ADRESSE LÉGAL1", "ADRS", "RUE", "LIGNE 1 ADRESSE LÉGAL" : Return "HoteInfos_EreAdr1"
            Case "EREADRS", "LIGNE 2 ADRESSE LÉGAL1", "COMPLÉMENT DE RUE", "LIGNE 2 ADRESSE LÉGAL" : Return "HoteInfos_EreAdr2"
            Case "ERECLD", "CODE POSTAL RESP LÉGAL1", "CP", "CODE POSTAL REPR LÉGAL", "CODE POSTAL REPR LÉGAL1" : Return "HoteInfos_Erecld"
            Case "ERELCOM", "COMMUNE RESP LÉGAL1", "VILLE", "COMMUNE REPR LÉGAL", "COMMUNE REPR LÉGAL1" : Return "HoteInfos_ErelCom"
            Case "EREPP1", "TEL MAISON RESP LÉGAL1", "TÉL MAISON RESP LÉGAL1", "TÉLÉPHONE", "TEL MAISON REPR LÉGAL", "TÉL MAISON REPR LÉGAL", _
                            "TEL MAISON REPR LÉGAL1", "TÉL MAISON REPR LÉGAL1" : Return "HoteInfos_Tel_Dom"
            Case "EREEP1", "TEL TRAVAIL RESP LÉGAL1", "TÉL TRAVAIL RESP LÉGAL1", "TEL TRAVAIL REPR LÉGAL", "TÉL TRAVAIL REPR LÉGAL", _
                            "TEL TRAVAIL REPR LÉGAL1", "TÉL TRAVAIL REPR LÉGAL1" : Return "HoteInfos_Tel_Bur"
            Case "TEL MOBILE RESP LÉGAL1", "TÉL MOBILE RESP LÉGAL1", "PORTABLE", "TEL MOBILE REPR LÉGAL", "TÉL MOBILE REPR LÉGAL", "TEL MOBILE REPR LÉGAL1", "TÉL MOBILE REPR LÉGAL1" : Return "HoteInfos_Gsm_Tuteur"
            Case "COURRIEL RESP LÉGAL1", "EMAIL", "EMAIL RESP LÉGAL1", "COURRIEL REPR LÉGAL", "COURRIEL REPR LÉGAL1" : Return "HoteInfos_Mail2"
                '-> Elre Secondaire
            Case "EREANOM", "NOM RESP LÉGAL2", "NOM DE FAMILLE RESP LÉGAL2", "NOM DE FAMILLE REPR LÉGAL2", "NOM DE FAMILLE AUTRE REPR LÉGAL" : Return "HoteInfos_Erenom_Bis"
            Case "EREAPRE", "PRENOM RESP LÉGAL2", "PRÉNOM RESP LÉGAL2", "PRENOM REPR LÉGAL2", "PRÉNOM REPR LÉGAL2", "PRÉNOM AUTRE REPR LÉGAL" : Return "HoteInfos_Erepre_Bis"
            Case "EREAADR", "LIGNE 1 ADRESSE LÉGAL2", "LIGNE 1 ADRESSE AUTRE LÉGAL" : Return "HoteInfos_EreAdr1_Bis"
            Case "LIGNE 2 ADRESSE LÉGAL2", "LIGNE 2 ADRESSE AUTRE LÉGAL" : Return "HoteInfos_EreAdr2_Bis"
            Case "EREACLD", "CODE POSTAL RESP LÉGAL2", "CODE POSTAL REPR LÉGAL2", "CODE POSTAL AUTRE REPR LÉGAL" : Return "HoteInfos_Erecld_Bis"
            Case "EREALCOM", "COMMUNE RESP LÉGAL2", "COMMUNE REPR LÉGAL2", "COMMUNE AUTRE REPR LÉGAL" : Return "HoteInfos_ErelCom_Bis"
            Case "EREPP2", "TEL MAISON RESP LÉGAL2", "TÉL MAISON RESP LÉGAL2", "TEL MAISON REPR LÉGAL2", "TÉL MAISON REPR LÉGAL2", "TEL MAISON AUTRE REPR LÉGAL", "TÉL MAISON AUTRE REPR LÉGAL" : Return "HoteInfos_Tel_Dom_Bis"
            Case "EREEP2", "TEL TRAVAIL RESP LÉGAL2", "TÉL TRAVAIL RESP LÉGAL2", "TEL TRAVAIL REPR LÉGAL2", "TÉL TRAVAIL REPR LÉGAL2", "TEL TRAVAIL AUTRE REPR LÉGAL", "TÉL TRAVAIL AUTRE REPR LÉGAL" : Return "HoteInfos_Tel_Bur_Bis"
            Case "TEL MOBILE RESP LÉGAL2", "TÉL MOBILE RESP LÉGAL2", "TEL MOBILE REPR LÉGAL2", "TÉL MOBILE REPR LÉGAL2", "TEL MOBILE AUTRE REPR LÉGAL", "TÉL MOBILE AUTRE REPR LÉGAL" : Return "HoteInfos_Gsm_Tuteur_Bis"
            Case "COURRIEL RESP LÉGAL2", "EMAIL RESP LÉGAL2", "COURRIEL REPR LÉGAL2", "COURRIEL AUTRE REPR LÉGAL" : Return "HoteInfos_Mail2_Bis"
                ' Resp. financier
            Case "NOM DE FAMILLE RESP FINANC" : Return "RespFinancier_Nom"
            Case "PRENOM RESP FINANC", "PRÉNOM RESP FINANC" : Return "RespFinancier_Prenom"
            ' Removing dots lets a header such as F_ELE.ERENO match F_ELEERENO.
            Case "F_ELEERENO" : Return "HoteInfos_Ereno"
            Case "ELENOET", "N° INTERNE" : Return "HoteInfos_Elenoet"
            Case "INE", "BEA" : Return "HoteInfos_Ine"
            Case "IDENTIFIANT", "IDPERSONNE", "ID_ELEVE", "ID ELÈVE" : Return "HoteInfos_Identifiant"
            Case "MOT DE PASSE", "MDP", "PASSWORD", "PWD" : Return "Hote_Pwd"
                '-> RIB Financier
            Case "RCBRIB", "RIB", "RIB FINANC" : Return "HoteRib_Rib"
            ' RIB, IBAN and BIC each accept a plain and a FINANC spelling; a RIB financ. header
            ' matches RIB FINANC once its dot is removed.
            Case "RCBIBAN", "IBAN", "IBAN FINANC" : Return "HoteRib_Iban"
            Case "RCBBIC", "BIC", "BIC FINANC" : Return "HoteRib_Bic"
            Case "PRELEVEMENT", "PRÉLÈVEMENT" : Return "HoteRib_AutorisePrelev"
            Case "RCBIDB", "TITULAIRE" : Return "HoteRib_Titulaire"
            Case "COMPTE_RIB" : Return "HoteRib_Etab_Payeur"
            Case "RCBCB" : Return "HoteRib_Code_Paiement"
                '-> Solde et Opposition
            Case "SOLDE", "SOLDE SELF" : Return "Solde_Self"
            Case "SOLDE CAFET" : Return "Solde_Cafet"
            Case "SOLDE PHOTOCOPIE" : Return "Solde_Photocopie"
            Case "DATEDEB", "DATE DEB" : Return "Opposition_Debut"
            Case "DATEFIN", "DATE FIN" : Return "Opposition_Fin"
            Case "MOTIF" : Return "Opposition_Raison"
            Case "HEUREDEB", "HEURE DEB" : Return "Opposition_HeureDebut"
            Case "HEUREFIN", "HEURE FIN" : Return "Opposition_HeureFin"
                ' Bourse
            Case "ECHELON BOURSE NAT" : Return "Bourse_Part"
            Case "TYPE DE BOURSE CLG" : Return "Bourse_Taux"
            Case "TAUX BOURSE CLG" : Return "Bourse_NbTaux"
                'AideELRETRA
            Case "AIDE ELRETRA" : Return "AideELRETRA_Montant"
                '-> Jour et forfait from Access
            Case "LUNDI", "LUN" : Return "DroitRestoGrille_Lun"
            Case "MARDI", "MAR" : Return "DroitRestoGrille_Mar"
            Case "MERCREDI", "MER" : Return "DroitRestoGrille_Mer"
            Case "JEUDI", "JEU" : Return "DroitRestoGrille_Jeu"
            Case "VENDREDI", "VEN" : Return "DroitRestoGrille_Ven"
            Case "SAMEDI", "SAM" : Return "DroitRestoGrille_Sam"
            Case "DIMANCHE", "DIM" : Return "DroitRestoGrille_Dim"
                'Forfaits
            Case "LUNDI AU FORFAIT", "LUN FORFAIT" : Return "ForfaitModule_Lun"
            Case "MARDI AU FORFAIT", "MAR FORFAIT" : Return "ForfaitModule_Mar"
            Case "MERCREDI AU FORFAIT", "MER FORFAIT" : Return "ForfaitModule_Mer"
            Case "JEUDI AU FORFAIT", "JEU FORFAIT" : Return "ForfaitModule_Jeu"
            Case "VENDREDI AU FORFAIT", "VEN FORFAIT" : Return "ForfaitModule_Ven"
            Case "SAMEDI AU FORFAIT", "SAM FORFAIT" : Return "ForfaitModule_Sam"
            Case "DIMANCHE AU FORFAIT", "DIM FORFAIT" : Return "ForfaitModule_Dim"
                'Revenu fiscal ELRETRA
            Case "REVENU FISCAL", "QF", "QUOTIENT FAMILIAL" : Return "HoteInfos_Revenu_Fiscal"
                ' Nombre d'enfant
            Case "NB ENFANTS" : Return "HoteInfos_Nb_Enfants_Charge"

                ' Revenu d'une créance fiscal
            Case "REVENU FISCAL ELRETRA", "QF ELRETRA", "QUOTIENT FAMILIAL ELRETRA" : Return "Creance_Revenu_Fiscal"
            ' The ELRETRA spellings stay distinct from REVENU FISCAL, QF and NB ENFANTS, which map
            ' to the HoteInfos fields instead.
            Case "NB ENFANTS ELRETRA" : Return "Creance_Nb_Enfants_Charge"

                ' Groupes
            Case "GROUPE" : Return "Groupe_Lib"
            ' An unknown header gives an empty string, which FindCorrespondance can only match
            ' against an empty field name.
            Case Else : Return String.Empty
        End Select

    End Function
#End Region

End Class
