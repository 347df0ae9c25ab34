' Edits four two-digit device addresses (reader 1, reader 2, display and DAP) in combo boxes,
' loads them from and writes them back to a FileConfigIpg, and checks that they are filled in and
' distinct. Init and ChargeConfig first reset the boxes to default addresses, then ChargeConfig
' overwrites them from the config and keeps that object. GetConfig writes the box texts into the
' kept object, or into a new one if none is kept. The import button raises a cancelable event,
' then fills each combo with matching addresses read from the latest EVROTEC.CFG stored in the
' database.
Imports System
Imports System.Windows.Forms.Control
Imports System.ComponentModel

Public Class ControlConfigIpg
    Implements IControlConfig

    Public Event ImportEvrotecClick As ImportEvrotecHandler


    ''' <summary>
    ''' Set only by ChargeConfig when a value cannot be applied; the text names the parameter that
    ''' failed.
    ''' </summary>
    Private _errorMessage As String = ""

    ''' <summary>
    ''' Stored and returned through Expert; nothing else here reads it.
    ''' </summary>
    Private modeExpert As Boolean = False
    ''' <summary>
    ''' Shared by ChargeConfig, which stores the loaded object, and GetConfig, which updates it in
    ''' place or creates it when still Nothing.
    ''' </summary>
    Private _configIpg As FileConfigIpg


    'Gestion du Message d'erreur:
    Public ReadOnly Property ErrorMessage() As String Implements IControlConfig.ErrorMessage
        Get
            Return _errorMessage
        End Get
    End Property

    'Gestion du mode Expert
    <Description("Affiche les controles de maintenance en mode Expert"), DefaultValue(False), Browsable(True)>
    Public Property Expert() As Boolean Implements IControlConfig.Expert
        Get
            Return modeExpert
        End Get
        Set(value As Boolean)
            modeExpert = value
        End Set
    End Property

    'Chargement des paramètres à partir d'un Objet FileConfigBase
    <Browsable(False)>
    Public Property ConfigParam() As FileConfigIpg
        Get
            Return _configIpg
        End Get
        Set(value As FileConfigIpg)
            _configIpg = value
        End Set
    End Property

    Public ReadOnly Property IsModified As Boolean Implements IControlConfig.IsModified
        Get
            ' Always reports True, whatever the boxes hold.
            Return True
        End Get
    End Property


    Private Sub cboLec_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles cboLec1.KeyPress, cboDap.KeyPress, cboAff.KeyPress, cboLec2.KeyPress

        ' Keeps a digit (ASCII 48 to 57) only while the text has fewer than two characters or both
        ' characters are selected, and always keeps backspace (8); any other key becomes Chr(0)
        ' and is dropped. With "1" in the box, typing 5 gives "15", and a further 3 is dropped.
        If Not ((Asc(e.KeyChar) >= 48 AndAlso Asc(e.KeyChar) <= 57 AndAlso (sender.Text.Length < 2 OrElse sender.Textbox.SelectedText.Length = 2)) OrElse Asc(e.KeyChar) = 8) Then
            e.KeyChar = Chr(0)
        End If
    End Sub

    'Clear des controles
    Private Sub cmdDefaut_Click(sender As Object, e As System.EventArgs) Handles cmdDefaut.Click
        ' The four defaults are all different, so they pass IsSaisieValide.
        cboLec1.Text = "1"
        cboLec2.Text = "11"
        cboAff.Text = "21"
        cboDap.Text = "70"
    End Sub

    Private Sub cmdImportEvrotec_Click(sender As Object, e As EventArgs) Handles cmdImportEvrotec.Click
        Dim cArgs As New System.ComponentModel.CancelEventArgs
        ' Handlers get the same CancelEventArgs instance, so a Cancel they set is seen on the next
        ' line.
        OnImportEvrotecClick(cArgs)
        ' A handler of ImportEvrotecClick can stop the import by setting Cancel.
        If cArgs.Cancel Then Exit Sub

        Try
            cmdDefaut.PerformClick()
            ' The values are upper-cased strings, so the numeric and boolean tests below rely on
            ' Visual Basic late-bound conversion.
            Dim evrotecGrid As Hashtable = GetEvrotec()
            Dim dtEvrotec As New DataTable

            dtEvrotec.Columns.Add("adr", GetType(Integer))
            dtEvrotec.Columns.Add("type", GetType(String))
            dtEvrotec.Columns.Add("libelle", GetType(String))
            dtEvrotec.Columns.Add("borne", GetType(Integer))
            dtEvrotec.Columns("adr").Caption = "Adr."
            dtEvrotec.Columns("type").Caption = "Type"
            dtEvrotec.Columns("libelle").Caption = "Libellé"
            dtEvrotec.Columns("borne").Caption = "Borne"
            If evrotecGrid.Contains("GRIDPIC_NBCARTE") AndAlso evrotecGrid("GRIDPIC_NBCARTE") > 0 Then
                ' Cards are numbered from 0 to GRIDPIC_NBCARTE minus 1; only active cards whose
                ' application matches COMMANDER are kept.
                For i As Integer = 0 To evrotecGrid("GRIDPIC_NBCARTE") - 1
                    If evrotecGrid(String.Format("GRIDPIC{0}_APPLICATION", i)) = VELRELIA.Global.Appli.COMMANDER AndAlso evrotecGrid(String.Format("GRIDPIC{0}_ACTIVE", i)) Then
                        Dim adr As String = evrotecGrid(String.Format("GRIDPIC{0}_ADRESSEPIC", i))
                        Dim libPic As String = evrotecGrid(String.Format("GRIDPIC{0}_LIB", i))
                        Dim borne As String = evrotecGrid(String.Format("GRIDPIC{0}_BORNE", i))
                        Select Case evrotecGrid(String.Format("GRIDPIC{0}_TYPE", i))
                            Case 0 'CBTTL
                                dtEvrotec.Rows.Add(adr, "T-CBTTL", libPic, borne)
                            Case 1 'CBRS232
                                dtEvrotec.Rows.Add(adr, "R-CBRS232", libPic, borne)
                            Case 2 'CBAFF
                                dtEvrotec.Rows.Add(adr, "A-CBAFF", libPic, borne)
                            Case 4 'CBHYBRIDE
                                dtEvrotec.Rows.Add(adr, "H-HYBRIDE", libPic, borne)
                            Case 6 'CBDAP
                                dtEvrotec.Rows.Add(adr, "D-PICDAP", libPic, borne)
                            ' Types 3, 5, 7 and any unlisted type add no row.
                            Case 3 'CBDRM_TTL
                            Case 5 'CBDRM_RS232
                            Case 7 'CBTETE
                            Case Else
                        End Select
                    End If
                Next
            End If

            ' Each combo needs its own copy, because the table's DefaultView holds only one
            ' RowFilter at a time.
            Dim adp1 As DataTable = dtEvrotec.Copy
            Dim adp2 As DataTable = dtEvrotec.Copy
            Dim adp3 As DataTable = dtEvrotec.Copy

            ' Reader 1 accepts both TTL and hybrid cards.
            dtEvrotec.DefaultView.RowFilter = "type='T-CBTTL' or type='H-HYBRIDE'"
            cboLec1.DataSource = dtEvrotec.DefaultView

            adp1.DefaultView.RowFilter = "type='R-CBRS232'"
            cboLec2.DataSource = adp1

            adp2.DefaultView.RowFilter = "type='A-CBAFF'"
            cboAff.DataSource = adp2.DefaultView

            adp3.DefaultView.RowFilter = "type='D-PICDAP'"
            cboDap.DataSource = adp3.DefaultView

            ' Rows.Count ignores RowFilter, so the count covers every imported row across all four
            ' types: 1 gives "1 adresse importée", 3 gives "3 adresses importées".
            MessageBox.Show(String.Format("{0} adresse{1} importée{1}", dtEvrotec.Rows.Count, IIf(dtEvrotec.Rows.Count > 1, "s", "")), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Function GetEvrotec() As Hashtable
        Try
            Dim ds As New DataSet
            ' Only the most recently modified EVROTEC.CFG row is read.
            Dim querySelectEvrotec As String = "SELECT PcCfg_Data FROM ZZZ_PcCfg WHERE PcCfg_Nom = 'EVROTEC.CFG' ORDER BY PcCfg_Date_Modif DESC LIMIT 1;"
            ' Takes the data column of the most recent EVROTEC.CFG row, ordered by modification
            ' date, as raw bytes.
            Dim bytes As Object = VELRELIA.Global.Variables.BDD.GetBinarayData(querySelectEvrotec)

            Dim _stream As New IO.MemoryStream(CType(bytes, Byte()), False)
            If _stream.Length > 0 Then
                Dim _xmldoc As New System.Xml.XmlDocument
                ' With no resolver, the document's external references are not fetched while
                ' loading.
                _xmldoc.XmlResolver = Nothing
                _xmldoc.Load(_stream)

                Dim xmlnode As System.Xml.XmlNodeList
                Dim key As String
                Dim val As String
                Dim _tempHashtable As New Hashtable

                xmlnode = _xmldoc.GetElementsByTagName("appSettings")

                For i As Integer = 0 To xmlnode.Count - 1
                    ' Each appSettings element must have child elements key and value; a missing
                    ' child throws and ends in the error path below.
                    key = xmlnode(i)("key").InnerText.ToUpper
                    val = xmlnode(i)("value").InnerText.ToUpper
                    ' Hashtable.Add throws on a repeated key, so a duplicate setting makes the
                    ' whole read fail.
                    _tempHashtable.Add(key, val)
                Next

                _stream.Close()
                Return _tempHashtable
            End If
        Catch ex As Exception
        End Try
        ' Reached when the stream is empty or any step above throws; callers get Nothing.
        MessageBox.Show("Erreur de récupération des données EVROTEC.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return Nothing
    End Function


    '**** CHARGEMENT ****
    Public Function ChargeConfig(config As FileConfigBase) As Boolean Implements IControlConfig.ChargeConfig

        Dim etape As String = ""
        ' The cast is outside the Try, so a config of another type throws to the caller instead of
        ' returning False.
        Dim configModeB As FileConfigIpg = CType(config, FileConfigIpg)

        Try
            ' Resets all boxes to defaults first, so a value that fails leaves the remaining boxes
            ' at their defaults.
            Init()
            etape = "Com3Lec1=" & configModeB.Com3Lec1
            cboLec1.Text = configModeB.Com3Lec1
            etape = "Com3Lec2=" & configModeB.Com3Lec2
            cboLec2.Text = configModeB.Com3Lec2

            etape = "Com3Aff=" & configModeB.Com3Aff
            cboAff.Text = configModeB.Com3Aff
            etape = "Com3Dap=" & configModeB.Com3Dap
            cboDap.Text = configModeB.Com3Dap

            ' The config is kept only when all four values were applied.
            _configIpg = configModeB
            Return True
        Catch ex As Exception
            _errorMessage = "Erreur de format de données sur le paramètre " + etape + vbCrLf + vbCrLf + ex.Message
            Return False
        End Try


    End Function

    ' *************************************************************************
    ' **** ECRITURE    : permet de sauvegarder un objet FileConfigBase
    ' *************************************************************************
    Public Function GetConfig() As FileConfigBase Implements IControlConfig.GetConfig
        ' CInt throws on empty or non-numeric text; the fields assigned before that keep their new
        ' values and the rest keep their old ones. If cboLec2 holds "ab", only Com3Lec1 changes.
        Try

            If _configIpg Is Nothing Then
                _configIpg = New FileConfigIpg
            End If

            _configIpg.Com3Lec1 = CInt(cboLec1.Text)
            _configIpg.Com3Lec2 = CInt(cboLec2.Text)
            _configIpg.Com3Aff = CInt(cboAff.Text)
            _configIpg.Com3Dap = CInt(cboDap.Text)

        Catch
        End Try



        ' Returns an object even after a conversion failure, so callers should run IsSaisieValide
        ' first.
        Return _configIpg
    End Function

    '****   INITIALISATION   ****
    Public Sub Init() Implements IControlConfig.Init
        ' Passes Nothing for the event arguments, which cmdDefaut_Click never reads.
        cmdDefaut_Click(cmdDefaut, Nothing)
    End Sub

    ''' <summary>
    ''' Either returns True or throws with msg after flashing the first offending box; it never
    ''' returns False. The comparison is on text, so "01" and "1" count as different addresses.
    ''' </summary>
    Public Function IsSaisieValide() As Boolean Implements IControlConfig.IsSaisieValide
        Dim msg As String = "Vous ne pouvez pas utiliser la même adresse sur plusieurs matériel." + vbNewLine + "Veuillez modifier l'une d'entre elle."

        'Lecteur 1
        If cboLec1.Text.Equals("") _
            OrElse cboLec1.Text.Equals(cboLec2.Text) _
            OrElse cboLec1.Text.Equals(cboAff.Text) _
            OrElse cboLec1.Text.Equals(cboDap.Text) Then

            FlashControl(cboLec1)

            Throw New Exception(msg)

        End If

        'Lecteur 2
        If cboLec2.Text.Equals("") _
        OrElse cboLec2.Text.Equals(cboAff.Text) _
        OrElse cboLec2.Text.Equals(cboDap.Text) Then

            ' Reader 2 against reader 1 was already checked in the block above.
            FlashControl(cboLec2)

            Throw New Exception(msg)
        End If


        'Afficheur
        If cboAff.Text.Equals("") _
        OrElse cboDap.Text.Equals("") _
        OrElse cboAff.Text.Equals(cboDap.Text) Then

            FlashControl(cboAff)

            Throw New Exception(msg)
        End If


        'DAP
        '(deja controlé)

        Return True
    End Function

    ''' <summary>
    ''' The e parameter is a CancelEventArgs so handlers can stop the import.
    ''' </summary>
    Delegate Sub ImportEvrotecHandler(ByVal sender As Object, ByVal e As CancelEventArgs)

    Protected Sub OnImportEvrotecClick(ByVal e As CancelEventArgs)
        RaiseEvent ImportEvrotecClick(Me, e)
    End Sub

#Region "FlashButton"
    ''' <summary>
    ''' Blinks the control three times, red for 60 ms then white for 40 ms, then gives it focus.
    ''' Refresh forces a repaint because Sleep blocks the UI thread. Any error is ignored.
    ''' </summary>
    Private Sub FlashControl(ctrl As Windows.Forms.Control)
        Try
            For i As Integer = 0 To 2
                ctrl.BackColor = Color.Red
                ctrl.Refresh()
                System.Threading.Thread.Sleep(60)
                ctrl.BackColor = Color.White
                ctrl.Refresh()
                System.Threading.Thread.Sleep(40)
            Next i
            ctrl.Focus()
            ctrl.Select()
            ' Only a TextBox gets its text selected; the combo boxes passed in here are only
            ' focused.
            If TypeOf (ctrl) Is TextBox Then DirectCast(ctrl, TextBox).SelectAll()
        Catch
        End Try
    End Sub

#End Region
End Class
