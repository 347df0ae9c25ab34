' Shows and edits a list of PIC cards in a grid bound to a DataTable whose columns follow ColKey
' order, so several methods reach cells by number (10 Application, 11 Lib, 12 Active, 13 Borne).
' CreateGridPic must run first: it builds the table with one blank row, and every later insert
' fills the last row and then appends a new blank one, so the grid always ends with an empty entry
' row. A detection pass calls ClearOnDetect, then OnDetect or AddLine for each card, and finally
' ClearRowsNoDetect, which drops grid rows whose address was not recorded in _RowsDetect during
' that pass. User edits go through CellChange, which keeps associations, labels, counters and
' borne limits coherent, while BeforeCellActivate builds per-cell dropdowns and
' BeforeCellListDropDown keeps the previous text in sMemoAdrPic. SaveToXml and RestaureFromXml
' store and rebuild the filled rows as numbered keys.
Option Explicit On 
Imports VELRELIA.Ressources
Imports VELRELIA.Global
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Shared
Imports VELRELIA.Config



Public Class GridPic

    ''' <summary>
    ''' Shared lookup for column captions, group headers and the oui/non labels of ListActive;
    ''' created with the control and reused by InitializeLayout and ListActive.
    ''' </summary>
    Private rmLibelle As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_GridPIC", GetType(VELRELIA.Ressources.Ressources).Assembly)

    ' recuperation de l'ancien numero de l'adresse PIC pour la gestion du changement d'adresse pic
    Private sMemoAdrPic As String = String.Empty

    ' tableau contenant toutes les carte detectées
    Private _RowsDetect As New Hashtable

#Region "Header"
#Region "Enumeration"
    ''' <summary>
    ''' Decription des colonnes de la grille
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum ColKey
        ''' <summary>
        ''' Members run from 0 (Index) to 13 (Borne) in the same order CreateGridPic adds the
        ''' DataTable columns, so CInt of a member is also the column position; SortColumn and every
        ''' cell read by number elsewhere depend on this order staying in step with the table.
        ''' </summary>
        Index
        AdressePic
        Type
        Prog
        Version
        Afficheur
        Imprimante
        Lecteur2
        Lecteur3
        Compteur
        Application
        ''' <summary>
        ''' Bracketed because Lib is a Visual Basic keyword; ToString still yields "Lib", the column
        ''' key. The column holds a free label that OnDetect and the type case of CellChange fill
        ''' with Lecteur, Afficheur, Compteur, Dépileur or DAP.
        ''' </summary>
        [Lib]
        Active
        Borne
    End Enum

    ''' <summary>
    ''' Enumération des types de PIC
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum TypePeriph
        ''' <summary>
        ''' Base members take the values 0 to 7 in order (CBTTL 0, CBRS232 1, CBAFF 2, CBTOT 3,
        ''' CBHYBRIDE 4, CBDEPIL 5, PICDAP 6, BLUETOOTH 7); this integer is what the Type column
        ''' stores and what ListType turns into display text, e.g. 2 shows as A-CBAFF.
        ''' </summary>
        CBTTL
        CBRS232
        CBAFF
        CBTOT
        CBHYBRIDE
        CBDEPIL
        PICDAP
        BLUETOOTH
        ' Noms employés par Verif2 (081, autre version), par lettre de type comme 052
        autobornes = BLUETOOTH
        ''' <summary>
        ''' Each alias carries the value of a base member, so once stored it is indistinguishable
        ''' from that member: RELAI is saved and shown as CBRS232, and PhotoCopieur and Depileur
        ''' both end up as CBDEPIL.
        ''' </summary>
        RELAI = CBRS232
        TERMINAL = CBTTL
        AFFICHEUR = CBAFF
        [OPTION] = CBTOT
        PhotoCopieur = CBDEPIL
        Depileur = CBDEPIL
        Biom = CBHYBRIDE
    End Enum

#End Region

#End Region

#Region "Evènement"

    ''' <summary>
    ''' Pins the control at 733 wide whatever size its container gives it; only the height follows
    ''' resizing.
    ''' </summary>
    Private Sub GridPic_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Me.Width = 733
    End Sub

    ''' <summary>
    ''' Traitement de la modif sur changement d'adresse
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub GridPic_CellChange(ByVal sender As Object, _
                                    ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles Me.CellChange

        Dim iIndex As Integer = 0
        Dim iCountPIC As Integer

        Dim sResultAppli As String
        Dim sResultTTL As String
        Dim sResultHybride As String
        Dim sResultKiosk As String
        Dim sResultBluetooth As String

        Dim rowdirect As UltraGridRow

        ' Dispatches on the lower-cased key of the edited column; each case adjusts other cells,
        ' sometimes in other rows, so the grid stays coherent with the change.
        Select Case e.Cell.Column.Key.ToLower

            Case "adressepic"

                ' Message texts come from a separate resource set, loaded only when an address is
                ' edited.
                Dim rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_GridPIC", GetType(VELRELIA.Ressources.Ressources).Assembly)

                ' la mise à jour de l'objet devient critique lorsqu'il y a
                ' un m. à j. de cellule (déclenchement evt cell change)
                ' ici Update necessaire pour avoir la valeur de la cellule à "now"
                ' et traiter comme il se doit (comparaison et delete)
                Me.UpdateData()

                ' "Suppr." is the first entry of ListAdresse; picking it asks for removal of the
                ' whole row instead of a new address.
                If e.Cell.Row.Cells.Item("AdressePIC").Text = "Suppr." Then
                    If MessageBox.Show(rmMessage.GetObject("GridPic.MsgBoxSupprAdressePIC"), _
                        Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then


                        ' When the row being removed is the trailing blank row that was just
                        ' filled in, a fresh blank row is appended first, so that after the delete
                        ' the grid still ends with an empty entry row.
                        If e.Cell.Row.Index = Me.Rows.Count - 1 Then ' modif de création
                            ' ajout de la ligne vide
                            Me.DisplayLayout.Bands(0).AddNew()

                        End If

                        ' Commits the edit so the DataTable row now holds "Suppr." and the search
                        ' below can match it.
                        Me.UpdateData()

                        'chercher l'index de la ligne à supprimer
                        For Each row As DataRow In DirectCast(Me.DataSource, DataTable).Rows
                            ' Matches the table row whose address equals the cell value, i.e.
                            ' "Suppr."; the grid row is then deleted without the grid's own
                            ' confirmation prompt, the user having already confirmed, and the loop
                            ' stops at once because the collection being walked has just changed.
                            If row.Item("AdressePIC") = e.Cell.Row.Cells.Item("AdressePIC").Value Then
                                e.Cell.Row.Delete(False)
                                Exit For
                            End If
                        Next

                        Exit Sub

                    Else

                        'réaffecter à la cellule l'ancienne valeur
                        e.Cell.Row.Cells.Item("AdressePIC").Value = sMemoAdrPic

                        ' Declining restores the text captured when the dropdown opened; leaving
                        ' here also skips the new-row handling below, so no blank row is added.
                        Exit Sub

                    End If

                Else
                    ' One pass over every row both rejects an address already used by another row
                    ' and detaches the old address sMemoAdrPic from the association columns, since
                    ' those cells name other cards by their address.
                    Dim row As UltraGridRow = Nothing

                    'vérification si l'adresse existe déjà
                    For Each row In Me.Rows
                        ' Compares display text and skips the edited row by index. Example: rows
                        ' with 3 and 7, the 7 row set to 3 gives the warning and the cell goes
                        ' back to 7, the value held since its dropdown opened.
                        If row.Index <> e.Cell.Row.Index And row.Cells.Item("AdressePIC").Text = e.Cell.Text Then
                            MessageBox.Show(rmMessage.GetObject("GridPic.MsgBoxExisteAdressePIC"), _
                                            Application.ProductName, _
                                          MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                            'réaffecter à la cellule l'ancienne valeur
                            e.Cell.Row.Cells.Item("AdressePIC").Value = sMemoAdrPic

                            Exit Sub

                        End If

                        'supprimer la cellule associée s'il y a un id identique
                        If row.Cells.Item("Afficheur").Text = sMemoAdrPic Then
                            ' Example: card 5 renumbered to 9; a reader whose Afficheur cell
                            ' showed 5 has it emptied instead of pointing at an address no card
                            ' holds any more. The same is done for Imprimante, Lecteur2, Lecteur3
                            ' and Compteur.
                            row.Cells.Item("Afficheur").Value = String.Empty
                        End If

                        If row.Cells.Item("Imprimante").Text = sMemoAdrPic Then
                            row.Cells.Item("Imprimante").Value = String.Empty
                        End If

                        If row.Cells.Item("Lecteur2").Text = sMemoAdrPic Then
                            row.Cells.Item("Lecteur2").Value = String.Empty
                        End If

                        If row.Cells.Item("Lecteur3").Text = sMemoAdrPic Then
                            row.Cells.Item("Lecteur3").Value = String.Empty
                        End If
                        If row.Cells.Item("Compteur").Text = sMemoAdrPic Then
                            row.Cells.Item("Compteur").Value = String.Empty
                        End If


                    Next


                    ' The edited row is the last one, so a new card has just been typed into the
                    ' blank row: it inherits Application (cell 10) and Active (cell 12) from the
                    ' row above, or from itself when it is the only row, with Appli.Self and 1 as
                    ' fallbacks when that source is null.
                    If e.Cell.Row.Index = Me.Rows.Count - 1 Then ' modif de création
                        'récupération de la première ligne
                        If e.Cell.Row.Index = 0 Then
                            rowdirect = e.Cell.Row
                        Else
                            rowdirect = Me.Rows(e.Cell.Row.Index - 1)
                        End If

                        If IsDBNull(rowdirect.Cells.Item(10).Value) Then
                            e.Cell.Row.Cells.Item(10).Value = Appli.Self
                        Else
                            e.Cell.Row.Cells.Item(10).Value = rowdirect.Cells.Item(10).Value
                        End If

                        If IsDBNull(rowdirect.Cells.Item(12).Value) Then
                            e.Cell.Row.Cells.Item(12).Value = 1
                        Else
                            e.Cell.Row.Cells.Item(12).Value = rowdirect.Cells.Item(12).Value
                        End If

                        ' ajout de la ligne vide
                        Me.DisplayLayout.Bands(0).AddNew()
                        ' Adding the blank row moves activation to it; activating the edited row
                        ' again keeps the user on the card just entered.
                        e.Cell.Row.Activate()

                    End If

                End If


            ' e.Cell.Text is the display string from ListType, so it is compared with the CB
            ' constants, not with the enum. Lib (cell 11) is rewritten only when it is blank or
            ' holds the default label of another type, so a label typed by hand survives a type
            ' change: Lib "Afficheur" becomes "Lecteur" when the type turns to R-CBRS232, while
            ' "Caisse 2" stays.
            Case "type"

                Select Case e.Cell.Text
                    Case CBRS232, CBTTL, CBHYBRIDE, CBKIOSK, BLUETOOTH
                        If e.Cell.Row.Cells.Item(11).Text = "" OrElse _
                           e.Cell.Row.Cells.Item(11).Text = "Afficheur" OrElse _
                           e.Cell.Row.Cells.Item(11).Text = "Compteur" OrElse _
                           e.Cell.Row.Cells.Item(11).Text = "Dépileur" Then
                            e.Cell.Row.Cells.Item(11).Value = "Lecteur"
                        End If

                    ' A display card keeps no counter link.
                    Case CBAFF
                        e.Cell.Row.Cells.Item("Compteur").Value = String.Empty
                        If e.Cell.Row.Cells.Item(11).Text = "" OrElse _
                           e.Cell.Row.Cells.Item(11).Text = "Lecteur" OrElse _
                           e.Cell.Row.Cells.Item(11).Text = "Compteur" OrElse _
                           e.Cell.Row.Cells.Item(11).Text = "Dépileur" Then
                            e.Cell.Row.Cells.Item(11).Value = "Afficheur"
                        End If

                    ' Totaliser and depileur cards keep neither a counter link nor a borne;
                    ' clearing Borne here also makes the borne check below skip these rows.
                    Case CBTOT
                        e.Cell.Row.Cells.Item("Compteur").Value = String.Empty
                        e.Cell.Row.Cells.Item("Borne").Value = String.Empty
                        If e.Cell.Row.Cells.Item(11).Text = "" OrElse _
                           e.Cell.Row.Cells.Item(11).Text = "Lecteur" OrElse _
                           e.Cell.Row.Cells.Item(11).Text = "Afficheur" OrElse _
                           e.Cell.Row.Cells.Item(11).Text = "Dépileur" Then
                            e.Cell.Row.Cells.Item(11).Value = "Compteur"
                        End If

                    Case CBDEPIL
                        e.Cell.Row.Cells.Item("Compteur").Value = String.Empty
                        e.Cell.Row.Cells.Item("Borne").Value = String.Empty
                        If e.Cell.Row.Cells.Item(11).Text = "" OrElse _
                           e.Cell.Row.Cells.Item(11).Text = "Lecteur" OrElse _
                           e.Cell.Row.Cells.Item(11).Text = "Afficheur" OrElse _
                           e.Cell.Row.Cells.Item(11).Text = "Compteur" Then
                            e.Cell.Row.Cells.Item(11).Value = "Dépileur"
                        End If

                End Select

                'gestion des erreurs de saisie sur la borne (faire attention aux codes memo pour ne pas reinitialiser) 
                If e.Cell.Row.Cells.Item("Borne").Text <> "" Then

                    ' Counts the cards sharing this borne in "type,borne" form. A display card is
                    ' compared only with display cards; any other type is compared with every
                    ' reader type (RS232, TTL, hybrid, kiosk, Bluetooth). The edited row is
                    ' counted too, so with borne "4" and three other readers already on 4 the
                    ' count reaches 4 and the borne is emptied: at most three per borne.
                    iCountPIC = 0
                    sResultAppli = String.Empty
                    sResultTTL = String.Empty
                    sResultHybride = String.Empty
                    sResultKiosk = String.Empty
                    sResultBluetooth = String.Empty

                    If e.Cell.Text = CBAFF Then
                        ' on ne vérifie pas les cb associés si c'est un afficheur
                        sResultAppli = e.Cell.Text + "," + e.Cell.Row.Cells.Item("Borne").Text

                    Else
                        sResultAppli = CBRS232 + "," + e.Cell.Row.Cells.Item("Borne").Text
                        sResultTTL = CBTTL + "," + e.Cell.Row.Cells.Item("Borne").Text
                        sResultHybride = CBHYBRIDE + "," + e.Cell.Row.Cells.Item("Borne").Text
                        sResultKiosk = CBKIOSK + "," + e.Cell.Row.Cells.Item("Borne").Text
                        sResultBluetooth = BLUETOOTH + "," + e.Cell.Row.Cells.Item("Borne").Text
                    End If

                    ' The same pass copies a counter link: when the new type is a reader, any row
                    ' on the same borne holding a Compteur gives that value to the edited row;
                    ' with several such rows the last one in grid order wins.
                    For iIndex = 0 To Me.Rows.Count - 1
                        If Me.Rows(iIndex).Cells.Item("Type").Text <> "" And _
                           Me.Rows(iIndex).Cells.Item("Borne").Text <> "" Then
                            If Me.Rows(iIndex).Cells.Item("Type").Text & "," & Me.Rows(iIndex).Cells.Item("Borne").Text = sResultAppli Or _
                               Me.Rows(iIndex).Cells.Item("Type").Text & "," & Me.Rows(iIndex).Cells.Item("Borne").Text = sResultTTL Or _
                               Me.Rows(iIndex).Cells.Item("Type").Text & "," & Me.Rows(iIndex).Cells.Item("Borne").Text = sResultHybride Or _
                               Me.Rows(iIndex).Cells.Item("Type").Text & "," & Me.Rows(iIndex).Cells.Item("Borne").Text = sResultKiosk Or _
                               Me.Rows(iIndex).Cells.Item("Type").Text & "," & Me.Rows(iIndex).Cells.Item("Borne").Text = sResultBluetooth Then
                                iCountPIC += 1
                            End If
                        End If

                        ' gestion du compteur associé au lecteur
                        If e.Cell.Text = CBRS232 OrElse _
                           e.Cell.Text = CBTTL OrElse _
                           e.Cell.Text = CBHYBRIDE OrElse _
                           e.Cell.Text = CBKIOSK OrElse _
                           e.Cell.Text = BLUETOOTH Then
                            If Me.Rows(iIndex).Cells.Item("Compteur").Text <> "" Then
                                If Me.Rows(iIndex).Cells.Item("Borne").Text = e.Cell.Row.Cells.Item("Borne").Text Then
                                    e.Cell.Row.Cells.Item("Compteur").Value = Me.Rows(iIndex).Cells.Item("Compteur").Text
                                End If
                            End If
                        End If
                    Next

                    ' Strictly more than three; exactly three cards on one borne is accepted.
                    If iCountPIC > 3 Then
                        e.Cell.Row.Cells.Item("Borne").Value = String.Empty
                    End If

                End If

                ' Recolours the whole row from its Application code once the type is settled.
                GestionCouleur(e.Cell.Row.Cells.Item("Application"))

            Case "active"
                ' Colours only the Active cell, red-ish for 0 and green for 1.
                GestionCouleur(e.Cell)

            Case "application"
                ' Recolours the whole row for the newly chosen application.
                GestionCouleur(e.Cell)

            ' Setting a counter pushes the same value to every row whose Lib reads exactly
            ' "Lecteur" on the same borne, the edited row included. Rows relabelled by hand are
            ' left alone, and two rows with an empty borne count as the same borne.
            Case "compteur"

                ' mise à jour du compteur contenu dans le lecteur
                For iIndex = 0 To Me.Rows.Count - 1
                    If Me.Rows(iIndex).Cells.Item(11).Text = "Lecteur" Then
                        If Me.Rows(iIndex).Cells.Item("Borne").Text = e.Cell.Row.Cells.Item("Borne").Text Then
                            Me.Rows(iIndex).Cells.Item("Compteur").Value = e.Cell.Row.Cells.Item("Compteur").Text
                        End If
                    End If
                Next

            Case "borne"
                ' The counter link only makes sense within one borne, so it is dropped; a later
                ' counter choice or type change fills it again.
                e.Cell.Row.Cells.Item("Compteur").Value = String.Empty


        End Select

    End Sub
    Private Sub GridPic_InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs) Handles Me.InitializeLayout

        ' Fires when CreateGridPic sets the DataSource. Every step addresses columns by key, so a
        ' failure jumps to the catch, which shows "init layout" with the message and leaves the
        ' settings after the failing step unapplied.
        Dim Band As UltraGridBand = Me.DisplayLayout.Bands(0)

        Try

            Me.Text = "" 'c'est le lib de la premier cell vide qui s'affiche

            Band.Columns.Item("AdressePic").Header.Caption = rmLibelle.GetObject("GridPIC.adressePIC")
            Band.Columns.Item("Type").Header.Caption = rmLibelle.GetObject("GridPIC.type")
            Band.Columns.Item("Prog").Header.Caption = rmLibelle.GetObject("GridPIC.prog")
            Band.Columns.Item("Version").Header.Caption = rmLibelle.GetObject("GridPIC.version")
            Band.Columns.Item("Afficheur").Header.Caption = rmLibelle.GetObject("GridPIC.ass_afficheur")
            Band.Columns.Item("Imprimante").Header.Caption = rmLibelle.GetObject("GridPIC.ass_imprimante")
            Band.Columns.Item("Lecteur2").Header.Caption = rmLibelle.GetObject("GridPIC.ass_lecteur2")
            Band.Columns.Item("Lecteur3").Header.Caption = rmLibelle.GetObject("GridPIC.ass_lecteur3")
            Band.Columns.Item("Compteur").Header.Caption = rmLibelle.GetObject("GridPIC.ass_compteur")
            Band.Columns.Item("Application").Header.Caption = rmLibelle.GetObject("GridPIC.application")
            Band.Columns.Item("Lib").Header.Caption = rmLibelle.GetObject("GridPIC.lib")
            Band.Columns.Item("Active").Header.Caption = rmLibelle.GetObject("GridPIC.active")
            Band.Columns.Item("Borne").Header.Caption = rmLibelle.GetObject("GridPIC.borne")

            ' Index stays in the table (OnDetect writes Rows.Count there) but is never shown.
            Band.Columns.Item("Index").Hidden = True

            Band.Override.BorderStyleCell = UIElementBorderStyle.Dotted
            Band.Columns.Item("Application").CellAppearance.BorderColor = Color.Red
            Band.Columns.Item("Afficheur").CellAppearance.BorderColor = Color.Red

            Band.Columns.Item("Lib").CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisWord

            ' Prog and Version are written only by detection and cannot be edited.
            Band.Columns.Item("Prog").CellActivation = Activation.Disabled
            Band.Columns.Item("Version").CellActivation = Activation.Disabled

            Band.Override.CellAppearance.TextHAlign = HAlign.Center
            Band.Columns.Item("Lib").CellAppearance.TextHAlign = HAlign.Left

            Band.Columns.Item("AdressePic").SortIndicator = SortIndicator.None
            Band.Columns.Item("Type").SortIndicator = SortIndicator.None
            Band.Columns.Item("Prog").SortIndicator = SortIndicator.None
            Band.Columns.Item("Version").SortIndicator = SortIndicator.None

            Band.Columns.Item("Afficheur").SortIndicator = SortIndicator.None
            Band.Columns.Item("Imprimante").SortIndicator = SortIndicator.None
            Band.Columns.Item("Lecteur2").SortIndicator = SortIndicator.None
            Band.Columns.Item("Lecteur3").SortIndicator = SortIndicator.None
            Band.Columns.Item("Compteur").SortIndicator = SortIndicator.None

            ' Application is the only column given a sort indicator, so rows are grouped by
            ' application code; AfterSortChange handles the descending case.
            Band.Columns.Item("Application").SortIndicator = SortIndicator.Ascending

            Band.Columns.Item("Lib").SortIndicator = SortIndicator.None
            Band.Columns.Item("Active").SortIndicator = SortIndicator.None
            Band.Columns.Item("Borne").SortIndicator = SortIndicator.None

            DisplayLayout.Override.RowSelectors = DefaultableBoolean.False

            DisplayLayout.MaxColScrollRegions = 1
            DisplayLayout.MaxRowScrollRegions = 1

            ' Visible widths add up to 730 (Index hidden), just under the 733 fixed in
            ' SizeChanged.
            Band.Columns.Item("AdressePic").Width = 50
            Band.Columns.Item("Type").Width = 90
            Band.Columns.Item("Prog").Width = 30
            Band.Columns.Item("Version").Width = 30
            Band.Columns.Item("Afficheur").Width = 50
            Band.Columns.Item("Imprimante").Width = 50
            Band.Columns.Item("Lecteur2").Width = 50
            Band.Columns.Item("Lecteur3").Width = 50
            Band.Columns.Item("Compteur").Width = 50
            Band.Columns.Item("Application").Width = 80
            Band.Columns.Item("Lib").Width = 100
            Band.Columns.Item("Active").Width = 50
            Band.Columns.Item("Borne").Width = 50

            ' DropDownList lets the user only pick list entries, never type free text; Lib and the
            ' hidden Index are the only editable columns left without this style.
            Band.Columns.Item("Type").Style = UltraWinGrid.ColumnStyle.DropDownList
            Band.Columns.Item("AdressePic").Style = UltraWinGrid.ColumnStyle.DropDownList
            Band.Columns.Item("Afficheur").Style = UltraWinGrid.ColumnStyle.DropDownList
            Band.Columns.Item("Imprimante").Style = UltraWinGrid.ColumnStyle.DropDownList
            Band.Columns.Item("Lecteur2").Style = UltraWinGrid.ColumnStyle.DropDownList
            Band.Columns.Item("Lecteur3").Style = UltraWinGrid.ColumnStyle.DropDownList
            Band.Columns.Item("Compteur").Style = UltraWinGrid.ColumnStyle.DropDownList
            Band.Columns.Item("Application").Style = UltraWinGrid.ColumnStyle.DropDownList
            Band.Columns.Item("Active").Style = UltraWinGrid.ColumnStyle.DropDownList
            Band.Columns.Item("Borne").Style = UltraWinGrid.ColumnStyle.DropDownList

            Band.Columns.Item("Type").ValueList = ListType()
            Band.Columns.Item("AdressePic").ValueList = ListAdresse()
            ' Association and Borne columns get empty lists here; the real entries depend on the
            ' row and are built per cell in BeforeCellActivate. The blank row, having no Type,
            ' keeps these empty lists.
            Band.Columns.Item("Afficheur").ValueList = New Infragistics.Win.ValueList()
            Band.Columns.Item("Imprimante").ValueList = New Infragistics.Win.ValueList()
            Band.Columns.Item("Lecteur2").ValueList = New Infragistics.Win.ValueList()
            Band.Columns.Item("Lecteur3").ValueList = New Infragistics.Win.ValueList()
            Band.Columns.Item("Compteur").ValueList = New Infragistics.Win.ValueList()
            Band.Columns.Item("Application").ValueList = ListAppli()
            Band.Columns.Item("Active").ValueList = ListActive()
            Band.Columns.Item("Borne").ValueList = New Infragistics.Win.ValueList()

            ' creation des groupes de colonnes
            If Not Band.Groups.Exists("info_pic") Then
                Band.Groups.Add("info_pic", rmLibelle.GetObject("GridPIC.grp_info_pic"))
            End If
            If Not Band.Groups.Exists("association") Then
                Band.Groups.Add("association", rmLibelle.GetObject("GridPIC.grp_association"))

            End If
            If Not Band.Groups.Exists("autre") Then
                Band.Groups.Add("autre", rmLibelle.GetObject("GridPIC.grp_autre"))

            End If

            'affectation des groupes de colonnes (cadres au dessus des colonnes)
            Band.Columns.Item("AdressePIC").Group = Band.Groups.Item("info_pic")
            ' Each column is placed in one of the three header frames: card info, associations,
            ' and other settings.
            Band.Columns.Item("Type").Group = Band.Groups.Item("info_pic")
            Band.Columns.Item("Prog").Group = Band.Groups.Item("info_pic")
            Band.Columns.Item("Version").Group = Band.Groups.Item("info_pic")

            Band.Columns.Item("Afficheur").Group = Band.Groups.Item("association")
            Band.Columns.Item("Imprimante").Group = Band.Groups.Item("association")
            Band.Columns.Item("Lecteur2").Group = Band.Groups.Item("association")
            Band.Columns.Item("Lecteur3").Group = Band.Groups.Item("association")
            Band.Columns.Item("Compteur").Group = Band.Groups.Item("association")

            Band.Columns.Item("Application").Group = Band.Groups.Item("autre")
            Band.Columns.Item("Lib").Group = Band.Groups.Item("autre")
            Band.Columns.Item("Active").Group = Band.Groups.Item("autre")
            Band.Columns.Item("Borne").Group = Band.Groups.Item("autre")

            ' Leaves a 1-pixel gap above each row.
            Band.Override.RowSpacingBefore = 1
            'appearance de l'entete des cadres
            Dim _infoPicHeaderAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
            Dim _associationHeaderAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
            Dim _autreHeaderAppearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()

            ' appaerance pour le groupe "info_pic"
            _infoPicHeaderAppearance.BackColor = Color.White
            _infoPicHeaderAppearance.BackColor2 = Color.PaleGoldenrod
            _infoPicHeaderAppearance.BackGradientStyle = GradientStyle.Vertical
            _infoPicHeaderAppearance.ThemedElementAlpha = Alpha.Transparent

            ' application de l'apparence pour le groupe "info_pic"
            Band.Groups.Item(0).Header.Appearance = _infoPicHeaderAppearance
            ' Column headers are styled by position, matching ColKey order: 1 to 4 info_pic, 5 to
            ' 9 association, 10 to 13 autre; Groups.Item(0) to (2) are the groups in the order
            ' they were first added.
            Band.Columns.Item(1).Header.Appearance = _infoPicHeaderAppearance
            Band.Columns.Item(2).Header.Appearance = _infoPicHeaderAppearance
            Band.Columns.Item(3).Header.Appearance = _infoPicHeaderAppearance
            Band.Columns.Item(4).Header.Appearance = _infoPicHeaderAppearance


            ' appaerance pour le groupe "association"
            _associationHeaderAppearance.BackColor = Color.White
            _associationHeaderAppearance.BackColor2 = Color.PaleTurquoise
            _associationHeaderAppearance.BackGradientStyle = GradientStyle.Vertical
            _associationHeaderAppearance.ThemedElementAlpha = Alpha.Transparent

            ' application de l'apparence pour le groupe "association"
            Band.Groups.Item(1).Header.Appearance = _associationHeaderAppearance
            Band.Columns.Item(5).Header.Appearance = _associationHeaderAppearance
            Band.Columns.Item(6).Header.Appearance = _associationHeaderAppearance
            Band.Columns.Item(7).Header.Appearance = _associationHeaderAppearance
            Band.Columns.Item(8).Header.Appearance = _associationHeaderAppearance
            Band.Columns.Item(9).Header.Appearance = _associationHeaderAppearance


            ' appaerance pour le groupe "autre"
            _autreHeaderAppearance.BackColor = Color.White
            _autreHeaderAppearance.BackColor2 = Color.PaleGreen
            _autreHeaderAppearance.BackGradientStyle = GradientStyle.Vertical
            _autreHeaderAppearance.ThemedElementAlpha = Alpha.Transparent

            ' application de l'apparence pour le groupe "autre"
            Band.Groups.Item(2).Header.Appearance = _autreHeaderAppearance
            Band.Columns.Item(10).Header.Appearance = _autreHeaderAppearance
            Band.Columns.Item(11).Header.Appearance = _autreHeaderAppearance
            Band.Columns.Item(12).Header.Appearance = _autreHeaderAppearance
            Band.Columns.Item(13).Header.Appearance = _autreHeaderAppearance

        Catch ex As Exception
            ' Only the exception text is shown; the control stays usable with whatever layout was
            ' applied before the failure.
            MessageBox.Show("init layout" + vbNewLine + ex.Message)
        End Try

    End Sub
    Private Sub GridPic_BeforeCellActivate(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles Me.BeforeCellActivate

        ' A row without a Type, normally the blank entry row, keeps the column-level lists set in
        ' InitializeLayout.
        If IsDBNull(e.Cell.Row.Cells.Item("Type").Value) Then
            Exit Sub
        End If

        ' The list is rebuilt each time a cell is entered, so it reflects the rows as they stand
        ' at that moment.
        Select Case e.Cell.Column.Key.ToLower
            Case "afficheur", "lecteur2", "lecteur3", "compteur", "imprimante"
                e.Cell.ValueList = ListAssociation(e.Cell)
            Case "borne"
                e.Cell.ValueList = ListBorne(e.Cell)
        End Select

    End Sub
    Private Sub GridPic_BeforeCellListDropDown(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles Me.BeforeCellListDropDown

        ' Runs before any dropdown opens, in every list column; the address case of CellChange
        ' restores this text when a change is refused or a deletion declined, and compares it with
        ' association cells to detach the old address.
        sMemoAdrPic = e.Cell.Text

    End Sub
    Private Sub GridPic_AfterRowInsert(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowEventArgs) Handles Me.AfterRowInsert
        ' A freshly inserted row has no previous address, so its first address edit has nothing to
        ' restore or detach.
        sMemoAdrPic = System.String.Empty

    End Sub
    Private Sub GridPic_Error(ByVal sender As Object, ByVal e As UltraWinGrid.ErrorEventArgs) Handles Me.Error
        ' Cancelling stops the grid from showing its own error dialog.
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Evènement de la caisse générale
    ''' On s'assure, à chaque tri de la colonne Application, que la ligne vide soit bien affichée à la fin
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub GridPic_AfterSortChange(ByVal sender As Object, ByVal e As UltraWinGrid.BandEventArgs) Handles Me.AfterSortChange
        ' Only the descending order is handled: the row at the last position is removed from the
        ' table, a new blank row is added and committed, so the empty entry row is back at the
        ' end.
        If e.Band.Columns.Item("Application").SortIndicator = SortIndicator.Descending Then
            DirectCast(Me.DataSource, DataTable).Rows.RemoveAt(Me.Rows(Me.Rows.Count - 1).Index)
            Me.DisplayLayout.Bands(0).AddNew()
            Me.UpdateData()
        End If
    End Sub
#End Region

#Region "Methode"
    Public Sub AddLine(ByVal PIC As DriverPIC.CartePIC)
        Try
            ' OnDetect fills the trailing blank row and appends a new one, so the card just added
            ' is second from last; the association fields are written to that row by cell number
            ' (5 Afficheur, 6 Imprimante, 7 Lecteur2, 8 Lecteur3, 9 Compteur, 10 Application, 13
            ' Borne).
            OnDetect(CStr(PIC.Adresse), ConvertPICToPeriph(PIC.TypeLetter), PIC.Programme, PIC.Version)

            Dim row As UltraGridRow
            row = Me.Rows(Me.Rows.Count - 2)

            ' A value of 0 means no association, and the cell is left as it is.
            If PIC.Afficheur <> 0 Then
                row.Cells(5).Value = PIC.Afficheur
            End If
            If PIC.LecteurAssocie2 <> 0 Then
                row.Cells(7).Value = PIC.LecteurAssocie2
            End If
            If PIC.LecteurAssocie3 <> 0 Then
                row.Cells(8).Value = PIC.LecteurAssocie3
            End If
            If PIC.Imprimante <> 0 Then
                row.Cells(6).Value = PIC.Imprimante
            End If

            If PIC.Totalisateur <> 0 Then
                row.Cells(9).Value = PIC.Totalisateur
            End If
            If PIC.Application <> 0 Then
                row.Cells(10).Value = PIC.Application
            End If
            If PIC.Borne <> 0 Then
                row.Cells(13).Value = PIC.Borne
            End If

            ' 1 when the card state is Actif, 0 for any other state, matching the two values
            ' GestionCouleur colours.
            row.Cells(12).Value = IIf(PIC.Etat = DriverPIC.CartePIC.EtatPIC.Actif, 1, 0)

            GestionCouleur(row.Cells.Item("Active"))

            Me.UpdateData()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ' Vide la collection détectée
    ''' <summary>
    ''' vide la collection des cartes détectées
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClearOnDetect()
        ' Call before each detection pass: OnDetect adds keys with Hashtable.Add, which throws on
        ' a key already present, and ClearRowsNoDetect would otherwise keep rows seen in earlier
        ' passes.
        _RowsDetect.Clear()
    End Sub

    ''' <summary>
    ''' remplissage de la grille avec les nouvelles cartes détectées
    ''' </summary>
    ''' <param name="AdressePic">adresse de la pic detectee</param>
    ''' <param name="Type">type de la pic</param>
    ''' <param name="Prog">Version du programme</param>
    ''' <param name="Version">version de la PIC</param>
    ''' <remarks></remarks>
    Public Sub OnDetect(ByVal AdressePic As String, ByVal Type As TypePeriph, ByVal Prog As String, ByVal Version As String)
        ' The card is recorded under its address string before the grid is checked, so a card
        ' already shown still counts as present for ClearRowsNoDetect. A non-numeric address makes
        ' CInt throw, and a second card with the same address in one pass makes Add throw; both
        ' land in the catch, which shows the message and leaves the grid untouched.
        Try
            'stockage de la PIC dans la collection
            Dim pic As New DriverPIC.CartePIC
            pic.Adresse = CInt(AdressePic)
            pic.Type = Type
            pic.Programme = Prog
            pic.Version = Version
            pic.Etat = DriverPIC.CartePIC.EtatPIC.Actif
            ' garder la carte dans la collection
            _RowsDetect.Add(AdressePic, pic)

            'verifier que la Pic n'existe pas dans la grille
            If Not IsAdressExist(AdressePic) Then

                ' la carte existe pas dans la grille
                Dim _rowLastIndex As UltraGridRow = DirectCast(Me.Rows(Me.Rows.Count - 1), UltraGridRow)
                Dim _rowPreviousIndex As Integer
                ' New cards always go into the trailing blank row; Index gets Rows.Count at that
                ' moment, e.g. 3 when two cards and the blank row are shown. Type stores the enum
                ' integer and Active starts at 1.
                _rowLastIndex.Cells.Item(0).Value = Me.Rows.Count

                _rowLastIndex.Cells.Item(1).Value = AdressePic
                _rowLastIndex.Cells.Item(2).Value = Type
                _rowLastIndex.Cells.Item(3).Value = Prog
                _rowLastIndex.Cells.Item(4).Value = Version
                _rowLastIndex.Cells.Item(12).Value = 1
                If _rowLastIndex.Index = 0 Then
                    _rowPreviousIndex = 0
                Else
                    _rowPreviousIndex = _rowLastIndex.Index - 1
                End If
                ' Like a hand-entered card, the new row inherits Application from the row above,
                ' or Appli.Self when that cell is null.
                If IsDBNull(Me.Rows(_rowPreviousIndex).Cells(10).Value) Then
                    _rowLastIndex.Cells.Item(10).Value = Appli.Self
                Else
                    _rowLastIndex.Cells.Item(10).Value = Me.Rows(_rowPreviousIndex).Cells(10).Value
                End If
                ' Gives the default Lib label for the type; every base TypePeriph value has a
                ' label here.
                Select Case Type
                    Case TypePeriph.CBTTL, TypePeriph.CBRS232, TypePeriph.CBHYBRIDE, TypePeriph.BLUETOOTH
                        _rowLastIndex.Cells.Item(11).Value = "Lecteur"
                    Case TypePeriph.CBAFF
                        _rowLastIndex.Cells.Item(11).Value = "Afficheur"
                    Case TypePeriph.CBTOT
                        _rowLastIndex.Cells.Item(11).Value = "Compteur"
                    Case TypePeriph.CBDEPIL
                        _rowLastIndex.Cells.Item(11).Value = "Dépileur"
                    Case TypePeriph.PICDAP
                        _rowLastIndex.Cells.Item(11).Value = "DAP"
                End Select
                'ajout de la nouvelle ligne vide
                Me.DisplayLayout.Bands.Item(0).AddNew()
                ' Commits both the filled row and the new blank row to the DataTable before the
                ' row is coloured.
                Me.UpdateData()

                GestionCouleur(_rowLastIndex.Cells.Item("Active"))

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Colours every non-null cell of a column. The first time a cell is coloured, its row's back
    ''' colour is saved in the cell's Tag; later calls leave the Tag alone, so ResetCellBackColor
    ''' returns to the colour from before the first highlight, not the previous one.
    ''' </summary>
    Public Sub CellBackColor(ByVal KeyColumn As ColKey, ByVal BackColor As Color)
        'parcours de toutes les lignes pour affecter la couleur de fond
        'à la colonne

        Dim row As UltraGridRow = Nothing

        For Each row In Me.Rows
            If Not IsDBNull(row.Cells.Item(KeyColumn.ToString).Value) Then
                If row.Cells.Item(KeyColumn.ToString).Tag Is Nothing Then
                    row.Cells.Item(KeyColumn.ToString).Tag = row.Appearance.BackColor
                End If

                row.Cells.Item(KeyColumn.ToString).Appearance.BackColor = BackColor
            End If
        Next
    End Sub

    Public Sub CellBackColor(ByVal AdressPic As String, ByVal KeyColumn As ColKey, ByVal BackColor As Color)
        'changement de couleur de fond pour une cellule

        Dim row As UltraGridRow = Nothing

        ' FindRow matches AdressPic against the text of KeyColumn itself, so the first row whose
        ' KeyColumn cell shows that text gets that same cell coloured; with ColKey.AdressePic this
        ' targets one card's address cell. With no match nothing changes.
        row = FindRow(AdressPic, KeyColumn)

        If Not row Is Nothing Then
            If row.Cells.Item(KeyColumn.ToString).Tag Is Nothing Then
                row.Cells.Item(KeyColumn.ToString).Tag = row.Appearance.BackColor
            End If

            row.Cells.Item(KeyColumn.ToString).Appearance.BackColor = BackColor
        End If
    End Sub

    Public Sub ClearAll()

        'Suppression de toutes les lignes de la grille ainsi que le dataSource
        'Modif pour driver par poussée qui modifie la source de données directe du driver 
        'sans mettre à jour la grille au préalable

        DirectCast(Me.DataSource, DataTable).Clear()

        ' Clear removes the blank row as well, so one is added back before committing.
        Me.DisplayLayout.Bands(0).AddNew()

        ' Also resets the detection set so the next pass starts empty.
        _RowsDetect.Clear()

        Me.UpdateData()

    End Sub

    Public Sub ClearRowsNoDetect()
        'modif pour prise en compte individuelle des pic mise à jour lors de driver par poussée

        Dim iIndex As Integer = 0

        ' Walks from last to first so removing a row does not shift the rows still to be visited.
        ' Rows without an address, such as the blank row, stay. Address cells hold strings, the
        ' same type as the keys OnDetect stores, so a cell "12" matches key "12".
        For iIndex = Me.Rows.Count - 1 To 0 Step -1
            If Not IsDBNull(Me.Rows(iIndex).Cells(1).Value) Then
                If Not _RowsDetect.ContainsKey(Me.Rows(iIndex).Cells(1).Value) Then
                    DirectCast(Me.DataSource, DataTable).Rows.RemoveAt(iIndex)
                End If
            End If
        Next

        Me.UpdateData()
    End Sub

    ''' <summary>
    ''' vérifie si l'adresse pic existe dans la grille
    ''' </summary>
    ''' <param name="adr">adressePic</param>
    ''' <returns>true : la pic existe, false : pic inexistante</returns>
    ''' <remarks></remarks>
    Public Function IsAdressExist(ByVal adr As String) As Boolean
        ' Compares display text through FindRow; an empty string matches any row whose address
        ' cell is empty, such as the blank row.
        Return Not FindRow(adr, ColKey.AdressePic) Is Nothing
    End Function
    ''' <summary>
    ''' Véifie si la borne existe dans la grille
    ''' </summary>
    ''' <param name="numBorne">Numéro de la borne</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsBorneExist(ByVal numBorne As String) As Boolean
        ' Reads the table directly rather than the grid, skips null bornes and trims both sides,
        ' so " 3" matches "3"; a row whose borne is blank matches an empty numBorne.
        For Each row As DataRow In CType(Me.DataSource, DataTable).Rows
            If Not IsDBNull(row.Item("Borne")) Then
                If (row.Item("Borne").ToString().Trim().CompareTo(numBorne.Trim()) = 0) Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Vérifie que l'application existe dans la grille
    ''' </summary>
    ''' <param name="_Appli"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsAppliExist(ByVal _Appli As Appli) As Boolean
        ' DataView.Find needs the view sorted on the searched column, so Sort is set to
        ' Application first and stays set on the DefaultView after the call; Find returns -1 when
        ' no row has that code.
        With CType(Me.DataSource, DataTable).DefaultView
            .Sort = "Application"
            Return (.Find(_Appli) > -1)
        End With
    End Function

    Public Sub ResetCellBackColor(ByVal AdressPic As String, ByVal KeyColumn As Integer)

        ' remet la couleur initiale de la cellule correspondante
        '    à l'adressPIc et à la cellule concernées

        Dim row As UltraGridRow = Nothing
        ' Looks up the row by matching AdressPic against the given column, then restores the
        ' colour saved in that cell's Tag by CellBackColor.
        row = FindRow(AdressPic, CType(KeyColumn.ToString, ColKey))

        If Not row Is Nothing Then
            row.Cells.Item(KeyColumn.ToString).Appearance.BackColor = CType(row.Cells.Item(KeyColumn.ToString).Tag, Color)
        End If
    End Sub

    Public Sub ResetCellBackColor(ByVal KeyColumn As ColKey)

        ' remet la couleur initiale de Toutes les cellules 
        ' concernées (keycolumn)

        Dim row As UltraGridRow = Nothing

        For Each row In Me.Rows
            ' Resets the cell in every row, including cells never coloured; for those the Tag is
            ' Nothing and converts to the default Color value. The Tag itself is kept, so later
            ' highlight and reset cycles still return to the first saved colour.
            row.Cells.Item(KeyColumn.ToString).Appearance.BackColor = CType(row.Cells.Item(KeyColumn.ToString).Tag, Color)
        Next
    End Sub

    Public Sub RestaureFromXml(ByVal FileXml As XMLConfig)
        Dim Row As UltraGridRow = Nothing
        Dim Col As UltraGridColumn = Nothing
        Dim iIndex As Integer = 0
        Dim iNumPic As Integer = 0

        Dim sXmlNbCart As String = String.Empty
        'restauration de la grille
        sXmlNbCart = FileXml.Value("GridPic_NbCarte")

        ' A missing count means no cards; a non-numeric count makes CInt throw, and with no
        ' handler here the exception reaches the caller.
        If sXmlNbCart Is String.Empty Then
            iNumPic = 0
        Else
            iNumPic = CInt(sXmlNbCart)
        End If


        ' Clearing removes every row, the blank one included, which is why a blank row is appended
        ' after the loop.
        DirectCast(Me.DataSource, DataTable).Clear()

        For iIndex = 0 To iNumPic - 1
            Row = Me.DisplayLayout.Bands(0).AddNew
            For Each Col In Me.DisplayLayout.Bands(0).Columns
                ' Keys follow "GridPic" & card number & "_" & column key, e.g.
                ' "GridPic0_AdressePic"; an empty stored value leaves the cell null.
                If FileXml.Value("GridPic" & CStr(iIndex) & "_" & Col.Key) <> "" Then
                    Row.Cells.Item(Col.Key).Value = FileXml.Value("GridPic" & CStr(iIndex) & "_" & Col.Key)
                End If
            Next
            ' Colours are not stored, so they are recomputed from the restored Active and
            ' Application values.
            GestionCouleur(Row.Cells.Item("Active"))
            GestionCouleur(Row.Cells.Item("Application"))
        Next
        Me.DisplayLayout.Bands(0).AddNew()
        Me.UpdateData()
    End Sub
    Public Sub SaveToXml(ByVal FileXml As XMLConfig)

        Dim Col As UltraGridColumn = Nothing
        Dim iIndex As Integer = 0
        Dim iNumPic As Integer = 0
        For iIndex = 0 To Me.Rows.Count - 1
            ' Rows without an address are skipped; the filled rows are numbered from 0, so the
            ' stored count matches the keys RestaureFromXml and the driver read (0 to count-1)
            ' wherever the blank row stands in the sorted grid.
            If Not IsDBNull(Me.Rows(iIndex).Cells.Item(ColKey.AdressePic.ToString).Value) Then
                For Each Col In Me.DisplayLayout.Bands(0).Columns
                    ' Every column is written, the hidden Index and the read-only Prog and Version
                    ' included, so a restore brings them back as they were.
                    FileXml.SetValue("GridPic" & CStr(iNumPic) & "_" & Col.Key, Me.Rows(iIndex).Cells.Item(Col.Key).Value, True, False)
                Next
                iNumPic += 1
            End If
        Next

        ' The count is written after the cards, as the number of rows that had an address.
        FileXml.SetValue("GridPic_NbCarte", iNumPic, True, False)
    End Sub

    ''' <summary>
    ''' CInt(Key) is used as the column position, which holds because CreateGridPic adds the columns
    ''' in ColKey order.
    ''' </summary>
    Public Sub SortColumn(ByVal Key As ColKey, ByVal SortIndic As SortIndicator)
        'applique un tri sur la colonne donnée de la grille

        Me.DisplayLayout.Bands(0).Columns.Item(CInt(Key)).SortIndicator = SortIndic
    End Sub


    ''' <summary>
    ''' fonction de validation de la configuration
    ''' Application Self / borne default ou autre
    ''' </summary>
    ''' <param name="Message">Message d'erreur</param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Function IsSaisieValide(ByRef Message As String) As Boolean
        'Parcours des lignes de la grille
        For Each row As UltraGridRow In Me.Rows
            'Detecte si lecteur RS232 ou TTL ou HYB
            If Not IsDBNull(row.Cells.Item("Type").Value) Then
                ' Stops at the first reader, hybrid, Bluetooth or display card whose borne is
                ' blank while its application is Default, cafeteria, Self or photocopie; Message
                ' is set only then, and left unchanged when True is returned. Rows without a Type,
                ' such as the blank row, are skipped.
                If row.Cells.Item("Type").Value = TypePeriph.CBRS232 OrElse _
                     row.Cells.Item("Type").Value = TypePeriph.CBTTL OrElse _
                     row.Cells.Item("Type").Value = TypePeriph.CBAFF OrElse _
                     row.Cells.Item("Type").Value = TypePeriph.CBHYBRIDE OrElse _
                     row.Cells.Item("Type").Value = TypePeriph.BLUETOOTH Then
                    'Recherche d'une application self
                    If row.Cells.Item("Borne").Text.Trim = "" Then
                        If Not IsDBNull(row.Cells.Item("Application").Value) Then
                            If row.Cells.Item("Application").Value = Appli.Default OrElse _
                               row.Cells.Item("Application").Value = Appli.cafeteria OrElse _
                               row.Cells.Item("Application").Value = Appli.Self OrElse _
                               row.Cells.Item("Application").Value = Appli.photocopie Then
                                Message = "Le numéro de borne est obligatoire : " & vbNewLine
                                Message &= "pour les applications Self, Cafétéria, Photocopie, Réservation"
                                Return False
                            End If

                        End If
                    End If
                End If

            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Conversion lettre PIC en enum type de GrilleDePic
    ''' </summary>
    ''' <param name="lettreType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertPICToPeriph(ByVal lettreType As String) As TypePeriph
        ' Maps the type letter reported by a card; any letter not listed here, including an empty
        ' string, gives CBRS232.
        Select Case lettreType
            Case "T"
                Return TypePeriph.CBTTL
            Case "A"
                Return TypePeriph.CBAFF
            Case "O"
                Return TypePeriph.CBTOT
            Case "P"
                Return TypePeriph.CBDEPIL
            Case "D"
                Return TypePeriph.PICDAP
            Case "B"
                Return TypePeriph.BLUETOOTH
            Case Else
                Return TypePeriph.CBRS232
        End Select
    End Function

    Public Sub CreateGridPic()

        ' Columns are added in ColKey order so that cell numbers and CInt of a ColKey name the
        ' same column. Type, Application and Active are integers (enum value, application code, 0
        ' or 1) that the column ValueLists turn into text. The single empty row becomes the
        ' trailing blank row every insert relies on, and assigning the DataSource triggers
        ' InitializeLayout.
        Dim dt As New DataTable("GridPic")
        Try
            'Nom des colonnes de la grille
            dt.Columns.Add(ColKey.Index.ToString, GetType(Integer))
            dt.Columns.Add(ColKey.AdressePic.ToString, GetType(String))
            dt.Columns.Add(ColKey.Type.ToString, GetType(Int32))
            dt.Columns.Add(ColKey.Prog.ToString, GetType(String))
            dt.Columns.Add(ColKey.Version.ToString, GetType(String))
            dt.Columns.Add(ColKey.Afficheur.ToString, GetType(String))
            dt.Columns.Add(ColKey.Imprimante.ToString, GetType(String))
            dt.Columns.Add(ColKey.Lecteur2.ToString, GetType(String))
            dt.Columns.Add(ColKey.Lecteur3.ToString, GetType(String))
            dt.Columns.Add(ColKey.Compteur.ToString, GetType(String))
            dt.Columns.Add(ColKey.Application.ToString, GetType(Integer))
            dt.Columns.Add(ColKey.Lib.ToString, GetType(String))
            dt.Columns.Add(ColKey.Active.ToString, GetType(Integer))
            dt.Columns.Add(ColKey.Borne.ToString, GetType(String))


            dt.Rows.Add(dt.NewRow)
            Me.DataSource = dt

        Catch ex As Exception
            ' On failure the message is shown and the DataSource may stay unset, in which case the
            ' other methods that cast it to a DataTable cannot work.
            MessageBox.Show("CreateGridPic" + vbNewLine + ex.Message)
        End Try

    End Sub

#End Region

#Region "Private Methode"

    Private Sub GestionCouleur(ByVal cellule As Infragistics.Win.UltraWinGrid.UltraGridCell)
        Dim Index As Integer
        Dim sTypeTraitement As String

        ' recuperer le type de traitement pour avoir acces au gestion spécialisé
        ' lorsque 2 cellules referencent au meme champ de nom different dans la datatable
        ' exemple : borne / lib
        sTypeTraitement = cellule.Column.Key.ToLower

        ' Only the Application and Active keys do anything; any other cell passed in is ignored.
        Select Case sTypeTraitement
            Case "application"

                ' GetValue turns the displayed text back into the application code. Text not in
                ' the list gives Nothing, and CInt(Nothing) is 0, so the row turns white. Each
                ' code listed here colours the whole row; the other codes of ListAppli (19, 20,
                ' 22) also give white.
                Select Case CInt(cellule.Column.ValueList.GetValue(cellule.Text, Index))
                    Case 1
                        cellule.Row.Appearance.BackColor = Color.Gainsboro
                    Case 3
                        cellule.Row.Appearance.BackColor = Color.MistyRose
                    Case 6
                        cellule.Row.Appearance.BackColor = Color.Linen
                    Case 16
                        cellule.Row.Appearance.BackColor = Color.Bisque
                    Case 8
                        cellule.Row.Appearance.BackColor = Color.Pink
                    Case 2
                        cellule.Row.Appearance.BackColor = Color.Thistle
                    Case 5
                        cellule.Row.Appearance.BackColor = Color.Moccasin
                    Case Else
                        cellule.Row.Appearance.BackColor = Color.White
                End Select

            Case "active"
                ' Only the Active cell itself is coloured; an empty cell keeps its current colour,
                ' as does any value other than 0 and 1.
                If cellule.Text IsNot String.Empty Then
                    If Me.DisplayLayout.Bands(0).Columns.Item("Active").ValueList.GetValue(cellule.Text, 0) = 0 Then
                        cellule.Appearance.BackColor = Color.LightCoral
                    ElseIf Me.DisplayLayout.Bands(0).Columns.Item("Active").ValueList.GetValue(cellule.Text, 0) = 1 Then
                        cellule.Appearance.BackColor = Color.LightGreen
                    End If
                End If

        End Select
    End Sub

    ''' <summary>
    ''' renvoi la liste de lecteur associe en fonction de la ligne qui contient la cellule
    ''' borne ET lecteur doivent être renseignés
    ''' </summary>
    ''' <param name="cell">cellule d'ou la liste provient (ligne qui contient la cellule, concerne le dropdown de la cellule)</param>
    ''' <returns>ValueList</returns>
    ''' <remarks></remarks>
    Private Function ListAssociation(ByVal cell As UltraGridCell) As ValueList

        Dim list As ValueList
        Dim _row As UltraGridRow = Nothing

        ' Rows of type totaliser or display get an empty list, so they cannot name associated
        ' cards; Nothing is returned only when the row has no Type.
        list = New ValueList

        ' l'entete de la colonne affichée est vide
        If IsDBNull(cell.Row.Cells.Item("Type").Value) Then
            Return Nothing ' pas de liste
        End If

        ' type totalisateur OU affcheur
        If cell.Row.Cells.Item("Type").Value = TypePeriph.CBTOT Or _
        cell.Row.Cells.Item("Type").Value = TypePeriph.CBAFF Then

            Return list ' retour liste vide
        End If


        ' The leading empty entry lets the user clear an association.
        list.ValueListItems.Add(String.Empty)


        ' tous les autres types sont passés

        ' cherche les lignes ou le champ type est renseigné
        ' si un champ Type est Empty => on sort suppose que le champ Type 
        ' est toujours le premier renseigné dans la table
        For Each _row In Me.Rows
            ' The scan stops at the first row without a Type, normally the trailing blank row; any
            ' typed row placed after an untyped one is not offered.
            If IsDBNull(_row.Cells.Item("Type").Value) Then
                ' le type n'est pas renseigné -> nouvelle ligne -> break
                Exit For
            End If
            ' cherche selon la colonne courante?
            Select Case cell.Column.Key.ToLower
                Case "afficheur"
                    ' rempli le tableau selon la règle
                    ' le type est AFFICHEUR (autre que la ligne courante) ou HYBRIDE
                    If (_row.Cells.Item("Type").Value = TypePeriph.CBAFF And Not cell.Row.Index = _row.Index) OrElse _
                       _row.Cells.Item("Type").Value = TypePeriph.CBHYBRIDE Then

                        list.ValueListItems.Add(_row.Cells.Item("AdressePic").Text)
                    End If


                Case "imprimante"
                    ' seulement les cartes CBRS232, CBTTL, BLUETOOTH
                    If _row.Cells.Item("Type").Value = TypePeriph.CBRS232 Or _
                    _row.Cells.Item("Type").Value = TypePeriph.CBTTL Or _
                    _row.Cells.Item("Type").Value = TypePeriph.BLUETOOTH Then

                        list.ValueListItems.Add(_row.Cells.Item("AdressePic").Text)
                    End If

                Case "lecteur2", "lecteur3"
                    ' afficher tous les autres lecteurs SAUF le lecteur courant
                    If (_row.Cells.Item("Type").Value = TypePeriph.CBRS232 Or _
                       _row.Cells.Item("Type").Value = TypePeriph.CBTTL Or _
                       _row.Cells.Item("Type").Value = TypePeriph.CBHYBRIDE Or _
                       _row.Cells.Item("Type").Value = TypePeriph.CBDEPIL Or _
                       _row.Cells.Item("Type").Value = TypePeriph.BLUETOOTH) And Not cell.Row.Index = _row.Index Then

                        list.ValueListItems.Add(_row.Cells.Item("AdressePic").Text)
                    End If

                Case "compteur"

                    '(type=Totalisateur) 
                    If (_row.Cells.Item("Type").Value = TypePeriph.CBTOT) And Not cell.Row.Index = _row.Index Then
                        list.ValueListItems.Add(_row.Cells.Item("AdressePic").Text)

                    End If
            End Select
        Next
        Return list

    End Function

    Private Function ListAdresse() As Infragistics.Win.ValueList
        Dim list As ValueList
        Dim i As Integer = 0

        list = New Infragistics.Win.ValueList

        ' Entry 0 is "Suppr.", which CellChange treats as a deletion request, followed by
        ' addresses 1 to 78; value and text are the same string, so FindRow and IsAdressExist can
        ' compare cell text with address strings.
        list.ValueListItems.Add("Suppr.")

        For i = 1 To 78
            list.ValueListItems.Add(i.ToString)
        Next

        ' 79 entries in all, 30 visible at a time.
        list.MaxDropDownItems = 30


        Return list
    End Function

    ''' <summary>
    ''' Fonction qui retourne la liste des bornes
    ''' </summary>
    ''' <param name="cell"></param>
    ''' <returns>Infragistics.Win.ValueList</returns>
    ''' <remarks></remarks>
    Private Function ListBorne(ByVal cell As UltraGridCell) As Infragistics.Win.ValueList

        Dim list As ValueList
        Dim iIndex As Integer = 0
        Dim i As Integer = 0

        list = New Infragistics.Win.ValueList
        ' A missing cell yields Nothing rather than an empty list.
        If cell Is Nothing Then Return Nothing

        list.ValueListItems.Add("")
        ' Twelve visible items cover the whole list: the blank entry plus bornes 1 to 10.
        list.MaxDropDownItems = 12

        Dim iCountAff As Integer
        Dim iCountPIC As Integer = 0
        iCountAff = 0

        For iIndex = 1 To 10
            iCountPIC = 0
            iCountAff = 0

            If cell.Row.Cells.Item("Type").Text <> "" Then
                For i = 0 To Me.Rows.Count - 1
                    If Me.Rows(i).Cells.Item("Type").Text IsNot String.Empty And _
                       Me.Rows(i).Cells.Item("Borne").Text IsNot String.Empty Then
                        If (Me.Rows(i).Cells.Item("Type").Text = CBRS232 Or _
                           Me.Rows(i).Cells.Item("Type").Text = CBTTL Or _
                           Me.Rows(i).Cells.Item("Type").Text = CBHYBRIDE Or _
                           Me.Rows(i).Cells.Item("Type").Text = CBKIOSK Or _
                           Me.Rows(i).Cells.Item("Type").Text = BLUETOOTH) And _
                           Me.Rows(i).Cells.Item("Borne").Text = iIndex.ToString Then
                            iCountPIC += 1
                        End If
                        If Me.Rows(i).Cells.Item("Type").Text = CBAFF And _
                           Me.Rows(i).Cells.Item("Borne").Text = iIndex.ToString Then
                            iCountAff += 1
                        End If
                    End If
                Next
            End If

            ' Bornes 1 to 10 are offered only when the row's type text is display, a reader type
            ' or totaliser; depileur, PICDAP and untyped rows get the blank entry alone.
            If cell.Row.Cells.Item("Type").Text = CBAFF Or _
               cell.Row.Cells.Item("Type").Text = CBRS232 Or cell.Row.Cells.Item("Type").Text = CBTTL Or _
               cell.Row.Cells.Item("Type").Text = CBHYBRIDE Or _
               cell.Row.Cells.Item("Type").Text = CBKIOSK Or _
               cell.Row.Cells.Item("Type").Text = CBTOT Or _
               cell.Row.Cells.Item("Type").Text = BLUETOOTH Then
                list.ValueListItems.Add(iIndex.ToString)
            End If
        Next

        Return list
    End Function
    Private Function ListAppli() As Infragistics.Win.ValueList
        Dim list As New Infragistics.Win.ValueList
        Dim rm As New System.Resources.ResourceManager("VELRELIA.Ressources.Appli", GetType(VELRELIA.Ressources.Ressources).Assembly)

        ' Each entry pairs an application code with the resource text stored under that code as a
        ' string, e.g. code 6 with resource "6"; the order here is the dropdown order.
        list.ValueListItems.Add(6, rm.GetObject(CStr(6)))
        list.ValueListItems.Add(2, rm.GetObject(CStr(2)))
        list.ValueListItems.Add(3, rm.GetObject(CStr(3)))
        list.ValueListItems.Add(5, rm.GetObject(CStr(5)))
        list.ValueListItems.Add(1, rm.GetObject(CStr(1)))
        list.ValueListItems.Add(19, rm.GetObject(CStr(19)))
        list.ValueListItems.Add(22, rm.GetObject(CStr(22)))
        list.ValueListItems.Add(8, rm.GetObject(CStr(8)))
        list.ValueListItems.Add(16, rm.GetObject(CStr(16)))
        list.ValueListItems.Add(20, rm.GetObject(CStr(20)))
        ' Fifteen visible items show all ten applications at once.
        list.MaxDropDownItems = 15

        Return list
    End Function
    Private Function ListActive() As Infragistics.Win.ValueList
        Dim list As New Infragistics.Win.ValueList

        ' Values are the EtatPIC integers and texts come from rmLibelle; AddLine and OnDetect
        ' write 0 or 1 into this column.
        list.ValueListItems.Add(CInt(DriverPIC.CartePIC.EtatPIC.Inactif), rmLibelle.GetObject("GridPIC.non"))
        list.ValueListItems.Add(CInt(DriverPIC.CartePIC.EtatPIC.Actif), rmLibelle.GetObject("GridPIC.oui"))

        ' The cell shows the label, not the stored number.
        list.DisplayStyle = ValueListDisplayStyle.DisplayText

        Return list
    End Function
    Private Function ListType() As Infragistics.Win.ValueList
        Dim list As New Infragistics.Win.ValueList

        ' Maps each base enum value to its display constant; CellChange and ListBorne compare Type
        ' cell text with those same constants, so a constant changed here changes both the display
        ' and those checks. Aliases need no entry since they share the base values.
        list.ValueListItems.Add(CInt(TypePeriph.CBAFF), CBAFF)
        list.ValueListItems.Add(CInt(TypePeriph.CBRS232), CBRS232)
        list.ValueListItems.Add(CInt(TypePeriph.CBTTL), CBTTL)
        list.ValueListItems.Add(CInt(TypePeriph.CBTOT), CBTOT)
        list.ValueListItems.Add(CInt(TypePeriph.CBHYBRIDE), CBHYBRIDE)
        list.ValueListItems.Add(CInt(TypePeriph.CBDEPIL), CBDEPIL)
        list.ValueListItems.Add(CInt(TypePeriph.PICDAP), PICDAP)
        list.ValueListItems.Add(CInt(TypePeriph.BLUETOOTH), BLUETOOTH)

        Return list
    End Function

    Private Function FindRow(ByVal AdressPic As String, ByVal KeyColumn As ColKey) As UltraGridRow
        Dim __row As UltraGridRow
        For Each __row In Me.Rows
            ' Linear scan returning the first row whose cell in KeyColumn displays exactly that
            ' text, or Nothing; a null cell displays as empty text.
            If __row.Cells.Item(KeyColumn.ToString).Text = AdressPic Then
                Return __row
            End If
        Next
        Return Nothing
    End Function


#End Region

#Region "constante"

    ''' <summary>
    ''' Display texts of the Type column, compared with cell text by CellChange, ListBorne and the
    ''' list built in ListType.
    ''' </summary>
    Const CBAFF As String = "A-CBAFF"
    Const CBRS232 As String = "R-CBRS232"
    Const CBTTL As String = "T-CBTTL"
    Const CBTOT As String = "O-CBTOT"
    Const CBHYBRIDE As String = "H-HYBRIDE"
    Const CBKIOSK As String = "K-KIOSK"
    Const CBDEPIL As String = "P-CBDEPIL"
    Const PICDAP As String = "D-PICDAP"
    Const BLUETOOTH As String = "B-BLUETOOTH"

#End Region


End Class
