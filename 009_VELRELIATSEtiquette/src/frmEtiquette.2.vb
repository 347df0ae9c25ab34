' Drives label and card printing for this form. Load picks the card print mode from the host id
' and loads the label tab, and later tab changes reload it. A key filter and the print-mode
' options limit what can be typed for card numbers, and the print button validates the entry
' before printing. The print events share the Imprime state: BeginPrint sets the start row and
' page, PrintPage lays rows of dsHote on a millimetre grid and resumes from Imprime.Ligne on each
' new page, and the preview's Printing event opens a print dialog whose settings replace the
' document's.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports VELRELIA.DataClass
Imports VELRELIA.Conversion
Imports VELRELIA.Database
Imports VELRELIA.Affichage
Imports VELRELIA.Crystal
Imports VELRELIA.Graphisme
Imports VELRELIA.Environnement
Imports VELRELIA.Global
Imports VELRELIA.Forms

Partial Public Class frmEtiquette
    Inherits VELRELIA.Forms.FormTS

#Region "Attribut(s)"
#End Region

#Region "Propriété(s)"
    ''' <summary>
    ''' Assigning a host id stores it and then immediately calls SelectHote, so every assignment
    ''' triggers that selection; Load also reads the stored id to choose the print mode.
    ''' </summary>
    Public Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
        Set(ByVal Value As Integer)
            _Hote_Id = Value
            ' The field is set before SelectHote is called, so the call is made after the new id
            ' is stored.
            SelectHote()
        End Set
    End Property
#End Region

#Region "Méthode(s) Form"
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.RecupParam()

        ' A host id above zero selects option index 3, otherwise index 0. The ValueChanged handler
        ' has no case for 3, so with that index the input controls keep their current enabled
        ' state.
        Me.optEditionCarte.CheckedIndex = CInt(IIf(Me._Hote_Id > 0, 3, 0))

        ' Récupération des libellés selon la culture de l'utilisateur
        Me.SetRessource()

        ' Chargement des données de l'onglet Etiquette qui contient le formulaire Carte
        ' Les autres onglet sont chargés à la demande
        Me.ChargeTabEtiquette()

        ' These handlers are attached only after the first ChargeTabEtiquette call. From then on,
        ' any selection change in either tab control reloads through that same method.
        AddHandler tabEtiquette.SelectedTabChanged, AddressOf tabEtiquette_SelectedTabChanged
        AddHandler tabCarte.SelectedTabChanged, AddressOf tabCarte_SelectedTabChanged

        ' Gestion du bouton imprimer carte situé : Admin->Edition->Impression carte
        ' Il est visible uniquement si l'application Edition->Carte en détient la licence
        Me.tabEtiquette.Tabs("ImpressionCarte").Visible = ListAppli(TypeAppli.ImpressionCarte).IsActivate
    End Sub

    Private Sub tabEtiquette_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        Me.ChargeTabEtiquette()
    End Sub

    Private Sub tabCarte_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        Me.ChargeTabEtiquette()
    End Sub
#End Region

#Region "Méthode(s) UltraLiseuze : Edition Carte"
    Private Sub txtSerieCarte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSerieCarte.KeyPress, txtListeSerieCarte.KeyPress
        ' Only digits, '-', ';' and backspace (&H8) get through. For example, "12-15;20" can be
        ' typed, while letters and spaces are swallowed.
        e.Handled = Not IsNumeric(e.KeyChar) AndAlso _
                e.KeyChar <> "-" AndAlso e.KeyChar <> ";" AndAlso Asc(e.KeyChar) <> &H8
    End Sub

    Private Sub optEditionCarte_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optEditionCarte.ValueChanged
        ' Each case enables only the input its mode reads and disables the rest.
        Select Case Me.optEditionCarte.CheckedIndex
            ' Impression de cartes individuelles
            Case 0
                Me.txtSerieCarte.Enabled = True
                Me.txtListeSerieCarte.Enabled = False
                Me.txtBorne1Carte.Enabled = False
                Me.txtBorne2Carte.Enabled = False
                Me.filtreCarte.Enabled = False
                Me.chkInclureHoteSansCarte.Enabled = False

                ' Impression de cartes collectives
            Case 1
                Me.txtSerieCarte.Enabled = False
                Me.txtListeSerieCarte.Enabled = False
                Me.txtBorne1Carte.Enabled = True
                Me.txtBorne2Carte.Enabled = True
                Me.filtreCarte.Enabled = False
                Me.chkInclureHoteSansCarte.Enabled = False

                ' Impression par filtrage
            Case 2
                Me.txtSerieCarte.Enabled = False
                Me.txtListeSerieCarte.Enabled = False
                Me.txtBorne1Carte.Enabled = False
                Me.txtBorne2Carte.Enabled = False
                Me.filtreCarte.Enabled = True
                Me.chkInclureHoteSansCarte.Enabled = True

                ' Impression par liste de carte
            Case 4
                Me.txtSerieCarte.Enabled = False
                Me.txtListeSerieCarte.Enabled = True
                Me.txtBorne1Carte.Enabled = False
                Me.txtBorne2Carte.Enabled = False
                Me.filtreCarte.Enabled = False
                Me.chkInclureHoteSansCarte.Enabled = False
        End Select
    End Sub

    Private Sub cmdImprimerCarte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimerCarte.Click
        'Contrôles
        If Me.IsSaisieValideCarte Then
            'Impression des carte restante
            Me.PrintCarte()
        End If
    End Sub

#End Region

#Region "Méthode(s) UltraPrintDocument & UltraPrintPreviewDialog"
    Private Sub ptdEtiquette_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles ptdEtiquette.BeginPrint
        'Initialisation des varaibles utilisateurs.
        Imprime.Ligne = 0
        ' Page numbering starts at 1 and the data row at 0 unless a page range was chosen.
        Imprime.Page = 1

        If Me.ppdEtiquette.Document.PrinterSettings.PrintRange = Printing.PrintRange.SomePages Then
            'Positionnement sur la page selectionnée à l'impression
            Imprime.Page = Me.ppdEtiquette.Document.PrinterSettings.FromPage
            ' When resuming at a chosen page, earlier pages are skipped by whole sheets. For
            ' example, 3 across by 8 down is 24 cards per sheet, so FromPage 3 starts at row 48.
            Imprime.Ligne = Imprime.Carte.QuantiteH * Imprime.Carte.QuantiteV * (Imprime.Page - 1)
        End If

        'Initialisation de a page en cours puis de l'objet image.
        Imprime.Photo = Nothing
    End Sub

    ''' <summary>
    ''' Each call draws rows from Imprime.Ligne until the sheet grid is full. It then either stops
    ''' or records the next row and page and asks for another page.
    ''' </summary>
    Private Sub ptdEtiquette_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles ptdEtiquette.PrintPage

        Dim ArrivalX As Single, PosX As Single, PosY As Single
        Dim FirstH As Integer, FirstV As Integer, Compteur As Integer, CurrentH As Integer, CurrentV As Integer, MaxiList As Integer

        Dim ListLieuResidence As New ArrayList
        MaxiList = 0

        ' Only the first page starts at the user-chosen column and row, so a partly used sheet can
        ' be reused. Later pages start at the top-left cell.
        If Imprime.Page = 1 Then
            FirstH = CInt(Me.txtColonneCarte.Value)
            FirstV = CInt(Me.txtLigneCarte.Value)
        Else
            FirstH = 1
            FirstV = 1
        End If

        ' A test page fills exactly one full sheet from cell 1,1, whatever the data holds.
        If Imprime.PageTest Then
            MaxiList = Imprime.Carte.QuantiteH * Imprime.Carte.QuantiteV
            FirstH = 1
            FirstV = 1
        Else
            MaxiList = Me.dsHote.Tables(0).Rows.Count
        End If

        Select Case Me.tabEtiquette.SelectedTab.Key
            Case "Carte", "Adresse"
                ' The start cell offset is margin plus the width and gap of each skipped cell. For
                ' example, MargeH 5, Largeur 70, EspaceH 2 and FirstH 2 give 5 + 70 + 2 = 77 mm.
                ArrivalX = Imprime.Carte.MargeH + (Imprime.Carte.Largeur * (FirstH - 1)) + (Imprime.Carte.EspaceH * (FirstH - 1))
                PosY = Imprime.Carte.MargeV + (Imprime.Carte.Hauteur * (FirstV - 1)) + (Imprime.Carte.EspaceV * (FirstV - 1))
                PosX = ArrivalX
            ' The ImpressionCarte tab starts at the page origin with no margin, but later steps
            ' still advance by card size and spacing.
            Case "ImpressionCarte"
                ArrivalX = 0
                PosY = 0
                PosX = ArrivalX
        End Select

        Compteur = 0
        CurrentH = 0
        CurrentV = 0

        ListLieuResidence = New ArrayList
        '--> Arraylist permettant de gérer la liste des divisions qui peut etre présente sur une page carte
        '--> Pour VELRELIA uniquement (code interne)

        e.Graphics.PageUnit = GraphicsUnit.Millimeter

        Try
            Dim ii As Integer

            ' The loop starts at the row saved for this page and runs to the last data row, or to
            ' the last cell when printing a test page.
            For ii = Imprime.Ligne To MaxiList - 1
                ' CurrentV counts completed rows. With QuantiteV 8 and FirstV 3, rows 0 to 5 are
                ' drawn, so six rows fit on the first page.
                If CurrentV <= Imprime.Carte.QuantiteV - FirstV Then

                    If Imprime.PageTest Then

                        Call PrintEtiquetteTest(e.Graphics, PosX, PosY)

                    Else

                        '--> Si border = true alors on affiche la carte.
                        If Imprime.Border Then
                            e.Graphics.DrawRectangle(New Pen(Color.LightBlue, 0.3), PosX, PosY, Imprime.Carte.Largeur, Imprime.Carte.Hauteur)
                        End If

                        Select Case Me.tabEtiquette.SelectedTab.Key
                            Case "Carte"
                                PrintEtiquetteCarte(e.Graphics, Me.dsHote.Tables(0).Rows(ii), PosX, PosY)
                                ' Division codes are collected only on the Carte tab; a null value
                                ' becomes a string.
                                ListLieuResidence.Add(VELRELIA.Conversion.Convert.SiDbNull(Me.dsHote.Tables(0).Rows(ii).Item(ChampsEtiquetteCarte.Division_Divcod.ToString), VELRELIA.Conversion.Convert.RetourDbNull.Chaine))
                            Case "Adresse"
                                PrintEtiquetteAdresse(e.Graphics, Me.dsHote.Tables(0).Rows(ii), PosX, PosY)
                            Case "ImpressionCarte"
                                PrintEtiquetteImpressionCarte(e.Graphics, Me.dsHote.Tables(0).Rows(ii), PosX, PosY, False)
                        End Select

                    End If

                    ' The first row ends early when the start column is past 1. With QuantiteH 3
                    ' and FirstH 2, two cards are drawn (CurrentH 0 and 1) before wrapping.
                    If CurrentH = Imprime.Carte.QuantiteH - FirstH Then

                        '--> Si premiere page on doit remettre a 1 donc arreter calcul et utiliser constante 1
                        '--> ajout de la position de reference
                        If CurrentV = 0 Then
                            FirstH = 1
                            ' FirstH is reset to 1 at the end of the first row, so every later row
                            ' uses all columns and returns to the left margin.
                            ArrivalX = Imprime.Carte.MargeH + (Imprime.Carte.Largeur * (FirstH - 1)) + (Imprime.Carte.EspaceH * (FirstH - 1))
                        End If
                        '--> fin ajout par reference
                        '--> on iterre la ligne traitée

                        CurrentH = 0
                        CurrentV += 1
                        PosX = ArrivalX
                        PosY = PosY + Imprime.Carte.EspaceV + Imprime.Carte.Hauteur
                    Else
                        PosX = PosX + Imprime.Carte.EspaceH + Imprime.Carte.Largeur
                        CurrentH += 1
                    End If
                Else
                    ' When the grid is full, printing stops if a page range was chosen and its
                    ' last page is reached. Otherwise the next row index is saved and another page
                    ' is requested. If the data runs out first, HasMorePages keeps its default of
                    ' False.
                    If Me.ppdEtiquette.Document.PrinterSettings.PrintRange = Printing.PrintRange.SomePages AndAlso Imprime.Page >= Me.ppdEtiquette.Document.PrinterSettings.ToPage Then
                        e.HasMorePages = False
                        Exit For
                    Else
                        e.HasMorePages = True
                        Imprime.Ligne = ii
                        Imprime.Page += 1
                        Exit For
                    End If
                End If

            Next
            If cfgEtiquette.FormatCarte = "VELRELIA" Then
                ' The collected division list is printed at 10 mm, 6 mm in 6-point Arial, only for
                ' the VELRELIA card format.
                e.Graphics.DrawString(Me.GetListDivision(ListLieuResidence), New Font("Arial", 6, FontStyle.Regular, GraphicsUnit.Point), Brushes.Black, 10, 6)
            End If
        Catch ex As Exception
            ' Any drawing error is shown in a message box, and the page keeps whatever was already
            ' drawn.
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Card outlines appear in the preview. Printing sets Border back to False once the dialog is
    ''' accepted, so paper output has no outlines.
    ''' </summary>
    Private Sub ppdEtiquette_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles ppdEtiquette.Activated
        'Initialisaiton de la bordure du document à vrai dans le cas de l'impression d'étiquette.
        Imprime.Border = True
    End Sub

    Private Sub ppdEtiquette_Printing(ByVal sender As Object, ByVal e As Infragistics.Win.Printing.PrintingEventArgs) Handles ppdEtiquette.Printing
        'Affichage de la boite de dialogue d'impression.
        Dim Boite As New PrintDialog()
        ' A page range can only be chosen for real data, not for a test page.
        Boite.AllowSomePages = Not Imprime.PageTest
        Boite.PrinterSettings.MinimumPage = 1
        Boite.PrinterSettings.FromPage = 1
        Boite.PrinterSettings.PrinterName = Me.ppdEtiquette.Document.PrinterSettings.PrinterName

        Try
            Dim Maxi As Integer

            ' Maxi is the number of cards on the first page. With a 3 by 8 grid and a start at row
            ' 2, column 3, it is 24 - (3 + 2) = 19.
            Maxi = Imprime.Carte.QuantiteH * Imprime.Carte.QuantiteV
            Maxi = CInt(Maxi - ((((Me.txtLigneCarte.Value - 1) * Imprime.Carte.QuantiteH) + (Me.txtColonneCarte.Value - 1))))
            ' Remaining rows are spread over full sheets, and adding 1.5 before CInt rounds up.
            ' For example, 50 rows give (50 - 19) / 24 + 1.5 = 2.79, which becomes 3 pages. If
            ' anything here fails, the empty Catch leaves the dialog's default maximum.
            Boite.PrinterSettings.MaximumPage = CInt((Me.dsHote.Tables(0).Rows.Count - Maxi) / (Imprime.Carte.QuantiteH * Imprime.Carte.QuantiteV) + 1.5)

        Catch
        End Try

        ' The dialog offers every page up to the computed maximum by default.
        Boite.PrinterSettings.ToPage = Boite.PrinterSettings.MaximumPage

        If Boite.ShowDialog = Windows.Forms.DialogResult.OK Then
            'Envoi de la copie vers l'imprimante
            Me.ppdEtiquette.Document.PrinterSettings = Boite.PrinterSettings
            Imprime.Border = False
        Else
            'Annulation dans le cas d'une eventuel erreur
            e.Cancel = True
        End If
    End Sub
#End Region

#Region "Méthode(s) Controls"
    Private Sub BoutonsMiseEnPageCarte_ModifierClick() Handles BoutonsMiseEnPageCarte.ModifierClick
        'On se met en mode edition
        Me.ModeControlEtiquette(True)
    End Sub

    Private Sub lstChampsDispoCarte_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstChampsDispoCarte.DoubleClick
        ' Double-clicking an available field does the same as clicking the add button.
        Me.cmdAjouterChampsCarte.PerformClick()
    End Sub

#End Region

End Class
