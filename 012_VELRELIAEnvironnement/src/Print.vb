Option Strict Off
Option Explicit On

Public Class Print

#Region "MEMBERS"

    ''' <summary>
    ''' All fields are Shared, so every instance and every constructor writes the same class-wide
    ''' state, and the page handlers read it between pages. Two print jobs running at once would
    ''' overwrite each other's stream, list and index.
    ''' </summary>
    Private Shared _PrinterName As String
    Private Shared _FileTxtToPrint As String
    Private Shared _ShowDialog As Boolean
    ''' <summary>
    ''' With no CharSet the name is marshalled as ANSI, and the ANSI SetDefaultPrinter entry point
    ''' is the one that gets bound.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("winspool.drv", EntryPoint:="SetDefaultPrinter")> _
    Private Shared Function SetDefaultPrinter(ByVal printerName As String) As Boolean
    End Function
    Private Shared printFont As Font
    Private Shared streamToPrint As System.IO.StreamReader
    Private Shared _Left As Integer
    Private Shared _Top As Integer
    Private Shared _Right As Integer
    Private Shared _Bottom As Integer
    Private Shared _DataToPrint As ArrayList
    Private Shared _DataIndex As Integer

#End Region

#Region "CONSTRUCTEURS"


    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal PrinterName As String)
        MyBase.New()
        _PrinterName = PrinterName
    End Sub
    Public Sub New(ByVal PrinterName As String, ByVal FileTxtToPrint As String, ByVal ShowDialog As Boolean)
        MyBase.New()
        _PrinterName = PrinterName
        _FileTxtToPrint = FileTxtToPrint
        _ShowDialog = ShowDialog
    End Sub
    Public Sub New(ByVal PrinterName As String, ByVal DataList As ArrayList, ByVal Showdialog As Boolean)
        MyBase.New()
        _PrinterName = PrinterName
        _DataToPrint = DataList
    End Sub

#End Region

    ''' <summary>
    ''' The properties read and write Print's shared margin fields, so setting Print.Marge.Left
    ''' affects every later call to Imprimer. A value of 0 keeps the PrintDocument's default margin,
    ''' so a margin of exactly zero cannot be requested.
    ''' </summary>
    Structure Marge
        Dim toto As Integer
        ''' <summary>
        ''' Marge Sup('haut) en twips
        ''' </summary>
        Public Shared Property Top() As Integer
            Get
                Return _Top
            End Get
            Set(ByVal Value As Integer)
                _Top = Value
            End Set
        End Property
        ''' <summary>
        ''' Marge ('gauche) en twips
        ''' </summary>
        Public Shared Property Left() As Integer
            Get
                Return _Left
            End Get
            Set(ByVal Value As Integer)
                _Left = Value
            End Set
        End Property
        ''' <summary>
        ''' Marge Inf('bas) en twips
        ''' </summary>
        Public Shared Property Bottom() As Integer
            Get
                Return _Bottom
            End Get
            Set(ByVal Value As Integer)
                _Bottom = Value
            End Set
        End Property
        ''' <summary>
        ''' Marge ('droit) en twips
        ''' </summary>
        Public Shared Property Right() As Integer
            Get
                Return _Right
            End Get
            Set(ByVal Value As Integer)
                _Right = Value
            End Set
        End Property
    End Structure

#Region "PROPERTIES"

    Public Shared Property DefaultPrinter() As String
        Get
            ' A new PrintDocument starts out on the system default printer, so its PrinterName is
            ' the current default.
            Dim pd As New System.Drawing.Printing.PrintDocument
            Return pd.PrinterSettings.PrinterName
        End Get
        Set(ByVal Value As String)
            ' The Boolean result is not checked, so a failure is not reported to the caller.
            SetDefaultPrinter(Value)
        End Set
    End Property
    Public Sub PropertyPrinter()

    End Sub

#End Region

#Region "SHARED METHODS"

    Public Shared Function PrinterList() As ArrayList
        Dim Printers As New ArrayList
        ' Printer names are added in the order InstalledPrinters returns them. The list is empty
        ' when no printer is installed.
        For i As Integer = 0 To Printing.PrinterSettings.InstalledPrinters.Count - 1
            Printers.Add(Printing.PrinterSettings.InstalledPrinters.Item(i))
        Next
        Return Printers
    End Function
    Public Shared Function PrinterListToDatatable() As DataTable
        ' The table always has the single column "Libelle", with one row per installed printer. It
        ' has no rows when none are installed.
        Dim PrinterDt As New DataTable("Printer")
        PrinterDt.Columns.Add("Libelle", GetType(String))

        For Each item As String In Printing.PrinterSettings.InstalledPrinters
            Dim PrinterDr As DataRow = PrinterDt.NewRow
            PrinterDr("Libelle") = item
            PrinterDt.Rows.Add(PrinterDr)
        Next
        Return PrinterDt
    End Function

    ''' <summary>
    ''' Permet d'imprimer un fichier txt
    ''' </summary>
    ''' <param name="PrinterName">Nom de l'imprimante</param>
    ''' <param name="FileTxtToPrint">Fichier txt à imprimer</param>
    ''' <param name="ShowDialog">Afichage ou non de la boite de dialogue</param>
    Public Shared Function Imprimer(ByVal PrinterName As String, ByVal FileTxtToPrint As String, ByVal ShowDialog As Boolean) As Boolean
        Try
            'Ouverture du fichier txt
            streamToPrint = New System.IO.StreamReader(FileTxtToPrint)
            Try
                'Définition de la police
                printFont = New Font("Arial", 10)
                'Définition de l'imprimante
                Dim pd As New System.Drawing.Printing.PrintDocument
                'Affichage de la boite de dialogue
                Dim pdp As New PrintDialog
                pdp.Document = pd
                ' Cancelling returns Nothing, which the Boolean result turns into False. The
                ' Finally block still closes the stream.
                If pdp.ShowDialog <> DialogResult.Cancel Then
                    'Gestion des marges
                    If _Left <> 0 Then pd.DefaultPageSettings.Margins.Left = (_Left * 6096 / 1440)
                    If _Right <> 0 Then pd.DefaultPageSettings.Margins.Right = (_Right * 6096 / 1440)
                    If _Top <> 0 Then pd.DefaultPageSettings.Margins.Top = (_Top * 6096 / 1440)
                    If _Bottom <> 0 Then pd.DefaultPageSettings.Margins.Bottom = (_Bottom * 6096 / 1440)
                    'Lancement de l'impression
                    AddHandler pd.PrintPage, AddressOf pd_PrintPage
                    ' Print() calls pd_PrintPage once per page and returns only after the last
                    ' page. That is why the stream can be closed in Finally and not before.
                    pd.Print()
                Else
                    Return Nothing
                End If

                Imprimer = True
            Finally
                streamToPrint.Close()
            End Try
        Catch ex As Exception
            ' The caller receives a plain Exception carrying only the original message. The
            ' original type and stack trace are not kept.
            Throw New Exception(ex.Message)
        End Try
    End Function

    Public Shared Sub Imprimer(ByVal FileTxtToPrint As String)
        Imprimer(DefaultPrinter, FileTxtToPrint, _ShowDialog)
    End Sub
    Public Shared Sub Imprimer(ByVal FileTxtToPrint As String, ByVal ShowDialog As Boolean)
        Imprimer(DefaultPrinter, FileTxtToPrint, ShowDialog)
    End Sub
    Public Shared Sub Imprimer()
        Imprimer(_PrinterName, _FileTxtToPrint, _ShowDialog)
    End Sub

#Region "PRINT STRING COUNT"


    ''' <summary>
    ''' Permet d'imprimer une liste
    ''' </summary>
    ''' <param name="PrinterName">Nom de l'imprimante</param>
    ''' <param name="DataList">Contenu à imprimer</param>
    ''' <param name="ShowDialog">Afichage ou non de la boite de dialogue</param>
    Public Shared Sub Imprimer(ByVal PrinterName As String, ByVal DataList As ArrayList, ByVal ShowDialog As Boolean)
        Try
            'Définition de la police
            printFont = New Font("Arial", 10)
            'Définition de l'imprimante
            Dim pd As New System.Drawing.Printing.PrintDocument
            'Affichage de la boite de dialogue
            Dim pdp As New PrintDialog
            pdp.Document = pd
            ' When the dialog is cancelled, the sub leaves before the shared list and index are
            ' touched.
            If pdp.ShowDialog = DialogResult.Cancel Then Exit Sub
            'Gestion des marges
            _DataToPrint = DataList
            _DataIndex = 0
            If _Left <> 0 Then pd.DefaultPageSettings.Margins.Left = (_Left * 6096 / 1440)
            If _Right <> 0 Then pd.DefaultPageSettings.Margins.Right = (_Right * 6096 / 1440)
            If _Top <> 0 Then pd.DefaultPageSettings.Margins.Top = (_Top * 6096 / 1440)
            If _Bottom <> 0 Then pd.DefaultPageSettings.Margins.Bottom = (_Bottom * 6096 / 1440)
            'Lancement de l'impression
            AddHandler pd.PrintPage, AddressOf pd_PrintTableau
            ' An exception thrown here, including one from pd_PrintTableau (for example a Nothing
            ' list), is discarded, and the sub returns normally.
            pd.Print()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Permet d'imprimer une liste
    ''' </summary>
    ''' <param name="DataList">Contenu à imprimer</param>
    Public Shared Sub Imprimer(ByVal DataList As ArrayList)
        Imprimer(DefaultPrinter, DataList, _ShowDialog)
    End Sub
    ''' <summary>
    ''' Permet d'imprimer une liste
    ''' </summary>
    ''' <param name="DataList">Contenu à imprimer</param>
    ''' <param name="ShowDialog">Afichage ou non de la boite de dialogue</param>
    Public Shared Sub Imprimer(ByVal DataList As ArrayList, ByVal ShowDialog As Boolean)
        Imprimer(DefaultPrinter, DataList, ShowDialog)
    End Sub
#End Region

    Public Shared Function MiseEnPageShow() As DialogResult
        Dim PageSetup1 As New System.Windows.Forms.PageSetupDialog
        Dim pd As New System.Drawing.Printing.PrintDocument
        PageSetup1.Document = pd
        PageSetup1.PageSettings = pd.DefaultPageSettings
        ' The returned DialogResult is the only output. The page settings chosen in the dialog
        ' stay on the local pd.
        Dim Result As DialogResult = PageSetup1.ShowDialog

        If Result = DialogResult.OK Then
            pd.DefaultPageSettings = PageSetup1.PageSettings
        End If
        Return Result

    End Function
    Public Class PrinterShowProperties
        Private Declare Function PrinterProperties Lib "winspool.drv" (ByVal hwnd As IntPtr, ByVal hPrinter As IntPtr) As Long
        Private Declare Function ClosePrinter Lib "winspool.drv" (ByVal hPrinter As Long) As Long
        Private Declare Unicode Function OpenPrinter Lib "winspool.Drv" Alias "OpenPrinterW" (ByVal src As String, ByRef hPrinter As IntPtr, ByVal pd As Long) As Boolean
        Private Declare Unicode Function OpenPrinter Lib "winspool.Drv" Alias "OpenPrinterW" (ByVal src As String, ByRef hPrinter As IntPtr, ByVal pd As PRINTER_DEFAULTS) As Boolean

        Public Declare Unicode Function SetPrinter Lib "winspool.Drv" Alias "SetPrinterW" (ByVal hPrinter As IntPtr, ByVal dwLevel As Int32, ByVal pPrinter As IntPtr, ByVal dwCommand As Int32) As Boolean

        Private Structure DEVMODE
            ' Printer driver name 
            Public dmDeviceName As String
            ' Must be DM_SPECVERSION 
            Public dmSpecVersion As Integer
            ' Printer driver version 
            Public dmDriverVersion As Integer
            ' Size of this structure 
            Public dmSize As Integer
            ' Size of private driver data 
            Public dmDriverExtra As Integer
            ' Items that we may specify 
            Public dmFields As Long
            ' Portrait/landscape - orientation of the paper 
            Public dmOrientation As Integer
            ' Size of the paper 
            Public dmPaperSize As Integer
            Public dmPaperLength As Integer
            Public dmPaperWidth As Integer
            ' Printer scaling factor 
            Public dmScale As Integer
            ' NUmber of pages that we should print 
            Public dmCopies As Integer
            ' Number of the paper bin we should use 
            Public dmDefaultSource As Integer
            ' Print quality 
            Public dmPrintQuality As Integer
            ' Color capabilities 
            Public dmColor As Integer
            ' Duplex capabilites 
            Public dmDuplex As Integer
            ' Graphic y resolution (if specified) 
            Public dmYResolution As Integer
            ' TT rendering options 
            Public dmTTOption As Integer
            ' Collate mode (if collate is supported by printer) 
            Public dmCollate As Integer
            ' Name of the form that will be used 
            Public dmFormName As String
            ' Padding the DWORD boundary
            Public dmUnusedPadding As Integer
            ' Bits per pixel 
            Public dmBitsPerPel As Long
            ' Width of an X pixels 
            Public dmPelsWidth As Long
            ' Height of an Y pixels 
            Public dmPelsHeight As Long
            ' Use screen/interlacing 
            Public dmDisplayFlags As Long
            ' Ignored otherwise, default = 0 
            Public dmDisplayFrequency As Long
        End Structure

        Private Structure PRINTER_DEFAULTS
            Dim pDatatype As Int32
            Dim pDevMode As Int32
            Dim DesiredAccess As Int32
        End Structure

        Private Const DM_OUT_BUFFER As Integer = 2
        Private Const DM_IN_PROMPT As Integer = 4

        Public Const STANDARD_RIGHTS_REQUIRED = &HF0000
        Public Const PRINTER_ACCESS_ADMINISTER = &H4
        Public Const PRINTER_ACCESS_USE = &H8
        ''' <summary>
        ''' This equals STANDARD_RIGHTS_REQUIRED Or PRINTER_ACCESS_ADMINISTER Or PRINTER_ACCESS_USE:
        ''' &amp;HF0000 Or &amp;H4 Or &amp;H8 = &amp;HF000C.
        ''' </summary>
        Public Const PRINTER_ALL_ACCESS = &HF000C

        Public Shared Sub ShowProperties(ByVal NamePrinter As String, ByVal frm As Form)
            Dim Result As Long, hPrinter As IntPtr
            Dim pd As New PRINTER_DEFAULTS
            pd.DesiredAccess = PRINTER_ALL_ACCESS
            Result = OpenPrinter(NamePrinter, hPrinter, pd)
            ' The Boolean from OpenPrinter is stored in a Long (True becomes -1), so any nonzero
            ' value means the printer was opened.
            If Result Then
                ' frm.Handle is the owner of the properties dialog, so frm must not be Nothing.
                Result = PrinterProperties(frm.Handle, hPrinter)
                ' ClosePrinter is declared with a Long parameter, so the handle is passed through
                ' ToInt64. It is called only when OpenPrinter succeeded.
                ClosePrinter(hPrinter.ToInt64())
            End If
        End Sub
    End Class



    ''' <summary>
    ''' Initialisation de la tache à imprimer (texte)
    ''' </summary>
    Private Shared Sub pd_PrintPage(ByVal sender As Object, _
           ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim iLineCount As Integer = 0 ' Compteurs de lignes de texte
        Dim iLeftMargin As Single = ev.MarginBounds.Left ' Redefinition des marges de la page
        Dim iTopMargin As Single = ev.MarginBounds.Top ' Redefinition des marges de la page
        Dim sThisLine As String = Nothing  ' Contiendra les lignes à imprimer
        Dim PrintLineFloat As Single = 0 ' Nb de lignes de texte que peut contenir la feuille
        Dim PrintLineCount As Single = 0
        ' This is the number of lines that fit between the top and bottom margins. For example, a
        ' 800-unit margin height with a 16-unit line height gives 50 lines, drawn at Top+0 through
        ' Top+784.
        PrintLineFloat = ev.MarginBounds.Height / printFont.GetHeight(ev.Graphics) ' Nb de lignes que peut contenir la page

        ' Imprime toutes les lignes de texte
        While iLineCount < PrintLineFloat
            ' Recupère la prochaine ligne
            sThisLine = streamToPrint.ReadLine()
            ' Aucune ligne de texte a eu
            If sThisLine Is Nothing Then
                Exit While ' Fin de l'impression
            End If

            ' The y position is based on the line's index on this page, so every page starts again
            ' at the top margin.
            PrintLineCount = iTopMargin + (iLineCount * printFont.GetHeight(ev.Graphics))
            ev.Graphics.DrawString _
                    (sThisLine, printFont, System.Drawing.Brushes.Black, _
                     iLeftMargin, PrintLineCount, New StringFormat)

            iLineCount += 1
        End While

        ' Un chargement de page
        ' Un autre à Vrai aurait dû se produire
        ' Si le fichier contient d'autres lignes à imprimer
        ' Sinon la page est la dernière
        If sThisLine IsNot Nothing Then
            ev.HasMorePages = True
        Else
            ev.HasMorePages = False
        End If

    End Sub
    ''' <summary>
    ''' Initialisation de la tache à imprimer (tableau)
    ''' </summary>
    Private Shared Sub pd_PrintTableau(ByVal sender As Object, _
           ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim iLineCount As Long ' Compteurs de lignes de texte
        Dim iLeftMargin As Single = ev.MarginBounds.Left ' Redefinition des marges de la page
        Dim iTopMargin As Single = ev.MarginBounds.Top ' Redefinition des marges de la page
        Dim sThisLine As String = Nothing  ' Contiendra les lignes à imprimer
        Dim PrintLineFloat As Single = 0 ' Nb de lignes de texte que peut contenir la feuille
        Dim PrintLineCount As Single = 0
        ' The lines per page are computed the same way as in pd_PrintPage.
        PrintLineFloat = ev.MarginBounds.Height / printFont.GetHeight(ev.Graphics) ' Nb de lignes que peut contenir la page

        ' Imprime toutes les lignes de texte
        While iLineCount < PrintLineFloat
            ' Recupère la prochaine ligne
            If _DataIndex + iLineCount > _DataToPrint.Count - 1 Then Exit While
            sThisLine = _DataToPrint.Item(CInt(_DataIndex + iLineCount)).ToString
            PrintLineCount = iTopMargin + (iLineCount * printFont.GetHeight(ev.Graphics))
            ev.Graphics.DrawString _
                    (sThisLine, printFont, System.Drawing.Brushes.Black, _
                     iLeftMargin, PrintLineCount, New StringFormat)

            iLineCount += 1
        End While
        ' _DataIndex carries the position of the first item of the next page from one PrintPage
        ' call to the next. For example, with 120 items and 50 lines per page, pages start at 0,
        ' 50 and 100. The third page prints 20 items and leaves the index at 120.
        _DataIndex += CInt(iLineCount)

        ' Un chargement de page
        ' Un autre à Vrai aurait dû se produire
        ' Si la liste contient d'autres lignes à imprimer
        ' Sinon la page est la dernière
        If _DataIndex < _DataToPrint.Count Then
            ev.HasMorePages = True
        Else
            ev.HasMorePages = False
        End If

    End Sub
#End Region


End Class
