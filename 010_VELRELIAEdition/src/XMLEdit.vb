' Saves the state of a form's filter controls to an XML file of key/value pairs and restores it.
' The constructor loads the file, creating it first if needed, into a DataSet table of key/value
' rows. ValueDs reads and updates that table by normalized key, and SetValue updates one row and
' then rewrites the whole file through Save. ReadSelect and WriteSelect walk a control tree
' recursively and hand each recognised control type to a handler, which either restores the
' control from the key named after it or stores the control's value there. The overloads that take
' a division form also keep that form and round-trip its Valeur under its grid's name.
Option Explicit On

Imports System.IO
Imports System.Xml
Imports System.Drawing
Imports System.Windows.Forms

Imports VELRELIA.ControlsLook
Imports VELRELIA.Global
Imports VELRELIA.Global.Evenement
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Misc
Public Class XMLEdit
    ''' <summary>
    ''' Direction passed to each control handler: Read restores the control from the file, Write
    ''' stores the control's value.
    ''' </summary>
    Private Enum ReadWrite
        Read = 0
        Write
    End Enum

    ''' <summary>Fichiers des filtres des éditions des aides (078 frmAide), au numéro de l'édition.</summary>
    Public Enum Vue
        ''' <summary>
        ''' Each member takes the number of the matching Aide edition, so these are 402, 403, 405
        ''' and 407.
        ''' </summary>
        EDITION_AIDE_RECAP = Aide.Recapitulatif
        EDITION_PARTICIPATION_FAMILLE = Aide.ParticipationFamille
        EDITION_AVIS_FAMILLE = Aide.AvisFamille
        EDITION_DECISION_AIDE = Aide.DecisionAide
    End Enum

    Private _NbDivSelect As Integer = 0
    Private _Valeur As String = String.Empty
    Private grdDiv As UltraGrid = Nothing
    ''' <summary>
    ''' Full file path; it gets ".xml" appended in the constructor when no extension is given.
    ''' </summary>
    Private _NomFichier As String = String.Empty
    ''' <summary>
    ''' Holds the single key/value table that is read from and written back to _NomFichier.
    ''' </summary>
    Private dsEdition As New DataSet()
    ''' <summary>
    ''' Division form kept late-bound; its grdDivision and Valeur members are resolved only at run
    ''' time.
    ''' </summary>
    Private _frmDivision As Object = Nothing

    ''' <summary>
    ''' Errors here are passed to SetEvenSoft with the file name prefixed and are not rethrown, so
    ''' construction completes even when the file cannot be read.
    ''' </summary>
    Public Sub New(ByVal NomFichier As String)
        Try
            _NomFichier = NomFichier
            ' WriteXml uses the DataSet name as the root element, so saved files keep the Config
            ' root that a newly created file starts with.
            dsEdition.DataSetName = "Config"

            ' Table 0 must exist with key and value columns before ReadXml, because ValueDs always
            ' works on Tables(0).
            dsEdition.Tables.Add("appSettings")
            dsEdition.Tables(0).Columns.Add("key", GetType(String))
            dsEdition.Tables(0).Columns.Add("value", GetType(String))

            ' For example, "FiltreAide" becomes "FiltreAide.xml", while "FiltreAide.cfg" is kept
            ' as given.
            If Path.GetExtension(_NomFichier).Trim = String.Empty Then _NomFichier &= ".xml"

            ' A missing file is created as an empty Config document, so the ReadXml below always
            ' has a file to load.
            If Not File.Exists(_NomFichier) Then
                Dim xml As XmlTextWriter
                Try
                    xml = New XmlTextWriter(_NomFichier, System.Text.Encoding.UTF8)
                    xml.WriteStartDocument()
                    xml.WriteStartElement("Config")
                    xml.WriteEndElement()
                    xml.Flush()
                    xml.Close()
                Catch ex As System.Exception
                    Throw New Exception(ex.Message())
                End Try
            End If

            ' InferSchema extends the existing schema instead of replacing it, so appSettings
            ' elements in the file load into the table created above.
            dsEdition.ReadXml(_NomFichier, XmlReadMode.InferSchema)
        Catch ex As Exception
            SetEvenSoft(Acte.Maj, _NomFichier & " " & ex.Message)
        End Try
    End Sub

#Region "Fonctions Lecture, Ecriture XML (version avec dataset)"

    ''' <summary>
    ''' Lookups and inserts both use the key upper-cased and trimmed, so " chkActif" and "CHKACTIF"
    ''' refer to the same row.
    ''' </summary>
    Private Property ValueDs(ByVal Key As String) As String
        Get
            Dim oView As New DataView(dsEdition.Tables(0))
            Dim iTrouve As Integer = -1

            ' DataView.Find searches on the sort column, so the view has to be sorted on key
            ' before Find is called.
            oView.Sort = "key"
            iTrouve = oView.Find(Key.ToUpper.Trim)

            'si on a trouve une valeur dans le fichier
            If iTrouve > -1 Then
                ' A row with a null value reads as an empty string, the same result as a missing
                ' key.
                If IsDBNull(oView.Item(iTrouve).Row.Item("value")) Then Return String.Empty

                Return CType(oView.Item(iTrouve).Row.Item("value"), String)
            End If

            'si on n'a rien trouve dans le fichier
            Return String.Empty

        End Get
        Set(ByVal Value As String)
            Dim oView As New DataView(dsEdition.Tables(0))
            Dim iTrouve As Integer = -1

            oView.Sort = "key"
            iTrouve = oView.Find(Key.ToUpper.Trim)

            ' A new key adds a row holding the normalized key and the value as given; this changes
            ' only the in-memory table until Save runs.
            If iTrouve = -1 Then
                ' The two elements fill the key and value columns, in that order.
                Dim oo(1) As String
                oo(0) = Key.ToUpper.Trim
                oo(1) = Value
                dsEdition.Tables(0).Rows.Add(oo)
            Else
                oView.Item(iTrouve).Row.Item("value") = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only the first matching TypeOf branch runs for each control, so a control that matches
    ''' several types is handled by the earliest test. Group boxes and expandable panels are
    ''' searched recursively, and any other control type is skipped.
    ''' </summary>
    Public Sub ReadSelect(ByVal obj As Control)
        For Each c As Control In obj.Controls
            If TypeOf c Is TS_SelectChkOpt Then
                ChkOpt(c, ReadWrite.Read)
            ElseIf TypeOf c Is TS_SelectGrid Then
                SelectGrid(c, ReadWrite.Read)
            ElseIf TypeOf c Is TS_Grid Then
                Grille(c, ReadWrite.Read)
            ElseIf TypeOf c Is TS_SelectPrinter Then
                SelectPrinter(c, ReadWrite.Read)
            ElseIf TypeOf c Is TS_ComboTri Then
                SelectTri(c, ReadWrite.Read)
            ElseIf TypeOf c Is TS_ComboEtab Then
                SelectEtab(c, ReadWrite.Read)
            ElseIf TypeOf c Is TS_ChkUsage Then
                SelectChkUsage(c, ReadWrite.Read)
            ElseIf TypeOf c Is GroupBox Then
                ReadSelect(c)
            ElseIf TypeOf c Is UltraGroupBox Then
                ReadSelect(c)
            ElseIf TypeOf c Is UltraExpandableGroupBox Then
                ReadSelect(c)
            ElseIf TypeOf c Is UltraExpandableGroupBoxPanel Then
                ReadSelect(c)
            ElseIf TypeOf c Is UltraOptionSet Then
                optUltraOptionSet(c, ReadWrite.Read)
            ElseIf TypeOf c Is UltraCheckEditor OrElse TypeOf c Is CheckBox Then
                chkCheckBox(c, ReadWrite.Read)
            ElseIf TypeOf c Is UltraComboEditor Then
                cboUltraComboEditor(c, ReadWrite.Read)
            ElseIf TypeOf c Is UltraCombo Then
                cboUltraCombo(c, ReadWrite.Read)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Controls are restored first; the division form is stored afterwards so that GetDivision can
    ''' read its grid name.
    ''' </summary>
    Public Sub ReadSelect(ByVal obj As Control, ByVal frmDivision As Form)
        ReadSelect(obj)
        _frmDivision = frmDivision
        GetDivision()
    End Sub

    ''' <summary>
    ''' Each control's SetValue saves the file again, so one call writes it once per control.
    ''' UltraCombo values are written only when bInELRETRA is True, though ReadSelect always restores
    ''' them.
    ''' </summary>
    Public Sub WriteSelect(ByVal obj As Control, Optional ByVal bInELRETRA As Boolean = False)
        ' bInELRETRA is passed down to nested containers, so the UltraCombo rule applies at every
        ' depth.
        For Each c As Control In obj.Controls
            If TypeOf c Is TS_SelectChkOpt Then
                ChkOpt(c, ReadWrite.Write)
            ElseIf TypeOf c Is TS_SelectGrid Then
                SelectGrid(c, ReadWrite.Write)
            ElseIf TypeOf c Is TS_Grid Then
                Grille(c, ReadWrite.Write)
            ElseIf TypeOf c Is TS_SelectPrinter Then
                SelectPrinter(c, ReadWrite.Write)
            ElseIf TypeOf c Is TS_ComboEtab Then
                SelectEtab(c, ReadWrite.Write)
            ElseIf TypeOf c Is TS_ChkUsage Then
                SelectChkUsage(c, ReadWrite.Write)
            ElseIf TypeOf c Is TS_ComboTri Then
                SelectTri(c, ReadWrite.Write)
            ElseIf TypeOf c Is GroupBox Then
                WriteSelect(c, bInELRETRA)
            ElseIf TypeOf c Is UltraGroupBox Then
                WriteSelect(c, bInELRETRA)
            ElseIf TypeOf c Is UltraExpandableGroupBox Then
                WriteSelect(c, bInELRETRA)
            ElseIf TypeOf c Is UltraExpandableGroupBoxPanel Then
                WriteSelect(c, bInELRETRA)
            ElseIf TypeOf c Is Infragistics.Win.UltraWinEditors.UltraOptionSet Then
                optUltraOptionSet(c, ReadWrite.Write)
            ElseIf TypeOf c Is Infragistics.Win.UltraWinEditors.UltraCheckEditor OrElse TypeOf c Is System.Windows.Forms.CheckBox Then
                chkCheckBox(c, ReadWrite.Write)
            ElseIf TypeOf c Is Infragistics.Win.UltraWinEditors.UltraComboEditor Then
                cboUltraComboEditor(c, ReadWrite.Write)
            ElseIf bInELRETRA And TypeOf c Is Infragistics.Win.UltraWinGrid.UltraCombo Then
                cboUltraCombo(c, ReadWrite.Write)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Calls the first overload with bInELRETRA False, so UltraCombo values are not saved on this path.
    ''' </summary>
    Public Sub WriteSelect(ByVal obj As Control, ByVal frmDivision As Object)
        WriteSelect(obj)
        ' _frmDivision has to be set before SaveDivision, because SaveDivision returns without
        ' writing when the field is Nothing.
        _frmDivision = frmDivision

        SaveDivision()
    End Sub

    Public Function GetValeurXML(ByVal obj As Object) As String
        ' obj is late-bound, so any object with a Name member works; its name is the key.
        Return ValueDs(obj.Name)
    End Function

    Public Function GetValeurXML(ByVal key As String) As String
        Return ValueDs(key)
    End Function

    Public Function GetValeurXML(ByVal Key As String, ByVal DefaultValue As Integer) As Integer
        Dim s As String = GetValeurXML(Key)

        ' A missing key or null value makes ValueDs return String.Empty, so DefaultValue is
        ' returned; for example, an absent key with default 5 gives 5.
        If s Is String.Empty Then Return DefaultValue

        ' Stored text is converted with CInt, so "12" gives 12, and text that does not convert
        ' throws to the caller.
        Return CInt(s)
    End Function

    Public Function GetValeurXML(ByVal Key As String, ByVal DefaultValue As Boolean) As Boolean
        Dim s As String = GetValeurXML(Key)

        If s Is String.Empty Then Return DefaultValue

        ' CBool accepts the "True"/"False" text that chkCheckBox and Grille store.
        Return CBool(s)
    End Function

    Public Function GetValeurXML(ByVal Key As String, ByVal DefaultValue As String) As String
        Dim s As String = GetValeurXML(Key)

        If s Is String.Empty Then Return DefaultValue

        Return s
    End Function

    Public Function GetValeurXML(ByVal Key As String, ByVal DefaultValue As Long) As Long
        Dim s As String = GetValeurXML(Key)

        If s Is String.Empty Then Return DefaultValue

        Return CLng(s)
    End Function

    Public Function GetValeurXML(ByVal Key As String, ByVal DefaultValue As Decimal) As Decimal
        Dim s As String = GetValeurXML(Key)

        If s Is String.Empty Then Return DefaultValue

        Return CDec(s)
    End Function

    Public Function GetValeurXML(ByVal Key As String, ByVal DefaultValue As Date) As Date
        Dim s As String = GetValeurXML(Key)

        If s Is String.Empty Then Return DefaultValue

        Return CDate(s)
    End Function

    Public Sub SetValeurXML(ByVal obj As Object)
        ' Stores the object's Valeur under its Name and saves the file at once.
        SetValue(obj.Name, obj.Valeur)
    End Sub

    ''' <summary>
    ''' Shared check that needs no instance: true when the file is missing, has no table, has only
    ''' empty values, or fails to load; false as soon as one row has a non-empty value.
    ''' </summary>
    Public Shared Function IsXMLVide(ByVal NomFichier As String) As Boolean
        Dim dsEdition As New DataSet
        Try
            ' The extension rule matches the constructor's, so both resolve the same file name.
            If Path.GetExtension(NomFichier).Trim = String.Empty Then NomFichier &= ".xml"
            If Not File.Exists(NomFichier) Then Return True
            dsEdition.ReadXml(NomFichier, System.Data.XmlReadMode.InferSchema)
            If dsEdition.Tables.Count = 0 Then Return True

            For Each dr As DataRow In dsEdition.Tables(0).Rows
                If dr.Item("value") <> String.Empty Then Return False
            Next

            Return True

        Catch ex As Exception
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Every call rewrites the whole file. Any exception from the update or the save is discarded,
    ''' so callers get no sign that it failed.
    ''' </summary>
    Public Sub SetValue(ByVal Key As String, ByVal Value As String)
        Try
            Me.ValueDs(Key) = Value
            Save()
        Catch
        End Try
    End Sub

    ' Grille
    Private Sub Grille(ByVal grid As TS_Grid, ByVal mode As ReadWrite)
        ' Restores or stores the first Boolean column found, searched band by band, for each row
        ' of grid.Rows. Nothing is done when no Boolean column exists.
        Dim sValeur As String = ""
        Dim row As UltraGridRow = Nothing
        Dim band As UltraGridBand = Nothing
        Dim col As UltraGridColumn = Nothing
        Dim colSaisie As UltraGridColumn = Nothing

        For Each band In grid.Bands
            For Each col In band.Columns
                If col.DataType Is GetType(System.Boolean) Then
                    colSaisie = col
                    Exit For
                End If
            Next

            If Not colSaisie Is Nothing Then Exit For
        Next

        If colSaisie Is Nothing Then Exit Sub

        Select Case mode
            Case ReadWrite.Read
                For Each row In grid.Rows
                    ' The key joins the grid name and the first cell's text; for example, grid
                    ' "grdMois" with a row showing "Janvier" uses key "GRDMOIS_JANVIER" once
                    ' normalized.
                    sValeur = Me.ValueDs(grid.Name & "_" & row.Cells(0).Text)

                    Try
                        ' An empty or non-Boolean stored value makes CBool throw, and the catch
                        ' leaves the cell unchecked.
                        row.Cells(colSaisie.Key).Value = CBool(sValeur)
                    Catch ex As Exception
                        row.Cells(colSaisie.Key).Value = False
                    End Try

                Next

            Case ReadWrite.Write
                For Each row In grid.Rows
                    Try
                        ' The cell value is converted to text for SetValue, and each row saves the
                        ' file separately.
                        SetValue(grid.Name & "_" & row.Cells(0).Text, row.Cells(colSaisie.Key).Value)

                    Catch ex As Exception
                        ' When the value cannot be stored, the row is recorded as False.
                        SetValue(grid.Name & "_" & row.Cells(0).Text, False)
                    End Try
                Next

        End Select
    End Sub

    ' TS_SelectGrid
    Private Sub SelectGrid(ByVal grid As TS_SelectGrid, ByVal mode As ReadWrite)
        Select Case mode
            Case ReadWrite.Read
                Try
                    ' The control's Valeur text is round-tripped unchanged; if assigning it
                    ' throws, the control is reset to an empty value.
                    grid.Valeur = Me.ValueDs(grid.Name)
                Catch ex As Exception
                    grid.Valeur = ""
                End Try
            Case ReadWrite.Write
                SetValue(grid.Name, grid.Valeur)
        End Select
    End Sub
    ' TS_ChkUsage
    Private Sub SelectChkUsage(ByVal chkUsage As TS_ChkUsage, ByVal mode As ReadWrite)
        Select Case mode
            Case ReadWrite.Read
                Try
                    chkUsage.Valeur = Me.ValueDs(chkUsage.Name)
                Catch ex As Exception
                    chkUsage.Valeur = ""

                End Try
            Case ReadWrite.Write
                SetValue(chkUsage.Name, chkUsage.Valeur)
        End Select
    End Sub

    'TS_SelectPrinter
    Private Sub SelectPrinter(ByVal selPrinter As TS_SelectPrinter, ByVal mode As ReadWrite)
        Select Case mode
            Case ReadWrite.Read
                Dim strValeur As String = Me.ValueDs(selPrinter.Name)
                Try
                    ' An empty saved name leaves the printer already selected in place, and
                    ' assignment errors are ignored.
                    If Not strValeur.Trim.Equals(String.Empty) Then selPrinter.PrinterName = strValeur
                Catch ex As Exception
                End Try
            Case ReadWrite.Write
                SetValue(selPrinter.Name, selPrinter.PrinterName)
        End Select
    End Sub

    Private Sub SelectTri(ByVal selTri As TS_ComboTri, ByVal mode As ReadWrite)
        Select Case mode
            Case ReadWrite.Read
                Dim iSelect As String = Me.ValueDs(selTri.Name)
                Try
                    ' The sort choice is restored by its display text; if that fails, DataValue is
                    ' set to -1.
                    selTri.DisplayText = iSelect
                Catch ex As Exception
                    selTri.DataValue = -1
                End Try
            Case ReadWrite.Write
                SetValue(selTri.Name, selTri.DisplayText)
        End Select
    End Sub

    Private Sub SelectEtab(ByVal selEtab As TS_ComboEtab, ByVal mode As ReadWrite)
        Select Case mode
            Case ReadWrite.Read
                Dim strSelect As String = Me.ValueDs(selEtab.Name)
                Try
                    ' An empty saved value selects 0, as does a value that cannot be assigned.
                    If Not strSelect = "" Then
                        selEtab.Value = strSelect
                    Else
                        selEtab.Value = 0
                    End If
                Catch ex As Exception
                    selEtab.Value = 0
                End Try
            Case ReadWrite.Write
                SetValue(selEtab.Name, selEtab.Value)
        End Select

    End Sub

    Private Sub ChkOpt(ByVal opt As TS_SelectChkOpt, ByVal mode As ReadWrite)
        Select Case mode
            Case ReadWrite.Read
                Try
                    opt.Valeur = Me.ValueDs(opt.Name)
                Catch ex As Exception
                    opt.Valeur = ""
                End Try
            Case ReadWrite.Write
                SetValue(opt.Name, opt.Valeur)
        End Select
    End Sub

    Private Sub optUltraOptionSet(ByVal opt As UltraOptionSet, ByVal mode As ReadWrite)
        Select Case mode
            Case ReadWrite.Read
                Dim strValue As String = Me.ValueDs(opt.Name)

                Try
                    ' The checked index is stored as text; for example, "2" selects the third
                    ' option, and any non-numeric text or failing assignment selects index 0.
                    If IsNumeric(strValue) Then
                        opt.CheckedIndex = CInt(strValue)
                    Else
                        opt.CheckedIndex = 0
                    End If
                Catch ex As Exception
                    opt.CheckedIndex = 0
                End Try
            Case ReadWrite.Write
                SetValue(opt.Name, opt.CheckedIndex)
        End Select
    End Sub

    ''' <summary>
    ''' chk is taken as Object so that UltraCheckEditor and CheckBox can both use their Checked
    ''' member through late binding.
    ''' </summary>
    Private Sub chkCheckBox(ByVal chk As Object, ByVal mode As ReadWrite)
        Select Case mode
            Case ReadWrite.Read
                Dim strCheck As String = Me.ValueDs(chk.Name)

                Try
                    ' An empty value leaves the box unchecked; otherwise the stored "True"/"False"
                    ' text is converted with CBool.
                    If Not strCheck = "" Then
                        chk.Checked = CBool(strCheck)
                    Else
                        chk.Checked = False
                    End If
                Catch ex As Exception
                    chk.Checked = False
                End Try
            Case ReadWrite.Write
                SetValue(chk.Name, chk.Checked)
        End Select
    End Sub

    Private Sub cboUltraComboEditor(ByVal cbo As UltraComboEditor, ByVal mode As ReadWrite)
        Select Case mode
            Case ReadWrite.Read
                Dim strSelect As String = Me.ValueDs(cbo.Name)
                Try
                    ' The saved text goes to both Text and Tag; if assigning it throws, Value is
                    ' set to -1.
                    cbo.Text = strSelect
                    cbo.Tag = strSelect
                Catch ex As Exception
                    cbo.Value = -1
                End Try
            Case ReadWrite.Write
                SetValue(cbo.Name, cbo.Text)
        End Select
    End Sub

    Private Sub cboUltraCombo(ByVal cbo As UltraCombo, ByVal mode As ReadWrite)
        Select Case mode
            Case ReadWrite.Read
                Dim strSelect As String = Me.ValueDs(cbo.Name)
                Try
                    cbo.Text = strSelect
                    cbo.Tag = strSelect
                Catch ex As Exception
                    cbo.Value = -1
                End Try
            Case ReadWrite.Write
                ' Only the displayed text is saved, and restoring it above assigns that same text
                ' back.
                SetValue(cbo.Name, cbo.Text)
        End Select

    End Sub

    Private Sub SaveDivision()
        If _frmDivision Is Nothing Then Exit Sub

        Try
            ' The division form's Valeur is stored under the name of its grdDivision grid; a
            ' failure is rethrown as a plain Exception that carries only the message.
            SetValue(_frmDivision.grdDivision.Name, _frmDivision.Valeur)
        Catch ex As Exception
            Throw New System.Exception(ex.Message())
        End Try

    End Sub

    Private Sub GetDivision()
        If _frmDivision Is Nothing Then Exit Sub

        Try
            ' Reads the value stored under the same grid-name key that SaveDivision writes, and
            ' assigns it to the division form's Valeur.
            _frmDivision.Valeur = Me.ValueDs(_frmDivision.grdDivision.Name)
        Catch ex As Exception
            Throw New System.Exception(ex.Message())
        End Try
    End Sub

#End Region

    Private Sub Save()
        Try
            ' WriteXml writes the whole table, so the file always reflects every in-memory row,
            ' including rows added since loading.
            dsEdition.WriteXml(_NomFichier)
        Catch ex As Exception
            Throw New System.Exception(ex.Message())
        End Try

    End Sub
End Class
