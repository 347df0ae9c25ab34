' Maintains cafeteria settings on a partial form: one configuration record, a two-level family
' hierarchy kept in the single table CFT_Famille, and an absence report. Top-level families are
' rows whose Famille_Famille_Id is null, and sub-families are rows whose Famille_Famille_Id holds
' a top-level family id. Each grid section follows the same cycle: load and lay out the grid,
' validate the rows, write them with SQL built by string concatenation, then reload so the ids
' assigned by the database reach the grid. Database methods show the wait cursor while they run
' and report BDD failures through BDD.ErrorMessage in a message box. The absence section saves the
' absence grid's DataSet as XML and opens a Crystal preview on it.
Imports VELRELIA.Global
Imports VELRELIA.Crystal
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsActif
Imports VELRELIA.Forms
Imports VELRELIA.Conversion
Imports VELRELIA.DateTime
Imports VELRELIA.Config
Imports VELRELIA.Affichage
Imports VELRELIA.Validation

Imports System.IO
Imports System.Resources
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win

Partial Public Class frmCafet
    Inherits FormTS

#Region " Windows Form Designer generated code "

#End Region

    'variables pour les resources de traduction

    'ID de la configuration courante

#Region "Fonctions et procédures utilisées pour la configuration"

    ''' <summary>
    ''' Creates a configuration row for the establishment chosen in cboEtab; the database assigns
    ''' the id through NextId('CFT_Config'). Header and footer text go through Convert.ToTxtBDD, but
    ''' the ticket and statement numbers are pasted in as typed, so they must already be valid
    ''' numbers for the statement to run.
    ''' </summary>
    Private Sub InsertConfig()
        Dim requete As String

        'curseur
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        'préparation de la requete
        requete = "INSERT INTO CFT_Config "
        ' The column list and the VALUES list must stay in the same order, because values are
        ' matched by position.
        requete = requete & "(Config_Id, Etab_Id, Config_Entete, Config_Pied, Config_Num_Ticket, Config_Num_Releve, Config_Data_Etab, Config_Data_Hote, Config_Coupe_Total, Config_ImprimeTva) "
        requete = requete & "VALUES ("
        requete = requete & "NextId('CFT_Config'), "
        requete = requete & cboEtab.Value & ", "
        requete = requete & Convert.ToTxtBDD(txtConfigEntete.Text) & ", "
        requete = requete & Convert.ToTxtBDD(txtConfigPied.Text) & ", "
        requete = requete & txtConfigNumTicket.Text & ", "
        requete = requete & txtConfigNumReleve.Text & ", "
        ' Concatenating a Boolean writes the text True or False into the SQL, so the database has
        ' to accept those literals for these four columns.
        requete = requete & chkConfigDataEtab.Checked & ", "
        requete = requete & chkConfigDataHote.Checked & ", "
        requete = requete & chkConfigCoupeTotal.Checked & ", "
        requete = requete & chkConfigImprimeTva.Checked
        requete = requete & ")"

        'execution de la requete
        If BDD.ExecuteUpdate(requete) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        'fin de curseur
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Rewrites all editable columns of the configuration whose id is held in Config_Id. The
    ''' establishment is not changed here, so moving a configuration to another establishment needs
    ''' a new row through InsertConfig.
    ''' </summary>
    Private Sub UpdateConfig()
        Dim requete As String

        'curseur
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        'préparation de la requete
        requete = "  UPDATE CFT_Config "
        requete = requete & " SET "
        requete = requete & " Config_Entete= " & Convert.ToTxtBDD(txtConfigEntete.Text) & ", "
        requete = requete & " Config_Pied= " & Convert.ToTxtBDD(txtConfigPied.Text) & ", "
        requete = requete & " Config_Num_Ticket= " & txtConfigNumTicket.Text & ", "
        requete = requete & " Config_Num_Releve= " & txtConfigNumReleve.Text & ", "
        requete = requete & " Config_Data_Etab= " & chkConfigDataEtab.Checked & ", "
        requete = requete & " Config_Data_Hote= " & chkConfigDataHote.Checked & ", "
        requete = requete & " Config_Coupe_Total= " & chkConfigCoupeTotal.Checked & ", "
        requete = requete & " Config_ImprimeTva= " & chkConfigImprimeTva.Checked & " "
        ' Config_Id must hold the id of the loaded configuration before this runs; the WHERE
        ' clause selects the row only by that id.
        requete = requete & " WHERE Config_Id = " & Config_Id & " "

        'execution de la requete
        If BDD.ExecuteUpdate(requete) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        'fin de curseur
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Always returns True, so configuration input is never rejected by this check.
    ''' </summary>
    Private Function IsSaisieValideConfig() As Boolean
        Return True
    End Function

#End Region

#Region "Fonctions et procédures utilisées pour les Familles"

    ''' <summary>
    ''' Applies the user's Droit.Config rights to the family buttons and puts both the buttons and
    ''' the grid back in non-editing mode before reloading, so no edit started earlier survives a
    ''' tab change.
    ''' </summary>
    Private Sub ChargeTabPageConfigurationFamille()

        'initialisation des boutons
        BoutonsFamille.AccesBoutons(Droit.Config)
        BoutonsFamille.ModeEdit = ModeEdit.Aucun
        grdFamille.ModeEdit = ModeEdit.Aucun

        'requete SQL
        SelectListeFamille()

    End Sub

    ''' <summary>
    ''' Loads only top-level families (null parent), sorted by label. Sub-families share the table
    ''' but are excluded by the IS Null filter.
    ''' </summary>
    Private Sub SelectListeFamille()
        Dim requete As String

        'curseurs
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        'preparation de la requete
        requete = "SELECT Famille_Id, Famille_Lib "
        requete = requete & "FROM CFT_Famille "
        requete = requete & "WHERE Famille_Famille_Id IS Null "
        requete = requete & "ORDER BY Famille_Lib "

        'chargement de la grille
        grdFamille.BeginUpdate()
        ' BeginUpdate above stops repainting while the grid is refilled and laid out.
        ' ModifGridFamille has to run after RempliGrid because the named columns only exist once
        ' the grid is filled.
        grdFamille.RempliGrid(requete, True, False, False, False)

        'mise en page des données
        ModifGridFamille()
        grdFamille.EndUpdate()

        'fin de curseurs
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Reads the label from the last grid row, which must be the row the user just added. The new
    ''' id comes from NextId('CFT_Famille'), so the grid row has no id until SelectListeFamille
    ''' reloads it. The parent column is not given, so the row gets that column's default.
    ''' </summary>
    Private Sub InsertFamille()
        Dim Requete As String

        'curseur
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        ' requete INSERT 
        Requete = "INSERT INTO CFT_Famille "
        Requete = Requete & "(Famille_Id, Famille_Lib) "
        Requete = Requete & "VALUES ("
        Requete = Requete & "NextId('CFT_Famille'), "
        Requete = Requete & Convert.ToTxtBDD(grdFamille.Rows(grdFamille.Rows.Count - 1).Cells("Famille_Lib").Value) & " "
        Requete = Requete & ")"

        ' insertion 
        If BDD.ExecuteInsert(Requete) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            SelectListeFamille()
        End If

        ' fin de curseur 
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Opens the connection once, then sends one UPDATE for each row flagged DataChanged, keyed by
    ''' its hidden Famille_Id. The first failing statement jumps to sortir, so the remaining rows
    ''' are not sent and the grid keeps the user's edits rather than being reloaded.
    ''' </summary>
    Private Sub UpdateFamille()
        Dim Requete As String
        Dim index As Integer

        'curseur
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        'début de transaction
        If BDD.Open() = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'requetes SQL
        For index = 0 To grdFamille.Rows.Count - 1
            'requete dynamique de mise à jour
            If grdFamille.Rows(index).DataChanged Then
                Requete = "UPDATE CFT_Famille "
                Requete = Requete & "SET "
                Requete = Requete & "Famille_Lib = " & Convert.ToTxtBDD(grdFamille.Rows(index).Cells("Famille_Lib").Text) & " "
                Requete = Requete & "WHERE Famille_Id = " & grdFamille.Rows(index).Cells("Famille_Id").Text & " "
                If BDD.ExecuteUpdate(Requete, False) = False Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo sortir
                End If
            End If
        Next

        'fin de transaction
        If BDD.Close() = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo sortir
        End If

        'rechargement de la grille
        SelectListeFamille()

' Reached both after success and after a failed step, so the cursor is restored either way.
sortir:
        'fin de curseur
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Deletes the family of the first selected row, so at least one row must be selected before
    ''' calling. Sub-family rows that point to this family are not changed by this statement.
    ''' </summary>
    Private Sub DeleteFamille()
        Dim Requete As String

        'curseur
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        'requete DELETE
        Requete = "DELETE "
        Requete = Requete & "FROM CFT_Famille "
        Requete = Requete & "WHERE Famille_Id = " & grdFamille.Selected.Rows(0).Cells("Famille_Id").Text & " "
        If BDD.ExecuteDelete(Requete) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            'rechargement de la grille
            SelectListeFamille()
        End If

        'fin de curseurs
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' The header text comes from rmLibelle under the key form name plus ".famille". Famille_Id is
    ''' hidden but stays in the grid because the update and delete methods read it.
    ''' </summary>
    Private Sub ModifGridFamille()

        'mise en page de la grille
        With grdFamille.Bands(0)
            .Columns("Famille_Lib").Header.Caption = rmLibelle.GetString(Me.Name & ".famille")
            .Columns("Famille_Id").Hidden = True
            .Columns("Famille_Lib").MaxLength = 50
        End With
        grdFamille.AutoFitStyle = AutoFitStyle.ResizeAllColumns

    End Sub

    ''' <summary>
    ''' Checks rows from top to bottom. The first label that is empty or only spaces gets focus, and
    ''' the method returns False. An empty grid passes.
    ''' </summary>
    Private Function IsSaisieValideFamille() As Boolean
        Dim index As Integer
        Dim line As UltraGridRow = Nothing

        ' contrôles de saisie
        For index = 0 To grdFamille.Rows.Count - 1
            line = grdFamille.Rows(index)
            If line.Cells("Famille_Lib").Text.Trim = String.Empty Then
                grdFamille.CellFocus(index, "Famille_Lib")
                Return False
            End If
        Next
        Return True
    End Function

#End Region

#Region "Fonctions et procédures utilisées pour les Sous-Familles"

    ''' <summary>
    ''' Same preparation as the family tab: rights, non-editing mode, then reload.
    ''' </summary>
    Private Sub ChargeTabPageConfigurationSousFamille()

        'initialisation des boutons
        BoutonsSousFamille.AccesBoutons(Droit.Config)
        BoutonsSousFamille.ModeEdit = ModeEdit.Aucun
        grdSousFamille.ModeEdit = ModeEdit.Aucun

        'remplissage de la grille
        SelectListeSousFamille()
    End Sub

    ' Selection de la liste contenant les familles pour la grille des sous-familles
    Private Function SelectListeFamilleSousFamille() As ValueList
        ' Builds the family dropdown for the sub-family grid: the data value is Famille_Id and the
        ' shown text is Famille_Lib, for top-level families only. An extra item with a Nothing
        ' value and empty text lets a cell show blank when no family is set.
        Dim MyValueList As ValueList
        Dim Requete As String

        MyValueList = New ValueList

        'curseur
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        'requete SQL
        Requete = "SELECT Famille_Id, Famille_Lib "
        Requete = Requete & "FROM CFT_Famille "
        Requete = Requete & "WHERE Famille_Famille_Id IS Null "
        Requete = Requete & "ORDER BY Famille_Lib "
        MyValueList = RempliValueList(Requete, "Famille_Id", "Famille_Lib")
        MyValueList.ValueListItems.Add(Nothing, "")

        'fin de curseur
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Normal)
        Return MyValueList
    End Function

    ''' <summary>
    ''' Reads sub-families under aliases so the grid sees SousFamille_Id and SousFamille_Lib, and
    ''' the parent id as Famille_Id. The parent id is shown through the family dropdown. If
    ''' ExecuteSelect fails, the grid keeps its previous contents.
    ''' </summary>
    Private Sub SelectListeSousFamille()
        Dim Requete As String
        Dim DataSet As DataSet = Nothing

        'curseur
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        'préparation de la requete
        Requete = "SELECT Famille_Id As SousFamille_Id, " & _
                  " Famille_Lib As SousFamille_Lib, " & _
                  "Famille_Famille_Id As Famille_Id "
        Requete = Requete & " FROM CFT_Famille "
        Requete = Requete & " WHERE Famille_Famille_Id IS NOT Null "
        Requete = Requete & " ORDER BY Famille_Id, Famille_Lib "

        'chargement de la grille
        If BDD.ExecuteSelect(Requete, "SousFamille", DataSet) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            grdSousFamille.BeginUpdate()

            'remplissage de la grille
            grdSousFamille.DataSource = DataSet
            ' Binding a new DataSet rebuilds the band, so ModifGridSousFamille must run after
            ' every reload to restore captions, hidden columns and the dropdown.
            grdSousFamille.DataBind()

            'mise en page de la grille
            ModifGridSousFamille()
            grdSousFamille.EndUpdate()

        End If

        'fin de curseur
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Normal)
    End Sub

    ' mise en page de la grille sous-famille
    Private Sub ModifGridSousFamille()

        'préparation des liaisons des données
        With grdSousFamille.Bands(0)
            ' Captions use the same resource keys as the family grid, so "famille" reads the same
            ' on both tabs.
            .Columns("SousFamille_Lib").Header.Caption = rmLibelle.GetString(Me.Name & ".sousfamille")
            .Columns("Famille_Id").Header.Caption = rmLibelle.GetString(Me.Name & ".famille")
            .Columns("SousFamille_Id").Hidden = True
            .Columns("SousFamille_Lib").MaxLength = 50

            grdSousFamille.AutoFitStyle = AutoFitStyle.ResizeAllColumns

            'mise en forme combo-box famille
            .Columns("Famille_Id").ValueList = SelectListeFamilleSousFamille()
            .Columns("Famille_Id").Style = ColumnStyle.DropDownList
            .Columns("Famille_Id").ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.OnCellActivate

            ' mise en page (taille et position des colonnes)
            grdSousFamille.Pyjama(grdSousFamille.Bands(0), "Famille_Id")
        End With
    End Sub

    ' Insertion d'une sous-famille
    Private Sub InsertSousFamille()
        ' Runs inside an explicit Open and BeginTransaction, inserts the last grid row with its
        ' label and chosen parent, then commits, closes and reloads. Any failing step jumps to
        ' sortir before the commit and the reload.
        Dim Requete As String

        'curseur
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        'debut de transaction
        If BDD.Open = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo sortir
        End If
        If BDD.BeginTransaction(False) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo sortir
        End If

        ' requete 
        Requete = "INSERT INTO CFT_Famille "
        Requete = Requete & " (Famille_Id, Famille_Lib, Famille_Famille_Id "
        Requete = Requete & " ) VALUES ("
        Requete = Requete & "NextId('CFT_Famille'), "
        Requete = Requete & Convert.ToTxtBDD(grdSousFamille.Rows(grdSousFamille.Rows.Count - 1).Cells("SousFamille_Lib").Value) & ", "
        ' Value is the family id from the dropdown, not the shown label. IsSaisieValideSousFamille
        ' rejects rows whose Famille_Id text is empty, so an id is expected here.
        Requete = Requete & grdSousFamille.Rows(grdSousFamille.Rows.Count - 1).Cells("Famille_Id").Value
        Requete = Requete & " )"

        ' insertion
        If BDD.ExecuteInsert(Requete, False) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo sortir
        End If

        'fin de transaction
        If BDD.CommitTransaction(False) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo sortir
        End If
        If BDD.Close = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo sortir
        End If

        'affichage des données
        SelectListeSousFamille()

sortir:
        'fin de curseur
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Walks every row with an enumerator inside one transaction and, for each changed row, writes
    ''' both the label and the parent id, keyed by SousFamille_Id. The first failure jumps to sortir
    ''' before CommitTransaction, so this method does not commit the updates already sent.
    ''' </summary>
    Private Sub UpdateSousFamille()
        Dim Requete As String
        Dim Row As UltraGridRow
        Dim grIter As RowEnumerator

        'curseur
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        'début de transaction
        If BDD.Open = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo sortir
        End If
        If BDD.BeginTransaction(False) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo sortir
        End If

        'requetes SQL
        grIter = grdSousFamille.Rows.GetEnumerator()
        While grIter.MoveNext()
            Row = CType(grIter.Current, UltraGridRow)
            If Row.DataChanged Then
                'requete UPDATE dynamique
                Requete = "UPDATE CFT_Famille "
                Requete = Requete & " SET "
                Requete = Requete & " Famille_Lib = " & Convert.ToTxtBDD(Row.Cells("SousFamille_Lib").Text) & ","
                Requete = Requete & " Famille_Famille_Id = " & Row.Cells("Famille_Id").Value
                Requete = Requete & " WHERE Famille_Id = " & Row.Cells("SousFamille_Id").Text
                If BDD.ExecuteUpdate(Requete, False) = False Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo sortir
                End If
            End If
        End While

        'fin de transaction
        If BDD.CommitTransaction(False) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo sortir
        End If
        If BDD.Close = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo sortir
        End If

        'affichage des données
        SelectListeSousFamille()

sortir:
        'fin de curseur
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Sets the selected sub-family's parent to Null and then deletes that row, through two
    ''' separate calls. A null parent is the mark of a top-level family. A row must be selected,
    ''' since both statements read Selected.Rows(0).
    ''' </summary>
    Private Sub DeleteSousFamille()
        Dim Requete As String

        'curseur
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        'requete UPDATE 
        Requete = "UPDATE CFT_Famille "
        Requete = Requete & " SET Famille_Famille_Id = Null"
        Requete = Requete & " WHERE Famille_Id = " & grdSousFamille.Selected.Rows(0).Cells("SousFamille_Id").Text & " "
        If BDD.ExecuteUpdate(Requete) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo sortir
        End If

        'requete DELETE
        Requete = "DELETE "
        Requete = Requete & " FROM CFT_Famille "
        Requete = Requete & " WHERE Famille_Id = " & grdSousFamille.Selected.Rows(0).Cells("SousFamille_Id").Text & " "
        If BDD.ExecuteDelete(Requete) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo sortir
        End If

        'rechargement de la grille
        SelectListeSousFamille()

sortir:
        'fin de curseur
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Normal)
    End Sub

    ' contrôles de saisies
    Private Function IsSaisieValideSousFamille() As Boolean
        ' For each row, the label is checked before the family. The first empty cell gets focus
        ' with its message, and the method returns False. An empty grid passes.
        Dim index As Integer
        Dim MyRow As UltraGridRow = Nothing

        For index = 0 To grdSousFamille.Rows.Count - 1
            MyRow = grdSousFamille.Rows(index)
            ' controle du texte de la sous-famille
            If MyRow.Cells("SousFamille_Lib").Text.Trim = String.Empty Then
                grdSousFamille.CellFocus(MyRow.Cells("SousFamille_Lib"), "Un libellé doit être saisi")
                Return False
            End If
            ' controle de la famille
            If MyRow.Cells("Famille_Id").Text.Trim = String.Empty Then
                grdSousFamille.CellFocus(MyRow.Cells("Famille_Id"), "Une famille doit être sélectionnée")
                Return False
            End If
        Next

        Return True
    End Function

#End Region

#Region "Fonctions et procédures utilisées pour les Absences"

    ' Edition
    Private Sub EditionAbsences()
        ' Prints the absences shown in grdAbsences. It picks a report id, writes the grid's
        ' DataSet with its schema to EditionDir\<id>.xml, builds a title from the period and the
        ' usage check box, and calls one of four PrintEtat overloads. Which overload runs depends
        ' on whether a filter and a sort are set. The preview opens as a modal dialog and is
        ' disposed once closed.
        Dim DataSet As DataSet = Nothing
        Dim EtatId As Integer
        Dim EtatPath As String
        Dim MessageParams As Hashtable
        Dim Titre As String = String.Empty
        Dim FilterCrystal As TS_Filtrer
        Dim TriCrystal As TS_ComboTri = Nothing

        ' définition des paramètres à passer à crystal reports
        MessageParams = New Hashtable

        ' remplissage des paramètres
        FilterCrystal = Nothing
        ' The stored parameter value is converted to Boolean before being handed to the report as
        ' bUseStagiaire.
        MessageParams.Add("bUseStagiaire", CType(ListParametre("UseStagiaire").Parametre_Valeur, Boolean))

        ' chemin du fichier de données
        EtatPath = EditionDir & "\"
        ' datasource utilisée
        DataSet = CType(grdAbsences.DataSource, DataSet)

        ' The choice "Jour" gives id 1080 and any other value gives 108. The same id names the XML
        ' file and is passed to PrintEtat, so "Jour" writes EditionDir\1080.xml.
        If optAbsencesRecap.Value = "Jour" Then
            EtatId = 1080
        Else
            EtatId = 108
        End If

        ' titre
        Titre = "ABSENCES CAFETERIA"

        ' filter et tri utilisés
        FilterCrystal = filterAbsences
        TriCrystal = triAbsences

        ' remplissage du titre qui s'affichera dans l'état
        ' ajout de la période
        If dtAbsencesPeriode.DateDebut.ToShortDateString = dtAbsencesPeriode.DateFin.ToShortDateString Then
            Titre = Titre & ControlChars.NewLine & "Journée du " & DateTime.DateTime.ToShortDateString(dtAbsencesPeriode.DateDebut, True)
        Else
            Titre = Titre & ControlChars.NewLine & "Période du " & dtAbsencesPeriode.DateDebut.ToShortDateString & " au " & dtAbsencesPeriode.DateFin.ToShortDateString
        End If

        ' ajout des filtres non saisis dans le filter
        ' si on a coché les personnes inactives
        Titre = Titre & ControlChars.NewLine & chkAbsencesUsage.ValeurToText

        ' chemin du fichier de données
        EtatPath = EtatPath & EtatId.ToString & ".xml"

        'teste si le dataset contient des données
        If DataSet Is Nothing OrElse DataSet.Tables(0).Rows.Count = 0 Then
            ' Checked before any file is written, so an empty or missing DataSet leaves the
            ' previous XML file in place. StopTraitement ends the progress state before the
            ' message box. Tables(0) assumes the DataSet has at least one table.
            StopTraitement()
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Sauvegarde du DataSet
        Try
            'test si on a demandé l'arret du traitement
            StopAnnulation()

            If File.Exists(EtatPath) Then File.Delete(EtatPath)
            ' WriteSchema stores the column definitions with the rows, so the report can read the
            ' types from the file along with the data.
            DataSet.WriteXml(EtatPath, XmlWriteMode.WriteSchema)

            ' ouverture de la fenetre de prévisualisation.
            Dim ViewReport As New frmCrystal()

            'PARTIE MODIFIEE POUR TRI CHOISI
            If TriCrystal Is Nothing OrElse TriCrystal.DataValue Is Nothing Then
                ' With no sort, the filter text is sent if a filter exists. With a sort, its
                ' DataValue is sent as is when there is no filter, and converted with CInt when
                ' there is one, to match the overload that takes both.
                If FilterCrystal Is Nothing Then
                    ViewReport.PrintEtat(EtatId, 1, Titre, MessageParams)
                Else
                    ViewReport.PrintEtat(EtatId, 1, Titre, FilterCrystal.WhereValueToText, MessageParams)
                End If

            Else
                If FilterCrystal Is Nothing Then
                    ViewReport.PrintEtat(EtatId, 1, Titre, TriCrystal.DataValue, MessageParams)
                Else
                    ViewReport.PrintEtat(EtatId, 1, Titre, FilterCrystal.WhereValueToText, CInt(TriCrystal.DataValue), MessageParams)
                End If
            End If

            ' Progress is stopped before the modal preview, so it does not stay active while the
            ' user reads the report. Any exception in the block also stops progress and shows its
            ' message.
            StopTraitement()
            ViewReport.ShowDialog()
            ViewReport.Dispose()
        Catch e As Exception
            StopTraitement()
            MessageBox.Show(e.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Empties the absence grid and disables the print button, so EditionAbsences cannot be started
    ''' on a cleared grid until the button is enabled again.
    ''' </summary>
    Private Sub InitGridAbsences()
        grdAbsences.Clear()
        cmdAbsencesImprimer.Enabled = False
    End Sub

#End Region

End Class
