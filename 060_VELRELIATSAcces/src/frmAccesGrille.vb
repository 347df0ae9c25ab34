' Shows a weekly access grid for one host and reader pair, lets the user edit it, and writes it
' back to the ACC_HoteLecteur table. The caller fills the form through its properties: Valeur
' loads the grid and keeps a copy, Hote_Id and Lecteur_Id pick the database row, and Visu switches
' between view-only and edit modes. In edit mode the controls stay locked until Modifier is
' clicked. Tout, Aucun or Reprise then replace the whole grid. Valider saves it and takes a new
' copy, while Annuler puts the last copy back.
Option Explicit On 

Imports VELRELIA.ControlsLook.TS_BoutonsEditDetail


Public Class frmAccesGrille
    Inherits System.Windows.Forms.Form

#Region " Déclarations "
    ''' <summary>
    ''' Last saved copy of the grid, restored by Annuler; it is set by the Valeur setter and after
    ''' each Valider.
    ''' </summary>
    Private ValeurGrille() As String
    Private _Visu As Boolean = False
    Private _Hote_Id As Integer
    Private _Lecteur_Id As Integer

    ''' <summary>
    ''' One string per day with every character '0', used to clear the grid; C_Tout is the same
    ''' length with every character '1'.
    ''' </summary>
    Private Const C_Aucun As String = "000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000000"
    Private Const C_Tout As String = "111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111111"

#End Region

#Region " Propriétés "
    Public Property Valeur() As String()
        Get
            Return Grille.Valeur
        End Get
        Set(ByVal Value As String())
            Grille.Valeur = Value
            ' Array.Clone copies the array, so later grid changes don't touch this copy; a Nothing
            ' value throws here, after the grid has already been set.
            ValeurGrille = Value.Clone
        End Set
    End Property
    Public Property ZoneValide() As String()
        Get
            Return Grille.ZoneValide
        End Get
        Set(ByVal Value As String())
            Grille.ZoneValide() = Value
        End Set
    End Property
    Public Property Titre() As String
        Get
            Return lblTitreLecteur.Text
        End Get
        Set(ByVal Value As String)
            lblTitreLecteur.Text = Value
        End Set
    End Property
    Public Property Visu() As Boolean
        Get
            Return _Visu
        End Get
        Set(ByVal Value As Boolean)
            _Visu = Value
            ' Reapplied at once so the form can be switched between view and edit modes after it
            ' is shown.
            InitAffichage()
        End Set
    End Property
    Public Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
        Set(ByVal Value As Integer)
            _Hote_Id = Value
        End Set
    End Property


    Public Property Lecteur_Id() As Integer
        Get
            Return _Lecteur_Id
        End Get
        Set(ByVal Value As Integer)
            _Lecteur_Id = Value
        End Set
    End Property
#End Region

#Region " Gestion des évènements sur les boutons "
    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        'Fermer la fiche
        Me.Close()
    End Sub
    Private Sub cmdReprise_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReprise.Click
        'Ouvrir la form de séléction d'une grille du BDD
        Dim frmSelect As New VELRELIA.TSAcces.frmAccesGrilleSelect
        ' If the selection is cancelled, the grid is left as it was.
        If frmSelect.ShowDialog = DialogResult.OK Then
            'Reprendre la grille séléctionnée
            Grille.Valeur() = frmSelect.Valeur
        End If
    End Sub
    Private Sub cmdAucun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAucun.Click
        ' Dim with upper bound 6 gives seven elements, 0 to 6, one per day column written by
        ' UpdateDroitsLecteur.
        Dim strValeur(6) As String
        strValeur(0) = C_Aucun
        strValeur(1) = C_Aucun
        strValeur(2) = C_Aucun
        strValeur(3) = C_Aucun
        strValeur(4) = C_Aucun
        strValeur(5) = C_Aucun
        strValeur(6) = C_Aucun

        Grille.Valeur() = strValeur
    End Sub
    Private Sub cmdTout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTout.Click
        Dim strValeur(6) As String
        strValeur(0) = C_Tout
        strValeur(1) = C_Tout
        strValeur(2) = C_Tout
        strValeur(3) = C_Tout
        strValeur(4) = C_Tout
        strValeur(5) = C_Tout
        strValeur(6) = C_Tout

        Grille.Valeur() = strValeur
    End Sub
#End Region

#Region " Gestion des évènements ajout/modification/suppression "
    Private Sub BoutonsGrille_ModifierClick() Handles BoutonsGrille.ModifierClick
        cmdTout.Enabled = True
        cmdAucun.Enabled = True
        cmdReprise.Enabled = True
        Grille.Enabled = True
    End Sub
    Private Sub BoutonsGrille_ValiderClick() Handles BoutonsGrille.ValiderClick
        ' The database is written before the new copy is taken, so a later Annuler goes back to
        ' this saved state.
        UpdateDroitsLecteur()
        ValeurGrille = Grille.Valeur.Clone
        cmdTout.Enabled = False
        cmdAucun.Enabled = False
        cmdReprise.Enabled = False
        Grille.Enabled = False
    End Sub
    Private Sub BoutonsGrille_AnnulerClick() Handles BoutonsGrille.AnnulerClick
        cmdTout.Enabled = False
        cmdAucun.Enabled = False
        cmdReprise.Enabled = False
        Grille.Enabled = False

        'Reprendre la derniere grille sauvegardée
        Grille.Valeur = ValeurGrille
    End Sub
#End Region

#Region " Initialisation "
    Private Sub InitAffichage()
        'Visu ou saisi
        cmdReprise.Visible = Not _Visu
        cmdTout.Visible = Not _Visu
        cmdAucun.Visible = Not _Visu
        BoutonsGrille.Visible = Not _Visu

        ' Edit controls start disabled in both modes; in edit mode they are unlocked only by the
        ' Modifier event.
        cmdTout.Enabled = False
        cmdAucun.Enabled = False
        cmdReprise.Enabled = False
        Grille.Enabled = False
    End Sub
#End Region

#Region " Mise a jour du BDD "
    Private Sub UpdateDroitsLecteur()
        Dim strSQL As String
        Dim output As Boolean
        ' A wait cursor is shown during the update; it is reset at the end on both success and
        ' failure.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Patientez)

        'Modification des droits pour la grille du lecteur
        strSQL = "UPDATE ACC_HoteLecteur "
        strSQL += "SET "
        ' The array order decides the column: index 0 goes to _Lun and so on up to index 6 in
        ' _Dim.
        strSQL += "	HoteLecteur_Grille_Lun = " & Conversion.Convert.ToTxtBDD(Grille.Valeur(0)) & ", "
        strSQL += "	HoteLecteur_Grille_Mar = " & Conversion.Convert.ToTxtBDD(Grille.Valeur(1)) & ", "
        strSQL += "	HoteLecteur_Grille_Mer = " & Conversion.Convert.ToTxtBDD(Grille.Valeur(2)) & ", "
        strSQL += "	HoteLecteur_Grille_Jeu = " & Conversion.Convert.ToTxtBDD(Grille.Valeur(3)) & ", "
        strSQL += "	HoteLecteur_Grille_Ven = " & Conversion.Convert.ToTxtBDD(Grille.Valeur(4)) & ", "
        strSQL += "	HoteLecteur_Grille_Sam = " & Conversion.Convert.ToTxtBDD(Grille.Valeur(5)) & ", "
        strSQL += "	HoteLecteur_Grille_Dim = " & Conversion.Convert.ToTxtBDD(Grille.Valeur(6)) & " "
        ' Only the row matching both ids is changed, so Hote_Id and Lecteur_Id must be set before
        ' Valider.
        strSQL += "WHERE Lecteur_Id = " & _Lecteur_Id & " "
        strSQL += "	AND Hote_Id = " & _Hote_Id & " "

        output = VELRELIA.[Global].Variables.BDD.ExecuteInsert(strSQL)

        ' A failed update only shows the database error message; the grid keeps the user's values.
        If output = False Then
            MessageBox.Show(VELRELIA.[Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub
#End Region

#Region " Gestion des touches "
    Private Sub frmAccesGrille_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub
#End Region

#Region " Load "
    Private Sub frmAccesGrille_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The Exploitation_Acces right is passed to the edit buttons before InitAffichage sets
        ' which controls are shown.
        BoutonsGrille.AccesBoutons(VELRELIA.[Global].Droit.Exploitation_Acces)
        Me.InitAffichage()
    End Sub
#End Region

End Class
