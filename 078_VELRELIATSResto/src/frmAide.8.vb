' Checks, saves and deletes the rows of two grids on the canteen aid form: aid rows in grdAide,
' stored in AID_Aide, and funding-source rows in grdSource, stored in AID_Source, all through BDD
' with SQL built from cell values. The validation functions walk every grid row in order and stop
' at the first problem, either focusing the faulty cell or showing a message read from rmMessage
' under the form's name. Inserts read the last grid row, updates send one statement per row whose
' DataChanged flag is set, and deletes act on the first selected row. After a successful write,
' SelectAide or SelectSource reloads the grid, and the IsSupprimable functions decide beforehand
' whether journal entries or the configured source block a deletion. Option Strict Off is what
' lets Object cell values and query results be concatenated into SQL and compared with numbers
' without explicit casts.
Option Strict Off
Option Explicit On
Imports System.Resources
Imports VELRELIA.Affichage
Imports VELRELIA.Conversion
Imports VELRELIA.Global
Imports VELRELIA.Global.ConstantesGlobales
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmAide
	Inherits VELRELIA.Forms.FormTS
	'**********************************************************************
    'FICHIER		: frm_Aide
	'DESCRIPTION	: Programme de gestion des Aides à la cantine
	'***********************************************************************
	
	Private Function IsSaisieValideAide() As Boolean
		'**********************************************************************
        'MODULE     : frm_Aide
        'PROGRAMME  : IsSaisieValideAide
        'DESCRIPTION    :
		' Permet de vérifier les champs de saisis avant traitement de l'enregistrement
		'***********************************************************************
		Dim lrsPrix As DataSet
		Dim lrowMontantPrix() As DataRow
		Dim lSql As String
		
		Dim nLigneSelect As Integer
		Dim Pos As Integer
		Dim strVerifSaisieAide As String
		
		nLigneSelect = 0
		Pos = 0
		
		' Filled by the query below with one row per Prix_Usage, used only for the ceiling check
		' inside the row loop.
		lrsPrix = New DataSet
		
		'**************************************
		'Recherche du montant maximum de l'aide
		'**************************************
		lSql = "SELECT Max(Prix_Montant) As Montant_Max, Prix_Usage"
		' Returns, for each Prix_Usage, the highest Prix_Montant among prices whose tariff belongs
		' to Appli_Id 1; because the WHERE tests a TSC_Tarif column, prices with no matching
		' tariff drop out as with an inner join.
		lSql = lSql & " FROM TSC_Prix"
		lSql = lSql & " LEFT JOIN TSC_Tarif ON"
		lSql = lSql & " TSC_Prix.Tarif_Id ="
		lSql = lSql & " TSC_Tarif.Tarif_id"
		lSql = lSql & " WHERE TSC_Tarif.Appli_Id =  " & CStr(1)
		lSql = lSql & " GROUP BY Prix_Usage"
		
		' If the price lookup fails, validation fails, so the caller saves nothing.
		If Not BDD.ExecuteSelect(lSql, "Prix", lrsPrix) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
			Return False
		End If
		
		With grdAide
			' Rows are checked in grid order; the first empty source, usage or amount cell ends
			' validation with focus and a hint on that cell, so later rows are not examined.
			For nLigneSelect = 0 To grdAide.Rows.Count - 1
				
				With .Rows(nLigneSelect)
					If .Cells("Source_Id").Text = "" Then
                        grdAide.CellFocus(.Cells("Source_Id"), "Indiquez une source")
                        Return False
					ElseIf .Cells("Aide_Usage").Text = "" Then 
                        grdAide.CellFocus(.Cells("Aide_Usage"), "Indiquez sur quel repas sera appliqué l'aide")
                        Return False
                    ElseIf .Cells("Aide_Mnt_Aide").Text = "" Then 
                        grdAide.CellFocus(.Cells("Aide_Mnt_Aide"), "Un montant doit être saisi")
                        Return False
                    End If
					
					'Vérif montant aide par rapport au montant des repas
					lrowMontantPrix = lrsPrix.Tables(0).Select("Prix_Usage = " & .Cells("Aide_Usage").Value)
					' The filter concatenates the usage value without quotes, so it matches a
					' numeric Prix_Usage; when no price exists for that usage the ceiling check is
					' skipped and the amount is accepted.
					If lrowMontantPrix.Length > 0 Then
						' Both sides are integers: the typed amount goes through AmountToInteger,
						' the same conversion used when writing Aide_Mnt_Aide, so an amount equal
						' to Montant_Max passes and only a strictly greater one is refused.
						If Convert.AmountToInteger(.Cells("Aide_Mnt_Aide").Text) > CInt(lrowMontantPrix(0)("Montant_Max")) Then
                            ' The ceiling is shown back to the user through AmountToDecimal, the
                            ' reverse of the conversion used for the comparison.
                            grdAide.CellFocus(.Cells("Aide_Mnt_Aide"), "Le montant des aides ne peut être supérieur au prix d'un repas (" & Convert.AmountToDecimal(lrowMontantPrix(0)("Montant_Max")) & ")")
                            Return False
						End If
					End If
					
					' Duplicate key made from the displayed texts of source, usage and amount
					' joined with "|"; the comparison is exact text, so two amounts are treated as
					' different if their cell texts differ.
					strVerifSaisieAide = .Cells("Source_Id").Text & "|" & .Cells("Aide_Usage").Text & "|" & .Cells("Aide_Mnt_Aide").Text
					
					' Starting at the next row means each pair of rows is compared once; with
					' three rows, row 0 is checked against 1 and 2, row 1 against 2.
					For Pos = nLigneSelect + 1 To grdAide.Rows.Count - 1
						If grdAide.Rows(Pos).Cells("Source_Id").Text & "|" & grdAide.Rows(Pos).Cells("Aide_Usage").Text & "|" & grdAide.Rows(Pos).Cells("Aide_Mnt_Aide").Text = strVerifSaisieAide Then
							MessageBox.Show(CStr(rmMessage.GetObject(Me.Name & ".MsgBoxAideExiste")), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
							Return False
						End If
					Next Pos
				End With
			Next nLigneSelect
		End With
		
		' Reached only when every row passed; an empty grid also returns True.
		Return True
	End Function
	
	Private Function IsSaisieValideSource() As Boolean
		'**********************************************************************
        'MODULE     : frm_Aide
        'PROGRAMME  : IsSaisieValideSource
        'DESCRIPTION    :
		' Permet de vérifier les champs de saisis avant traitement de l'enregistrement
		'***********************************************************************
		Dim nLigneSelect As Integer
		Dim Pos As Integer
		Dim strVerifSaisieSource As String
		
		nLigneSelect = 0
		Pos = 0
		With grdSource
			' Same pattern as the aid check: each row needs a label and then an account, and the
			' first missing one focuses its cell and returns False.
			For nLigneSelect = 0 To .Rows.Count - 1
				With .Rows(nLigneSelect)
					
					'Vérif libellé saisie
					If .Cells("Source_Lib").Text = "" Then
                        grdSource.CellFocus(.Cells("Source_Lib"), "Un libellé doit être saisi")
                        Return False
					End If
					
					'Vérif compte saisi
					If .Cells("Compte_Id").Text = "" Then
                        grdSource.CellFocus(.Cells("Compte_Id"), "Compte crédit des aides")
                        Return False
					End If
					
					' Labels are compared in upper case, so "Mairie" and "MAIRIE" count as the
					' same source.
					strVerifSaisieSource = .Cells("Source_Lib").Text
					
					' The loop starts on the current row and skips it through the Index test, so
					' each row is compared only with later rows; labels on rows 0 and 2 that match
					' are reported while row 0 is checked.
					For Pos = nLigneSelect To grdSource.Rows.Count - 1
						'On recherche des doublons
						If (.Index() <> grdSource.Rows(Pos).Index()) Then
							If grdSource.Rows(Pos).Cells("Source_Lib").Text.ToUpper = strVerifSaisieSource.ToUpper Then
								MessageBox.Show(CStr(rmMessage.GetObject(Me.Name & ".MsgBoxSourceExiste")), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
								Return False
							End If
						End If
					Next Pos
				End With
			Next nLigneSelect
			
		End With
		
		' True only when no row lacks a label or account and no label repeats; an empty grid
		' returns True.
		Return True
		
	End Function
	
	Private Function InsertAide() As Boolean
		'**********************************************************************
        'MODULE     : frm_Aide
        'PROGRAMME  : InsertAide
        'DESCRIPTION    :
		' Permet d'insérer une nouvelle Aide
		'***********************************************************************
		Dim lrowAide As UltraGridRow
		Dim lSql As String
		
		' The new aid is read from the last row of grdAide, so the row being added must be the
		' last one when this runs.
		lrowAide = grdAide.Rows(grdAide.Rows.Count - 1)
		
		'*********************************
		'Affichage du curseur en attente
		'*********************************
		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
		
		'************************
		' Construction de la requete INSERT
		'************************
		lSql = "INSERT INTO AID_Aide ("
		lSql = lSql & "Aide_Id, "
		lSql = lSql & "Source_Id, "
		lSql = lSql & "Aide_Usage, "
		lSql = lSql & "Aide_Mnt_Aide, "
		lSql = lSql & "Bareme_Id "
		lSql = lSql & ") "
		lSql = lSql & "VALUES ("
		' The key comes from the NextId expression evaluated in the statement, not from the grid,
		' which is why the grid is reloaded after the insert.
		lSql = lSql & "NextId('AID_Aide'), "
		' Source and usage values are concatenated without quotes, so they must hold numeric ids.
		lSql = lSql & lrowAide.Cells("Source_Id").Value & ", "
		lSql = lSql & lrowAide.Cells("Aide_Usage").Value & ", "
		' The amount is stored as the integer given by AmountToInteger, the same value the
		' validation compared with the meal price ceiling.
		lSql = lSql & Convert.AmountToInteger(lrowAide.Cells("Aide_Mnt_Aide").Text) & ", "
        ' An empty scale cell (DBNull) is written as 0.
        lSql = lSql & Convert.SiDbNull(lrowAide.Cells("Bareme_Id").Value, 0) & ") "
		'************************
		' Fin de construction de la requete INSERT
		'************************
		
		If Not BDD.ExecuteInsert(lSql) Then
			' On failure the result stays at its default False, so the caller can tell the insert
			' did not happen.
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
		Else
			' Reloading brings the database-generated Aide_Id into the grid before True is
			' returned.
			SelectAide()
			InsertAide = True
		End If
		
		'*********************************
		'Affichage du curseur par defaut
		'*********************************
		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
		
	End Function
	
	Private Function UpdateAide() As Boolean
		'**********************************************************************
        'MODULE     : frm_Aide
        'PROGRAMME  : UpdateAide
        'DESCRIPTION    :
		' Permet de MAJ une Aide
		'***********************************************************************
		Dim lSql As String = ""
		
		Dim nLigneGrd As Integer = 0
		
		'*********************************
		'Affichage du curseur en attente
		'*********************************
		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
		
		'************************
		'Construction de la requete UPDATE
		'************************
		If Not BDD.Open Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
			Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
			Exit Function
		End If
		' Open before the loop and Close after it bracket every update; each ExecuteUpdate passes
		' False, the same flag InsertSource uses between its own explicit Open and Close.
		With grdAide
			For nLigneGrd = 0 To .Rows.Count - 1
                ' Only edited rows are written; with five rows of which two were changed, two
                ' UPDATE statements are sent.
                If .Rows(nLigneGrd).DataChanged Then
                    lSql = "UPDATE AID_Aide "
                    lSql = lSql & "SET "

                    lSql = lSql & "Source_Id = " & .Rows(nLigneGrd).Cells("source_id").Value & ", "
                    lSql = lSql & "Aide_Usage = " & .Rows(nLigneGrd).Cells("aide_usage").Value & ", "
                    lSql = lSql & "Aide_Mnt_Aide = " & Convert.AmountToInteger(.Rows(nLigneGrd).Cells("aide_mnt_aide").Text) & ", "
                    ' An empty scale is saved as 0, matching InsertAide.
                    lSql = lSql & "Bareme_Id = " & Convert.SiDbNull(.Rows(nLigneGrd).Cells("Bareme_Id").Value, 0) & " "

                    lSql = lSql & "WHERE Aide_Id = " & .Rows(nLigneGrd).Cells("aide_id").Text & " "

                    If Not BDD.ExecuteUpdate(lSql, False) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
                        ' A failing statement stops the loop at this row; updates already run for
                        ' earlier rows stay applied and the function returns False.
                        Exit Function
                    End If

                End If
            Next nLigneGrd
		End With
		If Not BDD.Close Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
			Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
			Exit Function
		Else
			' UpdateData commits the pending grid edits so the rows no longer show as changed
			' before the grid is reloaded.
			grdAide.UpdateData()
		End If

        SelectAide()

		'*********************************
		'Affichage du curseur par defaut
		'*********************************
		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
		
		' True only when the open, every update and the close all succeeded.
		UpdateAide = True
	End Function
	
	Private Sub DeleteAide()
		'**********************************************************************
        'MODULE     : frm_Aide
        'PROGRAMME  : DeleteAide
        'DESCRIPTION    :
		' Permet de supprimer une Aide
		'***********************************************************************
		Dim lSql As String
		
		'*********************************
		'Affichage du curseur en attente
		'*********************************
		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        
		lSql = "DELETE "
		lSql = lSql & "FROM AID_Aide "
        ' The aid to remove is the first selected row of grdAide, so at least one row must be
        ' selected.
        lSql = lSql & "WHERE Aide_Id = " & grdAide.Selected.Rows(0).Cells("aide_id").Text & " "
		
		If Not BDD.ExecuteDelete(lSql) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
			Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
			Exit Sub
		End If

        ' The active row is saved before SelectAide reloads the grid and restored afterwards, in
        ' that order, so the reload does not lose the user's position.
        grdAide.ActiveRowSave()
        SelectAide()
        grdAide.ActiveRowRestaure()
		
		'*********************************
		'Affichage du curseur par defaut
		'*********************************
		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
	End Sub
	
	Private Function InsertSource() As Boolean
        '**********************************************************************
        'MODULE     : frm_Aide
        'PROGRAMME  : InsertSource
        'DESCRIPTION    :
        ' Permet d'insérer une nouvelle Source
        '***********************************************************************
        Dim lrowSource As UltraGridRow
        Dim lSql As String

        ' As in InsertAide, the new source is taken from the last row of grdSource.
        lrowSource = grdSource.Rows(grdSource.Rows.Count - 1)

        '*********************************
        'Affichage du curseur en attente
        '*********************************
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        If lrowSource.Cells("Source_Lib").Text = "" Then
            ' A blank label puts the focus on it and returns False before any connection is
            ' opened.
            grdSource.CellFocus(grdSource.Rows.Count - 1, "Source_Lib")
            Exit Function
        End If

        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
            Exit Function
        End If
        ' The insert and the account visibility change run inside one transaction and are
        ' committed together at CommitTransaction.
        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
            Exit Function
        End If

        '************************
        ' Construction de la requete INSERT
        '************************

        lSql = "INSERT INTO	AID_Source ("
        lSql = lSql & "Source_Id, "
        lSql = lSql & "Source_Lib, "
        lSql = lSql & "Compte_Id "
        lSql = lSql & ") "
        lSql = lSql & "VALUES ("
        lSql = lSql & "NextId('AID_Source'), "
        ' The label goes through ToTxtBDD to become a SQL text value, while Compte_Id is
        ' concatenated as a raw number.
        lSql = lSql & Convert.ToTxtBDD(lrowSource.Cells("Source_Lib").Value) & ", "
        lSql = lSql & lrowSource.Cells("Compte_Id").Value & ")"

        '************************
        ' Fin de construction de la requete INSERT
        '************************

        If Not BDD.ExecuteInsert(lSql, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
            Exit Function
        End If
        ' After the insert, the source's account is passed to SetCompteVisibleParEtab with -1 as
        ' first argument; a False result leaves before the commit and the function returns False.
        If Not SetCompteVisibleParEtab(-1, CInt(lrowSource.Cells("Compte_Id").Value)) Then
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
            Exit Function
        End If

        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
            Exit Function
        End If

        If Not BDD.Close Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
            Exit Function
        End If

        ' The grid is reloaded only after commit and close have both succeeded, so it shows the
        ' new Source_Id.
        SelectSource()
        InsertSource = True

        '*********************************
        'Affichage du curseur par defaut
        '*********************************
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Function

    Private Function UpdateSource() As Boolean
        '**********************************************************************
        'MODULE     : frm_Aide
        'PROGRAMME  : UpdateSource
        'DESCRIPTION    :
        ' Permet de MAJ une Source
        '***********************************************************************
        Dim bFocusOK As Boolean
        Dim lSql As String = ""
        Dim nLigneGrd As Integer = 0

        ' Set when a changed row has a blank label, so the grid is not committed and False is
        ' returned even though the connection closes normally.
        bFocusOK = False

        '*********************************
        'Affichage du curseur en attente
        '*********************************
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
            Exit Function
        End If
        With grdSource
            For nLigneGrd = 0 To .Rows.Count - 1
                If .Rows(nLigneGrd).DataChanged Then
                    ' A blank label stops the loop and focuses the cell; changed rows before it
                    ' have already been written, rows after it are not.
                    If .Rows(nLigneGrd).Cells("Source_Lib").Text = "" Then
                        .CellFocus(.Rows(nLigneGrd).Index, "Source_Lib")
                        bFocusOK = True
                        Exit For
                    End If
                    lSql = "UPDATE AID_Source "
                    lSql = lSql & "SET "
                    ' Source_Id is set to its own value, so only the label and account actually
                    ' change.
                    lSql = lSql & "Source_Id = " & .Rows(nLigneGrd).Cells("Source_Id").Value & ", "
                    lSql = lSql & "Source_Lib = " & Convert.ToTxtBDD(.Rows(nLigneGrd).Cells("Source_Lib").Value) & ", "
                    lSql = lSql & "Compte_Id = " & .Rows(nLigneGrd).Cells("Compte_Id").Value & " "

                    lSql = lSql & "WHERE Source_Id = " & .Rows(nLigneGrd).Cells("Source_Id").Text & " "

                    If Not BDD.ExecuteUpdate(lSql, False) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
                        Exit Function
                    End If
                    ' Account visibility is refreshed for every changed row, whether or not its
                    ' account was edited.
                    If Not SetCompteVisibleParEtab(-1, CInt(.Rows(nLigneGrd).Cells("Compte_Id").Value)) Then
                        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
                        Exit Function
                    End If
                End If
            Next nLigneGrd
        End With
        If Not BDD.Close Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
            Exit Function
        Else
            ' UpdateData and a True result happen only when no blank label interrupted the loop.
            If Not bFocusOK Then
                grdSource.UpdateData()
                UpdateSource = True
            End If
        End If

        '*********************************
        'Affichage du curseur par defaut
        '*********************************
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Function

    Private Sub DeleteSource()
        '**********************************************************************
        'MODULE     : frm_Aide
        'PROGRAMME  : DeleteSource
        'DESCRIPTION    :
        ' Permet de supprimer une Source
        '***********************************************************************
        Dim lrsSource As New DataSet
        Dim lMessage As String = ""
        Dim lSql As String

        '*********************************
        'Affichage du curseur en attente
        '*********************************
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        'Recherche si source utilisée
        lSql = "  SELECT	Count(Source_Id)"
        ' Counts the aids attached to the first selected source, so the user can be warned before
        ' they are removed with it.
        lSql = lSql & " FROM		AID_Aide"
        lSql = lSql & " WHERE		Source_Id = " & grdSource.Selected.Rows(0).Cells("Source_Id").Text
        If Not BDD.ExecuteSelect(lSql, "Aide", lrsSource) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
            Exit Sub
        End If
        ' With attached aids, the confirmation is built from four resource strings around the
        ' source label and the count; for 3 aids it reads: first string, quoted label, second
        ' string, 3, third string, a line break, then the fourth string.
        If lrsSource.Tables(0).Rows(0).Item(0) <> 0 Then
            lMessage = CType(rmMessage.GetObject(Me.Name & ".MsgBoxSupprSourceAide1"), String) & " "
            lMessage = lMessage & "'" & CType(grdSource.Selected.Rows(0).Cells("Source_Lib").Text, String) & "' "
            lMessage = lMessage & CType(rmMessage.GetObject(Me.Name & ".MsgBoxSupprSourceAide2"), String) & " "
            lMessage = lMessage & CType(lrsSource.Tables(0).Rows(0).Item(0), String) & " "
            lMessage = lMessage & CType(rmMessage.GetObject(Me.Name & ".MsgBoxSupprSourceAide3"), String)
            lMessage = lMessage & vbCrLf
            lMessage = lMessage & CType(rmMessage.GetObject(Me.Name & ".MsgBoxSupprSourceAide4"), String)

            If MessageBox.Show(lMessage, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No Then
                Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
                Exit Sub
            End If
        Else
            ' With no attached aids, only the fourth resource string is asked; answering No leaves
            ' everything in place.
            If MessageBox.Show(CType(rmMessage.GetObject(Me.Name & ".MsgBoxSupprSourceAide4"), String), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No Then
                Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
                Exit Sub
            End If
        End If
        ' The source's aids are deleted before the source itself, so no AID_Aide row is left
        ' pointing at a removed source.
        lSql = "DELETE "
        lSql = lSql & "FROM AID_Aide "
        lSql = lSql & "WHERE Source_Id = " & grdSource.Selected.Rows(0).Cells("Source_Id").Text & " "

        If Not BDD.ExecuteDelete(lSql) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
            Exit Sub
        End If

        lSql = "DELETE "
        lSql = lSql & "FROM AID_Source "
        lSql = lSql & "WHERE Source_Id = " & grdSource.Selected.Rows(0).Cells("Source_Id").Text & " "

        ' If this second delete fails, the aids removed just before stay deleted.
        If Not BDD.ExecuteDelete(lSql) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
            Exit Sub
        End If

        ' Both grids are reloaded because the aids of the deleted source disappear from grdAide as
        ' well; positions are saved before and restored after.
        grdAide.ActiveRowSave()
        grdSource.ActiveRowSave()
        SelectAide()
        SelectSource()
        grdAide.ActiveRowRestaure()
        grdSource.ActiveRowRestaure()

        '*********************************
        'Affichage du curseur par defaut
        '*********************************
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    Private Function IsSupprimableAide() As Boolean
		'**********************************************************************
        'MODULE     : frm_Aide
        'PROGRAMME  : IsSupprimableAide
        'DESCRIPTION    :
		' Permet de savoir si une Aide peut étre supprimée ou non ?
		'***********************************************************************
		Dim strSql As String
		Dim lrsListe As DataSet
		
		' Counts journal lines with a non-null piece that reference the selected aid; any such
		' line makes the aid non-deletable.
		strSql = "SELECT COUNT (Journal_Piece) as NbJournal "
		strSql = strSql & "FROM TSC_Journal "
		strSql = strSql & "WHERE Journal_Piece IS NOT Null "
        strSql = strSql & "AND Aide_Id = " & grdAide.Selected.Rows(0).Cells("aide_id").Text & " "
		
		
		lrsListe = New DataSet
		' A failed query also returns False, so deletion is refused when the check cannot run.
		If Not BDD.ExecuteSelect(strSql, "Liste", lrsListe) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
			Return False
		Else
			If lrsListe.Tables(0).Rows(0).Item("NbJournal") <> 0 Then
				Return False
			Else
				' When the configurations feature is enabled, an aid whose Source_Id equals the
				' configured aid source is also protected; any exception from the lookup or the
				' CDbl conversion is swallowed and the aid stays deletable.
				If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.GereConfigurations) Then
					Try
						If CollectiviteValraZo.GetConfigSourceAide = CDbl(grdAide.Selected.Rows(0).Cells("Source_Id").Text) Then
							Return False
						End If
					Catch ex As Exception
					End Try
				End If
				Return True
			End If
		End If
	End Function
	
	Private Function IsSupprimableSource() As Boolean
		'**********************************************************************
        'MODULE     : frm_Aide
        'PROGRAMME  : IsSupprimableSource
        'DESCRIPTION    :
		' Permet de savoir si une Source peut étre supprimée ou non ?
		'***********************************************************************
		Dim strSql As String
		Dim lrsListe As DataSet
		
		' COUNT of a column skips NULLs, so only journal lines with a piece are counted, as in the
		' aid check; the join gathers the lines of every aid of the selected source.
		strSql = "SELECT COUNT (TSC_Journal.Journal_Piece) as NbJournal "
		strSql = strSql & "FROM TSC_Journal "
		strSql = strSql & "INNER JOIN AID_Aide ON TSC_Journal.Aide_Id = AID_Aide.Aide_Id "
        strSql = strSql & "WHERE AID_Aide.Source_Id = " & grdSource.Selected.Rows(0).Cells("Source_Id").Text & " "
		
		lrsListe = New DataSet
		' As for aids, a failed query blocks the deletion by returning False.
		If Not BDD.ExecuteSelect(strSql, "Liste", lrsListe) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
			Return False
		Else
			If lrsListe.Tables(0).Rows(0).Item("NbJournal") <> 0 Then
				Return False
			Else
				' The source set as the configured aid source cannot be deleted; a failing lookup
				' or conversion is ignored and falls through to True.
				If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.GereConfigurations) Then
					Try
						If CollectiviteValraZo.GetConfigSourceAide = CDbl(grdSource.Selected.Rows(0).Cells("Source_Id").Text) Then
							Return False
						End If
					Catch ex As Exception
					End Try
				End If
				Return True
			End If
		End If
	End Function

End Class
