' Shows the hosts held in the shared Variables.Panier basket in a grid and lets the user add,
' remove or empty them. Every change goes through Variables.Panier first. The grid is then rebuilt
' by SelectListePanier, except after emptying, where it is cleared directly. SelectListePanier
' turns the basket's id list into a SQL query limited to the user's allowed establishments. It
' fills the grid, then ModifGridPanier relabels its columns, and the button states follow the
' resulting row count.
Option Explicit On 
Option Strict On

Imports VELRELIA.Affichage
Imports Infragistics.Win.UltraWinGrid
Imports System.Resources
Imports VELRELIA.Forms
Imports VELRELIA.Ressources
Imports VELRELIA.Global
Imports VELRELIA.Global.Variables

Partial Public Class frmPanier

    ''' <summary>
    ''' Message and label texts are looked up with keys built from the form name plus a suffix.
    ''' </summary>
    Private rmMessage As New ResourceManager("VELRELIA.Ressources.Message_TSGlobal", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmLibelle As New ResourceManager("VELRELIA.Ressources.Libelle_TSGlobal", GetType(VELRELIA.Ressources.Ressources).Assembly)

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Evénement clic sur le bouton ajout du panier
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BoutonsPanier_AjouterClick() Handles BoutonsPanier.AjouterClick
        Dim frm As New frmHoteSelect

        ' The three filters of the selection dialog are all switched off before it is shown.
        frm.FiltreFicheBloque = False
        frm.FiltreFicheCache = False
        frm.FiltreFicheSupprime = False

        BoutonsPanier.Cancel = True

        ' Afficher la fiche de sélection des ressortissants
        If frm.ShowDialog() = DialogResult.OK AndAlso frm.Valeur.Trim <> "" Then
            ' Only a non-blank value returned with OK is added, after which the grid is reloaded
            ' from the basket.
            Variables.Panier.AddToPanier(frm.Valeur)
            SelectListePanier()
        End If

        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        frm.Dispose()
        frm = Nothing
    End Sub

    ''' <summary>
    ''' Evénement clic sur le bouton supprimer du panier
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub BoutonsPanier_SupprimerClick() Handles BoutonsPanier.SupprimerClick
        Dim row As UltraGridRow

        If grdPanier.Selected.Rows.Count > 0 Then
            If MessageBox.Show(rmMessage.GetString(Me.Name + ".MsgBoxSupprPanier"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                ' Supprimer les hôtes du panier
                For Each row In grdPanier.Selected.Rows
                    ' The hidden Hote_Id cell holds the key the basket uses, and it is still
                    ' readable although the column is hidden.
                    Variables.Panier.RemoveFromPanier(CStr(row.Cells("Hote_Id").Text))
                Next row
                ' Rafraichir l'affichage
                grdPanier.ActiveRowSave()
                SelectListePanier()
                grdPanier.ActiveRowRestaure()
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name + ".MsgBoxSelectPanier"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Evénement clic sur le bouton vider du panier
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cmdViderPanier_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdViderPanier.Click
        ' AndAlso skips the confirmation entirely when the grid has no rows.
        If grdPanier.Rows.Count > 0 AndAlso MessageBox.Show(rmMessage.GetString(Me.Name + ".MsgBoxViderPanier"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
            ' Vider le panier
            Variables.Panier.ViderPanier()
            ' The grid is cleared without a requery, so the button states that SelectListePanier
            ' would set are set here instead.
            grdPanier.Clear()
            BoutonsPanier.Suppression = False
            cmdViderPanier.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Sélection de la liste des hôtes du panier
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SelectListePanier()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        Dim listeID As String

        listeID = Variables.Panier.GetFromPanier()

        ' Sélection des hôtes du panier
        Dim requete As String
        requete = "SELECT TSF_Hote.Hote_Id,"
        requete += "   TSF_Hote.Hote_Elenom,"
        requete += "   TSF_Hote.Hote_Elepre,"
        requete += "   TSF_Hote.Hote_Carte,"
        requete += "   TSF_Division.Division_Divcod"
        requete += " FROM TSF_Hote"
        requete += "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"

        ' With an empty list, WHERE False keeps the following AND valid and the query returns no
        ' rows instead of failing on an empty IN ().
        If (listeID.Trim.Length = 0) Then
            requete += " WHERE False "
        Else
            ' listeID is inserted as is, so the IN clause relies on GetFromPanier returning a
            ' ready-made list of ids.
            requete += " WHERE TSF_Hote.Hote_Id IN (" & listeID & ")"
        End If
        requete += " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        requete += " ORDER BY TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre"

        ' ModifGridPanier must run after the fill, because it reads the columns the query produced
        ' in Bands(0).
        grdPanier.BeginUpdate()
        ' Remplissage du grid
        grdPanier.RempliGrid(requete, True, False, False, False)
        ' Modification de la grid
        ModifGridPanier()
        grdPanier.EndUpdate()

        ' Removing and emptying are only enabled while the grid holds at least one row.
        BoutonsPanier.Suppression = grdPanier.Rows.Count > 0
        cmdViderPanier.Enabled = grdPanier.Rows.Count > 0

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fleche)
    End Sub

    Private Sub ModifGridPanier()
        Dim bandGrid As UltraGridBand = grdPanier.Bands(0)
        Dim col As UltraGridColumn


        ' Modification des libellés des colonnes
        For Each col In bandGrid.Columns
            ' Each caption key is the form name, a dot and the column key, for example Name +
            ' ".Hote_Elenom".
            DirectCast(col.Header, HeaderBase).Caption = rmLibelle.GetString(Me.Name + "." + col.Key)
        Next col

        bandGrid.Columns("Hote_Id").Hidden = True
        bandGrid.Columns("Hote_Carte").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        ' No row is active after a reload, so the next removal depends only on explicit selection.
        grdPanier.ActiveRow = Nothing
        cmdViderPanier.Visible = grdPanier.Rows.Count > 0

    End Sub

    Public Overrides Sub ChargeFeuille()
        ' The form stays hidden while the query runs and the grid is rebuilt.
        Me.Visible = False
        SelectListePanier()
        Me.Visible = True
        Me.Focus()
    End Sub

End Class
