''' <summary>
''' Panel control that creates 35 formula buttons, fills them from the first table of a DataSet and
''' reports which formula was pressed. The constructor adds each button both to Buttons and to the
''' panel's controls so that list position and button match. Init copies row i into button i,
''' setting its text, optional font and colours, and a FormuleEventArgs. On mouse release the
''' handler finds the button by its Index and raises CurrentButtonClick with that data unless the
''' panel is Locked or the button has no FormuleInfo.
''' </summary>
Public Class TS_BoutoncafetGroupeFormule
    Inherits TS_BoutonCafetGroupe
    Public Sub New()

        Dim i As Integer
        ' Ajoute les boutons comme contrôles au panel
        For i = 0 To 34
            Dim MyBouton As New TS_BoutonCafetFormule
            MyBouton.Name = "BoutonCafet" & i.ToString
            Buttons.Add(MyBouton)
            Me.Controls.Add(CType(Buttons(i), Control))
        Next i

    End Sub

    Public Overloads Sub Clear()
        For Each Button As TS_BoutonCafetFormule In Buttons
            Button.Clear()
        Next
    End Sub

    Public Overloads Sub Init(ds As DataSet)
        _MaxEcran = 1 ' 1 seul écran dans ce cas

        If ds.Tables.Count > 0 Then
            If ds.Tables(0).Rows.Count > 0 Then
                Dim drFormule As DataRow
                Dim BoutonCafet As TS_BoutonCafetFormule

                ' Rows map to buttons by position. Buttons past the last row are not touched here.
                For i = 0 To ds.Tables(0).Rows.Count - 1
                    drFormule = ds.Tables(0).Rows(i)
                    BoutonCafet = CType(_Buttons(i), TS_BoutonCafetFormule)

                    BoutonCafet.Formule_Id = CInt(drFormule("Formule_Id"))

                    BoutonCafet.Text = CStr(drFormule("Article_Nom"))

                    ' A null font size or colour leaves the button's current value in place.
                    If Not IsDBNull(drFormule("Article_Font_Size")) Then
                        BoutonCafet.FontSize = CSng(drFormule("Article_Font_Size"))
                    End If

                    If Not IsDBNull(drFormule("Article_Back_Color")) Then
                        BoutonCafet.BackColor = Color.FromArgb(CInt(drFormule("Article_Back_Color")))
                    End If

                    If Not IsDBNull(drFormule("Article_Fore_Color")) Then
                        BoutonCafet.ForeColor = Color.FromArgb(CInt(drFormule("Article_Fore_Color")))
                    End If

                    Dim MyFormuleinfo As New FormuleEventArgs

                    MyFormuleinfo.Article_Id = CInt(drFormule("Article_Id"))
                    MyFormuleinfo.Formule_Id = CInt(drFormule("Formule_Id"))
                    MyFormuleinfo.Nb_Points = CInt(Conversion.Convert.SiDbNull(drFormule("Article_Nb_Points"), 2))
                    MyFormuleinfo.Libelle = CStr(Conversion.Convert.SiDbNull(drFormule("Article_Lib"), 1))
                    MyFormuleinfo.Nom = CStr(Conversion.Convert.SiDbNull(drFormule("Article_Nom"), 1))
                    MyFormuleinfo.Prix_Revient = CInt(Conversion.Convert.SiDbNull(drFormule("Article_Prix_Revient"), 2))
                    MyFormuleinfo.Tva_Taux = CInt(Conversion.Convert.SiDbNull(drFormule("Tva_Taux"), 2))
                    ' Plateau is True only for a non-null Famille_Id equal to -1: 5 gives False,
                    ' and DBNull gives False.
                    MyFormuleinfo.Plateau = CBool(IIf(Not IsDBNull(drFormule("Famille_Id")) AndAlso drFormule("Famille_Id") = -1, True, False))
                    BoutonCafet.FormuleInfo = MyFormuleinfo
                Next

            End If
        End If

    End Sub

    Protected Overrides Sub _Buttons_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        ' When locked, no event is raised and the drag box is not reset.
        If Locked Then
            Exit Sub

        End If
        Dim i As Integer = CType(sender, TS_BoutonCafetFormule).Index

        If Not DirectCast(Buttons(i), TS_BoutonCafetFormule).FormuleInfo Is Nothing Then
            RaiseEvent CurrentButtonClick(DirectCast(Buttons(i), TS_BoutonCafetFormule).FormuleInfo)
        End If

        dragBoxFromMouseDown = Rectangle.Empty
    End Sub
    Public Event CurrentButtonClick(ByVal e As FormuleEventArgs)
    Public Event FormuleChanged()
End Class
