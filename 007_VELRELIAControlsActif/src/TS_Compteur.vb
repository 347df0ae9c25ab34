''' <summary>
''' A counter control that shows a caption label beside a larger value label. The count is held as
''' an Integer but is read and written through the String property Valeur, so every change passes
''' through its setter and refreshes lblCompteur. Incrementer and RAZ work only through Valeur.
''' Resizing splits the width between the two labels and scales their fonts from the height. Font
''' and back-colour changes are passed on to the labels.
''' </summary>
Public Class TS_Compteur

    Public Sub New()
        InitializeComponent()
    End Sub

    Property Libelle() As String
        Get
            Return lblLibelle.Text
        End Get
        Set(ByVal Value As String)
            lblLibelle.Text = Value
        End Set
    End Property

    Private _Valeur As Integer
    ''' <summary>
    ''' The setter converts the incoming text to an Integer with Visual Basic's implicit conversion,
    ''' so numeric text such as "12" is accepted and non-numeric text raises a conversion error
    ''' before _Valeur or the label changes.
    ''' </summary>
    Property Valeur() As String
        Get
            Return _Valeur
        End Get
        Set(ByVal Value As String)
            Dim n As Integer

            n = Value
            _Valeur = n

            lblCompteur.Text = _Valeur
        End Set
    End Property

    Private _BackColorCompteur As System.Drawing.Color
    Property BackColorCompteur() As System.Drawing.Color
        Get
            Return _BackColorCompteur
        End Get
        Set(ByVal Value As System.Drawing.Color)
            _BackColorCompteur = Value
            lblCompteur.BackColor = _BackColorCompteur
        End Set
    End Property

    Private _ForeColorCompteur As System.Drawing.Color
    Property ForeColorCompteur() As System.Drawing.Color
        Get
            Return _ForeColorCompteur
        End Get
        Set(ByVal Value As System.Drawing.Color)
            _ForeColorCompteur = Value
            lblCompteur.ForeColor = _ForeColorCompteur
        End Set
    End Property


    Private Sub TS_Compteur_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

        lblLibelle.Height = Me.Height
        ' The caption takes two thirds of the width plus 15 and the counter one third, starting
        ' where the caption ends: for Width 300 the caption is 215 wide and the counter 100 wide
        ' at x=215.
        lblLibelle.Width = (Me.Width \ 3) * 2 + 15
        lblCompteur.Height = Me.Height
        lblCompteur.Width = Me.Width \ 3

        lblCompteur.Left = lblLibelle.Width

        ' Font sizes follow the height, with the counter at 1.5 times the caption: Height 40 gives
        ' 20 and 30.
        Dim s As Single = Me.Height / 2

        lblLibelle.Font = New System.Drawing.Font(Me.Font.FontFamily, s, lblLibelle.Font.Style)
        lblCompteur.Font = New System.Drawing.Font(Me.Font.FontFamily, s * 3 / 2, lblCompteur.Font.Style)
    End Sub

    Private Sub TS_Compteur_BackColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.BackColorChanged
        Dim ctrl

        For Each ctrl In Me.Controls
            ctrl.BackColor = Me.BackColor
        Next

        ' The loop also recolours lblCompteur, so this must come after it to keep the counter
        ' black.
        lblCompteur.BackColor = Drawing.Color.Black

    End Sub

    Private Sub TS_Compteur_FontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.FontChanged
        ' Only the family changes; each label keeps the size set in Resize and its own style.
        lblLibelle.Font = New Drawing.Font(Me.Font.FontFamily, lblLibelle.Font.Size, lblLibelle.Font.Style)
        lblCompteur.Font = New Drawing.Font(Me.Font.FontFamily, lblCompteur.Font.Size, lblCompteur.Font.Style)
    End Sub

    Public Sub Incrementer(ByVal Qte As Integer)
        ' Valeur is text, so "5" + 1 is evaluated numerically and gives 6, which the setter turns
        ' back into an Integer.
        Me.Valeur = Me.Valeur + Qte
    End Sub
    Public Sub Incrementer()
        Incrementer(1)
    End Sub
    Public Sub RAZ()
        Me.Valeur = 0
    End Sub
End Class
