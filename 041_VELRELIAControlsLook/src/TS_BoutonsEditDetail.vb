''' <summary>
''' The Ajouter / Modifier / Supprimer / Valider / Annuler bar of the edit tabs. While viewing
''' (ModeEdit.Visu) it shows Ajouter, Modifier and Supprimer, each as its flag (Ajout,
''' Modification, Suppression) and its enabling (AjoutEnabled, ...) allow; while adding or
''' modifying it shows Valider and Annuler. A handler sets Cancel to refuse the step: an
''' Ajouter or Modifier refused stays in viewing, a Valider refused stays in editing.
''' </summary>
Public Class TS_BoutonsEditDetail
    Inherits System.Windows.Forms.UserControl

    Public Event AjouterClick()
    Public Event ModifierClick()
    Public Event SupprimerClick()
    Public Event ValiderClick()
    Public Event AnnulerClick()

    Friend WithEvents cmdAjouter As System.Windows.Forms.Button
    Friend WithEvents cmdModifier As System.Windows.Forms.Button
    Friend WithEvents cmdSupprimer As System.Windows.Forms.Button
    Friend WithEvents cmdValider As System.Windows.Forms.Button
    Friend WithEvents cmdAnnuler As System.Windows.Forms.Button
    Private WithEvents tmrFlash As System.Windows.Forms.Timer
    Private lblLock As System.Windows.Forms.Label

    Private _ModeEdit As ModeEdit = ModeEdit.Visu
    Private _Ajout As Boolean = True
    Private _Modification As Boolean = True
    Private _Suppression As Boolean = True
    Private _AjoutEnabled As Boolean = True
    Private _ModificationEnabled As Boolean = True
    Private _SuppressionEnabled As Boolean = True
    Private _Acces As Boolean = True
    Private _NbFlash As Integer

    ''' <summary>Set by a handler of the events to refuse the step.</summary>
    Public Property Cancel As Boolean

#Region "Contructeur"

    Public Sub New()
        Me.cmdAjouter = NouveauBouton("Ajouter")
        Me.cmdModifier = NouveauBouton("Modifier")
        Me.cmdSupprimer = NouveauBouton("Supprimer")
        Me.cmdValider = NouveauBouton("Valider")
        Me.cmdAnnuler = NouveauBouton("Annuler")
        Me.tmrFlash = New System.Windows.Forms.Timer With {.Interval = 150}
        Me.lblLock = New System.Windows.Forms.Label With {.Size = New System.Drawing.Size(11, 12), .Text = "  ", .Visible = False}
        Me.Controls.Add(Me.lblLock)
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Size = New System.Drawing.Size(78, 96)
        AfficheBoutons()
    End Sub

    Private Function NouveauBouton(ByVal Texte As String) As System.Windows.Forms.Button
        Dim cmd As New System.Windows.Forms.Button
        cmd.Name = "cmd" & Texte
        cmd.Text = Texte
        cmd.UseVisualStyleBackColor = True
        Me.Controls.Add(cmd)
        Return cmd
    End Function

#End Region

#Region "Property"

    Public Property ModeEdit() As ModeEdit
        Get
            Return _ModeEdit
        End Get
        Set(ByVal Value As ModeEdit)
            _ModeEdit = Value
            AfficheBoutons()
        End Set
    End Property

    Public Property Ajout() As Boolean
        Get
            Return _Ajout
        End Get
        Set(ByVal Value As Boolean)
            _Ajout = Value
            AfficheBoutons()
        End Set
    End Property

    Public Property Modification() As Boolean
        Get
            Return _Modification
        End Get
        Set(ByVal Value As Boolean)
            _Modification = Value
            AfficheBoutons()
        End Set
    End Property

    Public Property Suppression() As Boolean
        Get
            Return _Suppression
        End Get
        Set(ByVal Value As Boolean)
            _Suppression = Value
            AfficheBoutons()
        End Set
    End Property

    Public Property AjoutEnabled() As Boolean
        Get
            Return _AjoutEnabled
        End Get
        Set(ByVal Value As Boolean)
            _AjoutEnabled = Value
            AfficheBoutons()
        End Set
    End Property

    Public Property ModificationEnabled() As Boolean
        Get
            Return _ModificationEnabled
        End Get
        Set(ByVal Value As Boolean)
            _ModificationEnabled = Value
            AfficheBoutons()
        End Set
    End Property

    Public Property SuppressionEnabled() As Boolean
        Get
            Return _SuppressionEnabled
        End Get
        Set(ByVal Value As Boolean)
            _SuppressionEnabled = Value
            AfficheBoutons()
        End Set
    End Property

    Public Property TextAjouter() As String
        Get
            Return cmdAjouter.Text
        End Get
        Set(ByVal Value As String)
            cmdAjouter.Text = Value
        End Set
    End Property

    Public Property TextModifier() As String
        Get
            Return cmdModifier.Text
        End Get
        Set(ByVal Value As String)
            cmdModifier.Text = Value
        End Set
    End Property

    Public Property TextSupprimer() As String
        Get
            Return cmdSupprimer.Text
        End Get
        Set(ByVal Value As String)
            cmdSupprimer.Text = Value
        End Set
    End Property

    Public Property TextAnnuler() As String
        Get
            Return cmdAnnuler.Text
        End Get
        Set(ByVal Value As String)
            cmdAnnuler.Text = Value
        End Set
    End Property

#End Region

#Region "Fonction"

    ''' <summary>
    ''' Shows the buttons of the mode: Ajouter, Modifier, Supprimer while viewing, Valider and
    ''' Annuler while editing, stacked from the top in the control's height.
    ''' </summary>
    Public Sub AfficheBoutons()
        Dim Saisie As Boolean = (_ModeEdit = ModeEdit.Ajout OrElse _ModeEdit = ModeEdit.Modif)
        cmdAjouter.Visible = Not Saisie AndAlso _Ajout
        cmdModifier.Visible = Not Saisie AndAlso _Modification
        cmdSupprimer.Visible = Not Saisie AndAlso _Suppression
        cmdAjouter.Enabled = _AjoutEnabled AndAlso _Acces
        cmdModifier.Enabled = _ModificationEnabled AndAlso _Acces
        cmdSupprimer.Enabled = _SuppressionEnabled AndAlso _Acces
        cmdValider.Visible = Saisie
        cmdAnnuler.Visible = Saisie

        Dim Hauteur As Integer = Math.Max(1, Me.Height \ 3)
        Dim Y As Integer = 0
        For Each cmd As System.Windows.Forms.Button In New System.Windows.Forms.Button() {cmdAjouter, cmdModifier, cmdSupprimer, cmdValider, cmdAnnuler}
            If cmd.Visible Then
                cmd.SetBounds(0, Y, Me.Width, Hauteur - 2)
                Y += Hauteur
            End If
        Next
    End Sub

    ''' <summary>
    ''' Ajouter, Modifier and Supprimer need the modification right; the padlock shows when it is
    ''' refused.
    ''' </summary>
    Public Sub AccesBoutons(ByVal Droit As VELRELIA.[Global].Droit)
        _Acces = VELRELIA.[Global].Autorisation.AccesControl(Droit, cmdAjouter)
        lblLock.Visible = Not _Acces
        lblLock.Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.lock_ctrl.png")
        lblLock.Location = New System.Drawing.Point(Me.Width - lblLock.Width, 0)
        lblLock.BringToFront()
        AfficheBoutons()
    End Sub

    ''' <summary>Flashes the Valider and Annuler buttons to remind the user that an edit is open.</summary>
    Public Sub Flash()
        _NbFlash = 6
        tmrFlash.Start()
    End Sub

    Private Sub tmrFlash_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrFlash.Tick
        _NbFlash -= 1
        Dim Couleur As System.Drawing.Color = If(_NbFlash Mod 2 = 1, System.Drawing.Color.Orange, System.Drawing.SystemColors.Control)
        cmdValider.BackColor = Couleur
        cmdAnnuler.BackColor = Couleur
        If _NbFlash <= 0 Then
            tmrFlash.Stop()
            cmdValider.UseVisualStyleBackColor = True
            cmdAnnuler.UseVisualStyleBackColor = True
        End If
    End Sub

    Public Sub PerformAjouterClick()
        cmdAjouter_Click(Me, EventArgs.Empty)
    End Sub

    Public Sub PerformModifierClick()
        cmdModifier_Click(Me, EventArgs.Empty)
    End Sub

    Public Sub PerformSupprimerClick()
        cmdSupprimer_Click(Me, EventArgs.Empty)
    End Sub

    Public Sub PerformValiderClick()
        cmdValider_Click(Me, EventArgs.Empty)
    End Sub

    Public Sub PerformAnnulerClick()
        cmdAnnuler_Click(Me, EventArgs.Empty)
    End Sub

#End Region

#Region "Event"

    Private Sub cmdAjouter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAjouter.Click
        Cancel = False
        Me.ModeEdit = ModeEdit.Ajout
        RaiseEvent AjouterClick()
        If Cancel Then Me.ModeEdit = ModeEdit.Visu
    End Sub

    Private Sub cmdModifier_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModifier.Click
        Cancel = False
        Me.ModeEdit = ModeEdit.Modif
        RaiseEvent ModifierClick()
        If Cancel Then Me.ModeEdit = ModeEdit.Visu
    End Sub

    Private Sub cmdSupprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSupprimer.Click
        Cancel = False
        RaiseEvent SupprimerClick()
    End Sub

    Private Sub cmdValider_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdValider.Click
        Cancel = False
        RaiseEvent ValiderClick()
        If Not Cancel Then Me.ModeEdit = ModeEdit.Visu
    End Sub

    Private Sub cmdAnnuler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click
        Cancel = False
        RaiseEvent AnnulerClick()
        If Not Cancel Then Me.ModeEdit = ModeEdit.Visu
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        AfficheBoutons()
    End Sub

#End Region

End Class
