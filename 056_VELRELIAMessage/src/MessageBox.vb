' Wraps the custom frmMessageBox dialog behind the same Show overloads as the standard Windows
' Forms MessageBox and returns the form's DialogResult. Every overload funnels into the
' seven-argument Show. That method builds a fresh form and applies the appearance settings held in
' this instance's properties. It then maps the buttons, icon, default button and options arguments
' onto the form's controls and shows it modally. The properties persist between calls, so one
' configured instance can show several dialogs alike. When TextCheckBox is set, the check box
' state is copied back into ValueCheckBox as the dialog closes.
Option Strict Off
Option Explicit On

Imports VELRELIA.Ressources
Imports VELRELIA.Environnement
Imports VELRELIA.Affichage
Imports System.Resources
Imports System.Windows.Forms

Public Class MessageBox

    ''' <summary>
    ''' Form passed to the first constructor; when set, Show creates a FormGlass on it and keeps it
    ''' shown for as long as the dialog is open. It is separate from the owner argument of Show,
    ''' which only becomes the dialog's owner window.
    ''' </summary>
    Private _owner As System.Windows.Forms.Form = Nothing
    ''' <summary>
    ''' Zero, the default, keeps the designer fonts; any other value becomes the point size of the
    ''' text, the four buttons and the check box.
    ''' </summary>
    Private _FontSize As Single
    Private _BorderStyle As System.Windows.Forms.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
    Private _BackColor As System.Drawing.Color = SystemColors.Control
    Private _ImagePerso As System.Drawing.Image
    Private _NomEtablissement As String
    Private _Code2p5 As String
    ''' <summary>
    ''' Non-empty values replace the localized label on the matching button after the buttons
    ''' argument has been applied; they change only the text, never the visibility or the
    ''' DialogResult of that button.
    ''' </summary>
    Private _TextButton1 As String
    Private _TextButton2 As String
    Private _TextButton3 As String
    Private _TextCheckBox As String
    ''' <summary>
    ''' Non-empty text shows the detail button and fills the form's detail text box; empty text
    ''' hides the button and clears the box.
    ''' </summary>
    Private _TextDetail As String
    ''' <summary>
    ''' Zero leaves the form's own TimeBeforeClose untouched; any other value is copied to the form.
    ''' </summary>
    Private _TimeBeforeClose As Integer
    ''' <summary>
    ''' Works both ways: it sets the check box's initial state, and it is overwritten with the final
    ''' state when the dialog closes, but only for dialogs that show the check box.
    ''' </summary>
    Private _ValueCheckBox As Boolean
    ''' <summary>
    ''' Gates NomEtablissement and Code2p5 as well: all three reach the form only when this is
    ''' non-empty.
    ''' </summary>
    Private _VersionTS As String

    ''' <summary>
    ''' With this constructor every dialog also gets a FormGlass created on ownerForm; the
    ''' parameterless one leaves _owner Nothing.
    ''' </summary>
    Sub New(ByVal ownerForm As Form)

        _owner = ownerForm

    End Sub

    Sub New()

    End Sub

    Public Property FontSize() As Single
        Get
            Return _FontSize
        End Get
        Set(ByVal Value As Single)
            _FontSize = Value
        End Set
    End Property

    Public Property BorderStyle() As System.Windows.Forms.FormBorderStyle
        Get
            Return _BorderStyle
        End Get
        Set(ByVal Value As System.Windows.Forms.FormBorderStyle)
            _BorderStyle = Value
        End Set
    End Property

    Public Property BackColor() As System.Drawing.Color
        Get
            Return _BackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            _BackColor = Value
        End Set
    End Property

    Public Property ImagePerso() As System.Drawing.Image
        Get
            Return _ImagePerso
        End Get
        Set(ByVal Value As System.Drawing.Image)
            _ImagePerso = Value
        End Set
    End Property

    Public Property NomEtablissement() As String
        Get
            Return _NomEtablissement
        End Get
        Set(ByVal Value As String)
            _NomEtablissement = Value
        End Set
    End Property

    Public Property Code2p5() As String
        Get
            Return _Code2p5
        End Get
        Set(ByVal Value As String)
            _Code2p5 = Value
        End Set
    End Property

    Public Property TextButton1() As String
        Get
            Return _TextButton1
        End Get
        Set(ByVal Value As String)
            _TextButton1 = Value
        End Set
    End Property

    Public Property TextButton2() As String
        Get
            Return _TextButton2
        End Get
        Set(ByVal Value As String)
            _TextButton2 = Value
        End Set
    End Property

    Public Property TextButton3() As String
        Get
            Return _TextButton3
        End Get
        Set(ByVal Value As String)
            _TextButton3 = Value
        End Set
    End Property

    Public Property TextCheckBox() As String
        Get
            Return _TextCheckBox
        End Get
        Set(ByVal Value As String)
            _TextCheckBox = Value
        End Set
    End Property

    Public Property TextDetail() As String
        Get
            Return _TextDetail
        End Get
        Set(ByVal Value As String)
            _TextDetail = Value
        End Set
    End Property

    Public Property TimeBeforeClose() As Integer
        Get
            Return _TimeBeforeClose
        End Get
        Set(ByVal Value As Integer)
            _TimeBeforeClose = Value
        End Set
    End Property

    Public Property ValueCheckBox() As Boolean
        Get
            Return _ValueCheckBox
        End Get
        Set(ByVal Value As Boolean)
            _ValueCheckBox = Value
        End Set
    End Property

    Public Property VersionTS() As String
        Get
            Return _VersionTS
        End Get
        Set(ByVal Value As String)
            _VersionTS = Value
        End Set
    End Property

    ''' <summary>
    ''' Each shorter overload fills the missing arguments with owner Nothing, an empty caption, the
    ''' OK button, no icon, Button1 as default and no options, then calls the full overload.
    ''' </summary>
    Public Overloads Function Show(ByVal text As String) As System.Windows.Forms.DialogResult

        Return Show(Nothing, text, "", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None, System.Windows.Forms.MessageBoxDefaultButton.Button1, 0)

    End Function

    Public Overloads Function Show(ByVal owner As System.Windows.Forms.IWin32Window, ByVal text As String) As System.Windows.Forms.DialogResult

        Return Show(owner, text, "", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None, System.Windows.Forms.MessageBoxDefaultButton.Button1, 0)

    End Function

    Public Overloads Function Show(ByVal text As String, ByVal caption As String) As System.Windows.Forms.DialogResult

        Return Show(Nothing, text, caption, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None, System.Windows.Forms.MessageBoxDefaultButton.Button1, 0)

    End Function

    Public Overloads Function Show(ByVal owner As System.Windows.Forms.IWin32Window, ByVal text As String, ByVal caption As String) As System.Windows.Forms.DialogResult

        Return Show(owner, text, caption, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None, System.Windows.Forms.MessageBoxDefaultButton.Button1, 0)

    End Function

    Public Overloads Function Show(ByVal text As String, ByVal caption As String, ByVal buttons As System.Windows.Forms.MessageBoxButtons) As System.Windows.Forms.DialogResult

        Return Show(Nothing, text, caption, buttons, System.Windows.Forms.MessageBoxIcon.None, System.Windows.Forms.MessageBoxDefaultButton.Button1, 0)

    End Function

    Public Overloads Function Show(ByVal owner As System.Windows.Forms.IWin32Window, ByVal text As String, ByVal caption As String, ByVal buttons As System.Windows.Forms.MessageBoxButtons) As System.Windows.Forms.DialogResult

        Return Show(owner, text, caption, buttons, System.Windows.Forms.MessageBoxIcon.None, System.Windows.Forms.MessageBoxDefaultButton.Button1, 0)

    End Function

    Public Overloads Function Show(ByVal text As String, ByVal caption As String, ByVal buttons As System.Windows.Forms.MessageBoxButtons, ByVal icon As System.Windows.Forms.MessageBoxIcon) As System.Windows.Forms.DialogResult

        Return Show(Nothing, text, caption, buttons, icon, System.Windows.Forms.MessageBoxDefaultButton.Button1, 0)

    End Function

    Public Overloads Function Show(ByVal owner As System.Windows.Forms.IWin32Window, ByVal text As String, ByVal caption As String, ByVal buttons As System.Windows.Forms.MessageBoxButtons, ByVal icon As System.Windows.Forms.MessageBoxIcon) As System.Windows.Forms.DialogResult

        Return Show(owner, text, caption, buttons, icon, System.Windows.Forms.MessageBoxDefaultButton.Button1, 0)

    End Function

    Public Overloads Function Show(ByVal text As String, ByVal caption As String, ByVal buttons As System.Windows.Forms.MessageBoxButtons, ByVal icon As System.Windows.Forms.MessageBoxIcon, ByVal defaultButton As System.Windows.Forms.MessageBoxDefaultButton) As System.Windows.Forms.DialogResult

        Return Show(Nothing, text, caption, buttons, icon, defaultButton, 0)

    End Function

    Public Overloads Function Show(ByVal owner As System.Windows.Forms.IWin32Window, ByVal text As String, ByVal caption As String, ByVal buttons As System.Windows.Forms.MessageBoxButtons, ByVal icon As System.Windows.Forms.MessageBoxIcon, ByVal defaultButton As System.Windows.Forms.MessageBoxDefaultButton) As System.Windows.Forms.DialogResult

        Return Show(owner, text, caption, buttons, icon, defaultButton, 0)

    End Function

    Public Overloads Function Show(ByVal text As String, ByVal caption As String, ByVal buttons As System.Windows.Forms.MessageBoxButtons, ByVal icon As System.Windows.Forms.MessageBoxIcon, ByVal defaultButton As System.Windows.Forms.MessageBoxDefaultButton, ByVal options As System.Windows.Forms.MessageBoxOptions) As System.Windows.Forms.DialogResult

        Return Show(Nothing, text, caption, buttons, icon, defaultButton, options)

    End Function

    ''' <summary>
    ''' One new frmMessageBox is built per call, so no state leaks between dialogs except through
    ''' this instance's properties. Order matters: the buttons Select Case sets default labels that
    ''' the TextButton properties then override, and the icon Select Case runs before ImagePerso,
    ''' which hides whatever standard icon was chosen.
    ''' </summary>
    Public Overloads Function Show(ByVal owner As System.Windows.Forms.IWin32Window, ByVal text As String, ByVal caption As String, ByVal buttons As System.Windows.Forms.MessageBoxButtons, ByVal icon As System.Windows.Forms.MessageBoxIcon, ByVal defaultButton As System.Windows.Forms.MessageBoxDefaultButton, ByVal options As System.Windows.Forms.MessageBoxOptions) As System.Windows.Forms.DialogResult

        Dim fMessageBox As New frmMessageBox
        ' Button labels come from the VELRELIA.Ressources.MessageBox resources, looked up for the
        ' current UI culture. GetString returns Nothing for a missing key.
        Dim rm As New ResourceManager("VELRELIA.Ressources.MessageBox", GetType(VELRELIA.Ressources.Ressources).Assembly)

        ' With FontSize 12, the label, all four buttons and the check box each get a new 12-point
        ' font in the family they already had; the detail button borrows cmdBouton1's family.
        If Not _FontSize = 0 Then
            Dim fFontLabel As New System.Drawing.Font(fMessageBox.lblText.Font.FontFamily, _FontSize)
            Dim fFontButton As New System.Drawing.Font(fMessageBox.cmdBouton1.Font.FontFamily, _FontSize)
            Dim fFontCheckBox As New System.Drawing.Font(fMessageBox.CheckBox1.Font.FontFamily, _FontSize)
            fMessageBox.lblText.Font = fFontLabel
            fMessageBox.cmdBouton1.Font = fFontButton
            fMessageBox.cmdBouton2.Font = fFontButton
            fMessageBox.cmdBouton3.Font = fFontButton
            fMessageBox.cmdDetail.Font = fFontButton
            fMessageBox.CheckBox1.Font = fFontCheckBox
        End If

        fMessageBox.FormBorderStyle = _BorderStyle
        fMessageBox.BackColor = _BackColor

        ' In VB a string that is Nothing compares equal to an empty string, so unset string
        ' properties count as empty here and in the tests below.
        If Not _VersionTS = "" Then
            fMessageBox.NomEtablissement = _NomEtablissement
            fMessageBox.Code2p5 = _Code2p5
            fMessageBox.VersionTS = _VersionTS
        End If

        If Not _TimeBeforeClose = 0 Then
            fMessageBox.TimeBeforeClose = _TimeBeforeClose
        End If

        If Not _TextDetail = "" Then
            fMessageBox.cmdDetail.Visible = True
            fMessageBox.txtDetail.Text = _TextDetail
        Else
            fMessageBox.cmdDetail.Visible = False
            fMessageBox.txtDetail.Text = ""
        End If

        ' The Closed handler is attached only here, so ValueCheckBox changes only for dialogs that
        ' show the check box; it is attached to this call's own form, so handlers do not
        ' accumulate across calls.
        If Not _TextCheckBox = "" Then
            fMessageBox.CheckBox1.Visible = True
            fMessageBox.CheckBox1.Text = _TextCheckBox
            fMessageBox.CheckBox1.Checked = _ValueCheckBox
            AddHandler fMessageBox.Closed, AddressOf fMessageBox_Closed
        Else
            fMessageBox.CheckBox1.Visible = False
            fMessageBox.CheckBox1.Text = ""
        End If

        fMessageBox.lblText.Text = text
        fMessageBox.Text = caption

        ' Each case sets the label, visibility and DialogResult of each button; a button with a
        ' DialogResult closes the modal form with that value when clicked. Unused buttons are
        ' hidden and return None, and a value outside these six cases leaves the designer's
        ' buttons as they are.
        Select Case buttons
            Case MessageBoxButtons.AbortRetryIgnore
                fMessageBox.cmdBouton1.Text = rm.GetString("sAbort")
                fMessageBox.cmdBouton2.Text = rm.GetString("sRetry")
                fMessageBox.cmdBouton3.Text = rm.GetString("sIgnore")
                fMessageBox.cmdBouton1.Visible = True
                fMessageBox.cmdBouton2.Visible = True
                fMessageBox.cmdBouton3.Visible = True
                fMessageBox.cmdBouton1.DialogResult = System.Windows.Forms.DialogResult.Abort
                fMessageBox.cmdBouton2.DialogResult = System.Windows.Forms.DialogResult.Retry
                fMessageBox.cmdBouton3.DialogResult = System.Windows.Forms.DialogResult.Ignore
                ' Called only for AbortRetryIgnore and YesNo, the multi-button sets without a
                ' Cancel button; reading Handle creates the form's window handle before it is
                ' shown.
                VELRELIA.Affichage.Affichage.DisabledX(fMessageBox.Handle.ToInt32)
            Case MessageBoxButtons.OK
                fMessageBox.cmdBouton1.Text = rm.GetString("sOK")
                fMessageBox.cmdBouton2.Text = ""
                fMessageBox.cmdBouton3.Text = ""
                fMessageBox.cmdBouton1.Visible = True
                fMessageBox.cmdBouton2.Visible = False
                fMessageBox.cmdBouton3.Visible = False
                fMessageBox.cmdBouton1.DialogResult = System.Windows.Forms.DialogResult.OK
                fMessageBox.cmdBouton2.DialogResult = System.Windows.Forms.DialogResult.None
                fMessageBox.cmdBouton3.DialogResult = System.Windows.Forms.DialogResult.None
            Case MessageBoxButtons.OKCancel
                fMessageBox.cmdBouton1.Text = rm.GetString("sOK")
                fMessageBox.cmdBouton2.Text = rm.GetString("sCancel")
                fMessageBox.cmdBouton3.Text = ""
                fMessageBox.cmdBouton1.Visible = True
                fMessageBox.cmdBouton2.Visible = True
                fMessageBox.cmdBouton3.Visible = False
                fMessageBox.cmdBouton1.DialogResult = System.Windows.Forms.DialogResult.OK
                fMessageBox.cmdBouton2.DialogResult = System.Windows.Forms.DialogResult.Cancel
                fMessageBox.cmdBouton3.DialogResult = System.Windows.Forms.DialogResult.None
            Case MessageBoxButtons.RetryCancel
                fMessageBox.cmdBouton1.Text = rm.GetString("sRetry")
                fMessageBox.cmdBouton2.Text = rm.GetString("sCancel")
                fMessageBox.cmdBouton3.Text = ""
                fMessageBox.cmdBouton1.Visible = True
                fMessageBox.cmdBouton2.Visible = True
                fMessageBox.cmdBouton3.Visible = False
                fMessageBox.cmdBouton1.DialogResult = System.Windows.Forms.DialogResult.Retry
                fMessageBox.cmdBouton2.DialogResult = System.Windows.Forms.DialogResult.Cancel
                fMessageBox.cmdBouton3.DialogResult = System.Windows.Forms.DialogResult.None
            Case MessageBoxButtons.YesNo
                fMessageBox.cmdBouton1.Text = rm.GetString("sYes")
                fMessageBox.cmdBouton2.Text = rm.GetString("sNo")
                fMessageBox.cmdBouton3.Text = ""
                fMessageBox.cmdBouton1.Visible = True
                fMessageBox.cmdBouton2.Visible = True
                fMessageBox.cmdBouton3.Visible = False
                fMessageBox.cmdBouton1.DialogResult = System.Windows.Forms.DialogResult.Yes
                fMessageBox.cmdBouton2.DialogResult = System.Windows.Forms.DialogResult.No
                fMessageBox.cmdBouton3.DialogResult = System.Windows.Forms.DialogResult.None
                VELRELIA.Affichage.Affichage.DisabledX(fMessageBox.Handle.ToInt32)
            Case MessageBoxButtons.YesNoCancel
                fMessageBox.cmdBouton1.Text = rm.GetString("sYes")
                fMessageBox.cmdBouton2.Text = rm.GetString("sNo")
                fMessageBox.cmdBouton3.Text = rm.GetString("sCancel")
                fMessageBox.cmdBouton1.Visible = True
                fMessageBox.cmdBouton2.Visible = True
                fMessageBox.cmdBouton3.Visible = True
                fMessageBox.cmdBouton1.DialogResult = System.Windows.Forms.DialogResult.Yes
                fMessageBox.cmdBouton2.DialogResult = System.Windows.Forms.DialogResult.No
                fMessageBox.cmdBouton3.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End Select

        ' For example, YesNo with TextButton1 set to Save shows Save beside the localized No, and
        ' Save still returns DialogResult.Yes.
        If Not _TextButton1 = "" Then
            fMessageBox.cmdBouton1.Text = _TextButton1
        End If

        If Not _TextButton2 = "" Then
            fMessageBox.cmdBouton2.Text = _TextButton2
        End If

        If Not _TextButton3 = "" Then
            fMessageBox.cmdBouton3.Text = _TextButton3
        End If

        ' Every icon picture box is hidden first, so at most one is visible after the selection
        ' below.
        fMessageBox.imgAsterisk.Visible = False
        fMessageBox.imgError.Visible = False
        fMessageBox.imgExclamation.Visible = False
        fMessageBox.imgHand.Visible = False
        fMessageBox.imgInformation.Visible = False
        fMessageBox.imgQuestion.Visible = False
        fMessageBox.imgStop.Visible = False
        fMessageBox.imgWarning.Visible = False
        fMessageBox.imgPerso.Visible = False

        ' Error, Hand and Stop share one enum value, as do Warning and Exclamation, and
        ' Information and Asterisk, so those aliases land in these cases; Warning shows
        ' imgExclamation. None shows no icon, and imgAsterisk, imgHand, imgStop and imgWarning are
        ' never made visible here.
        Select Case icon
            Case MessageBoxIcon.Error
                fMessageBox.imgError.Visible = True
            Case MessageBoxIcon.Warning
                fMessageBox.imgExclamation.Visible = True
            Case MessageBoxIcon.Information
                fMessageBox.imgInformation.Visible = True
            Case MessageBoxIcon.Question
                fMessageBox.imgQuestion.Visible = True
        End Select

        ' A custom image takes precedence over any standard icon chosen above.
        If Not _ImagePerso Is Nothing Then
            fMessageBox.imgAsterisk.Visible = False
            fMessageBox.imgError.Visible = False
            fMessageBox.imgExclamation.Visible = False
            fMessageBox.imgHand.Visible = False
            fMessageBox.imgInformation.Visible = False
            fMessageBox.imgQuestion.Visible = False
            fMessageBox.imgStop.Visible = False
            fMessageBox.imgWarning.Visible = False
            fMessageBox.imgPerso.Visible = True
            fMessageBox.imgPerso.Image = _ImagePerso
        End If

        ' AcceptButton decides which button the Enter key presses.
        Select Case defaultButton
            Case MessageBoxDefaultButton.Button1
                fMessageBox.AcceptButton = fMessageBox.cmdBouton1
            Case MessageBoxDefaultButton.Button2
                fMessageBox.AcceptButton = fMessageBox.cmdBouton2
            Case MessageBoxDefaultButton.Button3
                fMessageBox.AcceptButton = fMessageBox.cmdBouton3
        End Select

        ' The options are matched as a whole value, so a combination such as RightAlign Or
        ' RtlReading matches no case; DefaultDesktopOnly and ServiceNotification are accepted but
        ' change nothing.
        Select Case options
            Case MessageBoxOptions.RightAlign
                fMessageBox.lblText.TextAlign = ContentAlignment.TopRight
            Case MessageBoxOptions.RtlReading
                fMessageBox.RightToLeftLayout = True
            Case MessageBoxOptions.DefaultDesktopOnly
            Case MessageBoxOptions.ServiceNotification
        End Select


        ' The FormGlass lives only for the duration of the modal dialog: it is shown before
        ' ShowDialog and closed once ShowDialog returns.
        Dim fGlass As FormGlass = Nothing
        If Not _owner Is Nothing Then
            fGlass = New FormGlass(_owner)
            fGlass.Show()
        End If

        ' ShowDialog blocks until the dialog is closed; assigning to Show sets this function's
        ' return value.
        If owner Is Nothing Then
            Show = fMessageBox.ShowDialog
        Else
            Show = fMessageBox.ShowDialog(owner)
        End If

        If Not fGlass Is Nothing Then
            fGlass.Close()
        End If

    End Function

    ''' <summary>
    ''' Reads the check box from the closing form itself, the sender, so ValueCheckBox holds the
    ''' user's last choice once Show returns.
    ''' </summary>
    Private Sub fMessageBox_Closed(ByVal sender As Object, ByVal e As System.EventArgs)
        _ValueCheckBox = CType(sender, frmMessageBox).CheckBox1.Checked
    End Sub

End Class
