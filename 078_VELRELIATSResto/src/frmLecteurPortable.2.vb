' Handles the events of the portable-reader popup form. Closing it saves the connection and import
' settings to ConfigTS. The host grid greys out and locks rows whose host and job ids are both -1.
' The download button dispatches to the Zebex or PDA routine according to the chosen reader.
' Import asks for confirmation, locks the controls while Importer runs, and restores the grid from
' a copy if the run is cancelled. Delete builds a Zebex reader on the chosen COM port and wipes
' its data.
Imports VELRELIA.LecteurPortable
Imports VELRELIA.TSAcces
Imports VELRELIA.Global.Variables

Partial Public Class frmLecteurPortable
    Inherits VELRELIA.Forms.PopupTS

    ''' <summary>
    ''' Declared WithEvents so handlers can subscribe to the reader's events; a new instance
    ''' replaces it on each delete click.
    ''' </summary>
    Private WithEvents zebex As Zebex

#Region " Contrôle de l'interface graphique "

    '// Stockage des paramètres de connexions
    Private Sub frmLecteurPortable_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        '// Numéro du port COM
        ConfigTS.SetValue("iSecoursCOM", spnCom.Value)
        '// Type de borne
        ConfigTS.SetValue("iSecoursBorne", cboBorne.Value)
        '// Type de lecteur
        ConfigTS.SetValue("sNomLecteur", cboLecteur.Value)
        '// Import par date d'action ou nom de fichier
        ConfigTS.SetValue("optImportData", optImportData.Value)
        '// Répertoire secours lecteur
        ConfigTS.SetValue("sSecoursFileName", txtFichier.Text)
        '// Type d'appli important les données
        ConfigTS.SetValue("iSecoursAppli", cboAppli.Value)

    End Sub

    '// Empêcher les lignes grisées d'être sélectionnables
    Private Sub grdHote_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdHote.BeforeCellActivate
        ' Same test as the red-row case in InitializeRow, so exactly the rows shown in red refuse
        ' activation.
        If e.Cell.Row.Cells("Hote_Id").Value = -1 AndAlso e.Cell.Row.Cells("Jet_Id").Value = -1 Then
            e.Cancel = True
        End If
    End Sub

    '// MAJ de l'affichage de la grille d'hôtes de TS
    Private Sub grdHote_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles grdHote.InitializeRow
        ' A row with both ids at -1 is painted red and its selection cell tagged -1.
        If e.Row.Cells("Hote_Id").Value = -1 AndAlso e.Row.Cells("Jet_Id").Value = -1 Then
            e.Row.Appearance.ForeColor = Color.Red
            e.Row.Cells("B_Select").Tag = -1
        Else
            ' Rows with no host but a positive job id stay selectable and are shown in dark blue;
            ' any other combination keeps the default colour.
            If e.Row.Cells("Hote_Id").Value = -1 AndAlso e.Row.Cells("Jet_Id").Value > 0 Then
                e.Row.Appearance.ForeColor = Color.DarkBlue
            End If
        End If
    End Sub

    '// Télécharger les données vers le lecteur
    Private Sub cmdTelecharger_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTelecharger.Click
        ' The combo value is converted to Integer to match the ePortable members; any other reader
        ' type does nothing.
        Select Case CInt(cboLecteur.Value)
            Case LecteurPortable.ePortable.tpsZebex
                TelechargerZebex()

            Case LecteurPortable.ePortable.tpsPDA
                TelechargerPDA()

            Case Else
                Exit Sub
        End Select
    End Sub

    '// Lancer la procédure d'import
    Private Sub cmdAjouter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAjouter.Click
        Dim sMessage As String = ""

        '// Tester s'il y a des lignes sélectionnées
        If grdHote.NbSelect = 0 OrElse grdHote.Valeur = "" Then
            MessageBox.Show("Veuillez cocher les lignes à traiter.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' The header carries the target application's name in upper case, followed by a blank
        ' line.
        sMessage = "***** " & cboAppli.Text.ToUpper & " ***** " & vbCrLf & vbCrLf

        '// Configurer le message d'avertissement
        If cboAppli.Value = VELRELIA.Global.Appli.TS_Resto Then
            ' "DateUsage" means the date picked in dtDateAction is applied to every line; TS_Resto
            ' also shows the chosen time and access reader. Any other mode uses the dates (and,
            ' outside TS_Resto, the meals) found in the file.
            If optInfoImport.Value = "DateUsage" Then
                sMessage &= "Toutes les données sélectionnées seront insérées" & vbCrLf
                sMessage &= "sur le lecteur '" & cboAccesLecteur.Text & "' à la date du " & CDate(dtDateAction.Value).ToString("ddd dd MMM") & " " & dtHeure.Text & vbCrLf & vbCrLf
                sMessage &= "Voulez-vous continuer ?"
            Else
                sMessage &= "Toutes les données sélectionnées seront insérées" & vbCrLf
                sMessage &= "sur le lecteur '" & cboAccesLecteur.Text & "' aux dates du fichier." & vbCrLf & vbCrLf
                sMessage &= "Voulez-vous continuer ?"
            End If
        Else
            If optInfoImport.Value = "DateUsage" Then
                sMessage &= "Toutes les données sélectionnées seront insérées" & vbCrLf
                sMessage &= "sur le " & cboUsage.Text.ToUpper & " du " & CDate(dtDateAction.Value).ToString("ddd dd MMM") & vbCrLf & vbCrLf
                sMessage &= "Voulez-vous continuer ?"
            Else
                sMessage &= "Toutes les données sélectionnées seront insérées aux dates et repas du fichier." & vbCrLf & vbCrLf
                sMessage &= "Voulez-vous continuer ?"
            End If
        End If

        ' The default button is No (Button2), so pressing Enter does not start the import.
        If MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) _
                = Windows.Forms.DialogResult.Yes Then

            ' Repaints the form after the dialog closes, before the long-running import starts.
            Refresh()

            '// Interdire l'accès contrôles
            ModeLecteurPortable(False)

            ' Copy returns a separate table, so changes made while Importer runs leave this
            ' snapshot intact for restoring after a cancel.
            Dim dtBackup As DataTable = CType(grdHote.DataSource, DataTable).Copy

            '// Démarrer l'import
            StartTraitement(AddressOf Importer, fMain.ProgressBar)

            '// Si traitement annulé, récupérer les données existantes
            If TraitementAnnule Then
                ' UpdateData is called after swapping the source back so the grid commits to the
                ' restored table.
                grdHote.DataSource = dtBackup
                grdHote.UpdateData()
            End If

            '// Débloquer les contrôles
            ModeLecteurPortable(True)

        End If
    End Sub

    '// Fermer la fenêtre
    Private Sub cmdFermer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        Close()
    End Sub

    '// Activer les boutons si cellule(s) cochée(s)
    Private Sub grdHote_SelectChange() Handles grdHote.SelectChange
        ' Re-enables the controls first, then narrows the add button. For example, three rows
        ' checked but IsAutoriseAjout False leaves it disabled.
        ModeLecteurPortable(True)
        cmdAjouter.Enabled = (grdHote.NbSelect > 0 AndAlso IsAutoriseAjout())
    End Sub

    '// Suppression de toutes les données
    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        ' The confirmation text comes from the resource manager under a key built from the form
        ' name.
        If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprDataLecteur"), Application.ProductName, _
                MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

            ' Any failure while opening the reader or deleting its data is shown in an error box
            ' and the form stays open.
            Try
                Refresh()

                '// Initialiser les variables de connexion
                confLecteur.NumCom = spnCom.Value

                '// Instanciation du lecteur
                zebex = New Zebex(confLecteur)

                '// Suppression des données
                zebex.DeleteData()

                ' Reached only if DeleteData returns without throwing.
                MessageBox.Show("Opération terminée.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Catch ex As Exception
                ' Only the exception message is shown; the exception is not rethrown.
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End If
    End Sub

#End Region

End Class
