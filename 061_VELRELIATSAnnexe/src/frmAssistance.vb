''' <summary>
''' Dialog form that shows a telephone image on load and offers a link that opens a prefilled
''' support email. The shared mail routine queries establishment rows and builds the subject from
''' the first one. It reads the body text from a resource table and passes the mailto link to the
''' shell. The close button only closes the form.
''' </summary>
Public Class frmAssistance

    Private Sub frmAssistance_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.telephone.png")
    End Sub

    Private Sub cmdFermer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

    Private Sub lnkMail_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkMail.LinkClicked
        SendMailSav()
    End Sub

    ''' <summary>
    ''' Shared, so callers need no form instance. It shows the hourglass cursor while it runs and
    ''' restores the arrow whether or not the query fails.
    ''' </summary>
    Public Shared Sub SendMailSav()
        Dim ListeDs As DataSet
        Dim Sql As String
        Dim ListeRm As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Message_TSAnnexe", GetType(VELRELIA.Ressources.Ressources).Assembly)

        ' Curseur
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        ' Requete
        Sql = " SELECT TSF_Etab.Etab_Nom, TSF_EtabInfos.EtabInfos_Cp, TSF_EtabInfos.EtabInfos_Ville "
        Sql &= "FROM TSF_Etab "
        Sql &= "INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "
        Sql &= "ORDER BY TSF_Etab.Etab_Id"
        ListeDs = New DataSet
        If [Global].Variables.BDD.ExecuteSelect(Sql, "Liste", ListeDs) = False Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Nom de l'établissement
            Dim NomEtab As String
            ' Only the first row is used, which is the lowest Etab_Id because of the ORDER BY. A
            ' DbNull column becomes an empty string, so the subject takes the form "Name 12345
            ' Town " with a trailing space.
            If ListeDs.Tables(0).Rows.Count <> 0 Then
                NomEtab = Conversion.Convert.SiDbNull(ListeDs.Tables(0).Rows(0)("Etab_Nom"), Conversion.Convert.RetourDbNull.ChaineVide) & " "
                NomEtab &= Conversion.Convert.SiDbNull(ListeDs.Tables(0).Rows(0)("EtabInfos_Cp"), Conversion.Convert.RetourDbNull.ChaineVide) & " "
                NomEtab &= Conversion.Convert.SiDbNull(ListeDs.Tables(0).Rows(0)("EtabInfos_Ville"), Conversion.Convert.RetourDbNull.ChaineVide) & " "
            Else
                NomEtab = ""
            End If

            ' Construction du lien du mail
            Dim Lien As String = "mailto:sav@velrelia.fr"
            ' NomEtab is appended as it is; if the query returns no rows, the subject is empty.
            Lien &= "?" & "Subject=" & NomEtab
            Lien &= "&body=" & ListeRm.GetObject("Fonctions.MailSav")


            ' Execution
            Try
                ' Any exception from starting the link, for example when no handler is registered,
                ' is shown in a message box instead of propagating.
                Process.Start(Lien)
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

        ' Curseur
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fleche)
    End Sub
End Class
