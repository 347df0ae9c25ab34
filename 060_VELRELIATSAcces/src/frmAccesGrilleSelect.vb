' Lets the user pick a weekly schedule grid and exposes it through Valeur as seven day strings,
' Lun to Dim. On load, four combos are filled by SQL: grid types, readers, groups and hosts.
' Picking a grid type or a reader clears the other combos and copies that row's seven Grille_*
' columns into the Grille control. Picking a group or host is a two-step path: the grid is zeroed
' and a dependent reader combo is refilled, and choosing a row in that dependent combo then loads
' the grid. Every query that carries grid columns aliases them Id, Lib and Grille_Lun to
' Grille_Dim, which is what FormatCombo and SelectGrille depend on.
Option Explicit On 

#Region "Imports"
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Global
#End Region

Public Class frmAccesGrilleSelect

#Region "Déclarations privées"
#End Region

#Region "Constructeurs"
#End Region

#Region "Déclarations publiques"
#End Region

#Region "Accesseurs"
    ''' <summary>
    ''' Returns the array held by the Grille control, as last set by SelectGrille or ResetGrille, so
    ''' callers read the chosen schedule here after the form closes.
    ''' </summary>
    Public ReadOnly Property Valeur() As String()
        Get
            Return Grille.Valeur
        End Get
    End Property
#End Region

#Region "Gestion des évènements"
    ''' <summary>
    ''' The group and host combos carry no grid columns, so they are filled without FormatCombo; the
    ''' two dependent reader combos stay empty until a group or host is chosen.
    ''' </summary>
    Private Sub frmAccesGrilleSelect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        SelectListeGrilleType()
        SelectListeLecteur()
        SelectListeGroupe()
        SelectListeHote()
    End Sub
    ''' <summary>
    ''' The form receives keys pressed in child controls only when KeyPreview is enabled; Escape
    ''' closes the form without changing Grille.
    ''' </summary>
    Private Sub frmAccesGrilleSelect_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case (e.KeyCode)
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

#Region "Combos"
    ''' <summary>
    ''' The handlers of the other combos ignore a Nothing value, so clearing those combos here does
    ''' not reload the grid.
    ''' </summary>
    Private Sub cboGrilleType_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboGrilleType.RowSelected
        If cboGrilleType.Value IsNot Nothing Then
            cboGroupe.Value = Nothing
            cboGroupeLecteur.Value = Nothing
            cboHote.Value = Nothing
            cboLecteur.Value = Nothing
            cboHoteLecteur.Value = Nothing
            SelectGrille(CType(sender, UltraCombo))
        End If
    End Sub
    Private Sub cboLecteur_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboLecteur.RowSelected
        ' This guard alone also rejects DBNull, so an empty reader value never reaches
        ' SelectGrille.
        If cboLecteur.Value IsNot Nothing AndAlso Not IsDBNull(cboLecteur.Value) Then
            cboGrilleType.Value = Nothing
            cboGroupe.Value = Nothing
            cboGroupeLecteur.Value = Nothing
            cboHote.Value = Nothing
            cboHoteLecteur.Value = Nothing
            SelectGrille(CType(sender, UltraCombo))
        End If
    End Sub
    ''' <summary>
    ''' A group row has no grid columns, so the grid is zeroed instead of loaded; the per-group
    ''' reader list is rebuilt for the new group, and its selection handler loads the grid.
    ''' </summary>
    Private Sub cboGroupe_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboGroupe.RowSelected
        If cboGroupe.Value IsNot Nothing Then
            cboGrilleType.Value = Nothing
            cboLecteur.Value = Nothing
            cboHote.Value = Nothing
            cboLecteur.Value = Nothing
            cboHoteLecteur.Value = Nothing
            ResetGrille()
            SelectListeGroupeLecteur()
        End If
    End Sub
    ''' <summary>
    ''' The schedule comes from the GroupeLecteur_Grille_* columns, which belong to the reader's
    ''' link with the chosen group rather than to the reader itself.
    ''' </summary>
    Private Sub cboGroupeLecteur_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboGroupeLecteur.RowSelected
        If cboGroupeLecteur.Value IsNot Nothing Then SelectGrille(CType(sender, UltraCombo))
    End Sub
    ''' <summary>
    ''' Works like the group path: zero the grid, then rebuild the list of readers linked to this
    ''' host.
    ''' </summary>
    Private Sub cboHote_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboHote.RowSelected
        If cboHote.Value IsNot Nothing Then
            cboGrilleType.Value = Nothing
            cboLecteur.Value = Nothing
            cboGroupe.Value = Nothing
            cboGroupeLecteur.Value = Nothing
            cboHoteLecteur.Value = Nothing
            ResetGrille()
            SelectListeHoteLecteur()
        End If
    End Sub
    ''' <summary>
    ''' Loads the HoteLecteur_Grille_* schedule of the chosen host-reader link.
    ''' </summary>
    Private Sub cboHoteLecteur_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboHoteLecteur.RowSelected
        If cboHoteLecteur.Value IsNot Nothing Then SelectGrille(CType(sender, UltraCombo))
    End Sub
#End Region

#End Region

#Region "Méthodes privées"
#Region "Init"
#Region "Combos"
    ''' <summary>
    ''' Sélection de la liste des grilles types
    ''' </summary>
    Private Sub SelectListeGrilleType()
        Dim SelectSql As String = ""
        Dim FromSql As String = ""
        Dim OrderSql As String = ""

        ' The aliases give every grid source the same column names, so FormatCombo and
        ' SelectGrille work unchanged on each combo.
        SelectSql = "SELECT GrilleType_Id AS Id, GrilleType_Lib AS Lib, " & _
            "GrilleType_Grille_Lun AS Grille_Lun, GrilleType_Grille_Mar AS Grille_Mar, " & _
            "GrilleType_Grille_Mer AS Grille_Mer, GrilleType_Grille_Jeu AS Grille_Jeu, " & _
            "GrilleType_Grille_Ven AS Grille_Ven, GrilleType_Grille_Sam AS Grille_Sam, " & _
            "GrilleType_Grille_Dim AS Grille_Dim "

        FromSql = "FROM ACC_GrilleType "

        OrderSql = "ORDER BY GrilleType_Lib "

        ' Called without value or display member names; FormatCombo sets them to the aliased Id
        ' and Lib columns afterwards.
        VELRELIA.Global.Controls.RempliCombo(SelectSql & FromSql & OrderSql, cboGrilleType)

        FormatCombo(cboGrilleType)
    End Sub
    ''' <summary>
    ''' Sélection de la liste des lecteurs
    ''' </summary>
    Private Sub SelectListeLecteur()
        Dim SelectSql As String = ""
        Dim FromSql As String = ""
        Dim OrderSql As String = ""

        SelectSql = "SELECT Lecteur_Id AS Id, Lecteur_Lib AS Lib, " & _
            "Lecteur_Grille_Lun AS Grille_Lun, Lecteur_Grille_Mar AS Grille_Mar, " & _
            "Lecteur_Grille_Mer AS Grille_Mer, Lecteur_Grille_Jeu AS Grille_Jeu, " & _
            "Lecteur_Grille_Ven AS Grille_Ven, Lecteur_Grille_Sam AS Grille_Sam, " & _
            "Lecteur_Grille_Dim AS Grille_Dim "

        FromSql = "FROM ACC_Lecteur "

        OrderSql = "ORDER BY Lecteur_Lib "

        VELRELIA.Global.Controls.RempliCombo(SelectSql & FromSql & OrderSql, cboLecteur)

        FormatCombo(cboLecteur)
    End Sub
    ''' <summary>
    ''' Sélection de la liste des groupes
    ''' </summary>
    Private Sub SelectListeGroupe()
        Dim SelectSql As String = ""
        Dim FromSql As String = ""
        Dim OrderSql As String = ""

        SelectSql = "SELECT Groupe_Id, Groupe_Lib "
        FromSql = "FROM TSF_Groupe "
        OrderSql = "ORDER BY Groupe_Lib "

        ' The member names are passed directly because this query keeps its raw column names and
        ' has no Grille columns for FormatCombo to hide.
        VELRELIA.Global.Controls.RempliCombo(SelectSql & FromSql & OrderSql, cboGroupe, "Groupe_Id", "Groupe_Lib")
    End Sub
    ''' <summary>
    ''' Sélection de la liste des lecteurs associés à un groupe
    ''' </summary>
    Private Sub SelectListeGroupeLecteur()
        Dim SelectSql As String = ""
        Dim FromSql As String = ""
        Dim WhereSql As String = ""
        Dim OrderSql As String = ""

        SelectSql = "SELECT ACC_Lecteur.Lecteur_Id AS Id, ACC_Lecteur.Lecteur_Lib AS Lib, " & _
            " GroupeLecteur_Grille_Lun AS Grille_Lun, GroupeLecteur_Grille_Mar AS Grille_Mar, GroupeLecteur_Grille_Mer AS Grille_Mer, " & _
            " GroupeLecteur_Grille_Jeu AS Grille_Jeu, GroupeLecteur_Grille_Ven AS Grille_Ven, GroupeLecteur_Grille_Sam AS Grille_Sam, " & _
            " GroupeLecteur_Grille_Dim AS Grille_Dim "

        FromSql = "FROM ACC_Lecteur, ACC_GroupeLecteur "

        WhereSql = "WHERE ACC_Lecteur.Lecteur_Id = ACC_GroupeLecteur.Lecteur_Id "
        ' The selected Groupe_Id is appended to the SQL as literal text; with no group selected
        ' the filter is dropped and every group-reader link is listed.
        If cboGroupe.Value IsNot Nothing Then
            WhereSql = WhereSql & "AND ACC_GroupeLecteur.Groupe_Id = " & cboGroupe.Value & " "
        End If

        OrderSql = "ORDER BY Lecteur_Lib "

        VELRELIA.Global.Controls.RempliCombo(SelectSql & FromSql & WhereSql & OrderSql, cboGroupeLecteur)

        FormatCombo(cboGroupeLecteur)
    End Sub
    ''' <summary>
    ''' Sélection de la liste des hôtes
    ''' </summary>
    Private Sub SelectListeHote()
        Dim SelectSql As String = ""
        Dim FromSql As String = ""
        Dim WhereSql As String = ""
        Dim OrderSql As String = ""

        ' DISTINCT lists a host linked to several readers only once, and the inner join limits the
        ' list to hosts with at least one reader link; WhereSql stays empty.
        SelectSql = " SELECT Distinct TSF_Hote.Hote_Id, Hote_EleNom || ' ' || Hote_ElePre AS Lib "
        FromSql = " FROM TSF_Hote " & _
            "  INNER JOIN ACC_HoteLecteur ON TSF_Hote.Hote_Id = ACC_HoteLecteur.Hote_Id"
        OrderSql = " ORDER BY Lib "

        VELRELIA.Global.Controls.RempliCombo(SelectSql & FromSql & WhereSql & OrderSql, cboHote, "Hote_Id", "Lib")
    End Sub
    ''' <summary>
    ''' Sélection de la liste des lecteurs associés à un hôte
    ''' </summary>
    Private Sub SelectListeHoteLecteur()
        Dim SelectSql As String = ""
        Dim FromSql As String = ""
        Dim WhereSql As String = ""
        Dim OrderSql As String = ""

        SelectSql = "SELECT ACC_Lecteur.Lecteur_Id AS Id, ACC_Lecteur.Lecteur_Lib AS Lib," & _
            " HoteLecteur_Grille_Lun AS Grille_Lun, HoteLecteur_Grille_Mar AS Grille_Mar, HoteLecteur_Grille_Mer AS Grille_Mer, " & _
            " HoteLecteur_Grille_Jeu AS Grille_Jeu, HoteLecteur_Grille_Ven AS Grille_Ven, HoteLecteur_Grille_Sam AS Grille_Sam, " & _
            " HoteLecteur_Grille_Dim AS Grille_Dim "

        FromSql = "FROM ACC_Lecteur, ACC_HoteLecteur "

        WhereSql = "WHERE ACC_Lecteur.Lecteur_Id = ACC_HoteLecteur.Lecteur_Id "
        If cboHote.Value IsNot Nothing Then
            ' Same filtering as the group query: with no host selected, every host-reader link is
            ' listed.
            WhereSql = WhereSql & "AND ACC_HoteLecteur.Hote_Id = " & cboHote.Value & " "
        End If

        OrderSql = "ORDER BY Lecteur_Lib "

        VELRELIA.Global.Controls.RempliCombo(SelectSql & FromSql & WhereSql & OrderSql, cboHoteLecteur)

        FormatCombo(cboHoteLecteur)
    End Sub
    ''' <summary>
    ''' Formate un Combo
    ''' </summary>
    ''' <param name="Combo">Objet combo à formater</param>
    Private Sub FormatCombo(ByVal Combo As UltraCombo)
        ' Attribution des valeurs pour les colonnes Value et Text
        Combo.ValueMember = "Id"
        ' Assumes the bound data has columns named Id, Lib and Grille_Lun to Grille_Dim, as every
        ' grid query here provides.
        Combo.DisplayMember = "Lib"

        ' Masquage des champs autre que la Lib
        Combo.DisplayLayout.Bands(0).Columns("Id").Hidden = True
        Combo.DisplayLayout.Bands(0).Columns("Grille_Lun").Hidden = True
        Combo.DisplayLayout.Bands(0).Columns("Grille_Mar").Hidden = True
        Combo.DisplayLayout.Bands(0).Columns("Grille_Mer").Hidden = True
        Combo.DisplayLayout.Bands(0).Columns("Grille_Jeu").Hidden = True
        Combo.DisplayLayout.Bands(0).Columns("Grille_Ven").Hidden = True
        Combo.DisplayLayout.Bands(0).Columns("Grille_Sam").Hidden = True
        Combo.DisplayLayout.Bands(0).Columns("Grille_Dim").Hidden = True

        ' Lib is the only visible column, so it is stretched to the combo's width to fill the
        ' dropdown.
        Combo.DisplayLayout.Bands(0).Columns("Lib").Width = Combo.Width
    End Sub
#End Region
#End Region

    ''' <summary>
    ''' Builds seven strings of 96 "0" characters in Lun to Dim order, the same shape as
    ''' SelectGrille produces, so a schedule from the previous source is not left showing while a
    ''' group or host awaits a reader choice.
    ''' </summary>
    Private Sub ResetGrille()
        Dim Grille_Lun As String = StrDup(96, "0")
        Dim Grille_Mar As String = StrDup(96, "0")
        Dim Grille_Mer As String = StrDup(96, "0")
        Dim Grille_Jeu As String = StrDup(96, "0")
        Dim Grille_Ven As String = StrDup(96, "0")
        Dim Grille_Sam As String = StrDup(96, "0")
        Dim Grille_Dim As String = StrDup(96, "0")
        Grille.Valeur = New String() {Grille_Lun, Grille_Mar, Grille_Mer, Grille_Jeu, Grille_Ven, Grille_Sam, Grille_Dim}
    End Sub
    ''' <summary>
    ''' Copies the selected row's seven Grille cells into Grille in Lun to Dim order; the cells are
    ''' expected to hold strings for CStr.
    ''' </summary>
    Private Sub SelectGrille(ByVal Combo As UltraCombo)
        ' If no row is selected, Grille keeps its previous value.
        If Combo.SelectedRow IsNot Nothing Then
            Dim Grille_Lun As String = CStr(Combo.SelectedRow.Cells("Grille_Lun").Value)
            Dim Grille_Mar As String = CStr(Combo.SelectedRow.Cells("Grille_Mar").Value)
            Dim Grille_Mer As String = CStr(Combo.SelectedRow.Cells("Grille_Mer").Value)
            Dim Grille_Jeu As String = CStr(Combo.SelectedRow.Cells("Grille_Jeu").Value)
            Dim Grille_Ven As String = CStr(Combo.SelectedRow.Cells("Grille_Ven").Value)
            Dim Grille_Sam As String = CStr(Combo.SelectedRow.Cells("Grille_Sam").Value)
            Dim Grille_Dim As String = CStr(Combo.SelectedRow.Cells("Grille_Dim").Value)

            Grille.Valeur = New String() {Grille_Lun, Grille_Mar, Grille_Mer, Grille_Jeu, Grille_Ven, Grille_Sam, Grille_Dim}
        End If
    End Sub
#End Region
End Class
