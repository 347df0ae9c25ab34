' Lets the user pick a set of hotes, a mode and a tarif, then writes that mode to those hotes in
' the database and resets their tarif links. The selection dialog stores a comma-separated id list
' in sLstHote and shows how many ids it holds. OK asks for confirmation using that count, then
' PropageMode runs every change inside one transaction. PropageMode removes the hotes' links to
' tarifs of Appli_Id 1 and, unless the mode is Mode.P, adds a link to the chosen tarif; the tarif
' panel is hidden for Mode.P to match.
Imports VELRELIA.Global
Imports Infrag = Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.TSCompta
Imports insc = VELRELIA.Ressources
Imports ict = VELRELIA.Ressources.Ressources
Imports ctrlTS = VELRELIA.ControlsLook

''' <summary>
''' 	Propage le mode de la sélection et les tarifs liés à l'hotel
''' </summary>
''' <remarks>
''' </remarks>
Public Class frmModifMode
    Inherits VELRELIA.Forms.PopupTS

    ''' <summary>
    ''' Message keys are looked up as form name plus a suffix, so renaming the form changes which
    ''' strings are found.
    ''' </summary>
    Private rmMessage As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Message_TSGlobal", GetType(ict).Assembly)
    Private rmLibelle As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSResto", GetType(ict).Assembly)
    ''' <summary>
    ''' Comma-separated hote ids from the selection dialog; an empty string means nothing is
    ''' selected and OK just closes the form.
    ''' </summary>
    Private sLstHote As String = ""

    ''' <summary>
    ''' Fills the tarif combo; its Appli_Id of 1 matches the Appli_Id used by the deletes in
    ''' PropageMode.
    ''' </summary>
    Private clsTarif As New HoteTarif

#Region " Code généré par le Concepteur Windows Form "

    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

    End Sub
#End Region


#Region "Evènements"

    Private Sub frmModePropager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any exception during loading is caught and ignored, so the form still opens with
        ' whatever combos were filled.
        Try
            Me.Image = VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.ecrire3.png")

            ' Remplissage des combos
            VELRELIA.Global.Controls.RempliCombo(VELRELIA.Global.Liste.ListeMode(), cboMode)
            ' The first mode row is preselected so that cboMode.Value is set before OK can be
            ' pressed.
            cboMode.GetRow(ChildRow.First).Selected = True

            ' Remplissage du combo tarif
            clsTarif.Appli_Id = 1
            clsTarif.rmLibelle = Me.rmLibelle
            clsTarif.ctrlName = "TS_HoteSelf"
            clsTarif.SelectComboTarif(cboTarif, False)
            cboTarif.GetRow(ChildRow.First).Selected = True

        Catch

        End Try

    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        If sLstHote.Trim = "" Then
            Me.Close()
            Exit Sub
        End If

        Dim sMessage As String

        sMessage = rmMessage.GetString(Me.Name & ".MsgBoxConfirmePropagerMode")

        sMessage = sMessage.Replace("[NBHOTE]", lblQuantiteHote.Text)

        ' The count decides the plural, e.g. "3" appends "s ?" while "1" appends only " ?".
        sMessage &= IIf(VELRELIA.Conversion.Convert.SiDbNull(lblQuantiteHote.Text, VELRELIA.Conversion.Convert.RetourDbNull.Zero) > 1, "s", "") & " ?"

        ' Nothing in the database changes unless the user answers Yes.
        If MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

            Call PropageMode()

            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxFin"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Me.Close()

        End If

    End Sub

    Private Sub cboMode_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMode.ValueChanged
        ' Mode.P needs no tarif, because PropageMode only deletes links in that case and never
        ' inserts one.
        pnlTarif.Visible = Not cboMode.Value = VELRELIA.Global.Mode.P
    End Sub

    Private Sub cmdSelectHote_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelectHote.Click
        Dim frm As New Forms.frmHoteSelect
        ' All three filter flags are turned off before the dialog is shown.
        frm.FiltreFicheBloque = False
        frm.FiltreFicheCache = False
        frm.FiltreFicheSupprime = False
        If frm.ShowDialog = DialogResult.OK Then
            sLstHote = frm.Valeur
        Else
            ' Cancelling clears any earlier selection instead of keeping it.
            sLstHote = ""
        End If

        frm.Dispose()
        frm = Nothing

        ' The count comes from splitting on commas, e.g. "12,15,18" gives 3.
        lblQuantiteHote.Text = IIf(sLstHote = "", "0", sLstHote.Split(",").Length)
    End Sub

#End Region

#Region "Méthodes"

    ''' <summary>
    '''     Procédure propageant le mode de la somme à toutes les occurences (ou pas !!!)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PropageMode()

        ' Les valeurs insérées dans les requêtes doivent être des identifiants numériques
        If Not ListeIdValide(sLstHote) OrElse Not ListeIdValide("" & cboMode.Value) OrElse Not ListeIdValide("" & cboTarif.Value) Then
            ' If a value fails the check, the method returns without a message and without
            ' touching the database.
            Exit Sub
        End If

        ' The hourglass is set back at Fin on every path, including errors.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        If Not Variables.BDD.Open Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' The update, delete and insert run in one transaction so they are committed together.
        If Not Variables.BDD.BeginTransaction(False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        Dim strSQL As String

        ' The mode value is concatenated straight into the SQL, which is why it is checked by
        ' ListeIdValide first.
        strSQL = "UPDATE TSF_Hote SET Hote_Mode = " & cboMode.Value
        strSQL &= " WHERE Hote_Id In (" & sLstHote & ")"

        If Not Variables.BDD.ExecuteUpdate(strSQL, False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' For Mode.P, existing links to tarifs of Appli_Id 1 are removed and none are added.
        If cboMode.Value = VELRELIA.Global.Mode.P Then
            ' Suppression des hoteTarif des tarifs du plan pour les hotes de la liste
            strSQL = "DELETE FROM TSC_HoteTarif "
            strSQL &= " WHERE Hote_Id IN (" & sLstHote & ")"
            strSQL &= " AND Tarif_Id IN (SELECT Tarif_Id FROM TSC_Tarif WHERE Appli_Id = " & 1 & ")"
            If Not Variables.BDD.ExecuteDelete(strSQL, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            End If
        Else ' Remplacement des hoteTarifs pour les tarifs du planning pour le tarif choisi
            ' Before the new tarif is inserted, the hotes' current links to tarifs of Appli_Id 1
            ' are removed, leaving one link per hote.
            strSQL = "DELETE FROM TSC_HoteTarif"
            strSQL &= " WHERE Hote_Id IN (" & sLstHote & ")"
            strSQL &= " AND Tarif_Id IN ("
            strSQL &= vbTab & "SELECT Tarif_Id FROM TSC_Tarif"
            strSQL &= vbTab & "WHERE Appli_Id = " & 1 & ")"
            If Not Variables.BDD.ExecuteDelete(strSQL, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            End If

            ' Insertion du nouveau tarif pour les hotes
            strSQL = "INSERT INTO TSC_HoteTarif "
            ' The chosen tarif id goes in as a constant column, so one link is made per matching
            ' TSF_Hote row.
            strSQL &= " SELECT " & cboTarif.Value & " As Tarif_Id , Hote_Id"
            strSQL &= " FROM TSF_Hote "
            strSQL &= " WHERE Hote_Id In (" & sLstHote & ")"

            If Not Variables.BDD.ExecuteInsert(strSQL, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            End If

        End If

        ' Mise à jour terminée , validation de la transaction
        If Not Variables.BDD.CommitTransaction(False) Then
            ' On a failed commit the connection is not closed here; only the cursor is restored.
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Fermeture de la base de données
            If Not Variables.BDD.Close Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        End If

' Every failure jumps here after its error box, so the rest of the work is skipped.
Fin:
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)

    End Sub

    ''' <summary>
    '''     Vérifie qu'une valeur ne contient que des identifiants numériques séparés par des virgules
    ''' </summary>
    Private Function ListeIdValide(ByVal sListe As String) As Boolean
        ' Nothing is accepted; an empty string also passes, because the loop never runs.
        If sListe Is Nothing Then
            Return True
        End If
        For Each c As Char In sListe
            ' Only digits, commas, spaces and hyphens are allowed, e.g. "12, 15" passes while
            ' "12;15" fails.
            If Not ((c >= "0"c AndAlso c <= "9"c) OrElse c = ","c OrElse c = " "c OrElse c = "-"c) Then
                Return False
            End If
        Next
        Return True
    End Function

#End Region

End Class
