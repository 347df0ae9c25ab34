' Keeps an automatic on/off schedule in an XML file and answers, for a given date and time,
' whether the feature should start or stop. The constructor loads the file into a DataSet, or
' builds a default one when the file is absent. It then copies the seven per-day tables into a
' dictionary of ConfigJourActif objects. The time windows and the global switch are read and
' written directly in the DataSet, while day flags live in the dictionary until SaveData copies
' them back and writes the whole DataSet to the file.
Imports VELRELIA.Conversion.Convert
Imports System.Data
Imports System.IO
Imports System.DayOfWeek

Public Class XMLSelfAuto
    ''' <summary>
    ''' Path read by LoadData and written by SaveData; changing it later does not reload, so the
    ''' next SaveData writes the current data to the new path.
    ''' </summary>
    Dim _FileName As String
    ''' <summary>
    ''' Each table holds one row: Global for the switch, Debut and Fin for meal start and end times,
    ''' and Lun through Dim for day flags; every accessor reads Rows(0) only.
    ''' </summary>
    Dim _ds As DataSet
    ''' <summary>
    ''' LoadData fills this with all seven DayOfWeek keys, so a lookup by any DateTime.DayOfWeek
    ''' finds an entry once loading has succeeded.
    ''' </summary>
    Dim _ConfigJour As Dictionary(Of DayOfWeek, ConfigJourActif)
    ''' <summary>
    ''' Set True only as the last step of LoadData, so it stays False if reading or migrating the
    ''' file threw; SaveData writes nothing while it is False.
    ''' </summary>
    Dim _ConfigLoaded As Boolean

    ''' <summary>
    ''' Loading runs here and swallows errors, so callers should check ConfigLoaded afterwards.
    ''' </summary>
    Public Sub New(ByVal sFileName As String)
        _FileName = sFileName
        LoadData()
    End Sub

    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal Value As String)
            _FileName = Value
        End Set
    End Property

    ''' <summary>
    ''' The cell comes back as Object and is converted implicitly, which also covers a text value
    ''' such as "True" reloaded from a file saved without a schema.
    ''' </summary>
    Public Property Activer() As Boolean
        Get
            Return _ds.Tables("Global").Rows(0).Item("Activer")
        End Get
        Set(ByVal Value As Boolean)
            _ds.Tables("Global").Rows(0).Item("Activer") = Value
        End Set
    End Property

    ''' <summary>
    ''' Start of the Pdj window, kept as text such as "05:00" and converted by HeureToTimeSpan at
    ''' each check; a change lands in the DataSet at once but reaches the file only on the next
    ''' SaveData.
    ''' </summary>
    Public Property PdjDebut() As String
        Get
            Return _ds.Tables("Debut").Rows(0).Item("Pdj")
        End Get
        Set(ByVal Value As String)
            _ds.Tables("Debut").Rows(0).Item("Pdj") = Value
        End Set
    End Property

    ''' <summary>
    ''' Windows are half-open, so a time equal to this end value already counts as outside the Pdj
    ''' window.
    ''' </summary>
    Public Property PdjFin() As String
        Get
            Return _ds.Tables("Fin").Rows(0).Item("Pdj")
        End Get
        Set(ByVal Value As String)
            _ds.Tables("Fin").Rows(0).Item("Pdj") = Value
        End Set
    End Property

    ''' <summary>
    ''' The Dej and Din pairs follow the Pdj pattern: start in table Debut, end in table Fin, same
    ''' column name.
    ''' </summary>
    Public Property DejDebut() As String
        Get
            Return _ds.Tables("Debut").Rows(0).Item("Dej")
        End Get
        Set(ByVal Value As String)
            _ds.Tables("Debut").Rows(0).Item("Dej") = Value
        End Set
    End Property

    Public Property DejFin() As String
        Get
            Return _ds.Tables("Fin").Rows(0).Item("Dej")
        End Get
        Set(ByVal Value As String)
            _ds.Tables("Fin").Rows(0).Item("Dej") = Value
        End Set
    End Property

    Public Property DinDebut() As String
        Get
            Return _ds.Tables("Debut").Rows(0).Item("Din")
        End Get
        Set(ByVal Value As String)
            _ds.Tables("Debut").Rows(0).Item("Din") = Value
        End Set
    End Property

    Public Property DinFin() As String
        Get
            Return _ds.Tables("Fin").Rows(0).Item("Din")
        End Get
        Set(ByVal Value As String)
            _ds.Tables("Fin").Rows(0).Item("Din") = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the live dictionary rather than a copy, so callers change day flags through its
    ''' entries and SaveData persists them.
    ''' </summary>
    Public ReadOnly Property ConfigJour() As Dictionary(Of DayOfWeek, ConfigJourActif)
        Get
            Return _ConfigJour
        End Get
    End Property

    Public ReadOnly Property ConfigLoaded() As Boolean
        Get
            Return _ConfigLoaded
        End Get
    End Property

    ''' <summary>
    ''' Any exception, such as a missing table or empty row, is swallowed here, leaving
    ''' _ConfigLoaded False and _ConfigJour possibly absent or partly filled.
    ''' </summary>
    Private Sub LoadData()
        Try
            If File.Exists(_FileName) Then
                If _ds Is Nothing Then _ds = New DataSet
                _ds.ReadXml(_FileName)
                If Not _ds.Tables.Contains("Global") Then 'Ancienne version du fichier. Mise a jour!
                    ' The older layout kept Activer in a SelfAuto table; the value from its first
                    ' row moves into a new Global table before that table is dropped.
                    _ds.Tables.Add("Global")
                    _ds.Tables("Global").Columns.Add("Activer", GetType(Boolean))
                    _ds.Tables("Global").LoadDataRow(New Object() {_ds.Tables("SelfAuto").Rows(0).Item("Activer")}, True)
                    ' Relations and constraints inferred by ReadXml tie the other tables to
                    ' SelfAuto, and DataTableCollection.Remove throws while a table takes part in
                    ' them. They are therefore all cleared first, including the SelfAuto primary
                    ' key.
                    _ds.Relations.Clear()
                    _ds.Tables("Debut").Constraints.Clear()
                    _ds.Tables("Fin").Constraints.Clear()
                    _ds.Tables("Lun").Constraints.Clear()
                    _ds.Tables("Mar").Constraints.Clear()
                    _ds.Tables("Mer").Constraints.Clear()
                    _ds.Tables("Jeu").Constraints.Clear()
                    _ds.Tables("Ven").Constraints.Clear()
                    _ds.Tables("Sam").Constraints.Clear()
                    _ds.Tables("Dim").Constraints.Clear()
                    _ds.Tables("SelfAuto").Constraints.Clear()
                    _ds.Tables("SelfAuto").PrimaryKey = Nothing
                    _ds.Tables.Remove("SelfAuto")
                    ' Sets the root element name WriteXml uses, so the saved file keeps a SelfAuto
                    ' root once that table is gone.
                    _ds.DataSetName = "SelfAuto"
                End If
            Else
                CreateDataSet()
            End If

            ' Each day gets a fresh ConfigJourActif, then its four flags come from row 0 of the
            ' matching table, Lun for Monday through Dim for Sunday.
            _ConfigJour = New Dictionary(Of DayOfWeek, ConfigJourActif)
            _ConfigJour.Add(DayOfWeek.Monday, New ConfigJourActif)
            _ConfigJour.Add(DayOfWeek.Tuesday, New ConfigJourActif)
            _ConfigJour.Add(DayOfWeek.Wednesday, New ConfigJourActif)
            _ConfigJour.Add(DayOfWeek.Thursday, New ConfigJourActif)
            _ConfigJour.Add(DayOfWeek.Friday, New ConfigJourActif)
            _ConfigJour.Add(DayOfWeek.Saturday, New ConfigJourActif)
            _ConfigJour.Add(DayOfWeek.Sunday, New ConfigJourActif)

            ' Cells convert implicitly to Boolean; a missing or DBNull value throws and aborts the
            ' load before _ConfigLoaded is set.
            _ConfigJour(DayOfWeek.Monday).Actif = _ds.Tables("Lun").Rows(0).Item("Activer")
            _ConfigJour(DayOfWeek.Monday).PdjActif = _ds.Tables("Lun").Rows(0).Item("Pdj")
            _ConfigJour(DayOfWeek.Monday).DejActif = _ds.Tables("Lun").Rows(0).Item("Dej")
            _ConfigJour(DayOfWeek.Monday).DinActif = _ds.Tables("Lun").Rows(0).Item("Din")

            _ConfigJour(DayOfWeek.Tuesday).Actif = _ds.Tables("Mar").Rows(0).Item("Activer")
            _ConfigJour(DayOfWeek.Tuesday).PdjActif = _ds.Tables("Mar").Rows(0).Item("Pdj")
            _ConfigJour(DayOfWeek.Tuesday).DejActif = _ds.Tables("Mar").Rows(0).Item("Dej")
            _ConfigJour(DayOfWeek.Tuesday).DinActif = _ds.Tables("Mar").Rows(0).Item("Din")

            _ConfigJour(DayOfWeek.Wednesday).Actif = _ds.Tables("Mer").Rows(0).Item("Activer")
            _ConfigJour(DayOfWeek.Wednesday).PdjActif = _ds.Tables("Mer").Rows(0).Item("Pdj")
            _ConfigJour(DayOfWeek.Wednesday).DejActif = _ds.Tables("Mer").Rows(0).Item("Dej")
            _ConfigJour(DayOfWeek.Wednesday).DinActif = _ds.Tables("Mer").Rows(0).Item("Din")

            _ConfigJour(DayOfWeek.Thursday).Actif = _ds.Tables("Jeu").Rows(0).Item("Activer")
            _ConfigJour(DayOfWeek.Thursday).PdjActif = _ds.Tables("Jeu").Rows(0).Item("Pdj")
            _ConfigJour(DayOfWeek.Thursday).DejActif = _ds.Tables("Jeu").Rows(0).Item("Dej")
            _ConfigJour(DayOfWeek.Thursday).DinActif = _ds.Tables("Jeu").Rows(0).Item("Din")

            _ConfigJour(DayOfWeek.Friday).Actif = _ds.Tables("Ven").Rows(0).Item("Activer")
            _ConfigJour(DayOfWeek.Friday).PdjActif = _ds.Tables("Ven").Rows(0).Item("Pdj")
            _ConfigJour(DayOfWeek.Friday).DejActif = _ds.Tables("Ven").Rows(0).Item("Dej")
            _ConfigJour(DayOfWeek.Friday).DinActif = _ds.Tables("Ven").Rows(0).Item("Din")

            _ConfigJour(DayOfWeek.Saturday).Actif = _ds.Tables("Sam").Rows(0).Item("Activer")
            _ConfigJour(DayOfWeek.Saturday).PdjActif = _ds.Tables("Sam").Rows(0).Item("Pdj")
            _ConfigJour(DayOfWeek.Saturday).DejActif = _ds.Tables("Sam").Rows(0).Item("Dej")
            _ConfigJour(DayOfWeek.Saturday).DinActif = _ds.Tables("Sam").Rows(0).Item("Din")

            _ConfigJour(DayOfWeek.Sunday).Actif = _ds.Tables("Dim").Rows(0).Item("Activer")
            _ConfigJour(DayOfWeek.Sunday).PdjActif = _ds.Tables("Dim").Rows(0).Item("Pdj")
            _ConfigJour(DayOfWeek.Sunday).DejActif = _ds.Tables("Dim").Rows(0).Item("Dej")
            _ConfigJour(DayOfWeek.Sunday).DinActif = _ds.Tables("Dim").Rows(0).Item("Din")

            _ConfigLoaded = True
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Default layout used when no file exists: switch on, Pdj 05:00 to 09:30, Dej 10:45 to 15:00,
    ''' Din 18:00 to 22:00, Monday to Friday active with Dej only, weekend off. Nothing reaches disk
    ''' until SaveData.
    ''' </summary>
    Private Sub CreateDataSet()
        _ds = New DataSet("SelfAuto")
        _ds.Tables.Add("Global")
        _ds.Tables.Add("Debut")
        _ds.Tables.Add("Fin")
        _ds.Tables.Add("Lun")
        _ds.Tables.Add("Mar")
        _ds.Tables.Add("Mer")
        _ds.Tables.Add("Jeu")
        _ds.Tables.Add("Ven")
        _ds.Tables.Add("Sam")
        _ds.Tables.Add("Dim")

        _ds.Tables("Global").Columns.Add("Activer", GetType(Boolean))
        _ds.Tables("Debut").Columns.Add("Pdj", GetType(String))
        _ds.Tables("Debut").Columns.Add("Dej", GetType(String))
        _ds.Tables("Debut").Columns.Add("Din", GetType(String))
        _ds.Tables("Fin").Columns.Add("Pdj", GetType(String))
        _ds.Tables("Fin").Columns.Add("Dej", GetType(String))
        _ds.Tables("Fin").Columns.Add("Din", GetType(String))

        ' Column order Activer, Pdj, Dej, Din matters because LoadDataRow below fills values by
        ' position.
        _ds.Tables("Lun").Columns.Add("Activer", GetType(Boolean))
        _ds.Tables("Lun").Columns.Add("Pdj", GetType(Boolean))
        _ds.Tables("Lun").Columns.Add("Dej", GetType(Boolean))
        _ds.Tables("Lun").Columns.Add("Din", GetType(Boolean))
        _ds.Tables("Mar").Columns.Add("Activer", GetType(Boolean))
        _ds.Tables("Mar").Columns.Add("Pdj", GetType(Boolean))
        _ds.Tables("Mar").Columns.Add("Dej", GetType(Boolean))
        _ds.Tables("Mar").Columns.Add("Din", GetType(Boolean))
        _ds.Tables("Mer").Columns.Add("Activer", GetType(Boolean))
        _ds.Tables("Mer").Columns.Add("Pdj", GetType(Boolean))
        _ds.Tables("Mer").Columns.Add("Dej", GetType(Boolean))
        _ds.Tables("Mer").Columns.Add("Din", GetType(Boolean))
        _ds.Tables("Jeu").Columns.Add("Activer", GetType(Boolean))
        _ds.Tables("Jeu").Columns.Add("Pdj", GetType(Boolean))
        _ds.Tables("Jeu").Columns.Add("Dej", GetType(Boolean))
        _ds.Tables("Jeu").Columns.Add("Din", GetType(Boolean))
        _ds.Tables("Ven").Columns.Add("Activer", GetType(Boolean))
        _ds.Tables("Ven").Columns.Add("Pdj", GetType(Boolean))
        _ds.Tables("Ven").Columns.Add("Dej", GetType(Boolean))
        _ds.Tables("Ven").Columns.Add("Din", GetType(Boolean))
        _ds.Tables("Sam").Columns.Add("Activer", GetType(Boolean))
        _ds.Tables("Sam").Columns.Add("Pdj", GetType(Boolean))
        _ds.Tables("Sam").Columns.Add("Dej", GetType(Boolean))
        _ds.Tables("Sam").Columns.Add("Din", GetType(Boolean))
        _ds.Tables("Dim").Columns.Add("Activer", GetType(Boolean))
        _ds.Tables("Dim").Columns.Add("Pdj", GetType(Boolean))
        _ds.Tables("Dim").Columns.Add("Dej", GetType(Boolean))
        _ds.Tables("Dim").Columns.Add("Din", GetType(Boolean))

        ' Passing True accepts each row at once, so every table holds exactly one unchanged row
        ' for the Rows(0) accessors.
        _ds.Tables("Global").LoadDataRow(New Object() {True}, True)
        _ds.Tables("Debut").LoadDataRow(New Object() {"05:00", "10:45", "18:00"}, True)
        _ds.Tables("Fin").LoadDataRow(New Object() {"09:30", "15:00", "22:00"}, True)

        _ds.Tables("Lun").LoadDataRow(New Object() {True, False, True, False}, True)
        _ds.Tables("Mar").LoadDataRow(New Object() {True, False, True, False}, True)
        _ds.Tables("Mer").LoadDataRow(New Object() {True, False, True, False}, True)
        _ds.Tables("Jeu").LoadDataRow(New Object() {True, False, True, False}, True)
        _ds.Tables("Ven").LoadDataRow(New Object() {True, False, True, False}, True)
        _ds.Tables("Sam").LoadDataRow(New Object() {False, False, False, False}, True)
        _ds.Tables("Dim").LoadDataRow(New Object() {False, False, False, False}, True)
    End Sub

    ''' <summary>
    ''' Returns True when the switch and the day are on and the time lies in the half-open window of
    ''' an enabled meal; a window whose end is not after its start never matches. Example with
    ''' defaults on a Monday: 12:00 is at least 10:45 and before 15:00 with Dej on, giving True; at
    ''' 07:00 the Pdj window matches but Pdj is off, so the result is False.
    ''' </summary>
    Public Function StartSelfAuto(ByVal DateHeure As DateTime) As Boolean
        Dim ConfigJour As ConfigJourActif

        ' Needs LoadData to have built _ConfigJour; when ConfigLoaded is False the dictionary may
        ' be absent.
        ConfigJour = _ConfigJour.Item(DateHeure.DayOfWeek)

        If Activer AndAlso ConfigJour.Actif Then
            If DateHeure.TimeOfDay >= HeureToTimeSpan(PdjDebut) AndAlso DateHeure.TimeOfDay < HeureToTimeSpan(PdjFin) AndAlso ConfigJour.PdjActif Then
                Return True
            ElseIf DateHeure.TimeOfDay >= HeureToTimeSpan(DejDebut) AndAlso DateHeure.TimeOfDay < HeureToTimeSpan(DejFin) AndAlso ConfigJour.DejActif Then
                Return True
            ElseIf DateHeure.TimeOfDay >= HeureToTimeSpan(DinDebut) AndAlso DateHeure.TimeOfDay < HeureToTimeSpan(DinFin) AndAlso ConfigJour.DinActif Then
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns True when the day is on but the time lies outside every enabled window. The enabled
    ''' meals form a bit mask with Pdj as 1, Dej as 2 and Din as 4. A mask of 0, a time inside an
    ''' enabled window, or a disabled switch or day all lead to False.
    ''' </summary>
    Public Function StopSelfAuto(ByVal DateHeure As DateTime) As Boolean
        Dim NombreHeure As Short
        Dim ConfigJour As ConfigJourActif

        ConfigJour = _ConfigJour.Item(DateHeure.DayOfWeek)

        If Activer AndAlso ConfigJour.Actif Then
            ' IIf returns Object, which is converted to Short; Pdj off, Dej on and Din on gives 0
            ' + 2 + 4 = 6.
            NombreHeure = IIf(ConfigJour.PdjActif, 1, 0)
            NombreHeure += IIf(ConfigJour.DejActif, 2, 0)
            NombreHeure += IIf(ConfigJour.DinActif, 4, 0)
            Select Case NombreHeure
                Case 0
                    Return False
                Case 1
                    If Not (DateHeure.TimeOfDay >= HeureToTimeSpan(PdjDebut) AndAlso DateHeure.TimeOfDay < HeureToTimeSpan(PdjFin)) Then
                        Return True
                    End If
                ' With a single window the test is just "not inside it"; with defaults and only
                ' Dej on, 16:00 is outside 10:45 to 15:00, so the result is True.
                Case 2
                    If Not (DateHeure.TimeOfDay >= HeureToTimeSpan(DejDebut) AndAlso DateHeure.TimeOfDay < HeureToTimeSpan(DejFin)) Then
                        Return True
                    End If
                ' Multi-window cases test before the first start, each gap from one end to the
                ' next start, and from the last end on, so they rely on the windows running in
                ' Pdj, Dej, Din order without overlap.
                Case 3
                    If (DateHeure.TimeOfDay >= HeureToTimeSpan(PdjFin) AndAlso DateHeure.TimeOfDay < HeureToTimeSpan(DejDebut)) OrElse DateHeure.TimeOfDay >= HeureToTimeSpan(DejFin) OrElse DateHeure.TimeOfDay < HeureToTimeSpan(PdjDebut) Then
                        Return True
                    End If
                Case 4
                    If Not (DateHeure.TimeOfDay >= HeureToTimeSpan(DinDebut) AndAlso DateHeure.TimeOfDay < HeureToTimeSpan(DinFin)) Then
                        Return True
                    End If
                Case 5
                    If (DateHeure.TimeOfDay >= HeureToTimeSpan(PdjFin) AndAlso DateHeure.TimeOfDay < HeureToTimeSpan(DinDebut)) OrElse DateHeure.TimeOfDay >= HeureToTimeSpan(DinFin) OrElse DateHeure.TimeOfDay < HeureToTimeSpan(PdjDebut) Then
                        Return True
                    End If
                Case 6
                    If (DateHeure.TimeOfDay >= HeureToTimeSpan(DejFin) AndAlso DateHeure.TimeOfDay < HeureToTimeSpan(DinDebut)) OrElse DateHeure.TimeOfDay >= HeureToTimeSpan(DinFin) OrElse DateHeure.TimeOfDay < HeureToTimeSpan(DejDebut) Then
                        Return True
                    End If
                ' With defaults and all three meals on, 16:00 lies between DejFin 15:00 and
                ' DinDebut 18:00, giving True; 19:00 matches no gap and falls through to False.
                Case 7
                    If (DateHeure.TimeOfDay >= HeureToTimeSpan(PdjFin) AndAlso DateHeure.TimeOfDay < HeureToTimeSpan(DejDebut)) OrElse (DateHeure.TimeOfDay >= HeureToTimeSpan(DejFin) AndAlso DateHeure.TimeOfDay < HeureToTimeSpan(DinDebut)) OrElse DateHeure.TimeOfDay >= HeureToTimeSpan(DinFin) OrElse DateHeure.TimeOfDay < HeureToTimeSpan(PdjDebut) Then
                        Return True
                    End If
            End Select
        End If

        Return False
    End Function

    ''' <summary>
    ''' Copies the day flags back into row 0 of each day table, then writes the whole DataSet to
    ''' _FileName, including switch and time changes made through the properties. WriteXml without a
    ''' mode writes data but no schema, so the next load infers column types again.
    ''' </summary>
    Public Sub SaveData()
        If _ConfigLoaded Then
            _ds.Tables("Lun").Rows(0).Item("Activer") = _ConfigJour(DayOfWeek.Monday).Actif
            _ds.Tables("Lun").Rows(0).Item("Pdj") = _ConfigJour(DayOfWeek.Monday).PdjActif
            _ds.Tables("Lun").Rows(0).Item("Dej") = _ConfigJour(DayOfWeek.Monday).DejActif
            _ds.Tables("Lun").Rows(0).Item("Din") = _ConfigJour(DayOfWeek.Monday).DinActif

            _ds.Tables("Mar").Rows(0).Item("Activer") = _ConfigJour(DayOfWeek.Tuesday).Actif
            _ds.Tables("Mar").Rows(0).Item("Pdj") = _ConfigJour(DayOfWeek.Tuesday).PdjActif
            _ds.Tables("Mar").Rows(0).Item("Dej") = _ConfigJour(DayOfWeek.Tuesday).DejActif
            _ds.Tables("Mar").Rows(0).Item("Din") = _ConfigJour(DayOfWeek.Tuesday).DinActif

            _ds.Tables("Mer").Rows(0).Item("Activer") = _ConfigJour(DayOfWeek.Wednesday).Actif
            _ds.Tables("Mer").Rows(0).Item("Pdj") = _ConfigJour(DayOfWeek.Wednesday).PdjActif
            _ds.Tables("Mer").Rows(0).Item("Dej") = _ConfigJour(DayOfWeek.Wednesday).DejActif
            _ds.Tables("Mer").Rows(0).Item("Din") = _ConfigJour(DayOfWeek.Wednesday).DinActif

            _ds.Tables("Jeu").Rows(0).Item("Activer") = _ConfigJour(DayOfWeek.Thursday).Actif
            _ds.Tables("Jeu").Rows(0).Item("Pdj") = _ConfigJour(DayOfWeek.Thursday).PdjActif
            _ds.Tables("Jeu").Rows(0).Item("Dej") = _ConfigJour(DayOfWeek.Thursday).DejActif
            _ds.Tables("Jeu").Rows(0).Item("Din") = _ConfigJour(DayOfWeek.Thursday).DinActif

            _ds.Tables("Ven").Rows(0).Item("Activer") = _ConfigJour(DayOfWeek.Friday).Actif
            _ds.Tables("Ven").Rows(0).Item("Pdj") = _ConfigJour(DayOfWeek.Friday).PdjActif
            _ds.Tables("Ven").Rows(0).Item("Dej") = _ConfigJour(DayOfWeek.Friday).DejActif
            _ds.Tables("Ven").Rows(0).Item("Din") = _ConfigJour(DayOfWeek.Friday).DinActif

            _ds.Tables("Sam").Rows(0).Item("Activer") = _ConfigJour(DayOfWeek.Saturday).Actif
            _ds.Tables("Sam").Rows(0).Item("Pdj") = _ConfigJour(DayOfWeek.Saturday).PdjActif
            _ds.Tables("Sam").Rows(0).Item("Dej") = _ConfigJour(DayOfWeek.Saturday).DejActif
            _ds.Tables("Sam").Rows(0).Item("Din") = _ConfigJour(DayOfWeek.Saturday).DinActif

            _ds.Tables("Dim").Rows(0).Item("Activer") = _ConfigJour(DayOfWeek.Sunday).Actif
            _ds.Tables("Dim").Rows(0).Item("Pdj") = _ConfigJour(DayOfWeek.Sunday).PdjActif
            _ds.Tables("Dim").Rows(0).Item("Dej") = _ConfigJour(DayOfWeek.Sunday).DejActif
            _ds.Tables("Dim").Rows(0).Item("Din") = _ConfigJour(DayOfWeek.Sunday).DinActif
            _ds.WriteXml(_FileName)
        End If
    End Sub
End Class

''' <summary>
''' Holds the flags for one weekday: whether the day is active and whether each of the Pdj, Dej and
''' Din windows is enabled. The parameterless constructor leaves all four False until LoadData sets
''' them.
''' </summary>
Public Class ConfigJourActif
    Dim _Actif As Boolean
    Dim _PdjActif As Boolean
    Dim _DejActif As Boolean
    Dim _DinActif As Boolean

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Argument order matches the Activer, Pdj, Dej, Din column order of the day tables.
    ''' </summary>
    Public Sub New(ByVal bActif As Boolean, ByVal bPdj As Boolean, ByVal bDej As Boolean, ByVal bDin As Boolean)
        _Actif = bActif
        _PdjActif = bPdj
        _DejActif = bDej
        _DinActif = bDin
    End Sub

    Public Property Actif() As Boolean
        Get
            Return _Actif
        End Get
        Set(ByVal Value As Boolean)
            _Actif = Value
        End Set
    End Property

    Public Property PdjActif() As Boolean
        Get
            Return _PdjActif
        End Get
        Set(ByVal Value As Boolean)
            _PdjActif = Value
        End Set
    End Property

    Public Property DejActif() As Boolean
        Get
            Return _DejActif
        End Get
        Set(ByVal Value As Boolean)
            _DejActif = Value
        End Set
    End Property

    Public Property DinActif() As Boolean
        Get
            Return _DinActif
        End Get
        Set(ByVal Value As Boolean)
            _DinActif = Value
        End Set
    End Property
End Class
