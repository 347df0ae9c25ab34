' Moves the validated meal records of one usage, for one establishment, from a chosen day to
' another day. Loading fills the establishment combo, and each change of establishment refills the
' usage combo and sets the earliest date both pickers allow from the last date found for that
' establishment. OK counts the matching records and asks for confirmation. It then rewrites their
' timestamps to the new day at one minute before the usage's end hour, records an event and resets
' the pickers. Escape and Cancel both close the dialog without changing anything.
Imports VELRELIA.Global
Imports VELRELIA.Global.Variables

Public Class frmDeplaceRepas

    'Fichier de message
    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSResto", GetType(Ressources.Ressources).Assembly)

#Region "Chargement, Evènements de la form"

    '------------------------------------------------------------------------------------------------------
    ' Nom : Form_Load
    ' Rôle : Traitements à l'ouverture de la fenêtre
    '------------------------------------------------------------------------------------------------------
    Private Sub frmDeplaceRepas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.Image = VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.deplacer.png")

        ' The OK button is set up with the combined Lecture and Modification rights flags.
        cmdOk.AccesBoutons(Droit.Lecture Or Droit.Modification)

        'Remplissage du combo des établissements
        cboEtab.Init()

    End Sub

    '------------------------------------------------------------------------------------------------------
    ' Nom : forme_KeyDown
    ' Rôle : Appui sur une touche
    '------------------------------------------------------------------------------------------------------
    Private Sub frmDeplaceRepas_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown

        ' Escape behaves like the Cancel button: the dialog closes and nothing is written.
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
        End Select

    End Sub

    '------------------------------------------------------------------------------------------------------
    ' Nom : cboEtab_ValueChanged
    ' Rôle : Changement de la valeur de l'établissement
    '------------------------------------------------------------------------------------------------------
    Private Sub cboEtab_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboEtab.ValueChanged

        'Recherche la liste des usages pour l'établissement
        VELRELIA.Global.Controls.RempliCombo(Liste.ListeUsage(Appli.TSResto), cboUsage)

        'Recherche la date du dernier repas pour l'établissement sélectionné
        Dim dtLastJournal As Date = Data.GetLastDateBFM(cboEtab.Value)

        ' A result equal to Nothing, the default Date, means no last date was found, so the
        ' pickers fall back to 1 January 1753 as their lower bound.
        If dtLastJournal = Nothing Then
            dtAncienne.MinDate = #1/1/1753#
            dtNouvelle.MinDate = #1/1/1753#
        Else
            ' Example: a last date of 14 March gives a minimum of 15 March, so neither the source
            ' day nor the target day can be on or before that date.
            dtAncienne.MinDate = dtLastJournal.AddDays(1)
            dtNouvelle.MinDate = dtLastJournal.AddDays(1)
        End If

    End Sub

#End Region

#Region "Evènements des boutons"

    '------------------------------------------------------------------------------------------------------
    ' Nom : cmdOk_Click
    ' Rôle : Changement de date des repas
    '------------------------------------------------------------------------------------------------------
    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        Dim dtAncienneDate As Date
        Dim dtNouvelleDate As Date
        Dim dtAncienneDateDebut As Date
        Dim dtAncienneDateFin As Date
        Dim dtNouvelleDateFin As Date
        Dim dsJournal As DataSet
        Dim strRequete As String
        Dim intNbRepas As Integer
        Dim rmUsage As Resources.ResourceManager
        Dim strUsage As String
        Dim strMessage As String

        'Curseur
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        'Dates sélectionnées
        dtAncienneDate = dtAncienne.Value
        ' Only the calendar day of each picker is used; the times are rebuilt below.
        dtNouvelleDate = dtNouvelle.Value

        'Heure de fin du repas
        dtNouvelleDateFin = Resto.GetHeureFinRepas(cboUsage.Value).AddMinutes(-1)
        ' The target keeps the new day but takes its hour, minute and second from the usage end
        ' hour minus one minute. Example: an end of 13:30 and a new day of 20 March give 20 March
        ' 13:29.
        dtNouvelleDateFin = New Date(dtNouvelleDate.Year, dtNouvelleDate.Month, dtNouvelleDate.Day, _
                                     dtNouvelleDateFin.Hour, dtNouvelleDateFin.Minute, dtNouvelleDateFin.Second)

        ' The source day runs from 00:00:00 through 23:59:59 inclusive, matching the >= and <=
        ' tests in both queries.
        dtAncienneDateDebut = New Date(dtAncienneDate.Year, dtAncienneDate.Month, dtAncienneDate.Day, _
                                  0, 0, 0)
        dtAncienneDateFin = New Date(dtAncienneDate.Year, dtAncienneDate.Month, dtAncienneDate.Day, _
                                  23, 59, 59)

        'Recherche du nombre de repas qui sont concernés
        strRequete = "SELECT COUNT(DISTINCT TSC_Journal.Journal_Num_Serie) AS Total_Usage "
        strRequete &= "FROM TSC_Journal LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        strRequete &= "LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
        strRequete &= "LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
        strRequete &= "WHERE TSC_Journal.Journal_Passage_Ok "
        ' The usage and establishment values are inserted as integers through CInt. The dates are
        ' inserted through Conversion.Convert.ToDateBDD.
        strRequete &= "AND TSC_Journal.Journal_Usage = " & CInt(cboUsage.Value) & " "
        strRequete &= "AND TSC_Journal.Journal_Acte = " & Acte.Validation & " "
        strRequete &= "AND TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(dtAncienneDateDebut.ToString) & " "
        strRequete &= "AND TSC_Journal.Journal_Date_Heure_Action <= " & Conversion.Convert.ToDateBDD(dtAncienneDateFin.ToString) & " "
        ' A record belongs to the establishment through its host or through the distributor of its
        ' Jet. The LEFT JOINs keep records that have only one of these links, and the parentheses
        ' keep the OR from overriding the other conditions.
        strRequete &= "AND (TSF_Hote.Etab_Id = " & CInt(cboEtab.Value) & " "
        strRequete &= "OR TSF_JetDistrib.Etab_Id = " & CInt(cboEtab.Value) & ") "

        'DataSet de la requete
        dsJournal = New DataSet
        ' ExecuteSelect returns False on failure and leaves the reason in BDD.ErrorMessage. In
        ' that case only the error is shown.
        If Not BDD.ExecuteSelect(strRequete, "Usage", dsJournal) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            'Nombre de repas qui vont être déplacé
            intNbRepas = dsJournal.Tables(0).Rows(0).Item("Total_Usage")

            'Message de confirmation 
            rmUsage = New Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(Ressources.Ressources).Assembly)
            ' The usage label comes from the Usage resource file, keyed by the combo value. It
            ' replaces the [Usage] placeholder in each message below.
            strUsage = rmUsage.GetObject(cboUsage.Value)
            ' With zero matches, the user is told and no update is attempted.
            If intNbRepas = 0 Then

                ' ***** AUCUN REPAS *****
                strMessage = rmMessage.GetObject(Me.Name & ".MsgBoxAucun")
                strMessage = strMessage.Replace("[Usage]", strUsage)
                MessageBox.Show(strMessage, Application.ProductName, MessageBoxButtons.OK)

            Else

                ' ***** CONFIRMATION DU DEPLACEMENT *****
                strMessage = rmMessage.GetObject(Me.Name & ".MsgBoxConfirm1")
                strMessage = strMessage.Replace("[NbRepas]", intNbRepas.ToString)
                strMessage = strMessage.Replace("[Usage]", strUsage)
                ' The second confirmation text is appended on a new line after the first text's
                ' placeholders are filled.
                strMessage &= ControlChars.NewLine & rmMessage.GetObject(Me.Name & ".MsgBoxConfirm2")

                ' Only a Yes answer runs the update. No leaves the data unchanged and falls
                ' through to restoring the cursor.
                If MessageBox.Show(strMessage, Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then

                    'Modification de la date et l'heure en fonction du type de repas 
                    strRequete = "UPDATE TSC_Journal "
                    strRequete &= "SET "
                    ' Journal_Date_Heure_Action and Journal_Date_Heure receive the same value, the
                    ' target day at the end hour minus one minute.
                    strRequete &= "Journal_Date_Heure_Action = " & Conversion.Convert.ToDateBDD(dtNouvelleDateFin.ToString) & ", "
                    strRequete &= "Journal_Date_Heure = " & Conversion.Convert.ToDateBDD(dtNouvelleDateFin.ToString) & " "
                    ' The UPDATE selects Journal_Id values through a subquery because the
                    ' establishment test needs the host and distributor joins, and those cannot be
                    ' written on the updated table directly.
                    strRequete &= "WHERE Journal_Id IN (SELECT DISTINCT Journal_Id "
                    strRequete &= "FROM TSC_Journal LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
                    strRequete &= "LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
                    strRequete &= "LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
                    strRequete &= "WHERE TSC_Journal.Journal_Usage = " & CInt(cboUsage.Value) & " "
                    strRequete &= "AND TSC_Journal.Journal_Acte = " & Acte.Validation & " "
                    strRequete &= "AND TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(dtAncienneDateDebut.ToString) & " "
                    strRequete &= "AND TSC_Journal.Journal_Date_Heure_Action <= " & Conversion.Convert.ToDateBDD(dtAncienneDateFin.ToString) & " "
                    strRequete &= "AND (TSF_Hote.Etab_Id = " & CInt(cboEtab.Value) & " "
                    strRequete &= "OR TSF_JetDistrib.Etab_Id = " & CInt(cboEtab.Value) & ")) "

                    ' ExecuteUpdate returns False on failure. The error is shown, and the pickers
                    ' and event log are left untouched.
                    If Not BDD.ExecuteUpdate(strRequete) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else

                        'Réinitialiser
                        dtAncienne.Value = Now
                        dtNouvelle.Value = Now

                        'Ajout d'un évènement
                        Evenement.SetEvenSoft(Acte.DeplacementRepas, "Déplacement des " & intNbRepas & " repas du " & strUsage & " du " & dtAncienneDateDebut.ToShortDateString & " au " & dtNouvelleDateFin.ToShortDateString)

                        'Message d'information
                        strMessage = rmMessage.GetObject(Me.Name & ".MsgBoxResult")
                        strMessage = strMessage.Replace("[NbRepas]", intNbRepas.ToString)
                        strMessage = strMessage.Replace("[Usage]", strUsage)
                        MessageBox.Show(strMessage, Application.ProductName, MessageBoxButtons.OK)

                    End If

                End If

            End If

        End If

        'Curseur
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

    End Sub

    '------------------------------------------------------------------------------------------------------
    ' Nom : cmdAnnuler_Click
    ' Rôle : Quitter la boite de dialogue
    '------------------------------------------------------------------------------------------------------
    Private Sub cmdAnnuler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click

        ' Cancel closes the dialog with no database access.
        Me.Close()

    End Sub

#End Region

End Class
