' A WinForms user control that edits four two-digit addresses: two readers, a display and a DAP.
' It loads them from a FileConfigIpg in ChargeConfig, writes them back in GetConfig and checks
' them in IsSaisieValide before saving. The Evrotec import reads the newest EVROTEC.CFG blob from
' the database into a key/value Hashtable. It then fills each combo with the matching card
' addresses. Init and the import both reset the fields to defaults through cmdDefaut_Click, so
' later values overwrite those defaults.
Imports System.ComponentModel
Imports System.Threading

Public Class ControlConfigIpg
    Implements UserControlsMirozo.IControlConfig


    ''' <summary>
    ''' Raised before any import work; a handler can set Cancel to True to stop the import entirely.
    ''' </summary>
    Public Event ImportEvrotecClick As ImportEvrotecHandler

    Private _errorMessage As String = ""
    Private modeExpert As Boolean = False
    Private _configIpg As FileConfigIpg

    Public ReadOnly Property ErrorMessage() As String Implements IControlConfig.ErrorMessage
        Get
            Return _errorMessage
        End Get
    End Property

    <Description("Affiche les controles de maintenance en mode Expert"), DefaultValue(False), Browsable(True)> _
    Public Property Expert() As Boolean Implements IControlConfig.Expert
        Set(ByVal Value As Boolean)
            modeExpert = Value
        End Set
        Get
            Expert = modeExpert
        End Get
    End Property


#Region "IControlConfig Membres"

    <Browsable(False)> _
    Public Overloads Property ConfigParam() As FileConfigIpg
        Get
            ConfigParam = _configIpg
        End Get
        Set(ByVal Value As FileConfigIpg)
            _configIpg = Value
        End Set
    End Property

    Public ReadOnly Property IsModified() As Boolean Implements IControlConfig.IsModified
        Get
            ' Always reports a change, so hosts cannot use it to skip saving.
            Return True
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Sortie du control
    ''' Regule les valeur saisie
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboLec_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboLec1.KeyPress, cboLec2.KeyPress, cboDap.KeyPress, cboAff.KeyPress
        Dim c As Char = e.KeyChar
        ' A digit is accepted only while the box holds fewer than two characters, or when exactly
        ' two characters are selected and will be replaced. With "1" typed, "5" gives "15", and a
        ' third digit is refused unless both are selected.
        If Not (Asc(c) >= 48 AndAlso Asc(c) <= 57 AndAlso (sender.Text.Length < 2 OrElse sender.Textbox.SelectedText.Length = 2)) Then
            ' Backspace (code 8) is always let through; any other refused key is cancelled by
            ' replacing it with the null character.
            If Not Asc(c) = 8 Then
                e.KeyChar = ChrW(0)
            End If

        End If
    End Sub

    Private Sub cmdDefaut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDefaut.Click
        cboLec1.Text = "1"
        cboLec2.Text = "11"
        cboAff.Text = "21"
        cboDap.Text = "70"
    End Sub

    Private Sub cmdImportEvrotec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportEvrotec.Click
        ' The host can stop the import by setting Cancel in its ImportEvrotecClick handler.
        Dim args As New System.ComponentModel.CancelEventArgs
        Me.OnImportEvrotecClick(args)
        If args.Cancel Then
            Exit Sub
        End If
        Try
            cmdDefaut.PerformClick()
            ' If GetEvrotec returns Nothing, the Contains call below throws. The Catch then reports
            ' it, and the fields keep the defaults set just above.
            Dim hEvrotec As Hashtable = GetEvrotec()
            Dim dt As New DataTable
            dt.Columns.Add("adr", GetType(Int32))
            dt.Columns.Add("type", GetType(String))
            dt.Columns.Add("libelle", GetType(String))
            dt.Columns.Add("borne", GetType(Int32))
            dt.Columns("adr").Caption = "Adr."
            dt.Columns("type").Caption = "Type"
            dt.Columns("libelle").Caption = "Libellé"
            dt.Columns("borne").Caption = "Borne"

            ' All values in the table are upper-cased strings from GetEvrotec. The count and type
            ' are compared with numbers through late-bound conversion. A missing or zero card
            ' count leaves the table empty, so the combos end up with no items.
            If hEvrotec.Contains("GRIDPIC_NBCARTE") AndAlso hEvrotec.Item("GRIDPIC_NBCARTE") > 0 Then
                For idx As Integer = 0 To hEvrotec.Item("GRIDPIC_NBCARTE") - 1
                    ' Skips cards that belong to another application or are not active.
                    If Not hEvrotec.Item(String.Format("GRIDPIC{0}_APPLICATION", idx)) = VELRELIA.Global.Appli.Afficheur OrElse Not CBool(hEvrotec.Item(String.Format("GRIDPIC{0}_ACTIVE", idx))) Then Continue For
                    Dim adrPic As String = hEvrotec.Item(String.Format("GRIDPIC{0}_ADRESSEPIC", idx))
                    Dim libPic As String = hEvrotec.Item(String.Format("GRIDPIC{0}_LIB", idx))
                    Dim borPic As String = hEvrotec.Item(String.Format("GRIDPIC{0}_BORNE", idx))
                    Select Case hEvrotec.Item(String.Format("GRIDPIC{0}_TYPE", idx))
                        Case 0 ' TTL
                            dt.Rows.Add(adrPic, "T-CBTTL", libPic, borPic)
                        Case 1 ' serie
                            dt.Rows.Add(adrPic, "R-CBRS232", libPic, borPic)
                        Case 2 ' aff
                            dt.Rows.Add(adrPic, "A-CBAFF", libPic, borPic)
                        Case 4 ' HYBRIDE
                            dt.Rows.Add(adrPic, "H-HYBRIDE", libPic, borPic)
                        Case 6 ' DAP
                            dt.Rows.Add(adrPic, "D-PICDAP", libPic, borPic)
                        ' Network card types are left out, and type codes not listed here also add
                        ' no row.
                        Case 3, 5, 7 ' ETH TCP UDP
                            Continue For
                    End Select
                Next
            End If

            ' Each combo gets its own copy, because every copy has its own DefaultView and
            ' RowFilter. Filtering one shared table would give all the combos the same filter.
            Dim dtAff As DataTable = dt.Copy
            Dim dtLec As DataTable = dt.Copy
            Dim dtDap As DataTable = dt.Copy

            dt.DefaultView.RowFilter = "type='T-CBTTL' or type='H-HYBRIDE'"
            cboLec1.DataSource = dt.DefaultView

            dtAff.DefaultView.RowFilter = "type='R-CBRS232'"
            cboLec2.DataSource = dtAff

            dtLec.DefaultView.RowFilter = "type='A-CBAFF'"
            cboAff.DataSource = dtLec.DefaultView

            dtDap.DefaultView.RowFilter = "type='D-PICDAP'"
            cboDap.DataSource = dtDap.DefaultView

            ' The count uses dt.Rows, which the RowFilter does not shrink, so it reports every
            ' imported card of every kept type. For example, 3 cards give "3 adresses importées".
            MessageBox.Show(String.Format("{0} adresse{1} importée{1}", dt.Rows.Count, IIf(dt.Rows.Count > 1, "s", "")), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Sub

    Private Function GetEvrotec() As Hashtable
        ' Only used as a label here; the query below names the file directly.
        Dim path As String = "EVROTEC.CFG"

        Try
            Dim ds As New DataSet
            Dim req As String
            Dim exe_data As Object
            ' Only the most recently modified EVROTEC.CFG row is read.
            req = "SELECT PcCfg_Data FROM ZZZ_PcCfg WHERE PcCfg_Nom = 'EVROTEC.CFG' ORDER BY PcCfg_Date_Modif DESC LIMIT 1;"
            exe_data = VELRELIA.Global.Variables.BDD.GetBinarayData(req)
            ' A null or non-byte result makes this conversion throw; the Catch then falls through
            ' to the error message and Nothing.
            Dim st As New System.IO.MemoryStream(CType(exe_data, Byte()), False)
            If st.Length > 0 Then
                Dim xDoc As New Xml.XmlDocument
                xDoc.Load(st)
                Dim hEvrotec As New Hashtable
                Dim xNodeList As Xml.XmlNodeList
                Dim xOneNode As Xml.XmlNode
                ' Each appSettings element must have key and value children. A missing child or a
                ' duplicate key (after upper-casing) throws, and the whole read returns Nothing.
                xNodeList = xDoc.GetElementsByTagName("appSettings")
                For i As Integer = 0 To xNodeList.Count - 1
                    xOneNode = xNodeList.Item(i)
                    Dim k As String = xOneNode("key").InnerText.ToUpper
                    Dim v As String = xOneNode("value").InnerText.ToUpper
                    hEvrotec.Add(k, v)
                Next
                st.Close()
                Return hEvrotec
            End If
        Catch ex As Exception

        End Try
        ' Reached when the blob is empty or any step above fails; the import caller's own Catch
        ' then reports the null Hashtable.
        MessageBox.Show("Erreur de récupération des données EVROTEC.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return Nothing
    End Function
    ''' <summary>
    ''' Charge le control avec la config passée en parametre
    ''' </summary>
    ''' <param name="config"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>

    Public Function ChargeConfig(ByVal config As FileConfigBase) As Boolean Implements IControlConfig.ChargeConfig
        Dim currentPropertie As String = ""
        ' The conversion happens outside the Try, so a config of another type throws to the caller
        ' instead of returning False.
        Dim m_conf As FileConfigIpg = config
        Try
            ' Resets all four fields to defaults first, so a failure partway leaves defaults in
            ' the fields not yet set.
            Init()

            ' Records which property is being applied so the error message can name the exact
            ' value that failed.
            currentPropertie = "Com3Lec1=" & m_conf.Com3Lec1
            cboLec1.Text = m_conf.Com3Lec1

            currentPropertie = "Com3Lec2=" & m_conf.Com3Lec2
            cboLec2.Text = m_conf.Com3Lec2

            currentPropertie = "Com3Aff=" & m_conf.Com3Aff
            cboAff.Text = m_conf.Com3Aff

            currentPropertie = "Com3Dap=" & m_conf.Com3Dap
            cboDap.Text = m_conf.Com3Dap

            ' The stored config is replaced only after every field was applied without error.
            _configIpg = m_conf

            Return True

        Catch ex As Exception
            _errorMessage = "Erreur de format de données sur le paramètre " & currentPropertie & vbNewLine & vbNewLine & ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Creates a config on first use. Errors while copying are swallowed, so the returned object
    ''' may hold only some of the new values.
    ''' </summary>
    Public Function GetConfig() As FileConfigBase Implements IControlConfig.GetConfig
        Try
            If _configIpg Is Nothing Then
                _configIpg = New FileConfigIpg
            End If
            _configIpg.Com3Lec1 = cboLec1.Text
            _configIpg.Com3Lec2 = cboLec2.Text
            _configIpg.Com3Aff = cboAff.Text
            _configIpg.Com3Dap = cboDap.Text
        Catch
        End Try
        Return _configIpg
    End Function

    Public Sub Init() Implements IControlConfig.Init
        cmdDefaut_Click(cmdDefaut, Nothing)
    End Sub

    ''' <summary>
    ''' Signals an invalid entry by throwing with a user message rather than returning False. The
    ''' three checks together require all four fields to be non-empty and to differ pairwise. For
    ''' example, Lec1="1" and Lec2="1" flashes cboLec1; the defaults 1, 11, 21 and 70 pass.
    ''' </summary>
    Public Function IsSaisieValide() As Boolean Implements IControlConfig.IsSaisieValide
        Dim msg As String = "Vous ne pouvez pas utiliser la même adresse sur plusieurs matériel." & vbNewLine & "Veuillez modifier l'une d'entre elle."
        If (cboLec1.Text.Equals("") OrElse cboLec1.Text.Equals(cboLec2.Text) OrElse cboLec1.Text.Equals(cboAff.Text) OrElse cboLec1.Text.Equals(cboDap.Text)) Then

            FlashControl(cboLec1)
            Throw New Exception(msg)
        End If

        If (cboLec2.Text.Equals("") OrElse cboLec2.Text.Equals(cboAff.Text) OrElse cboLec2.Text.Equals(cboDap.Text)) Then

            FlashControl(cboLec2)
            Throw New Exception(msg)
        End If

        If (cboAff.Text.Equals("") OrElse cboDap.Text.Equals("") OrElse cboAff.Text.Equals(cboDap.Text)) Then

            FlashControl(cboAff)
            Throw New Exception(msg)
        End If

        Return True
    End Function

    Protected Sub OnImportEvrotecClick(ByVal e As System.ComponentModel.CancelEventArgs)
        RaiseEvent ImportEvrotecClick(Me, e)
    End Sub

    ''' <summary>
    ''' Clignotte
    ''' </summary>
    ''' <param name="ctrl"></param>
    ''' <remarks></remarks>
    Private Sub FlashControl(ByVal ctrl As Control)
        ' Blinks red three times for about 300 ms in total, blocking the UI thread. Refresh forces
        ' each repaint, since Sleep keeps the message loop from painting. The control ends with a
        ' white background, whatever its colour was before.
        Try
            For index As Integer = 0 To 2
                ctrl.BackColor = Color.Red
                ctrl.Refresh()
                Thread.Sleep(60)
                ctrl.BackColor = Color.White
                ctrl.Refresh()
                Thread.Sleep(40)
            Next
            ctrl.Focus()
            ctrl.Select()
            ' Selecting all the text lets the user type over the wrong value straight away.
            If TypeOf ctrl Is TextBox Then
                CType(ctrl, TextBox).SelectAll()
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Uses CancelEventArgs so subscribers to ImportEvrotecClick can cancel the import.
    ''' </summary>
    Public Delegate Sub ImportEvrotecHandler(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
End Class
