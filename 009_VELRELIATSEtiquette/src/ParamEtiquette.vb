''' <summary>
''' Keeps label and card printing settings in an XML file and exposes them as typed properties. The
''' constructor reads the file into a DataSet when it exists. InitDataSet then adds any missing
''' table and InitDataManquantes adds a first row wherever one is missing. Row 0 of each single-row
''' table and every row of the three field tables are then copied into the fields. Callers change
''' the properties, and Save copies them back into the same DataSet and rewrites the same file. Each
''' of the four layouts is a ConfigEtiquetteCarte built from one row, and the field lists hold codes
''' of the enums at the end, which lstChamps expands into the full list of codes.
''' </summary>
Public Class ParamEtiquette
#Region "Déclarations"

    ''' <summary>
    ''' Path given to the constructor; Save writes back to this same path, and no other path is ever
    ''' used.
    ''' </summary>
    Private _NomFichier As String
    ''' <summary>
    ''' Holds every setting as tables of rows between construction and Save; the fields are copies
    ''' taken from it, so a change reaches the file only when Save copies it back.
    ''' </summary>
    Private dsEtiquette As DataSet

    'Propriétés
    Private _Adresse As ConfigEtiquetteCarte
    ''' <summary>
    ''' Each layout is built from row 0 of the table with the same name and is written back member
    ''' by member in Save.
    ''' </summary>
    Private _CarteVELRELIA As ConfigEtiquetteCarte
    Private _CartePerso As ConfigEtiquetteCarte
    Private _ConserverProportionPhoto As Boolean
    ''' <summary>
    ''' Free text from the Valeur column of FormatCarte; nothing here checks it against a list of
    ''' allowed values.
    ''' </summary>
    Private _FormatCarte As String
    ''' <summary>
    ''' Parsed from text in the constructor; the defaults 50 and 12 reach the file only when its
    ''' CadreCodeBarreImpressionCarte table has no row.
    ''' </summary>
    Private _HauteurCodeBarreImpressionCarte As Single
    Private _ImpressionCarte As ConfigEtiquetteCarte
    Private _LargeurCodeBarreImpressionCarte As Single
    ''' <summary>
    ''' Each list holds the Nom values of one field table in row order; they are strings such as
    ''' "3", the text of an enum code, not enum values.
    ''' </summary>
    Private _ListeChampsCarte As ArrayList
    Private _ListeChampsAdresse As ArrayList
    Private _ListeChampsImpressionCarte As ArrayList
    Private _LogoEtabImpressionCarte As String
    ''' <summary>
    ''' Whole-number sizes, each taken from the Taille column of its own one-row table.
    ''' </summary>
    Private _PoliceCarte As Integer
    Private _PoliceAdresse As Integer
    Private _PoliceImpressionCarte As Integer
    ''' <summary>
    ''' Width and height kept as two Integer columns of InfoPhoto; 16 x 20 when the file has no row
    ''' there.
    ''' </summary>
    Private _TaillePhoto As Size

#End Region

#Region "Classes"
    ''' <summary>
    ''' Eight values of one layout, six Single measures and two Integer counts; the constructor
    ''' parses them from one DataRow and Save writes each property back into the same column names.
    ''' </summary>
    Public Class ConfigEtiquetteCarte
        Private _EspaceH As Single
        Private _EspaceV As Single
        Private _Hauteur As Single
        Private _Largeur As Single
        Private _MargeH As Single
        Private _MargeV As Single
        Private _QuantiteH As Integer
        Private _QuantiteV As Integer

        Public Property EspaceH() As Single
            Get
                Return Me._EspaceH
            End Get
            Set(ByVal value As Single)
                Me._EspaceH = value
            End Set
        End Property
        Public Property EspaceV() As Single
            Get
                Return Me._EspaceV
            End Get
            Set(ByVal value As Single)
                Me._EspaceV = value
            End Set
        End Property
        Public Property Hauteur() As Single
            Get
                Return Me._Hauteur
            End Get
            Set(ByVal value As Single)
                Me._Hauteur = value
            End Set
        End Property
        Public Property Largeur() As Single
            Get
                Return Me._Largeur
            End Get
            Set(ByVal value As Single)
                Me._Largeur = value
            End Set
        End Property
        Public Property MargeH() As Single
            Get
                Return Me._MargeH
            End Get
            Set(ByVal value As Single)
                Me._MargeH = value
            End Set
        End Property
        Public Property MargeV() As Single
            Get
                Return Me._MargeV
            End Get
            Set(ByVal value As Single)
                Me._MargeV = value
            End Set
        End Property
        Public Property QuantiteH() As Integer
            Get
                Return Me._QuantiteH
            End Get
            Set(ByVal value As Integer)
                Me._QuantiteH = value
            End Set
        End Property
        Public Property QuantiteV() As Integer
            Get
                Return Me._QuantiteV
            End Get
            Set(ByVal value As Integer)
                Me._QuantiteV = value
            End Set
        End Property
        ''' <summary>
        ''' Each cell goes through CStr first, so this works whether the column is typed Single by
        ''' InitDataSet or String as inferred by ReadXml. Both '.' and ',' are replaced with the
        ''' separator from GetDecimalSeparator before CSng or CInt parse the text. With ',' as
        ''' separator, "14.5" becomes "14,5" and gives 14.5. A missing column throws, and so does a
        ''' DBNull cell, since CStr cannot convert it; the row must hold all eight values.
        ''' </summary>
        Public Sub New(ByVal dr As DataRow)
            Dim SepDecimal As Char = VELRELIA.Environnement.Environnement.GetDecimalSeparator

            Me._EspaceH = CSng(CStr(dr("EspaceH")).Replace("."c, SepDecimal).Replace(",", SepDecimal))
            Me._EspaceV = CSng(CStr(dr("EspaceV")).Replace("."c, SepDecimal).Replace(",", SepDecimal))
            Me._Hauteur = CSng(CStr(dr("Hauteur")).Replace("."c, SepDecimal).Replace(",", SepDecimal))
            Me._Largeur = CSng(CStr(dr("Largeur")).Replace("."c, SepDecimal).Replace(",", SepDecimal))
            Me._MargeH = CSng(CStr(dr("MargeH")).Replace("."c, SepDecimal).Replace(",", SepDecimal))
            Me._MargeV = CSng(CStr(dr("MargeV")).Replace("."c, SepDecimal).Replace(",", SepDecimal))
            ' CInt rounds text with a fraction to the nearest even integer, so "4,5" gives 4 and
            ' "5,5" gives 6.
            Me._QuantiteH = CInt(CStr(dr("QuantiteH")).Replace("."c, SepDecimal).Replace(",", SepDecimal))
            Me._QuantiteV = CInt(CStr(dr("QuantiteV")).Replace("."c, SepDecimal).Replace(",", SepDecimal))
        End Sub
    End Class
#End Region


#Region "Propriétés exposées"
    ''' <summary>
    ''' The instance itself is returned, so changes made to its members are picked up by Save
    ''' without assigning the property again.
    ''' </summary>
    Public Property Adresse() As ConfigEtiquetteCarte
        Get
            Return Me._Adresse
        End Get
        Set(ByVal value As ConfigEtiquetteCarte)
            Me._Adresse = value
        End Set
    End Property
    Public Property CarteVELRELIA() As ConfigEtiquetteCarte
        Get
            Return Me._CarteVELRELIA
        End Get
        Set(ByVal value As ConfigEtiquetteCarte)
            Me._CarteVELRELIA = value
        End Set
    End Property
    Public Property CartePerso() As ConfigEtiquetteCarte
        Get
            Return Me._CartePerso
        End Get
        Set(ByVal value As ConfigEtiquetteCarte)
            Me._CartePerso = value
        End Set
    End Property
    ''' <summary>
    ''' False when InfoPhoto had no row, because InitDataManquantes copies the field while it still
    ''' has its default value.
    ''' </summary>
    Public Property ConserverProportionPhoto() As Boolean
        Get
            Return Me._ConserverProportionPhoto
        End Get
        Set(ByVal value As Boolean)
            Me._ConserverProportionPhoto = value
        End Set
    End Property
    Public Property FormatCarte() As String
        Get
            Return Me._FormatCarte
        End Get
        Set(ByVal value As String)
            Me._FormatCarte = value
        End Set
    End Property
    Public Property HauteurCodeBarreImpressionCarte() As Single
        Get
            Return Me._HauteurCodeBarreImpressionCarte
        End Get
        Set(ByVal value As Single)
            Me._HauteurCodeBarreImpressionCarte = value
        End Set
    End Property
    Public Property ImpressionCarte() As ConfigEtiquetteCarte
        Get
            Return Me._ImpressionCarte
        End Get
        Set(ByVal value As ConfigEtiquetteCarte)
            Me._ImpressionCarte = value
        End Set
    End Property
    Public Property LargeurCodeBarreImpressionCarte() As Single
        Get
            Return Me._LargeurCodeBarreImpressionCarte
        End Get
        Set(ByVal value As Single)
            Me._LargeurCodeBarreImpressionCarte = value
        End Set
    End Property
    ''' <summary>
    ''' The ArrayList itself is returned: adding, removing or reordering codes in it changes what
    ''' Save writes.
    ''' </summary>
    Public Property ListeChampsCarte() As ArrayList
        Get
            Return Me._ListeChampsCarte
        End Get
        Set(ByVal value As ArrayList)
            Me._ListeChampsCarte = value
        End Set
    End Property
    Public Property ListeChampsAdresse() As ArrayList
        Get
            Return Me._ListeChampsAdresse
        End Get
        Set(ByVal value As ArrayList)
            Me._ListeChampsAdresse = value
        End Set
    End Property
    Public Property ListeChampsImpressionCarte() As ArrayList
        Get
            Return Me._ListeChampsImpressionCarte
        End Get
        Set(ByVal value As ArrayList)
            Me._ListeChampsImpressionCarte = value
        End Set
    End Property
    ''' <summary>
    ''' Nothing when the Chemin cell is DBNull; Save writes Nothing as an empty string.
    ''' </summary>
    Public Property LogoEtabImpressionCarte() As String
        Get
            Return Me._LogoEtabImpressionCarte
        End Get
        Set(ByVal value As String)
            Me._LogoEtabImpressionCarte = value
        End Set
    End Property
    Public Property PoliceCarte() As Integer
        Get
            Return Me._PoliceCarte
        End Get
        Set(ByVal value As Integer)
            Me._PoliceCarte = value
        End Set
    End Property
    Public Property PoliceAdresse() As Integer
        Get
            Return Me._PoliceAdresse
        End Get
        Set(ByVal value As Integer)
            Me._PoliceAdresse = value
        End Set
    End Property
    Public Property PoliceImpressionCarte() As Integer
        Get
            Return Me._PoliceImpressionCarte
        End Get
        Set(ByVal value As Integer)
            Me._PoliceImpressionCarte = value
        End Set
    End Property
    ''' <summary>
    ''' Size is a structure, so the getter returns a copy; setting Width on it does not change the
    ''' field, and a new size must go through the setter.
    ''' </summary>
    Public Property TaillePhoto() As Size
        Get
            Return Me._TaillePhoto
        End Get
        Set(ByVal value As Size)
            Me._TaillePhoto = value
        End Set
    End Property
#End Region

#Region "Fonctions/Sub"
    ''' <summary>
    ''' Lit les réglages du fichier NomFichier s'il existe, complète ce qui lui manque (tables,
    ''' lignes par défaut), puis les expose par les propriétés. Save réécrit ce même fichier.
    ''' </summary>
    Public Sub New(ByVal NomFichier As String)
        Me._NomFichier = NomFichier
        Me.dsEtiquette = New DataSet
        ' Without a file the DataSet stays empty and every table comes from InitDataSet, so all
        ' settings are defaults until Save first creates the file.
        If IO.File.Exists(NomFichier) Then
            ' Tables and columns are taken from the XML elements, so a table missing from the file
            ' is added afterwards by InitDataSet, leaving the file's own tables as they are.
            Me.dsEtiquette.ReadXml(NomFichier)
        End If

        ' Valeurs reprises par InitDataManquantes quand le fichier n'en a pas : celles des
        ' contrôles de l'écran (police 9, photo 16 x 20, code-barre 5 x 1,2 stocké fois dix).
        Me._PoliceCarte = 9
        Me._PoliceAdresse = 9
        Me._PoliceImpressionCarte = 9
        Me._TaillePhoto = New Size(16, 20)
        Me._LargeurCodeBarreImpressionCarte = 50
        Me._HauteurCodeBarreImpressionCarte = 12
        ' InitDataSet must run first so that every table used below exists. InitDataManquantes
        ' then gives each single-row table a row 0, which the reads below index without checking.
        InitDataSet()
        InitDataManquantes()

        ' Relu d'un fichier, chaque valeur est du texte.
        Dim SepDecimal As Char = VELRELIA.Environnement.Environnement.GetDecimalSeparator
        With Me.dsEtiquette
            ' ChampsCarte and ChampsAdresse get no default rows, so with a new file these two
            ' lists start empty, while ChampsImpressionCarte starts with eight codes.
            Me._ListeChampsCarte = GetListeChamps(.Tables("ChampsCarte"))
            Me._ListeChampsAdresse = GetListeChamps(.Tables("ChampsAdresse"))
            Me._ListeChampsImpressionCarte = GetListeChamps(.Tables("ChampsImpressionCarte"))
            ' A non-numeric Taille makes CInt throw, which stops construction.
            Me._PoliceCarte = CInt(.Tables("PoliceCarte").Rows(0)("Taille"))
            Me._PoliceAdresse = CInt(.Tables("PoliceAdresse").Rows(0)("Taille"))
            Me._PoliceImpressionCarte = CInt(.Tables("PoliceImpressionCarte").Rows(0)("Taille"))
            Me._TaillePhoto = New Size(CInt(.Tables("InfoPhoto").Rows(0)("Largeur")), CInt(.Tables("InfoPhoto").Rows(0)("Hauteur")))
            ' CBool accepts the "true" or "false" text that WriteXml writes for a Boolean column.
            Me._ConserverProportionPhoto = CBool(.Tables("InfoPhoto").Rows(0)("ConserverProportion"))
            Me._FormatCarte = CStr(.Tables("FormatCarte").Rows(0)("Valeur"))
            ' Only row 0 is used; any further rows the file may hold are kept in the DataSet but
            ' never read.
            Me._CarteVELRELIA = New ConfigEtiquetteCarte(.Tables("CarteVELRELIA").Rows(0))
            Me._CartePerso = New ConfigEtiquetteCarte(.Tables("CartePerso").Rows(0))
            Me._Adresse = New ConfigEtiquetteCarte(.Tables("Adresse").Rows(0))
            Me._ImpressionCarte = New ConfigEtiquetteCarte(.Tables("ImpressionCarte").Rows(0))
            ' An empty Chemin cell is DBNull and CStr would throw on it, so the field stays
            ' Nothing instead.
            If Not IsDBNull(.Tables("LogoEtabImpressionCarte").Rows(0)("Chemin")) Then
                Me._LogoEtabImpressionCarte = CStr(.Tables("LogoEtabImpressionCarte").Rows(0)("Chemin"))
            End If
            ' Same separator swap as in ConfigEtiquetteCarte: "1.5" and "1,5" both become text
            ' with the local separator before CSng parses it.
            Me._LargeurCodeBarreImpressionCarte = CSng(CStr(.Tables("CadreCodeBarreImpressionCarte").Rows(0)("Largeur")).Replace("."c, SepDecimal).Replace(",", SepDecimal))
            Me._HauteurCodeBarreImpressionCarte = CSng(CStr(.Tables("CadreCodeBarreImpressionCarte").Rows(0)("Hauteur")).Replace("."c, SepDecimal).Replace(",", SepDecimal))
        End With
    End Sub

    ''' <summary>
    ''' Field tables are emptied and refilled from the lists, keeping list order and duplicates.
    ''' Single-row tables are updated in place in row 0, which the constructor made sure exists. The
    ''' three lists and four layouts are read without checks, so each must be set. WriteXml then
    ''' overwrites the file at the constructor's path.
    ''' </summary>
    Public Sub Save()
        'Supprimer les lignes des champs
        dsEtiquette.Tables("ChampsCarte").Rows.Clear()
        ' An empty list skips the loop and leaves the table without rows; the next construction
        ' keeps it empty, because this table gets no default rows.
        For i As Integer = 0 To Me._ListeChampsCarte.Count - 1
            Dim dr As DataRow = dsEtiquette.Tables("ChampsCarte").NewRow()
            dr("Nom") = Me._ListeChampsCarte(i)
            dsEtiquette.Tables("ChampsCarte").Rows.Add(dr)
        Next

        dsEtiquette.Tables("ChampsAdresse").Rows.Clear()
        For i As Integer = 0 To Me._ListeChampsAdresse.Count - 1
            Dim dr As DataRow = dsEtiquette.Tables("ChampsAdresse").NewRow()
            dr("Nom") = Me._ListeChampsAdresse(i)
            dsEtiquette.Tables("ChampsAdresse").Rows.Add(dr)
        Next

        ' If this list is empty, the table is saved with no rows and the next construction refills
        ' it with the eight default codes from InitDataManquantes.
        dsEtiquette.Tables("ChampsImpressionCarte").Rows.Clear()
        For i As Integer = 0 To Me._ListeChampsImpressionCarte.Count - 1
            Dim dr As DataRow = dsEtiquette.Tables("ChampsImpressionCarte").NewRow()
            dr("Nom") = Me._ListeChampsImpressionCarte(i)
            dsEtiquette.Tables("ChampsImpressionCarte").Rows.Add(dr)
        Next

        dsEtiquette.Tables("PoliceCarte").Rows(0)("Taille") = Me._PoliceCarte
        dsEtiquette.Tables("InfoPhoto").Rows(0)("Largeur") = Me._TaillePhoto.Width
        dsEtiquette.Tables("InfoPhoto").Rows(0)("Hauteur") = Me._TaillePhoto.Height
        dsEtiquette.Tables("InfoPhoto").Rows(0)("ConserverProportion") = Me._ConserverProportionPhoto
        dsEtiquette.Tables("PoliceAdresse").Rows(0)("Taille") = Me._PoliceAdresse
        dsEtiquette.Tables("PoliceImpressionCarte").Rows(0)("Taille") = Me._PoliceImpressionCarte
        dsEtiquette.Tables("FormatCarte").Rows(0)("Valeur") = Me._FormatCarte

        'CarteVELRELIA
        dsEtiquette.Tables("CarteVELRELIA").Rows(0)("EspaceH") = Me._CarteVELRELIA.EspaceH
        dsEtiquette.Tables("CarteVELRELIA").Rows(0)("EspaceV") = Me._CarteVELRELIA.EspaceV
        dsEtiquette.Tables("CarteVELRELIA").Rows(0)("Hauteur") = Me._CarteVELRELIA.Hauteur
        dsEtiquette.Tables("CarteVELRELIA").Rows(0)("Largeur") = Me._CarteVELRELIA.Largeur
        dsEtiquette.Tables("CarteVELRELIA").Rows(0)("MargeH") = Me._CarteVELRELIA.MargeH
        dsEtiquette.Tables("CarteVELRELIA").Rows(0)("MargeV") = Me._CarteVELRELIA.MargeV
        dsEtiquette.Tables("CarteVELRELIA").Rows(0)("QuantiteH") = Me._CarteVELRELIA.QuantiteH
        dsEtiquette.Tables("CarteVELRELIA").Rows(0)("QuantiteV") = Me._CarteVELRELIA.QuantiteV

        'CartePerso
        dsEtiquette.Tables("CartePerso").Rows(0)("EspaceH") = Me._CartePerso.EspaceH
        dsEtiquette.Tables("CartePerso").Rows(0)("EspaceV") = Me._CartePerso.EspaceV
        dsEtiquette.Tables("CartePerso").Rows(0)("Hauteur") = Me._CartePerso.Hauteur
        dsEtiquette.Tables("CartePerso").Rows(0)("Largeur") = Me._CartePerso.Largeur
        dsEtiquette.Tables("CartePerso").Rows(0)("MargeH") = Me._CartePerso.MargeH
        dsEtiquette.Tables("CartePerso").Rows(0)("MargeV") = Me._CartePerso.MargeV
        dsEtiquette.Tables("CartePerso").Rows(0)("QuantiteH") = Me._CartePerso.QuantiteH
        dsEtiquette.Tables("CartePerso").Rows(0)("QuantiteV") = Me._CartePerso.QuantiteV

        'Adresse
        dsEtiquette.Tables("Adresse").Rows(0)("EspaceH") = Me._Adresse.EspaceH
        dsEtiquette.Tables("Adresse").Rows(0)("EspaceV") = Me._Adresse.EspaceV
        dsEtiquette.Tables("Adresse").Rows(0)("Hauteur") = Me._Adresse.Hauteur
        dsEtiquette.Tables("Adresse").Rows(0)("Largeur") = Me._Adresse.Largeur
        dsEtiquette.Tables("Adresse").Rows(0)("MargeH") = Me._Adresse.MargeH
        dsEtiquette.Tables("Adresse").Rows(0)("MargeV") = Me._Adresse.MargeV
        dsEtiquette.Tables("Adresse").Rows(0)("QuantiteH") = Me._Adresse.QuantiteH
        dsEtiquette.Tables("Adresse").Rows(0)("QuantiteV") = Me._Adresse.QuantiteV

        'Impression
        dsEtiquette.Tables("ImpressionCarte").Rows(0)("EspaceH") = Me._ImpressionCarte.EspaceH
        dsEtiquette.Tables("ImpressionCarte").Rows(0)("EspaceV") = Me.ImpressionCarte.EspaceV
        dsEtiquette.Tables("ImpressionCarte").Rows(0)("Hauteur") = Me.ImpressionCarte.Hauteur
        dsEtiquette.Tables("ImpressionCarte").Rows(0)("Largeur") = Me.ImpressionCarte.Largeur
        dsEtiquette.Tables("ImpressionCarte").Rows(0)("MargeH") = Me.ImpressionCarte.MargeH
        dsEtiquette.Tables("ImpressionCarte").Rows(0)("MargeV") = Me.ImpressionCarte.MargeV
        dsEtiquette.Tables("ImpressionCarte").Rows(0)("QuantiteH") = Me.ImpressionCarte.QuantiteH
        dsEtiquette.Tables("ImpressionCarte").Rows(0)("QuantiteV") = Me.ImpressionCarte.QuantiteV

        ' IIf turns a Nothing path into an empty string before it is stored.
        dsEtiquette.Tables("LogoEtabImpressionCarte").Rows(0)("Chemin") = IIf(Me._LogoEtabImpressionCarte Is Nothing, "", Me._LogoEtabImpressionCarte)
        dsEtiquette.Tables("CadreCodeBarreImpressionCarte").Rows(0)("Largeur") = Me._LargeurCodeBarreImpressionCarte
        dsEtiquette.Tables("CadreCodeBarreImpressionCarte").Rows(0)("Hauteur") = Me._HauteurCodeBarreImpressionCarte

        ' The data is written without its schema, so the next read infers column types from text
        ' again.
        dsEtiquette.WriteXml(Me._NomFichier)
    End Sub
    ''' <summary>
    ''' Adds each table the DataSet lacks, with typed columns, and leaves tables read from the file
    ''' unchanged, so a file holding only some tables still loads. The DataSet name set here is the
    ''' root element WriteXml writes.
    ''' </summary>
    Private Sub InitDataSet()
        If dsEtiquette.DataSetName <> "ParamEtiquette" Then
            dsEtiquette.DataSetName = "ParamEtiquette"
        End If

        If Not dsEtiquette.Tables.Contains("ChampsCarte") Then
            dsEtiquette.Tables.Add("ChampsCarte")
            dsEtiquette.Tables("ChampsCarte").Columns.Add("Nom", GetType(String))
        End If
        If Not dsEtiquette.Tables.Contains("PoliceCarte") Then
            dsEtiquette.Tables.Add("PoliceCarte")
            dsEtiquette.Tables("PoliceCarte").Columns.Add("Taille", GetType(Int32))
        End If
        If Not dsEtiquette.Tables.Contains("InfoPhoto") Then
            dsEtiquette.Tables.Add("InfoPhoto")
            dsEtiquette.Tables("InfoPhoto").Columns.Add("Largeur", GetType(Int32))
            dsEtiquette.Tables("InfoPhoto").Columns.Add("Hauteur", GetType(Int32))
            dsEtiquette.Tables("InfoPhoto").Columns.Add("ConserverProportion", GetType(Boolean))
        End If
        If Not dsEtiquette.Tables.Contains("FormatCarte") Then
            dsEtiquette.Tables.Add("FormatCarte")
            dsEtiquette.Tables("FormatCarte").Columns.Add("Valeur", GetType(String))
        End If

        If Not dsEtiquette.Tables.Contains("CarteVELRELIA") Then
            dsEtiquette.Tables.Add("CarteVELRELIA")
            dsEtiquette.Tables("CarteVELRELIA").Columns.Add("EspaceH", GetType(Single))
            dsEtiquette.Tables("CarteVELRELIA").Columns.Add("EspaceV", GetType(Single))
            dsEtiquette.Tables("CarteVELRELIA").Columns.Add("Hauteur", GetType(Single))
            dsEtiquette.Tables("CarteVELRELIA").Columns.Add("Largeur", GetType(Single))
            dsEtiquette.Tables("CarteVELRELIA").Columns.Add("MargeH", GetType(Single))
            dsEtiquette.Tables("CarteVELRELIA").Columns.Add("MargeV", GetType(Single))
            dsEtiquette.Tables("CarteVELRELIA").Columns.Add("QuantiteH", GetType(Integer))
            dsEtiquette.Tables("CarteVELRELIA").Columns.Add("QuantiteV", GetType(Integer))
        End If

        If Not dsEtiquette.Tables.Contains("CartePerso") Then
            dsEtiquette.Tables.Add("CartePerso")
            dsEtiquette.Tables("CartePerso").Columns.Add("EspaceH", GetType(Single))
            dsEtiquette.Tables("CartePerso").Columns.Add("EspaceV", GetType(Single))
            dsEtiquette.Tables("CartePerso").Columns.Add("Hauteur", GetType(Single))
            dsEtiquette.Tables("CartePerso").Columns.Add("Largeur", GetType(Single))
            dsEtiquette.Tables("CartePerso").Columns.Add("MargeH", GetType(Single))
            dsEtiquette.Tables("CartePerso").Columns.Add("MargeV", GetType(Single))
            dsEtiquette.Tables("CartePerso").Columns.Add("QuantiteH", GetType(Integer))
            dsEtiquette.Tables("CartePerso").Columns.Add("QuantiteV", GetType(Integer))
        End If

        If Not dsEtiquette.Tables.Contains("Adresse") Then
            dsEtiquette.Tables.Add("Adresse")
            dsEtiquette.Tables("Adresse").Columns.Add("EspaceH", GetType(Single))
            dsEtiquette.Tables("Adresse").Columns.Add("EspaceV", GetType(Single))
            dsEtiquette.Tables("Adresse").Columns.Add("Hauteur", GetType(Single))
            dsEtiquette.Tables("Adresse").Columns.Add("Largeur", GetType(Single))
            dsEtiquette.Tables("Adresse").Columns.Add("MargeH", GetType(Single))
            dsEtiquette.Tables("Adresse").Columns.Add("MargeV", GetType(Single))
            dsEtiquette.Tables("Adresse").Columns.Add("QuantiteH", GetType(Integer))
            dsEtiquette.Tables("Adresse").Columns.Add("QuantiteV", GetType(Integer))
        End If

        If Not dsEtiquette.Tables.Contains("ImpressionCarte") Then
            dsEtiquette.Tables.Add("ImpressionCarte")
            dsEtiquette.Tables("ImpressionCarte").Columns.Add("EspaceH", GetType(Single))
            dsEtiquette.Tables("ImpressionCarte").Columns.Add("EspaceV", GetType(Single))
            dsEtiquette.Tables("ImpressionCarte").Columns.Add("Hauteur", GetType(Single))
            dsEtiquette.Tables("ImpressionCarte").Columns.Add("Largeur", GetType(Single))
            dsEtiquette.Tables("ImpressionCarte").Columns.Add("MargeH", GetType(Single))
            dsEtiquette.Tables("ImpressionCarte").Columns.Add("MargeV", GetType(Single))
            dsEtiquette.Tables("ImpressionCarte").Columns.Add("QuantiteH", GetType(Integer))
            dsEtiquette.Tables("ImpressionCarte").Columns.Add("QuantiteV", GetType(Integer))
        End If

        If Not dsEtiquette.Tables.Contains("ChampsAdresse") Then
            dsEtiquette.Tables.Add("ChampsAdresse")
            dsEtiquette.Tables("ChampsAdresse").Columns.Add("Nom", GetType(String))
        End If

        If Not dsEtiquette.Tables.Contains("PoliceAdresse") Then
            dsEtiquette.Tables.Add("PoliceAdresse")
            dsEtiquette.Tables("PoliceAdresse").Columns.Add("Taille", GetType(Int32))
        End If

        If Not dsEtiquette.Tables.Contains("ChampsImpressionCarte") Then
            dsEtiquette.Tables.Add("ChampsImpressionCarte")
            dsEtiquette.Tables("ChampsImpressionCarte").Columns.Add("Nom", GetType(String))
        End If

        If Not dsEtiquette.Tables.Contains("PoliceImpressionCarte") Then
            dsEtiquette.Tables.Add("PoliceImpressionCarte")
            dsEtiquette.Tables("PoliceImpressionCarte").Columns.Add("Taille", GetType(Int32))
        End If

        If Not dsEtiquette.Tables.Contains("LogoEtabImpressionCarte") Then
            dsEtiquette.Tables.Add("LogoEtabImpressionCarte")
            dsEtiquette.Tables("LogoEtabImpressionCarte").Columns.Add("Chemin", GetType(String))
        End If

        If Not dsEtiquette.Tables.Contains("CadreCodeBarreImpressionCarte") Then
            dsEtiquette.Tables.Add("CadreCodeBarreImpressionCarte")
            dsEtiquette.Tables("CadreCodeBarreImpressionCarte").Columns.Add("Largeur", GetType(Single))
            dsEtiquette.Tables("CadreCodeBarreImpressionCarte").Columns.Add("Hauteur", GetType(Single))
        End If
    End Sub
    ''' <summary>
    ''' Adds a first row only to tables that have none; existing rows are never changed. Layout rows
    ''' get literal values, while the font, photo, logo and barcode rows copy the fields the
    ''' constructor set just before, so those fields must be assigned before this runs.
    ''' </summary>
    Private Sub InitDataManquantes()
        Dim dr As DataRow

        ' "VELRELIA" is the format stored when the file has none.
        If dsEtiquette.Tables("FormatCarte").Rows.Count = 0 Then
            dr = dsEtiquette.Tables("FormatCarte").NewRow()
            dr("Valeur") = "VELRELIA"
            dsEtiquette.Tables("FormatCarte").Rows.Add(dr)
        End If

        'Valeurs par défaut
        If dsEtiquette.Tables("CarteVELRELIA").Rows.Count = 0 Then
            dr = dsEtiquette.Tables("CarteVELRELIA").NewRow()
            dr("EspaceH") = 5
            dr("EspaceV") = 3.5
            dr("Hauteur") = 30
            dr("Largeur") = 45
            dr("MargeH") = 7
            dr("MargeV") = 14.5
            dr("QuantiteH") = 4.0
            dr("QuantiteV") = 8.0
            dsEtiquette.Tables("CarteVELRELIA").Rows.Add(dr)
        End If
        ' CartePerso and Adresse start with all six measures at zero and both counts at 1.
        If dsEtiquette.Tables("CartePerso").Rows.Count = 0 Then
            dr = dsEtiquette.Tables("CartePerso").NewRow()
            dr("EspaceH") = 0
            dr("EspaceV") = 0
            dr("Hauteur") = 0
            dr("Largeur") = 0
            dr("MargeH") = 0
            dr("MargeV") = 0
            dr("QuantiteH") = 1
            dr("QuantiteV") = 1
            dsEtiquette.Tables("CartePerso").Rows.Add(dr)
        End If
        If dsEtiquette.Tables("Adresse").Rows.Count = 0 Then
            dr = dsEtiquette.Tables("Adresse").NewRow()
            dr("EspaceH") = 0
            dr("EspaceV") = 0
            dr("Hauteur") = 0
            dr("Largeur") = 0
            dr("MargeH") = 0
            dr("MargeV") = 0
            dr("QuantiteH") = 1
            dr("QuantiteV") = 1
            dsEtiquette.Tables("Adresse").Rows.Add(dr)
        End If

        ' Printed card layout: Largeur 85 and Hauteur 54, gaps 2 and 5, margins 2, one in each
        ' count.
        If dsEtiquette.Tables("ImpressionCarte").Rows.Count = 0 Then
            dr = dsEtiquette.Tables("ImpressionCarte").NewRow()
            dr("EspaceH") = 2
            dr("EspaceV") = 5
            dr("Hauteur") = 54
            dr("Largeur") = 85
            dr("MargeH") = 2
            dr("MargeV") = 2
            dr("QuantiteH") = 1
            dr("QuantiteV") = 1
            dsEtiquette.Tables("ImpressionCarte").Rows.Add(dr)
        End If

        If dsEtiquette.Tables("PoliceCarte").Rows.Count = 0 Then
            ' Rows.Add with a single value fills the only column, Taille, with the current field,
            ' 9 unless changed.
            dsEtiquette.Tables("PoliceCarte").Rows.Add(Me._PoliceCarte)
        End If

        If dsEtiquette.Tables("InfoPhoto").Rows.Count = 0 Then
            dr = dsEtiquette.Tables("InfoPhoto").NewRow()
            dr("Largeur") = Me._TaillePhoto.Width
            dr("Hauteur") = Me._TaillePhoto.Height
            dr("ConserverProportion") = Me._ConserverProportionPhoto
            dsEtiquette.Tables("InfoPhoto").Rows.Add(dr)
        End If

        If dsEtiquette.Tables("PoliceAdresse").Rows.Count = 0 Then
            dsEtiquette.Tables("PoliceAdresse").Rows.Add(Me._PoliceAdresse)
        End If

        If dsEtiquette.Tables("PoliceImpressionCarte").Rows.Count = 0 Then
            dsEtiquette.Tables("PoliceImpressionCarte").Rows.Add(Me._PoliceImpressionCarte)
        End If

        If dsEtiquette.Tables("LogoEtabImpressionCarte").Rows.Count = 0 Then
            dsEtiquette.Tables("LogoEtabImpressionCarte").Rows.Add(Me._LogoEtabImpressionCarte)
        End If

        'Valeurs par défaut
        If dsEtiquette.Tables("ChampsImpressionCarte").Rows.Count = 0 Then
            dsEtiquette.Tables("ChampsImpressionCarte").Rows.Add(CInt(ChampsEtiquetteImpressionCarte.Hote_Elenom))
            dsEtiquette.Tables("ChampsImpressionCarte").Rows.Add(CInt(ChampsEtiquetteImpressionCarte.Hote_Elepre))
            dsEtiquette.Tables("ChampsImpressionCarte").Rows.Add(CInt(ChampsEtiquetteImpressionCarte.Division_Divcod))
            dsEtiquette.Tables("ChampsImpressionCarte").Rows.Add(CInt(ChampsEtiquetteImpressionCarte.Hote_Carte_Codee))
            dsEtiquette.Tables("ChampsImpressionCarte").Rows.Add(CInt(ChampsEtiquetteImpressionCarte.Regime_Lib))
            dsEtiquette.Tables("ChampsImpressionCarte").Rows.Add(CInt(ChampsEtiquetteImpressionCarte.Hote_Naissance))
            dsEtiquette.Tables("ChampsImpressionCarte").Rows.Add(CInt(ChampsEtiquetteImpressionCarte.Hote_Photo))
            dsEtiquette.Tables("ChampsImpressionCarte").Rows.Add(CInt(ChampsEtiquetteImpressionCarte.AnneeScolaire))
        End If

        If dsEtiquette.Tables("CadreCodeBarreImpressionCarte").Rows.Count = 0 Then
            dr = dsEtiquette.Tables("CadreCodeBarreImpressionCarte").NewRow()
            dr("Largeur") = Me._LargeurCodeBarreImpressionCarte
            dr("Hauteur") = Me._HauteurCodeBarreImpressionCarte
            dsEtiquette.Tables("CadreCodeBarreImpressionCarte").Rows.Add(dr)
        End If
    End Sub
    ''' <summary>
    ''' Copies the Nom cell of each row, in table order, into a new ArrayList; a table with no rows
    ''' gives an empty list, never Nothing.
    ''' </summary>
    Private Function GetListeChamps(ByVal dt As DataTable) As ArrayList
        Dim _lst As New ArrayList
        For Each dr As DataRow In dt.Rows
            _lst.Add(dr("Nom"))
        Next
        Return _lst
    End Function
#End Region

End Class

#Region "Enumération"
''' <summary>
''' Numbering starts at 1 and follows declaration order, so inserting a member in the middle changes
''' the meaning of codes already saved. Division_Divcod is 16 here but 3 in the two card enums, so a
''' stored code must be read with the enum of its own list.
''' </summary>
Public Enum ChampsEtiquetteAdresse
    Hote_Elenom = 1
    Hote_Elepre
    HoteInfos_Erenom
    HoteInfos_Erepre
    HoteInfos_Ereadr1
    HoteInfos_Ereadr2
    HoteInfos_Erelcom
    HoteInfos_Erecld
    HoteInfos_Erenom_Bis
    HoteInfos_Erepre_Bis
    HoteInfos_Ereadr1_Bis
    HoteInfos_Ereadr2_Bis
    HoteInfos_Erelcom_Bis
    HoteInfos_Erecld_Bis
    SautLigne
    Division_Divcod
End Enum
''' <summary>
''' Codes 1 to 19 in declaration order; lstChampsCarte lists all of them.
''' </summary>
Public Enum ChampsEtiquetteCarte
    Hote_Elenom = 1
    Hote_Elepre
    Division_Divcod
    Hote_Carte
    Hote_Carte2
    Hote_Mode
    Regime_Lib
    Hote_Naissance
    HoteMemo_Memo1
    HoteMemo_Memo2
    HoteInfos_Identifiant
    HoteInfos_Annexe
    Hote_Photo
    HoteInfos_Elenoet
    AnneeScolaire
    SautLigne
    PetitDejeuner
    Dejeuner
    Diner
End Enum
''' <summary>
''' Codes 1 to 17; Hote_Photo is 12 here but 13 in ChampsEtiquetteCarte, and the default
''' printed-card list in InitDataManquantes uses these values.
''' </summary>
Public Enum ChampsEtiquetteImpressionCarte
    Hote_Elenom = 1
    Hote_Elepre
    Division_Divcod
    Hote_Carte
    Hote_Carte_Codee
    Hote_Carte2
    Hote_Carte2_CB
    Hote_Mode
    Regime_Lib
    Hote_Naissance
    HoteInfos_Identifiant
    Hote_Photo
    HoteInfos_Elenoet
    AnneeScolaire
    Etab_Nom
    HoteMemo_Memo1
    HoteMemo_Memo2
End Enum
#End Region

''' <summary>
''' Les champs disponibles d'une étiquette : le code de chaque membre de l'énumération T, dans
''' son ordre.
''' </summary>
Public Class lstChamps(Of T)
    Inherits ArrayList
    ''' <summary>
    ''' Enum.GetValues returns values sorted by value, which for these enums is declaration order.
    ''' Each is converted to Integer, so the list holds plain codes, for example 1 to 16 for
    ''' ChampsEtiquetteAdresse. A T that is not an enum makes GetValues throw.
    ''' </summary>
    Public Sub New()
        For Each Champ As Integer In [Enum].GetValues(GetType(T))
            Me.Add(Champ)
        Next
    End Sub
End Class
''' <summary>
''' All 19 codes of ChampsEtiquetteCarte, 1 to 19.
''' </summary>
Public Class lstChampsCarte
    Inherits lstChamps(Of ChampsEtiquetteCarte)
End Class
''' <summary>
''' All 16 codes of ChampsEtiquetteAdresse, 1 to 16.
''' </summary>
Public Class lstChampsAdresse
    Inherits lstChamps(Of ChampsEtiquetteAdresse)
End Class
