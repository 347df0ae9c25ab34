' Draws one label per call onto a Graphics surface, taking values from a DataRow and the field
' order, font sizes and dimensions from the saved label configuration. There are three layouts.
' The simple card stacks captioned fields from the top and can add a photo at the right. The
' address label joins paired name and locality fields onto single lines. The printed card splits
' fields into three stacks: a left one under a logo, a centre one filled upward from the bottom
' with barcodes, and a right one under the photo. Each field list holds 1-based positions into its
' enum's value array, and each drawn line moves a running Y position down by the height of its
' font. The printed card can also draw a scaled screen preview with placeholder values and the
' form's unsaved settings.
Option Explicit On 

Imports VELRELIA.Conversion.Convert
Imports System.Drawing.Printing

Imports C = VELRELIA.Conversion.Convert

Partial Public Class frmEtiquette
    Inherits VELRELIA.Forms.FormTS

#Region "Membres"

    ' ########################################################
    ' ############# Configuration d'une étiquette ############
    ' ########################################################

    ''' <summary>
    ''' Les trois piles de texte d'une carte imprimée : à gauche sous le logo, au milieu depuis le
    ''' bas, à droite sous la photo.
    ''' </summary>
    Private Enum ColonneImpressionCarte
        Gauche
        Milieu
        Droite
    End Enum

#End Region

#Region "Fonctions privés - Impression"

    ''' <summary>
    ''' Draws a simple card whose top-left corner is (posX, posY), writing fields in list order with
    ''' one line per field. The name, first name and blank-line entries have no caption. Every other
    ''' field gets a small caption before its value. The photo is drawn at the right of the card and
    ''' does not move the text position.
    ''' </summary>
    Private Sub PrintEtiquetteCarte(ByVal g As Graphics, _
                                    ByVal row As DataRow, _
                                    ByVal posX As Single, ByVal posY As Single)

        Dim valeur As String
        Dim libelle As String
        Dim nomChamp As String
        Dim champ As Integer
        Dim ft, ft2, ft3, ftUtilise As Font
        Dim br As Brush

        Dim tailleEcriture As Integer
        Dim rectF As New RectangleF
        Dim posYinit As Single
        Dim posXinit As Single

        ' Charger les fonts qui serviront à l'impression
        tailleEcriture = cfgEtiquette.PoliceCarte
        ft = New Font("Arial", tailleEcriture, FontStyle.Bold, GraphicsUnit.Point)
        ft2 = New Font("Arial", tailleEcriture, FontStyle.Regular, GraphicsUnit.Point)
        ft3 = New Font("Arial", (tailleEcriture - 1), FontStyle.Regular, GraphicsUnit.Point)
        ' The starting corner is kept so that each line can return to the left edge, and so that
        ' the photo is centred on the card rather than on the current text line.
        posYinit = posY
        posXinit = posX

        Dim SiField As Boolean
        ftUtilise = Nothing
        br = Nothing

        For Each i As String In cfgEtiquette.ListeChampsCarte
            ' Each list entry is a 1-based position into the enum's value array, so code "1" maps
            ' to the first declared value. A code that is not numeric, or is beyond the number of
            ' values, throws here.
            champ = CInt([Enum].GetValues(GetType(ChampsEtiquetteCarte))(CInt(i) - 1))
            nomChamp = [Enum].GetValues(GetType(ChampsEtiquetteCarte))(CInt(i) - 1).ToString
            ' The caption comes from the resource manager, looked up by the numeric field value as
            ' text, followed by ": ".
            libelle = rmChampsEtiquetteCarte.GetObject(champ.ToString) & ": "
            posX = posXinit
            SiField = True

            If champ = ChampsEtiquetteCarte.SautLigne Then
                valeur = String.Empty
            Else
                ' The enum member's name doubles as the DataRow column name, and a DBNull value
                ' becomes an empty string.
                valeur = SiDbNull(row(nomChamp), RetourDbNull.ChaineVide)
            End If

            Select Case champ
                Case ChampsEtiquetteCarte.Hote_Elenom
                    ftUtilise = ft
                    br = Brushes.Blue
                    SiField = False

                Case ChampsEtiquetteCarte.Hote_Elepre
                    ftUtilise = ft2
                    br = Brushes.Black
                    SiField = False

                Case ChampsEtiquetteCarte.Hote_Carte
                    ftUtilise = ft
                    br = Brushes.Green

                Case ChampsEtiquetteCarte.SautLigne
                    ftUtilise = ft2
                    br = Brushes.Black
                    SiField = False

                Case ChampsEtiquetteCarte.Hote_Photo
                    Dim pathPhoto As String
                    Dim offSetX As Integer = 3
                    pathPhoto = SiDbNull(row(ChampsEtiquetteCarte.Hote_Photo.ToString), RetourDbNull.ChaineVide)
                    Try

                        ' Any failure while loading or drawing the photo is caught and ignored, so
                        ' the rest of the card still prints without it.
                        If pathPhoto <> String.Empty AndAlso IO.File.Exists(pathPhoto) Then
                            Imprime.Photo = Drawing.Image.FromFile(pathPhoto)
                            Dim RatioLarHautPhoto As Double = Imprime.Photo.Width / Imprime.Photo.Height
                            Dim largeurPhoto As Single = 25
                            Dim hauteurPhoto As Single = 31
                            Dim RatioLarHaut As Double = largeurPhoto / hauteurPhoto
                            Dim rect As RectangleF

                            ' On a card at least 60 wide and 35 high, the photo is fitted into a
                            ' 25 by 31 frame. It sits flush against the right edge and is centred
                            ' vertically on the card.
                            If Imprime.Carte.Largeur >= 60 And Imprime.Carte.Hauteur >= 35 Then
                                ' Best fit keeps the photo's aspect ratio. A 400 by 300 photo has
                                ' a ratio of 1.333, which is wider than the frame's 25/31 = 0.806.
                                ' Its height therefore shrinks to 31 × 0.806 / 1.333 ≈ 18.75, and
                                ' the width stays 25.
                                If RatioLarHautPhoto > RatioLarHaut Then
                                    hauteurPhoto *= RatioLarHaut / RatioLarHautPhoto ' Best fit
                                Else
                                    largeurPhoto *= RatioLarHautPhoto / RatioLarHaut ' Best fit
                                End If
                                rect = New RectangleF(posX + Imprime.Carte.Largeur - largeurPhoto, _
                                                      posYinit + (Imprime.Carte.Hauteur - hauteurPhoto) / 2, _
                                                      largeurPhoto, _
                                                      hauteurPhoto)
                            Else
                                ' On smaller cards the width and height typed on the form are used
                                ' as they stand, without the aspect-ratio fit. The photo is kept 3
                                ' units in from the right edge.
                                largeurPhoto = CSng(txtLargeurPhoto.Value)
                                hauteurPhoto = CSng(txtHauteurPhoto.Value)

                                RatioLarHaut = largeurPhoto / hauteurPhoto
                                If RatioLarHautPhoto > RatioLarHaut Then
                                    ' et non un partage pour respecter la hauteur saisie (si +petit que le cadre)
                                    ' on garde cette valeur
                                Else
                                    ' et non un partage pour respecter la largeur saisie (si +petit que le cadre)
                                    ' on garde cette valeur
                                End If

                                rect = New RectangleF(posX + Imprime.Carte.Largeur - (largeurPhoto + offSetX), _
                                                      posYinit + (Imprime.Carte.Hauteur - hauteurPhoto) / 2, _
                                                      largeurPhoto, _
                                                      hauteurPhoto)

                            End If
                            g.DrawImage(Imprime.Photo, rect)
                        End If
                    Catch ex As Exception

                    End Try

                Case Else
                    ftUtilise = ft2
                    br = Brushes.Black
            End Select

            ' Only text fields reach this point, and each one advances posY by the height of its
            ' font, including blank-line entries.
            If champ <> ChampsEtiquetteCarte.Hote_Photo Then
                If SiField = True Then
                    ' The caption is drawn in the smaller font and moved down by the difference in
                    ' font heights, so that it lines up with the bottom of the larger value text
                    ' beside it.
                    g.DrawString(libelle, ft3, Brushes.Black, posX, posY + (ftUtilise.GetHeight(g) - ft3.GetHeight(g)))
                    posX += g.MeasureString(libelle, ft3).Width
                    ' The value rectangle starts after the caption and is narrowed by the
                    ' caption's width, so a long value wraps or clips inside the card instead of
                    ' running past its right edge.
                    rectF = New RectangleF(posX, posY, Imprime.Carte.Largeur - g.MeasureString(libelle, ft3).Width, ftUtilise.GetHeight(g))
                Else
                    rectF = New RectangleF(posX, posY, Imprime.Carte.Largeur, ftUtilise.GetHeight(g))
                End If
                g.DrawString(valeur, ftUtilise, br, rectF)
                posY += ftUtilise.GetHeight(g)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Draws an address label line by line. A surname or locality field absorbs its paired field
    ''' when that pair's code is in the list at an index above zero. The paired fields themselves
    ''' are never drawn on their own. Empty ordinary fields take no vertical space, while blank-line
    ''' entries do.
    ''' </summary>
    Private Sub PrintEtiquetteAdresse(ByVal g As Graphics, _
                                        ByVal row As DataRow, _
                                        ByVal posX As Single, ByVal posY As Single)

        Dim valeur As String
        Dim libelle As String
        Dim champ As Integer
        Dim ftbase, ft2, ftUtilise As Font
        Dim br As Brush

        Dim tailleEcriture As Integer
        Dim rectF As New RectangleF

        ' Charger les fonts qui serviront à l'impression
        tailleEcriture = cfgEtiquette.PoliceAdresse
        ' Name lines use a bold font two points larger than the configured size, and every other
        ' line uses the regular configured size.
        ftbase = New Font("Arial", tailleEcriture, FontStyle.Regular, GraphicsUnit.Point)
        ft2 = New Font("Arial", tailleEcriture + 2, FontStyle.Bold, GraphicsUnit.Point)
        Dim SiField As Boolean
        ftUtilise = Nothing
        br = Brushes.Black

        For Each i As String In cfgEtiquette.ListeChampsAdresse
            champ = CInt([Enum].GetValues(GetType(ChampsEtiquetteAdresse))(CInt(i) - 1))
            ' This enum name is used both to read the DataRow column and, in the name cases, to
            ' find the partner column.
            libelle = [Enum].GetValues(GetType(ChampsEtiquetteAdresse))(CInt(i) - 1).ToString

            SiField = True

            If champ = ChampsEtiquetteAdresse.SautLigne Then
                valeur = String.Empty
            Else
                valeur = SiDbNull(row(libelle), RetourDbNull.ChaineVide)
            End If

            Select Case champ
                Case ChampsEtiquetteAdresse.Hote_Elenom
                    ftUtilise = ft2
                    ' For example, a surname "DUPONT" with a first name "Marie" prints as "DUPONT
                    ' Marie" on one bold line.
                    If cfgEtiquette.ListeChampsAdresse.IndexOf(CStr(ChampsEtiquetteAdresse.Hote_Elepre)) > 0 Then
                        valeur &= " " & SiDbNull(row(ChampsEtiquetteAdresse.Hote_Elepre.ToString()), RetourDbNull.ChaineVide)
                    End If

                Case ChampsEtiquetteAdresse.HoteInfos_Erenom
                    ftUtilise = ft2
                    If cfgEtiquette.ListeChampsAdresse.IndexOf(CStr(ChampsEtiquetteAdresse.HoteInfos_Erepre)) > 0 Then
                        valeur &= " " & SiDbNull(row(ChampsEtiquetteAdresse.HoteInfos_Erepre.ToString()), RetourDbNull.ChaineVide)
                    End If

                Case ChampsEtiquetteAdresse.HoteInfos_Erenom_Bis
                    ftUtilise = ft2
                    If cfgEtiquette.ListeChampsAdresse.IndexOf(CStr(ChampsEtiquetteAdresse.HoteInfos_Erepre_Bis)) > 0 Then
                        valeur &= " " & SiDbNull(row(ChampsEtiquetteAdresse.HoteInfos_Erepre_Bis.ToString()), RetourDbNull.ChaineVide)
                    End If

                Case ChampsEtiquetteAdresse.HoteInfos_Erecld
                    ftUtilise = ftbase
                    If cfgEtiquette.ListeChampsAdresse.IndexOf(CStr(ChampsEtiquetteAdresse.HoteInfos_Erelcom)) > 0 Then
                        valeur &= " " & SiDbNull(row(ChampsEtiquetteAdresse.HoteInfos_Erelcom.ToString()), RetourDbNull.ChaineVide)
                    End If

                Case ChampsEtiquetteAdresse.HoteInfos_Erecld_Bis
                    ftUtilise = ftbase
                    If cfgEtiquette.ListeChampsAdresse.IndexOf(CStr(ChampsEtiquetteAdresse.HoteInfos_Erelcom_Bis)) > 0 Then
                        valeur &= " " & SiDbNull(row(ChampsEtiquetteAdresse.HoteInfos_Erelcom_Bis.ToString()), RetourDbNull.ChaineVide)
                    End If

                Case ChampsEtiquetteAdresse.Division_Divcod
                    ftUtilise = ftbase
                    ' The division always prints with its prefix, even when the column is empty.
                    valeur = "Division: " & SiDbNull(row(ChampsEtiquetteAdresse.Division_Divcod.ToString()), RetourDbNull.ChaineVide)

                Case ChampsEtiquetteAdresse.SautLigne
                    ftUtilise = ftbase
                    valeur = String.Empty

                Case ChampsEtiquetteAdresse.Hote_Elepre, ChampsEtiquetteAdresse.HoteInfos_Erepre, ChampsEtiquetteAdresse.HoteInfos_Erelcom, _
                     ChampsEtiquetteAdresse.HoteInfos_Erepre_Bis, ChampsEtiquetteAdresse.HoteInfos_Erelcom_Bis
                    ' These partner fields are already merged into the preceding surname or
                    ' locality line, so drawing them again would duplicate the text.
                    SiField = False

                Case Else
                    ' A blank value is skipped without moving posY, so missing address parts leave
                    ' no gaps. An explicit blank-line entry, by contrast, still uses one line
                    ' height.
                    If valeur.Trim = String.Empty Then
                        SiField = False
                    Else
                        ftUtilise = ftbase
                    End If
            End Select

            If SiField Then
                rectF = New RectangleF(posX, posY, Imprime.Carte.Largeur, ftUtilise.GetHeight(g))
                g.DrawString(valeur, ftUtilise, br, rectF)
                posY += ftUtilise.GetHeight(g)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Draws the printed card inside a box of the configured width and height. Fields are placed in
    ''' one of three stacks. The left stack runs downward from the top margin, starting under the
    ''' logo. The middle stack is centred and built upward from the bottom edge less espaceV. The
    ''' right stack is aligned to the right and runs downward under the photo. With bApercuEcran
    ''' set, all sizes are scaled to the preview image and placeholder values replace row data.
    ''' </summary>
    Private Sub PrintEtiquetteImpressionCarte(ByVal g As Graphics, _
                                              ByVal row As DataRow, _
                                              ByVal posX As Single, ByVal posY As Single, _
                                              ByVal bApercuEcran As Boolean)

        Dim listeChampsEtiquette As ArrayList
        Dim logoPhoto As String
        Dim ftLibelle, ft, ftCodeBarre, ftCodeNumerique, ftUtilisee As Font

        Dim largeur, hauteur, _
            margeH, margeV, espaceH, espaceV, _
            largeurColonneCentral, hauteurUneCase, _
            largeurLogo, hauteurLogo, hauteurPhotoDemande, largeurPhotoDemande, _
            largeurCodeBarre, hauteurCodeBarre As Single

        largeur = cfgEtiquette.ImpressionCarte.Largeur
        hauteur = cfgEtiquette.ImpressionCarte.Hauteur
        margeH = cfgEtiquette.ImpressionCarte.MargeH
        margeV = cfgEtiquette.ImpressionCarte.MargeV
        espaceH = cfgEtiquette.ImpressionCarte.EspaceH
        espaceV = cfgEtiquette.ImpressionCarte.EspaceV
        ' These fixed sizes define the card areas: the centre column width and one-cell height
        ' test for a small card, plus the logo frame and the photo frame.
        largeurColonneCentral = 60
        hauteurUneCase = 35
        largeurLogo = 50
        hauteurLogo = 14
        largeurPhotoDemande = 25
        hauteurPhotoDemande = 31
        largeurCodeBarre = cfgEtiquette.LargeurCodeBarreImpressionCarte
        hauteurCodeBarre = cfgEtiquette.HauteurCodeBarreImpressionCarte
        Dim policeCodeBarre As String = "3 of 9 Barcode"

        Dim tailleEcriture As Single = cfgEtiquette.PoliceImpressionCarte

        ' The bold name font is two points above the configured size and the regular font two
        ' points below it. The barcode fonts use the configured size only as a base, since their
        ' real size is recalculated per value.
        Dim tailleLibelle As Single = tailleEcriture + 2
        Dim tailleNumerique As Single = tailleEcriture - 2

        logoPhoto = CStr(IIf(cfgEtiquette.LogoEtabImpressionCarte Is Nothing, "", cfgEtiquette.LogoEtabImpressionCarte))
        listeChampsEtiquette = cfgEtiquette.ListeChampsImpressionCarte

        ' In preview the surface is cleared to white, and the settings are read from the form's
        ' controls so that unsaved edits appear at once.
        If bApercuEcran Then
            g.Clear(Color.White)

            ' largeur a reduire
            Dim ratio As Single
            ' Every layout length is multiplied by the ratio of the preview width to the card
            ' width. For example, a 170-pixel preview of an 85-wide card gives a ratio of 2, so a
            ' margin of 3 becomes 6.
            ratio = CSng(imgApercu.Width / cfgEtiquette.ImpressionCarte.Largeur)
            largeur *= ratio
            hauteur *= ratio
            margeH *= ratio
            margeV *= ratio
            espaceH *= ratio
            espaceV *= ratio
            largeurColonneCentral *= ratio
            hauteurUneCase *= ratio
            largeurLogo *= ratio
            hauteurLogo *= ratio
            largeurPhotoDemande *= ratio
            hauteurPhotoDemande *= ratio

            ' Barcode dimensions come from the form controls, multiplied by 10 and then by the
            ' preview ratio.
            largeurCodeBarre = CSng(txtImpressionCarteLargeurCodeBarre.Value * 10.0 * ratio)
            hauteurCodeBarre = CSng(txtImpressionCarteHauteurCodeBarre.Value * 10.0 * ratio)

            Dim ratioCodeBarreNum As Single
            ratioCodeBarreNum = 0.59999996F
            ' Font sizes are scaled by this fixed factor instead of by the preview ratio.
            tailleEcriture = CSng(txtTaillePoliceCarte.Value * ratioCodeBarreNum)
            tailleLibelle = CSng((txtTaillePoliceCarte.Value + 2) * ratioCodeBarreNum)
            tailleNumerique = CSng((txtTaillePoliceCarte.Value - 2) * ratioCodeBarreNum)

            logoPhoto = CStr(IIf(txtLogoEtab.Text Is Nothing, "", txtLogoEtab.Text))
            listeChampsEtiquette = New ArrayList
            ' The preview field list is rebuilt from the codes in the selection list box, in their
            ' current order.
            For i As Integer = 0 To lstChampsSelectCarte.Items.Count - 1
                listeChampsEtiquette.Add(lstChampsSelectCarte.Items(i).Code)
            Next
        End If


        ftLibelle = New Font("Arial", tailleNumerique, FontStyle.Regular, GraphicsUnit.Point)
        ft = New Font("Arial", tailleLibelle, FontStyle.Bold, GraphicsUnit.Point)
        ftCodeBarre = New Font(policeCodeBarre, tailleEcriture, FontStyle.Regular, GraphicsUnit.Point)
        ftCodeNumerique = New Font(policeCodeBarre, tailleEcriture, FontStyle.Regular, GraphicsUnit.Point)

        ' When the requested font family is not installed, the Font constructor substitutes
        ' another family. The name then differs, so the method shows an error and returns without
        ' drawing anything.
        If ftCodeBarre.Name <> policeCodeBarre Then
            MessageBox.Show("La police de code-barre n'est pas installée sur votre ordinateur." & vbCrLf & _
                            "Veuillez contacter RestoPlus pour la mettre en place.", Application.ProductName, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim rectF As New RectangleF
        Dim posYinit As Single
        Dim posXinit As Single
        Dim valeur As String
        Dim posYbas, posYhaut As Single
        Dim posXgauche, posYdessin As Single
        Dim colonne As ColonneImpressionCarte
        Dim toto As SizeF

        posYinit = posY
        posXinit = posX
        valeur = String.Empty
        ftUtilisee = Nothing

        posY += margeV
        posX += margeH

        ' position initiale du remplissage bas
        posYbas = posYinit + hauteur - espaceV
        posYhaut = posYinit + margeV

        ' prendre la photo car elle en est une particularité avant de continuer
        colonne = ColonneImpressionCarte.Gauche
        ' The logo is drawn at the top-left inside the margins, and posY is moved below it plus 1
        ' unit, so that left-column text starts under the logo. Errors while loading the logo are
        ' ignored.
        If logoPhoto IsNot Nothing AndAlso logoPhoto.Trim.Length > 0 AndAlso IO.File.Exists(logoPhoto) Then
            Try
                If logoPhoto <> String.Empty AndAlso IO.File.Exists(logoPhoto) Then

                    Imprime.Photo = Drawing.Image.FromFile(logoPhoto)

                    Dim RatioLarHautPhoto As Double = Imprime.Photo.Width / Imprime.Photo.Height
                    Dim largeurPhoto As Single = largeurLogo
                    Dim hauteurPhoto As Single = hauteurLogo

                    Dim RatioLarHaut As Double = largeurPhoto / hauteurPhoto

                    ' soit dans le cas d'un recto seul
                    If largeur < largeurColonneCentral Or _
                    hauteur < hauteurUneCase Then
                        largeurPhoto = CType(largeurPhoto / 2, Single)
                        hauteurPhoto = CType(hauteurPhoto / 2, Single)
                        RatioLarHaut = largeurPhoto / hauteurPhoto

                    End If

                    If RatioLarHautPhoto > RatioLarHaut Then
                        hauteurPhoto *= RatioLarHaut / RatioLarHautPhoto ' Best fit
                    Else
                        largeurPhoto *= RatioLarHautPhoto / RatioLarHaut ' Best fit
                    End If
                    Dim rect As New RectangleF(posX, posY, largeurPhoto, hauteurPhoto)
                    g.DrawImage(Imprime.Photo, rect)

                    posY += hauteurPhoto + 1
                End If
            Catch ex As Exception

            End Try
        End If
        Dim champ As Integer
        Dim libelle As String
        For Each i As String In listeChampsEtiquette
            champ = CInt([Enum].GetValues(GetType(ChampsEtiquetteImpressionCarte))(CInt(i) - 1))
            libelle = [Enum].GetValues(GetType(ChampsEtiquetteImpressionCarte))(CInt(i) - 1).ToString

            ' Fields default to the left stack, and only the cases below move a field to the
            ' middle or right stack.
            colonne = ColonneImpressionCarte.Gauche

            ' Preview shows fixed sample text instead of row data. Fields not listed here keep
            ' whatever value the previous field left behind.
            If bApercuEcran Then
                Select Case champ
                    Case ChampsEtiquetteImpressionCarte.Hote_Elenom
                        valeur = "NOM"
                    Case ChampsEtiquetteImpressionCarte.Hote_Elepre
                        valeur = "Prénom"
                    Case ChampsEtiquetteImpressionCarte.Division_Divcod
                        valeur = "Division"
                    Case ChampsEtiquetteImpressionCarte.Hote_Carte
                        valeur = "12345"
                    Case ChampsEtiquetteImpressionCarte.Hote_Carte_Codee
                        valeur = "12312345"
                    Case ChampsEtiquetteImpressionCarte.Hote_Carte2
                        valeur = "1234567890AB"
                    Case ChampsEtiquetteImpressionCarte.Hote_Carte2_CB
                        valeur = "1234567890AB"
                    Case ChampsEtiquetteImpressionCarte.Etab_Nom
                        valeur = "Etablissement"
                    Case ChampsEtiquetteImpressionCarte.Hote_Mode
                        valeur = "Mode"
                    Case ChampsEtiquetteImpressionCarte.Regime_Lib
                        valeur = "Qualité"
                    Case ChampsEtiquetteImpressionCarte.Hote_Naissance
                        valeur = "Date naiss."
                    Case ChampsEtiquetteImpressionCarte.HoteInfos_Identifiant
                        valeur = "Identifiant"
                    Case ChampsEtiquetteImpressionCarte.HoteInfos_Elenoet
                        valeur = "Id.Siècle"
                    Case ChampsEtiquetteImpressionCarte.AnneeScolaire
                        valeur = VELRELIA.[Global].Data.GetAnneeScolaire(Now)
                    Case ChampsEtiquetteImpressionCarte.HoteMemo_Memo1
                        valeur = "Mémo 1"
                    Case ChampsEtiquetteImpressionCarte.HoteMemo_Memo2
                        valeur = "Mémo 2"
                End Select
            Else
                If champ = ChampsEtiquetteImpressionCarte.Hote_Carte2_CB Then
                    ' The barcode field has no column of its own and reads the same Hote_Carte2
                    ' value that the plain text field prints.
                    valeur = SiDbNull(row("Hote_Carte2"), RetourDbNull.ChaineVide)
                Else
                    valeur = SiDbNull(row(libelle), RetourDbNull.ChaineVide)
                End If
            End If

            Select Case champ
                Case ChampsEtiquetteImpressionCarte.Hote_Elenom
                    ftUtilisee = ft

                Case ChampsEtiquetteImpressionCarte.Hote_Elepre
                    ftUtilisee = ftLibelle

                Case ChampsEtiquetteImpressionCarte.Division_Divcod
                    ftUtilisee = ft

                Case ChampsEtiquetteImpressionCarte.Hote_Carte

                    ftUtilisee = ftLibelle
                    colonne = ColonneImpressionCarte.Milieu

                Case ChampsEtiquetteImpressionCarte.Hote_Carte_Codee
                    If valeur.Length > 0 Then
                        ' The card number is padded to 8 digits and wrapped in asterisks, so
                        ' "12345" becomes "*00012345*". An empty value is left empty.
                        valeur = "*" & valeur.PadLeft(8, "0"c) & "*"
                    End If
                    ' The size grows from 2 until the text is wider or taller than the barcode
                    ' box, and then goes back one step. This gives the largest size that fits, or
                    ' 1 if even size 2 does not fit.
                    Dim taillePolice As Integer = 1
                    Do
                        taillePolice += 1
                        ftUtilisee = New Font(ftCodeBarre.FontFamily, taillePolice, ftCodeBarre.Style)
                        toto = g.MeasureString(valeur, ftUtilisee)
                        If toto.Width > largeurCodeBarre Then Exit Do
                        If ftUtilisee.GetHeight(g) > hauteurCodeBarre Then Exit Do
                    Loop

                    ftUtilisee = New Font(ftCodeBarre.FontFamily, taillePolice - 1, ftCodeBarre.Style)
                    colonne = ColonneImpressionCarte.Milieu

                Case ChampsEtiquetteImpressionCarte.Hote_Carte2
                    ftUtilisee = ftLibelle
                    colonne = ColonneImpressionCarte.Milieu

                Case ChampsEtiquetteImpressionCarte.Hote_Carte2_CB
                    ' This is the same asterisk wrapping as the coded card number, but without
                    ' padding.
                    If valeur.Length > 0 Then
                        valeur = "*" & valeur & "*"
                    End If
                    Dim taillePolice As Integer = 1
                    Do
                        taillePolice += 1
                        ftUtilisee = New Font(ftCodeNumerique.FontFamily, taillePolice, ftCodeNumerique.Style)
                        toto = g.MeasureString(valeur, ftUtilisee)
                        If toto.Width > largeurCodeBarre Then Exit Do
                        If ftUtilisee.GetHeight(g) > hauteurCodeBarre Then Exit Do
                    Loop

                    ftUtilisee = New Font(ftCodeNumerique.FontFamily, taillePolice - 1, ftCodeNumerique.Style)
                    colonne = ColonneImpressionCarte.Milieu

                Case ChampsEtiquetteImpressionCarte.Hote_Mode
                    ftUtilisee = ftLibelle

                Case ChampsEtiquetteImpressionCarte.Regime_Lib
                    ftUtilisee = ftLibelle
                    colonne = ColonneImpressionCarte.Milieu

                Case ChampsEtiquetteImpressionCarte.Hote_Naissance
                    ftUtilisee = ftLibelle
                    colonne = ColonneImpressionCarte.Milieu

                Case ChampsEtiquetteImpressionCarte.HoteInfos_Identifiant
                    ftUtilisee = ftLibelle

                Case ChampsEtiquetteImpressionCarte.HoteInfos_Elenoet
                    ftUtilisee = ftLibelle

                Case ChampsEtiquetteImpressionCarte.AnneeScolaire
                    ftUtilisee = ftLibelle
                    colonne = ColonneImpressionCarte.Droite

                Case ChampsEtiquetteImpressionCarte.HoteMemo_Memo1
                    ftUtilisee = ftLibelle
                    colonne = ColonneImpressionCarte.Droite

                Case ChampsEtiquetteImpressionCarte.HoteMemo_Memo2
                    ftUtilisee = ftLibelle
                    colonne = ColonneImpressionCarte.Droite

                Case ChampsEtiquetteImpressionCarte.Hote_Photo

                    Dim pathPhoto As String
                    pathPhoto = ""
                    If Not bApercuEcran Then
                        pathPhoto = SiDbNull(row(ChampsEtiquetteImpressionCarte.Hote_Photo.ToString), RetourDbNull.ChaineVide)

                    End If


                    Try

                        ' In preview a silhouette from the embedded resources stands in for the
                        ' photo. For real printing, the photo's file must exist.
                        If bApercuEcran OrElse _
                           (pathPhoto <> String.Empty AndAlso IO.File.Exists(pathPhoto)) Then


                            If bApercuEcran Then
                                Imprime.Photo = VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.silouettefemme.jpg")
                            Else
                                Imprime.Photo = Drawing.Image.FromFile(pathPhoto)
                            End If
                            Dim RatioLarHautPhoto As Double = Imprime.Photo.Width / Imprime.Photo.Height

                            Dim largeurPhoto As Single = largeurPhotoDemande
                            Dim hauteurPhoto As Single = hauteurPhotoDemande

                            Dim RatioLarHaut As Double = largeurPhoto / hauteurPhoto

                            ' On a small card the photo frame shrinks to two-thirds, so 25 by 31
                            ' becomes about 16.7 by 20.7, before the aspect-ratio fit.
                            If largeur < largeurColonneCentral Or _
                            hauteur < hauteurUneCase Then
                                largeurPhoto = CType(largeurPhoto * (2 / 3), Single)
                                hauteurPhoto = CType(hauteurPhoto * (2 / 3), Single)
                                RatioLarHaut = largeurPhoto / hauteurPhoto

                            End If

                            If RatioLarHautPhoto > RatioLarHaut Then
                                hauteurPhoto *= RatioLarHaut / RatioLarHautPhoto ' Best fit
                            Else
                                largeurPhoto *= RatioLarHautPhoto / RatioLarHaut ' Best fit
                            End If

                            ' The photo is aligned to the right edge less espaceH at the current
                            ' top of the right stack. Its rectangle is truncated to whole units,
                            ' and a thin light-gray border is drawn around it.
                            posXgauche = posXinit + largeur - largeurPhoto - espaceH
                            Dim rect As New Rectangle( _
                                            CType(posXgauche, Integer), _
                                            CType(posYhaut, Integer), _
                                            CType(largeurPhoto, Integer), _
                                            CType(hauteurPhoto, Integer))
                            g.DrawImage(Imprime.Photo, rect)
                            g.DrawRectangle(New Pen(Color.LightGray, 0.01F), rect)

                            ' Right-stack fields start under the photo only when the photo comes
                            ' earlier in the field list. Right fields listed before the photo
                            ' start at the top margin and can overlap it.
                            posYhaut += hauteurPhoto + 1

                        End If
                    Catch ex As Exception

                    End Try

                Case Else
                    ftUtilisee = ftLibelle
            End Select

            If champ = ChampsEtiquetteImpressionCarte.Hote_Photo Then
                Continue For
            End If

            Dim hauteurActuelle As Single = ftUtilisee.GetHeight(g)
            Select Case colonne
                Case ColonneImpressionCarte.Gauche
                    posXgauche = posX
                    posYdessin = posY

                Case ColonneImpressionCarte.Milieu
                    ' Middle fields are centred horizontally on the card and placed so that their
                    ' bottom sits on the current bottom line of the stack.
                    Dim posXcentre As Single = posXinit + largeur / 2
                    toto = g.MeasureString(valeur, ftUtilisee)
                    posXgauche = posXcentre - toto.Width / 2
                    posYdessin = posYbas - hauteurActuelle

                Case ColonneImpressionCarte.Droite
                    Dim posXdroite As Single = posXinit + largeur
                    toto = g.MeasureString(valeur, ftUtilisee)
                    posXgauche = posXdroite - toto.Width - espaceH
                    posYdessin = posYhaut

            End Select

            Select Case champ
                Case ChampsEtiquetteImpressionCarte.Hote_Carte_Codee, ChampsEtiquetteImpressionCarte.Hote_Carte2_CB
                    ' A barcode is stretched vertically to fill hauteurCodeBarre. For example, if
                    ' the box is 10 high and the font is 5 high, the ratio is 2. The y position is
                    ' divided by the ratio before drawing because the scale transform multiplies
                    ' it back, so a target of 40 is drawn at 20. The transform is reset right
                    ' after drawing so that later text is not stretched.
                    Dim ratio As Single = hauteurCodeBarre / hauteurActuelle
                    hauteurActuelle = hauteurCodeBarre
                    ' An empty barcode value still reserves its full barcode height in the middle
                    ' stack, even though nothing is drawn.
                    If Not valeur Is Nothing AndAlso valeur.Length > 0 Then
                        posYdessin = posYbas - hauteurActuelle
                        g.ScaleTransform(1, ratio)
                        g.DrawString(valeur, ftUtilisee, Brushes.Black, posXgauche, posYdessin / ratio)
                        g.ResetTransform()
                    End If
                Case Else
                    g.DrawString(valeur, ftUtilisee, Brushes.Black, posXgauche, posYdessin)
            End Select

            ' Each stack advances by the height just used. The left and right stacks move down,
            ' and the middle stack moves up. For barcodes, the height used is the barcode height
            ' rather than the font height.
            Select Case colonne
                Case ColonneImpressionCarte.Gauche
                    posY += hauteurActuelle
                Case ColonneImpressionCarte.Milieu
                    posYbas = posYbas - hauteurActuelle
                Case ColonneImpressionCarte.Droite
                    posYhaut += hauteurActuelle
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Draws the label area's outline with both diagonals, for checking alignment on the printer.
    ''' For simple cards and address labels the outline starts at the given position. On the printed
    ''' card tab it starts at the card margins instead, and its size is reduced by both the margins
    ''' and the spacings.
    ''' </summary>
    Private Sub PrintEtiquetteTest(ByVal g As Graphics, _
                                        ByVal posX As Single, ByVal posY As Single)
        Dim pen As New Pen(Color.Black, 1)
        Dim largeur As Single = Me.Imprime.Carte.Largeur
        Dim hauteur As Single = Me.Imprime.Carte.Hauteur
        Dim cle As String = Me.tabEtiquette.SelectedTab.Key

        Select Case cle
            Case "Carte", "Adresse"
                largeur = Me.Imprime.Carte.Largeur
                hauteur = Me.Imprime.Carte.Hauteur

            Case "ImpressionCarte"
                posX = Me.Imprime.Carte.MargeH
                posY = Me.Imprime.Carte.MargeV
                largeur = Me.Imprime.Carte.Largeur - posX - Me.Imprime.Carte.EspaceH
                hauteur = Me.Imprime.Carte.Hauteur - posY - Me.Imprime.Carte.EspaceV
        End Select
        g.DrawRectangle(pen, posX, posY, largeur, hauteur)
        g.DrawLine(pen, posX, posY, posX + largeur, posY + hauteur)
        g.DrawLine(pen, posX + largeur, posY, posX, posY + hauteur)
    End Sub
#End Region

End Class
