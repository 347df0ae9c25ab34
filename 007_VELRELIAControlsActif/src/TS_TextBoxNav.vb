' Wraps an Infragistics masked editor (txt) with a previous and a next button placed on its right.
' The properties pass straight through to the editor, or to both buttons. Button clicks surface
' only as the Precedent and Suivant events, so the host decides what moving means. The layout is
' recomputed on load and on every resize.
Imports Infragistics.Win

Public Class TS_TextBoxNav

#Region " ********** EVENT Public ********** "

    ''' <summary>
    ''' Raised with no arguments by the previous button; Suivant is raised the same way by the next
    ''' button.
    ''' </summary>
    Public Event Precedent()
    Public Event Suivant()

#End Region

#Region " ********** PROPRIÉTÉS publiques ********** "

    Public Property Appearance() As AppearanceBase
        Get
            Return txt.Appearance
        End Get
        Set(ByVal value As AppearanceBase)
            txt.Appearance = value
        End Set
    End Property

    ''' <summary>
    ''' The getter reads only cmdPrecedent, while the setter changes both buttons, so the two stay
    ''' in step only when set through here.
    ''' </summary>
    Public Property ButtonEnabled() As Boolean
        Get
            Return Me.cmdPrecedent.Enabled
        End Get
        Set(ByVal value As Boolean)
            Me.cmdPrecedent.Enabled = value
            Me.cmdSuivant.Enabled = value
        End Set
    End Property

    Public Property DisplayMode() As UltraWinMaskedEdit.MaskMode
        Get
            Return txt.DisplayMode
        End Get
        Set(ByVal value As UltraWinMaskedEdit.MaskMode)
            txt.DisplayMode = value
        End Set
    End Property

    Public Property EditAs() As UltraWinMaskedEdit.EditAsType
        Get
            Return txt.EditAs
        End Get
        Set(ByVal value As UltraWinMaskedEdit.EditAsType)
            txt.EditAs = value
        End Set
    End Property

    ''' <summary>
    ''' Shadows the control's own Enabled so that only the editor is toggled; the buttons are
    ''' handled by ButtonEnabled.
    ''' </summary>
    Public Overloads Property Enabled() As Boolean
        Get
            Return txt.Enabled
        End Get
        Set(ByVal value As Boolean)
            txt.Enabled = value
        End Set
    End Property

    Public Property InputMask() As String
        Get
            Return Me.txt.InputMask
        End Get
        Set(ByVal value As String)
            Me.txt.InputMask = value
        End Set
    End Property

    ''' <summary>
    ''' Shadows the user control's Text so reads and writes go to the editor's content.
    ''' </summary>
    Public Overloads Property Text() As String
        Get
            Return Me.txt.Text
        End Get
        Set(ByVal value As String)
            Me.txt.Text = value
        End Set
    End Property

#End Region

#Region " ********** Event form ********** "

    Private Sub TS_TextBoxNav_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PosControls()
    End Sub

    Private Sub TS_TextBoxNav_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        PosControls()
    End Sub

#End Region

#Region " ********** Controls ********** "

    Private Sub cmdPrecedent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrecedent.Click
        RaiseEvent Precedent()
    End Sub

    Private Sub cmdSuivant_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSuivant.Click
        RaiseEvent Suivant()
    End Sub

    ''' <summary>
    ''' Positionne et redimensionne les controles sélon la taille du controls TS_TextBoxNav.
    ''' </summary>
    Private Sub PosControls()
        Me.SuspendLayout()
        ' The editor takes the width the buttons leave, e.g. width 200 with 25-pixel buttons gives
        ' an editor of 150, Precedent at 150 and Suivant at 175.
        txt.Width = Me.Width - cmdPrecedent.Width - cmdSuivant.Width
        cmdPrecedent.Left = txt.Width
        cmdSuivant.Left = txt.Width + cmdPrecedent.Width
        Me.ResumeLayout()
    End Sub

#End Region

End Class
