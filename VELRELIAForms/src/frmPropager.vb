Imports VELRELIA.Global

''' <summary>
''' Propagation d'une configuration à d'autres hôtes : la boîte montre l'image de la
''' configuration (CaptureScreen) et demande confirmation (Message, Oui / Non). PropagerProfil
''' fait tout le chemin pour un profil : choix des hôtes (frmHoteSelect), confirmation, puis
''' mise à jour de leur profil de l'application (TSF_HoteProfil) : le profil entier (AllProfil)
''' ou la seule case cochée ou décochée (Value, Check).
''' </summary>
Public Class frmPropager
    Inherits PopupTS

    ''' <summary>Les cases du profil Self.</summary>
    Public Enum EnumProfil
        Analyse = 1
        Bilan = 2
        Note = 4
        Aide = 8
        ReservationSelf = 16
        Pass = 32
    End Enum

    ''' <summary>Les jours du forfait module.</summary>
    Public Enum EnumProfilForfaitModule
        Dimanche = 1
        Lundi = 2
        Mardi = 4
        Mercredi = 8
        Jeudi = 16
        Vendredi = 32
        Samedi = 64
    End Enum

    ''' <summary>Le profil propagé.</summary>
    Public Structure structProfil
        ''' <summary>Self (la valeur par défaut) : le profil de l'application.</summary>
        Public Enum TypeProfil
            Self = 0
            ForfaitModule = 1
            AntiTimeBack = 2
        End Enum

        ''' <summary>Tout le profil (Value) est copié ; sinon la seule case Value, cochée ou non (Check).</summary>
        Public AllProfil As Boolean
        Public Check As Boolean
        Public Value As Integer
        ''' <summary>Avec AllProfil en Self : les jours du forfait module copiés aussi.</summary>
        Public ValueForfaitModule As Integer
        Public Profil As TypeProfil
    End Structure

    Private lblMessage As Label
    Private picCapture As PictureBox
    Friend WithEvents cmdOui As Button
    Friend WithEvents cmdNon As Button

    Public Sub New()
        MyBase.New()
        lblMessage = New Label
        picCapture = New PictureBox
        cmdOui = New Button
        cmdNon = New Button
        Me.SuspendLayout()
        picCapture.Location = New Point(12, 12)
        picCapture.Size = New Size(400, 200)
        picCapture.SizeMode = PictureBoxSizeMode.Zoom
        picCapture.BorderStyle = BorderStyle.FixedSingle
        lblMessage.Location = New Point(12, 220)
        lblMessage.Size = New Size(400, 40)
        cmdOui.DialogResult = DialogResult.Yes
        cmdOui.Location = New Point(240, 268)
        cmdOui.Size = New Size(80, 26)
        cmdOui.Text = "&Oui"
        cmdNon.DialogResult = DialogResult.No
        cmdNon.Location = New Point(332, 268)
        cmdNon.Size = New Size(80, 26)
        cmdNon.Text = "&Non"
        Me.ClientSize = New Size(424, 304)
        Me.Controls.AddRange(New Control() {picCapture, lblMessage, cmdOui, cmdNon})
        Me.AcceptButton = cmdOui
        Me.CancelButton = cmdNon
        Me.Text = "Propager"
        Me.Titre = "Propager la configuration"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>La question posée sous l'image.</summary>
    Public Property Message() As String
        Get
            Return lblMessage.Text
        End Get
        Set(ByVal value As String)
            lblMessage.Text = value
        End Set
    End Property

    ''' <summary>Prend l'image de la zone de l'écran (la configuration à propager).</summary>
    Public Sub CaptureScreen(ByVal Zone As Rectangle)
        If Zone.Width <= 0 OrElse Zone.Height <= 0 Then Exit Sub
        Try
            Dim img As New Bitmap(Zone.Width, Zone.Height)
            Using g As Graphics = Graphics.FromImage(img)
                g.CopyFromScreen(Zone.Location, Point.Empty, Zone.Size)
            End Using
            picCapture.Image = img
        Catch ex As Exception
            ' Sans image de l'écran, la question reste posée.
        End Try
    End Sub

    ''' <summary>Prend l'image du contrôle.</summary>
    Public Sub CaptureScreen(ByVal Controle As Control)
        CaptureScreen(Controle.RectangleToScreen(Controle.ClientRectangle))
    End Sub

    ''' <summary>
    ''' Propage le profil aux hôtes choisis de l'établissement, après confirmation.
    ''' </summary>
    Public Sub PropagerProfil(ByVal Etab_Id As Integer, ByVal AppliProfil As Appli, ByVal Profil As structProfil)
        Dim Colonne As String
        Select Case True
            Case Profil.Profil = structProfil.TypeProfil.AntiTimeBack : Colonne = "Disable_AntiTimeBack"
            Case Profil.Profil = structProfil.TypeProfil.ForfaitModule : Colonne = "HoteProfil_Forfait_Module"
            Case AppliProfil = Appli.Self : Colonne = "HoteProfil_Self"
            Case AppliProfil = Appli.Reservation : Colonne = "HoteProfil_Reserve"
            Case AppliProfil = Appli.Cafeteria, AppliProfil = Appli.Hote : Colonne = "HoteProfil_Cafeteria"
            Case AppliProfil = Appli.Acces, AppliProfil = Appli.TSAcces : Colonne = "HoteProfil_Acces"
            Case Else : Exit Sub
        End Select

        Dim Ids As Decimal() = ChoisirHotes(Etab_Id)
        If Ids Is Nothing Then Exit Sub

        Dim Commande As String
        Dim Valeurs As New List(Of Object)
        If Colonne = "Disable_AntiTimeBack" Then
            Commande = "UPDATE TSF_HoteProfil SET Disable_AntiTimeBack = @p0 WHERE Hote_Id = ANY(@p1)"
            Valeurs.AddRange(New Object() {Profil.Check, Ids})
        ElseIf Profil.AllProfil Then
            Commande = "UPDATE TSF_HoteProfil SET " & Colonne & " = @p0"
            Valeurs.Add(CShort(Profil.Value))
            Valeurs.Add(Ids)
            ' Le profil entier du Self porte aussi le forfait module, celui de l'accès l'anti-retour.
            If Colonne = "HoteProfil_Self" Then
                Commande &= ", HoteProfil_Forfait_Module = @p2"
                Valeurs.Add(CShort(Profil.ValueForfaitModule))
            ElseIf Colonne = "HoteProfil_Acces" Then
                Commande &= ", Disable_AntiTimeBack = @p2"
                Valeurs.Add(Profil.Check)
            End If
            Commande &= " WHERE Hote_Id = ANY(@p1)"
        ElseIf Profil.Check Then
            Commande = "UPDATE TSF_HoteProfil SET " & Colonne & " = (COALESCE(" & Colonne & ", 0) | @p0)::int2 WHERE Hote_Id = ANY(@p1)"
            Valeurs.AddRange(New Object() {CShort(Profil.Value), Ids})
        Else
            Commande = "UPDATE TSF_HoteProfil SET " & Colonne & " = (COALESCE(" & Colonne & ", 0) & ~@p0)::int2 WHERE Hote_Id = ANY(@p1)"
            Valeurs.AddRange(New Object() {CShort(Profil.Value), Ids})
        End If

        Cursor.Current = Cursors.WaitCursor
        If Not Variables.BDD.ExecuteCommandParam(Commande, Valeurs.ToArray) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Propage l'accès à l'espace numérique aux hôtes choisis de l'établissement, après
    ''' confirmation : paiement et réservation en ligne, chacun dans la limite de ce que
    ''' l'établissement permet (comme la fiche de l'hôte l'enregistre).
    ''' </summary>
    Public Sub PropagerProfilEspaceNum(ByVal Etab_Id As Integer, ByVal Autorise As Boolean)
        Dim Ids As Decimal() = ChoisirHotes(Etab_Id)
        If Ids Is Nothing Then Exit Sub
        Dim Config As VELRELIA.DataClass.TSF_EtabConfig = Variables.ListEtabConfig(Etab_Id)
        Cursor.Current = Cursors.WaitCursor
        If Not Variables.BDD.ExecuteCommandParam("UPDATE INT_HoteEspaceNum SET HoteEspaceNum_AutorisePaiement = @p0, HoteEspaceNum_AutoriseReserv = @p1 WHERE Hote_Id = ANY(@p2)", _
                                                 Autorise AndAlso Config.EtabEspaceNum_AutorisePaiement, Autorise AndAlso Config.EtabEspaceNum_AuroriseReserv, Ids) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ' Les hôtes choisis (frmHoteSelect) une fois la propagation confirmée ; Nothing sinon.
    Private Function ChoisirHotes(ByVal Etab_Id As Integer) As Decimal()
        Dim Ids As Decimal()
        Using Selection As New frmHoteSelect
            Selection.Etab_Id = Etab_Id
            Selection.FiltreFicheBloque = False
            Selection.FiltreFicheCache = False
            Selection.FiltreFicheSupprime = False
            If Selection.ShowDialog() <> DialogResult.OK OrElse Selection.Valeur.Trim = "" Then Return Nothing
            Ids = Selection.Valeur.Split(","c).Select(Function(s) CDec(s)).ToArray
        End Using
        Me.Message = "Propager cette configuration aux " & Ids.Length & " hôte" & IIf(Ids.Length > 1, "s", "") & " sélectionné" & IIf(Ids.Length > 1, "s", "") & " ?"
        If Me.ShowDialog() <> DialogResult.Yes Then Return Nothing
        Return Ids
    End Function

End Class
