''' <summary>
''' A user control that stands for one borne. It stores the bus addresses of up to three readers,
''' displays and printers plus a totaliser, and each setter mirrors its address into a matching
''' label. It also counts meals by type of host through AjouterRepas and RetirerRepas, and
''' TotalRepas sums those counts. The on/off state is kept in _Active, is shown by a switch, and is
''' mirrored as a green or red light. The detail button toggles the control between a compact size
''' and an expanded size.
''' </summary>
Public Class TS_Borne

#Region " Champs "

    Private _Application As VELRELIA.[Global].Appli
    Private _Lecteur1 As Integer
    Private _Lecteur2 As Integer
    Private _Lecteur3 As Integer
    Private _LecteurAssocie2 As Integer
    Private _LecteurAssocie3 As Integer
    Private _Afficheur1 As Integer
    Private _Afficheur2 As Integer
    Private _Afficheur3 As Integer
    Private _Imprimante1 As Integer
    Private _Imprimante2 As Integer
    Private _Imprimante3 As Integer
    Private _Totalisateur As Integer
    ''' <summary>
    ''' Starts True, so a new control counts as on until Active is set or the user moves the switch.
    ''' </summary>
    Private _Active As Boolean = True
    Private _Numero As Integer
    ''' <summary>
    ''' Held as a plain Object. Nothing in this class reads it, so its type is up to the caller.
    ''' </summary>
    Private _PassageEnCours As Object

    Private _TotalEleves As Integer
    Private _TotalCommensaux As Integer
    Private _TotalStagiaires As Integer
    Private _TotalJetables As Integer
    Private _CompteurPassages As Integer
    ''' <summary>
    ''' Only stored here. No code in this class compares it with the clock.
    ''' </summary>
    Private _TickLastPassage As Long

#End Region

#Region " Enum "

    Public Enum Etat
        Inactif = 0
        Actif = 1
        HS = 2
    End Enum

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

#Region " Propriétés "

    Public Property Application() As VELRELIA.[Global].Appli
        Get
            Return _Application
        End Get
        Set(ByVal Value As VELRELIA.[Global].Appli)
            _Application = Value
            ' A ResourceManager is built on each set. It reads the "VELRELIA.Ressources.Appli"
            ' resource set from the assembly that holds Ressources and uses the value's string
            ' form as the key.
            Dim Ressources As New System.Resources.ResourceManager("VELRELIA.Ressources.Appli", GetType(VELRELIA.Ressources.Ressources).Assembly)
            Me.lblAppli.Text = CStr(Ressources.GetObject(CStr(Value)))
        End Set
    End Property

    ''' <summary>
    ''' Each address setter stores the value and writes it into its own Adr label. The labels stay
    ''' current only while the fields are changed through these properties.
    ''' </summary>
    Public Property Lecteur1() As Integer
        Get
            Return _Lecteur1
        End Get
        Set(ByVal Value As Integer)
            _Lecteur1 = Value
            Me.AdrL1.Text = CStr(_Lecteur1)
        End Set

    End Property
    Public Property Lecteur2() As Integer
        Get
            Return _Lecteur2
        End Get
        Set(ByVal Value As Integer)
            _Lecteur2 = Value
            Me.AdrL2.Text = CStr(_Lecteur2)
        End Set
    End Property
    Public Property Lecteur3() As Integer
        Get
            Return _Lecteur3
        End Get
        Set(ByVal Value As Integer)
            _Lecteur3 = Value
            Me.AdrL3.Text = CStr(_Lecteur3)
        End Set
    End Property
    ''' <summary>
    ''' The associated readers are stored only. They are shown in no label and IsContain ignores
    ''' them.
    ''' </summary>
    Public Property LecteurAssocie2() As Integer
        Get
            Return _LecteurAssocie2
        End Get
        Set(ByVal Value As Integer)
            _LecteurAssocie2 = Value
        End Set
    End Property
    Public Property LecteurAssocie3() As Integer
        Get
            Return _LecteurAssocie3
        End Get
        Set(ByVal Value As Integer)
            _LecteurAssocie3 = Value
        End Set
    End Property
    Public Property Afficheur1() As Integer
        Get
            Return _Afficheur1
        End Get
        Set(ByVal Value As Integer)
            _Afficheur1 = Value
            Me.AdrA1.Text = CStr(_Afficheur1)
        End Set
    End Property
    Public Property Afficheur2() As Integer
        Get
            Return _Afficheur2
        End Get
        Set(ByVal Value As Integer)
            _Afficheur2 = Value
            Me.AdrA2.Text = CStr(_Afficheur2)
        End Set
    End Property
    Public Property Afficheur3() As Integer
        Get
            Return _Afficheur3
        End Get
        Set(ByVal Value As Integer)
            _Afficheur3 = Value
            Me.AdrA3.Text = CStr(_Afficheur3)
        End Set
    End Property
    Public Property Imprimante1() As Integer
        Get
            Return _Imprimante1
        End Get
        Set(ByVal Value As Integer)
            _Imprimante1 = Value
            Me.AdrP1.Text = CStr(_Imprimante1)
        End Set
    End Property
    Public Property Imprimante2() As Integer
        Get
            Return _Imprimante2
        End Get
        Set(ByVal Value As Integer)
            _Imprimante2 = Value
            Me.AdrP2.Text = CStr(_Imprimante2)
        End Set
    End Property
    Public Property Imprimante3() As Integer
        Get
            Return _Imprimante3
        End Get
        Set(ByVal Value As Integer)
            _Imprimante3 = Value
            Me.AdrP3.Text = CStr(_Imprimante3)
        End Set
    End Property

    Public Property Totalisateur() As Integer
        Get
            Return _Totalisateur
        End Get
        Set(ByVal Value As Integer)
            _Totalisateur = Value
            Me.AdrT1.Text = CStr(_Totalisateur)
        End Set
    End Property

    Public Property Active() As Boolean
        Get
            Return _Active
        End Get
        Set(ByVal Value As Boolean)
            _Active = Value
            ' Pushes the state into the switch so the display matches. Switch_ValueChanged also
            ' writes _Active when the user toggles it.
            Me.Switch.Value.AsBoolean = Value
        End Set
    End Property

    Public Property Numero() As Integer
        Get
            Return _Numero
        End Get
        Set(ByVal Value As Integer)
            _Numero = Value
            ' For example, Numero = 4 shows "Borne 4".
            Me.lblBorne.Text = "Borne " & _Numero
        End Set
    End Property

    Public Property PassageEnCours() As Object
        Get
            Return _PassageEnCours
        End Get
        Set(ByVal Value As Object)
            _PassageEnCours = Value
        End Set
    End Property

    Public Property TotalEleves() As Integer
        Get
            Return _TotalEleves
        End Get
        Set(ByVal Value As Integer)
            _TotalEleves = Value
        End Set
    End Property
    Public Property TotalCommensaux() As Integer
        Get
            Return _TotalCommensaux
        End Get
        Set(ByVal Value As Integer)
            _TotalCommensaux = Value
        End Set
    End Property

    Public Property TotalStagiaires() As Integer
        Get
            Return _TotalStagiaires
        End Get
        Set(ByVal Value As Integer)
            _TotalStagiaires = Value
        End Set
    End Property
    Public Property TotalJetables() As Integer
        Get
            Return _TotalJetables
        End Get
        Set(ByVal Value As Integer)
            _TotalJetables = Value
        End Set
    End Property

    ''' <summary>
    ''' Computed on every read, never stored. For example, 10 pupils + 3 commensaux + 2 trainees + 0
    ''' jetables gives 15.
    ''' </summary>
    Public ReadOnly Property TotalRepas() As Integer
        Get
            Return _TotalEleves + _TotalCommensaux + _TotalStagiaires + _TotalJetables
        End Get
    End Property

    Public Property CompteurPassages() As Integer
        Get
            Return _CompteurPassages
        End Get
        Set(ByVal Value As Integer)
            _CompteurPassages = Value
        End Set
    End Property

    Public Property TickLastPassage() As Long
        Get
            Return _TickLastPassage
        End Get
        Set(ByVal Value As Long)
            _TickLastPassage = Value
        End Set
    End Property

#End Region

#Region " Méthodes "

    ''' <summary>
    ''' Checks only the three main reader addresses. When none match, the function ends without a
    ''' Return, so Visual Basic gives the default False.
    ''' </summary>
    Public Function IsContain(ByVal adr As Integer) As Boolean
        If _Lecteur1 = adr Or _Lecteur2 = adr Or _Lecteur3 = adr Then
            Return True
        End If
    End Function

    ''' <summary>
    ''' Records one passage: it increments the total for the host type, then CompteurPassages. A
    ''' TypeHote outside the three cases still counts as a passage but changes no total.
    ''' TotalJetables is never touched here, only through its setter.
    ''' </summary>
    Public Sub AjouterRepas(ByVal TypeHote As VELRELIA.[Global].TypeHote)
        Select Case TypeHote
            Case VELRELIA.[Global].TypeHote.Commensal
                _TotalCommensaux += 1
            Case VELRELIA.[Global].TypeHote.Eleve
                _TotalEleves += 1
            Case VELRELIA.[Global].TypeHote.Stagiaire
                _TotalStagiaires += 1
        End Select
        _CompteurPassages += 1
    End Sub

    ''' <summary>
    ''' Undoes one AjouterRepas with the same type mapping. Only CompteurPassages is held at zero or
    ''' above; the per-type totals have no such check.
    ''' </summary>
    Public Sub RetirerRepas(ByVal TypeHote As VELRELIA.[Global].TypeHote)
        Select Case TypeHote
            Case VELRELIA.[Global].TypeHote.Commensal
                _TotalCommensaux -= 1
            Case VELRELIA.[Global].TypeHote.Eleve
                _TotalEleves -= 1
            Case VELRELIA.[Global].TypeHote.Stagiaire
                _TotalStagiaires -= 1
        End Select
        If _CompteurPassages > 0 Then
            _CompteurPassages -= 1
        End If
    End Sub

#End Region

#Region " Evènements "

    Private Sub TS_Borne_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The compact size on load is the same size cmdDetail_Click uses to collapse the control.
        Me.Size = New Size(170, 80)
    End Sub

    Private Sub Switch_ValueChanged(ByVal sender As Object, ByVal e As Iocomp.Classes.ValueBooleanEventArgs) Handles Switch.ValueChanged
        ' The red light is derived from the green one, so exactly one of them is visible. _Active
        ' is written directly rather than through Active, so the switch is not set again from
        ' inside its own handler.
        Me.imgFeuVert.Visible = Switch.Value.AsBoolean
        Me.imgFeuRouge.Visible = Not imgFeuVert.Visible
        _Active = Switch.Value.AsBoolean
    End Sub

    Private Sub cmdDetail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDetail.Click
        ' The height decides the toggle. Anything below 160 counts as compact and expands to
        ' 290×165. Because 165 is not below 160, the next click collapses the control back to
        ' 170×80.
        If Me.Height < 160 Then
            Me.Size = New Size(290, 165)
        Else
            Me.Size = New Size(170, 80)
        End If
    End Sub

#End Region

End Class
