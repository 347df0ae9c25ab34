' Lists the mails stored for one host over a chosen date range, with an optional period filter in
' ELRETRA mode. SelectListeEmail builds the SQL from Hote_Id, the date control and the period
' combo, fills grdEmail through RempliGrid, then calls ModifGridEmail to add button columns,
' captions, widths, drop-down lists and state colouring. A change to the date range or the period
' combo runs the query again. The Action button opens the stored mail in a modal form and reloads
' the list, and the attachment button opens the PDF files tied to that mail.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports VELRELIA.ControlsLook
Imports VELRELIA.Conversion
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.Web
Public Class TS_HoteMail
    Inherits System.Windows.Forms.UserControl

    Private ListEdition As ValueList = New ValueList
    Public Property Hote_Id() As Integer
    Public Property Etab_Id() As Integer
    Public Property NomPrenom() As String

    Private _ELRETRA As Boolean = False
    ''' <summary>
    ''' Load, SelectListeEmail and ModifGridEmail all read this flag. It decides whether the period
    ''' combo is shown, whether Periode_Id is selected, joined and filtered on, and whether that
    ''' grid column is styled.
    ''' </summary>
    Public Property ELRETRA() As Boolean
        Get
            Return _ELRETRA
        End Get
        Set(ByVal Value As Boolean)
            _ELRETRA = Value
        End Set
    End Property

    ''' <summary>
    ''' Column captions are looked up here under the key "TS_HoteMail." followed by the grid column
    ''' key.
    ''' </summary>
    Private rmLibelle As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSGlobal", GetType(Global.VELRELIA.Ressources.Ressources).Assembly)
    Private rmMessage As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Message_TSGlobal", GetType(Global.VELRELIA.Ressources.Ressources).Assembly)

#Region "Déclarations DB"

    Private Convert As Convert = New Convert

#End Region

#Region "Constructeur et Destructeur"

    Public Sub New()

        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

    End Sub

#End Region

#Region "TS_HoteMail_Load"

    Private Sub TS_HoteMail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.DesignMode = False Then
            ' The date control starts on the current day. Load does not call SelectListeEmail
            ' itself.
            Me.dtEmail.InitPeriode(TS_Periode.InitDate.DateDuJour)
            ' ELRETRA must be set before Load; a later change neither shows the combo nor fills it.
            If _ELRETRA = True Then
                lblPeriodeELRETRA.Visible = True
                cboPeriodeELRETRA.Visible = True
            End If
        End If

        ' The combo gets its values only at run time and only in ELRETRA mode, so its Value is
        ' read only under that same flag.
        If Me.DesignMode = False AndAlso _ELRETRA = True Then
            Me.cboPeriodeELRETRA.InitTous(Global.VELRELIA.Global.Appli.ELRETRA)
        End If

    End Sub

#End Region

#Region "Evènement"

    ''' <summary>
    ''' Any change to the date range reloads the grid from the database.
    ''' </summary>
    Private Sub dtHoteMail_ValueChanged() Handles dtEmail.ValueChanged
        Me.SelectListeEmail()
    End Sub

#End Region

    ''' <summary>
    ''' Adds two columns to the DataTable that RempliGrid has just bound. It must therefore run once
    ''' after each fill, because adding a column name that the table already has throws.
    ''' </summary>
    Private Sub ModifGridEmail()

        '*** On recupere la premiere bande du grid
        Dim objBand As UltraGridBand = Me.grdEmail.Bands(0)

        '*** On ajoute les colonnes 
        CType(grdEmail.DataSource, DataTable).Columns.Add("Action")
        ' Action and Pièce jointe hold no data. The row loop below writes their button captions.
        CType(grdEmail.DataSource, DataTable).Columns.Add("Pièce jointe")

        '*** On renomme les titres des colonnes à partir du fichier Ressources.Libelle
        Dim objColumn As UltraGridColumn
        Dim objRow As UltraGridRow

        Dim columnenumerator As ColumnEnumerator = objBand.Columns.GetEnumerator
        While columnenumerator.MoveNext
            objColumn = columnenumerator.Current
            objColumn.Header.Caption = CStr(rmLibelle.GetObject("TS_HoteMail." & objColumn.Key))
        End While

        '*** ON redimensionne les colonnes
        objBand.Columns("Hotemail_Date").Width = 55
        objBand.Columns("Hotemail_Subject").Width = 80
        objBand.Columns("Hotemail_Body").Width = 80
        objBand.Columns("Hotemail_State").Width = 80
        objBand.Columns("Hotemail_Edition").Width = 120
        objBand.Columns("Action").Width = 56
        objBand.Columns("Pièce jointe").Width = 64

        ' Hotemail_Edition shows the text from Liste.ListeEtatMailable in place of the raw value,
        ' and the drop-down button appears only on the active cell.
        objBand.Columns("Hotemail_Edition").ValueList = Liste.ListeEtatMailable
        objBand.Columns("Hotemail_Edition").Style = ColumnStyle.DropDownList
        objBand.Columns("Hotemail_Edition").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        If _ELRETRA = True Then
            objBand.Columns("Periode_Id").Width = 150
            objBand.Columns("Periode_Id").ValueList = VELRELIA.Global.Liste.ListePeriode
            objBand.Columns("Periode_Id").Style = ColumnStyle.DropDownList
            objBand.Columns("Periode_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        End If

        objBand.Columns("Action").Style = ColumnStyle.Button
        objBand.Columns("Action").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        objBand.Columns("Action").CellActivation = Activation.NoEdit
        objBand.Columns("Pièce jointe").Style = ColumnStyle.Button
        objBand.Columns("Pièce jointe").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        objBand.Columns("Pièce jointe").CellActivation = Activation.NoEdit
        '*** On parcours les rows
        Dim rowEnum As RowEnumerator = grdEmail.Rows.GetEnumerator
        While (rowEnum.MoveNext)
            objRow = rowEnum.Current
            objRow.Cells("Action").Value = "Renvoyer"
            objRow.Cells("Pièce jointe").Value = "Visualiser"
            ' The state cell turns red on white only when Hotemail_Success holds a non-null False.
            ' A True or DBNull value clears both colours, so cells do not keep colours from an
            ' earlier styling.
            If IsDBNull(objRow.Cells("Hotemail_Success").Value) = False AndAlso objRow.Cells("Hotemail_Success").Value = False Then
                objRow.Cells("Hotemail_State").Appearance.BackColor = Drawing.Color.Red
                objRow.Cells("Hotemail_State").Appearance.ForeColor = Drawing.Color.White
            Else
                objRow.Cells("Hotemail_State").Appearance.BackColor = Nothing
                objRow.Cells("Hotemail_State").Appearance.ForeColor = Nothing
            End If
        End While

        grdEmail.Pyjama()
        ' These columns are hidden but kept. The button handler reads Hotemail_Id, and
        ' Hotemail_Success drives the colouring above.
        objBand.Columns("Hotemail_To").Hidden = True
        objBand.Columns("Hotemail_From").Hidden = True
        objBand.Columns("Hotemail_Id").Hidden = True
        objBand.Columns("Hotemail_Success").Hidden = True

        ' Commits the button captions written into the cells to the bound table.
        Me.grdEmail.UpdateData()

    End Sub


    ''' <summary>
    ''' Public so the host form can refresh the list. The date filter adds one day to DateFin and
    ''' uses a strict less-than, so a range from day 1 to day 3 keeps rows dated from day 1 up to
    ''' midnight at the start of day 4. That includes every time of day on day 3.
    ''' </summary>
    Public Sub SelectListeEmail()

        Dim req As String

        '*** On affiche la sablier dans Windows
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attendre)

        req = "SELECT e.Hotemail_Id, e.Hotemail_Date, e.Hotemail_Edition, e.Hotemail_Subject, e.HoteMail_Body, "
        req &= "CASE "
        ' A sent mail with no info text shows "Envoyé (" followed by the recipient and ")". In
        ' every other case the stored info is shown as it is, and it may be null.
        req &= " WHEN  e.Hotemail_Info IS NULL AND e.Hotemail_Success = True THEN 'Envoyé (' || HoteMail_To || ')'"
        req &= " ELSE e.Hotemail_Info End As HoteMail_State, "
        req &= "e.HoteMail_From, e.HoteMail_To, e.Hotemail_Success "
        If _ELRETRA Then
            ' Periode_Id is selected only in ELRETRA mode; ModifGridEmail reads that column under the
            ' same flag, so both tests must stay in step or the column lookup fails.
            req &= ", e.Periode_Id "
        End If

        req &= " FROM TSF_HoteMail e "
        If _ELRETRA Then
            req &= "LEFT JOIN TSC_Periode p ON p.Periode_Id = e.Periode_Id "
        End If
        req &= "WHERE e.Hote_Id = " & _Hote_Id & " "
        req &= "AND e.HoteMail_Date >= " & Convert.ToDateBDD(dtEmail.DateDebut.ToShortDateString) & " "
        req &= "AND e.HoteMail_Date < " & Convert.ToDateBDD(dtEmail.DateFin.AddDays(1).ToShortDateString) & " "
        ' A combo value of 0 means no period filter.
        If _ELRETRA AndAlso cboPeriodeELRETRA.Value <> 0 Then
            req &= " AND e.Periode_Id = " & CInt(cboPeriodeELRETRA.Value) & " "
        End If
        req &= " ORDER BY e.HoteMail_Date "

        ' Painting stays suspended while the grid is refilled and restyled, and resumes at
        ' EndUpdate.
        Me.grdEmail.BeginUpdate()

        Me.grdEmail.RempliGrid(req, True, False, False, False)

        '*** On modifie la grille
        Me.ModifGridEmail()

        Me.grdEmail.EndUpdate()

        '*** On affiche la fleche dans Windows
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' The switch uses the lower-cased column key, so the cases are written in lower case.
    ''' </summary>
    Private Sub grdEmail_ClickCellButton(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdEmail.ClickCellButton
        Dim data As DataSet
        Dim mail As frmEMail
        Dim m As MailHote
        Select Case e.Cell.Column.Key.ToLower
            Case "action"
                ' The mail is rebuilt from its id and shown modally. The list is queried again
                ' after the dialog closes, so a resent mail appears.
                data = MailHote.GetMailDataSet(CInt(e.Cell.Row.Cells("Hotemail_Id").Value))
                m = New MailHote(data)
                mail = New frmEMail(m)
                mail.ShowDialog()
                Me.SelectListeEmail()
            Case "pièce jointe"
                ' The folder comes from the MailAttachmentDirectory parameter. Only its top level
                ' is searched, for files named with the mail id, an underscore and a .pdf
                ' extension. Each match is opened with its associated program, and no match opens
                ' nothing.
                Dim pdf As String = Variables.ListParametre.Item("MailAttachmentDirectory").Parametre_Valeur
                Dim ResultFileList As Object
                Dim file As String
                ResultFileList = My.Computer.FileSystem.GetFiles(pdf, FileIO.SearchOption.SearchTopLevelOnly, CInt(e.Cell.Row.Cells("Hotemail_Id").Value) & "_*.pdf")
                For Each file In ResultFileList
                    System.Diagnostics.Process.Start(file)
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Changing the period reloads the list with the new filter.
    ''' </summary>
    Private Sub cboPeriode_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPeriodeELRETRA.ValueChanged
        Me.SelectListeEmail()
    End Sub
End Class
