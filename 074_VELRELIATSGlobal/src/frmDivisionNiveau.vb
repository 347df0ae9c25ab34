' Assigns one level to several divisions at once. Loading fills the establishment combo and fills
' the level combo from TSF_Niveau. Selecting an establishment reloads the division grid, filtered
' by that establishment or, when none is chosen, by the user's establishment list. OK builds one
' UPDATE that sets Niveau_Id for every division id the grid returns as selected. The dialog closes
' only when that update succeeds or nothing is selected; otherwise it stays open after the error
' is shown.
Option Explicit On 

Imports Infragistics.Win.UltraWinGrid

Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.ControlsLook

Public Class frmDivisionNiveau
    '********************************************************************************
    '*  Formulaire de changement de niveau pour des divisions
    '********************************************************************************

    Dim rmLibelle As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSGlobal", GetType(VELRELIA.Ressources.Ressources).Assembly)

#Region "Chargement du formulaire"
    Private Sub frmDivisionNiveau_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.cboEtab.InitTous()

        VELRELIA.Global.Controls.RempliCombo("SELECT Niveau_Id, Niveau_Lib FROM TSF_Niveau ORDER BY Niveau_Id", _
                                Me.cboNiveau, _
                                "Niveau_Id", _
                                "Niveau_Lib")
        ' Preselects the first level, ordered by Niveau_Id, so cboNiveau.Value has a value when OK
        ' is pressed; the check keeps Rows(0) from failing on an empty table.
        If Me.cboNiveau.Rows.Count > 0 Then
            Me.cboNiveau.Rows(0).Selected = True
        End If

        Autorisation.AccesControl(CInt(Droit.Ecriture), Me.cmdOk)
    End Sub
#End Region

#Region "Validation de la fiche"
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' On failure the form stays open, so the user can change the selection and try again.
        If Me.UpdateNiveau() Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub
#End Region

#Region "Changement d'établissement"
    ''' <summary>
    ''' The grid is filled only from here, so it stays empty until an establishment row is selected.
    ''' </summary>
    Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As RowSelectedEventArgs) Handles cboEtab.RowSelected
        Me.SelectListeDivision()
    End Sub
#End Region

#Region "Modifie l'apparence du grid pour qu'il contienne le sélecteur de ligne"
    Private Sub ModifGridDivision()
        Dim Band As UltraGridBand

        Band = Me.grdDivision.Bands(0)
        ' Row selectors with Extended selection let the user pick several divisions. This runs
        ' after each Charger so the settings apply to the band that was just loaded.
        Band.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        Band.Override.SelectTypeRow = SelectType.Extended
    End Sub
#End Region

#Region "Chargement des divisions"
    Private Sub SelectListeDivision()
        Dim strSQL As String

        strSQL = "  SELECT Division_Id, Division_Divcod, Niveau_Lib "
        strSQL = strSQL & " FROM TSF_Division "
        strSQL = strSQL & "   INNER JOIN TSF_Niveau ON TSF_Niveau.Niveau_Id = TSF_Division.Niveau_Id "

        ' AndAlso skips the > 0 test when Value is Nothing. A value of 0 or less falls to the else
        ' branch. Example: Value 5 gives "WHERE Etab_Id = 5"; otherwise the filter is the IN list
        ' from Autorisation.GetListEtab.
        If Not Me.cboEtab.Value Is Nothing AndAlso Me.cboEtab.Value > 0 Then
            strSQL = strSQL & " WHERE Etab_Id = " & Me.cboEtab.Value
        Else
            strSQL = strSQL & " WHERE Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If

        strSQL = strSQL & " ORDER BY Division_Divcod "
        Me.grdDivision.Charger(strSQL, "frmDivision", rmLibelle)
        Me.ModifGridDivision()
    End Sub
#End Region

#Region "Mise à jour du niveau dans la table TSF_Division"
    Private Function UpdateNiveau() As Boolean
        Dim MsgErr As String
        Dim strSQL As String
        Dim ret As Boolean = False

        ' An empty Valeur means no division is selected, so the database is left untouched and the
        ' dialog closes as if it succeeded.
        If Me.grdDivision.Valeur.Length = 0 Then Return True


        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)

        strSQL = "  UPDATE TSF_Division "
        strSQL = strSQL & " SET "
        strSQL = strSQL & "   Niveau_Id = " & Me.cboNiveau.Value

        ' Valeur is placed inside IN, so it must be a comma-separated id list. Example: "4,7,9"
        ' with level 2 gives "UPDATE TSF_Division SET Niveau_Id = 2 WHERE Division_Id IN ( 4,7,9 )
        ' ".
        strSQL = strSQL & " WHERE Division_Id IN ( " & Me.grdDivision.Valeur & " ) "

        If Not Variables.BDD.ExecuteUpdate(strSQL) Then
            MsgErr = Variables.BDD.ErrorMessage
            MessageBox.Show(MsgErr, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ret = True
        End If

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Normal)

        ' False only when ExecuteUpdate failed; cmdOk_Click uses it to decide whether to close.
        Return ret
    End Function
#End Region

End Class
