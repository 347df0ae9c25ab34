Imports Xunit

Public Class RessourcesTests

    ''' <summary>
    ''' Pendant la boucle modale de la boîte de message, relève le texte de ses boutons puis
    ''' clique sur celui qui porte le texte demandé.
    ''' </summary>
    Friend Shared Function RepondreA(ByVal TexteBouton As String, ByVal Textes As List(Of String)) As Timer
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.GetType.Name <> "frmMessageBox" Then Continue For
                                   t.Stop()
                                   For Each n As String In {"cmdBouton1", "cmdBouton2", "cmdBouton3"}
                                       Dim b As Button = CType(f.Controls.Find(n, True)(0), Button)
                                       If b.Visible Then Textes.Add(b.Text)
                                   Next
                                   For Each n As String In {"cmdBouton1", "cmdBouton2", "cmdBouton3"}
                                       Dim b As Button = CType(f.Controls.Find(n, True)(0), Button)
                                       If b.Text = TexteBouton Then b.PerformClick() : Exit For
                                   Next
                                   Exit For
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ' Les libellés des boutons de la boîte de message de la suite viennent du jeu MessageBox de
    ' VELRELIA.Ressources, lus par leur clé (sYes, sNo).
    <Fact>
    Public Sub BoiteDeMessageLitSesBoutonsDansLesRessources()
        Dim Textes As New List(Of String)
        Dim msgBox As New VELRELIA.Message.MessageBox
        Using t As Timer = RepondreA("Non", Textes)
            Dim r As DialogResult = msgBox.Show("Supprimer l'hôte ?", "TS", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Assert.Equal(DialogResult.No, r)
        End Using
        Assert.Equal({"Oui", "Non"}, Textes.ToArray)
    End Sub

    ' Une image nommée par le code (fond d'écran d'frmOptions, coche des grilles) est un
    ' remplaçant vierge lu dans VELRELIA.Ressources ; un nom inconnu rend Nothing sans exception.
    <Fact>
    Public Sub ImageDesRessourcesEstUnRemplacantVierge()
        Dim img As Bitmap = VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.fondecran" & 3 & ".jpg")
        Assert.NotNull(img)
        Assert.Equal(Color.White.ToArgb, img.GetPixel(img.Width \ 2, img.Height \ 2).ToArgb)
        Assert.NotNull(VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.ok2.gif"))
        Assert.Null(VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.inconnu.png"))
    End Sub

End Class
