' Checks and saves identity data for a host record from a WinForms user control, working only
' through the shared BDD database helper and the control's text boxes. InsertHoteMemo writes the
' two memo boxes as one TSF_HoteMemo row, and either runs its own open, transaction, commit and
' close cycle or relies on one the caller already holds. IsSaisieValideIdentite runs a fixed
' series of duplicate and consistency queries before saving, and stops at the first rule that
' fails. Both read the current host id from _Hote_Id, which must be set before either is called.
Imports VELRELIA.Affichage
Imports VELRELIA.Config
Imports VELRELIA.Conversion
Imports VELRELIA.Global

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class TS_HoteIdentite
    Inherits System.Windows.Forms.UserControl


#Region " Variables "

#End Region


#Region " Accesseurs public "

#Region " Mémo "

    ''' <summary>
    ''' Returns True only when the insert succeeded and, if it owned the transaction, the commit and
    ''' close succeeded too. With bTransactionEnCours True the caller must already have opened BDD
    ''' and begun the transaction, and must commit it afterwards; this method then only runs the
    ''' INSERT. Each failure shows BDD.ErrorMessage and jumps to the common exit with False.
    ''' </summary>
    Public Function InsertHoteMemo(ByVal bTransactionEnCours As Boolean) As Boolean
        Dim bReturnValue As Boolean = False

        'Si pas déjà au sein d'une transaction
        If Not bTransactionEnCours Then
            'Curseur => Attente
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

            'Ouverture de la base de données
            If Not BDD.Open() Then
                ' Failing here skips BeginTransaction and the insert, so nothing is written.
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Exit_InsertHoteMemo
            End If

            'Début de la transaction
            If Not BDD.BeginTransaction(False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Exit_InsertHoteMemo
            End If
        End If


        'Insertion dans la table TSF_HoteMemo
        Dim sInsertCmdText As String

        ' HoteMemo_Id and _Hote_Id go into the statement as plain numbers through CStr, while both
        ' memo texts pass through Convert.ToTxtBDD before they are appended.
        sInsertCmdText = "INSERT INTO TSF_HoteMemo "
        sInsertCmdText = sInsertCmdText & "(HoteMemo_Id, Hote_Id, HoteMemo_Memo1, HoteMemo_Memo2) "
        sInsertCmdText = sInsertCmdText & "VALUES ("
        sInsertCmdText = sInsertCmdText & CStr(Me.HoteMemo_Id) & ","
        sInsertCmdText = sInsertCmdText & CStr(Me._Hote_Id) & ","
        sInsertCmdText = sInsertCmdText & Convert.ToTxtBDD(txtMemo1.Text) & ", "
        sInsertCmdText = sInsertCmdText & Convert.ToTxtBDD(txtMemo2.Text) & " "
        sInsertCmdText = sInsertCmdText & ")"

        ' If the insert fails, the jump skips CommitTransaction and Close, so a transaction this
        ' method opened is left uncommitted.
        If Not BDD.ExecuteInsert(sInsertCmdText, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Exit_InsertHoteMemo
        End If

        'Si pas déjà au sein d'une transaction
        If Not bTransactionEnCours Then
            ' Commit comes before Close so the insert is kept before the connection ends.
            If Not BDD.CommitTransaction(False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Exit_InsertHoteMemo
            End If

            If Not BDD.Close() Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Exit_InsertHoteMemo
            End If
        End If

        bReturnValue = True

' Reached on both success and failure, so the cursor is reset in every case where this method
' changed it.
Exit_InsertHoteMemo:
        'Si pas déjà au sein d'une transaction
        If Not bTransactionEnCours Then Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)
        Return bReturnValue
    End Function

#End Region

#Region " Contrôle > Identité "

    ''' <summary>
    ''' Checks run in a fixed order: second card, INE, Sconet id, change of the Sconet id, then
    ''' removal of responsible 1's e-mail. The first failure focuses the offending box, sets its
    ''' ErrorProvider message and returns False. A database error shows BDD.ErrorMessage and also
    ''' returns False. One DataSet is reused for every query, and each query fills its own named
    ''' table.
    ''' </summary>
    Public Function IsSaisieValideIdentite(ByRef ErrorProviderHote As Windows.Forms.ErrorProvider, ByVal EtabId As Integer) As Boolean

        Dim dsHote As New DataSet
        Dim sSelectCmdText As String

        '2ème Carte
        Dim iErreur1 As Integer
        If Not dsHote Is Nothing OrElse txtCarte2.Text = "" Then
            iErreur1 = 0
        Else
            iErreur1 = 1
        End If


        ' And between an Integer and a Boolean turns True into -1 (all bits set), so iErreur1
        ' keeps its value when the text is not "0" and drops to 0 when it is.
        iErreur1 = iErreur1 And (txtCarte2.Text <> "0")

        If iErreur1 Then
            ' The card search is not limited to EtabId. The join to TSF_Etab only adds the
            ' establishment name to the NomPrenom text shown in the error, and the current host is
            ' excluded so it does not match itself.
            sSelectCmdText = "  SELECT Hote_Id, (Hote_EleNom || ' ' || Hote_ElePre || ' dans l''établissement ''' || TSF_Etab.Etab_Nom || '''') AS NomPrenom "
            sSelectCmdText = sSelectCmdText & " FROM TSF_Hote "
            sSelectCmdText = sSelectCmdText & "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "
            sSelectCmdText = sSelectCmdText & " WHERE Hote_Supprime = False "
            sSelectCmdText = sSelectCmdText & "	AND Hote_Id <> " & Me._Hote_Id & " "
            sSelectCmdText = sSelectCmdText & "	AND (Hote_Carte2 = " & Convert.ToTxtBDD(txtCarte2.Text)

            'On est dans une base de données access 2000 => sensible à la casse => même s'il est numérique il va chercher la masse.
            'donc on verifie que ce soit numérique...
            Dim sCarte2 As String = txtCarte2.Text
            Dim lCarte2 As Long = 0
            ' The numeric column is compared only when the text parses as a Long. For example,
            ' "123" adds "OR Hote_Carte = 123", while "12A" leaves only the Hote_Carte2
            ' comparison, so no non-numeric text is placed unquoted in the SQL.
            If Long.TryParse(sCarte2, lCarte2) Then
                sSelectCmdText = sSelectCmdText & " OR Hote_Carte = " & txtCarte2.Text
            End If

            sSelectCmdText = sSelectCmdText & ") "

            If Not BDD.ExecuteSelect(sSelectCmdText, "Carte", dsHote) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            If dsHote.Tables("Carte").Rows.Count > 0 Then
                txtCarte2.Focus()
                ErrorProviderHote.SetIconAlignment(txtCarte2, Windows.Forms.ErrorIconAlignment.MiddleLeft)
                ' The message names the first matching host, using the NomPrenom text built by the
                ' query.
                ErrorProviderHote.SetError(txtCarte2, "Cette 2ème carte existe déjà (" & dsHote.Tables("Carte").Rows(0)("NomPrenom") & ")")
                Return False
            End If
        End If

        'INE
        If txtIne.Text.Trim.Length > 0 Then
            sSelectCmdText = "SELECT Hote_Id "
            sSelectCmdText = sSelectCmdText & "FROM TSF_Hote "
            sSelectCmdText = sSelectCmdText & "  INNER JOIN TSF_HoteInfos ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id "
            sSelectCmdText = sSelectCmdText & "WHERE Hote_Supprime = False "
            sSelectCmdText = sSelectCmdText & "	AND Hote_Id <> " & Me._Hote_Id & " "
            sSelectCmdText = sSelectCmdText & "	AND HoteInfos_Ine = " & Convert.ToTxtBDD(txtIne.Text.Trim()) & " "
            ' INE duplicates only count within the given establishment.
            sSelectCmdText = sSelectCmdText & " AND Etab_Id = " & CStr(EtabId)

            If Not BDD.ExecuteSelect(sSelectCmdText, "INE", dsHote) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            If dsHote.Tables("INE").Rows.Count > 0 Then
                txtIne.Focus()
                ErrorProviderHote.SetIconAlignment(txtIne, Windows.Forms.ErrorIconAlignment.MiddleLeft)
                ErrorProviderHote.SetError(txtIne, "Cet I.N.E. existe déjà")
                Return False
            End If
        End If

        '00000 = pas d'Id. Sconet 
        If txtEleNoet.Text.Trim.PadLeft(5, "0"c) <> "00000" Then
            sSelectCmdText = "SELECT Hote_Id "
            sSelectCmdText = sSelectCmdText & "FROM TSF_Hote "
            sSelectCmdText = sSelectCmdText & "  INNER JOIN TSF_HoteInfos ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id "
            sSelectCmdText = sSelectCmdText & "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
            sSelectCmdText = sSelectCmdText & "WHERE Hote_Supprime = False "
            sSelectCmdText = sSelectCmdText & "	AND Hote_Id <> " & Me._Hote_Id & " "
            ' The padded form is what gets compared, so "42" and "00042" match the same stored
            ' value.
            sSelectCmdText = sSelectCmdText & "	AND HoteInfos_EleNoEt = " & Convert.ToTxtBDD(txtEleNoet.Text.Trim.PadLeft(5, "0"c)) & " "
            sSelectCmdText = sSelectCmdText & " AND TSF_Hote.Etab_Id = " & CStr(EtabId)
            ' Hosts in an outgoing division are not counted as duplicates. Hosts with no division
            ' (the LEFT JOIN gives NULL) still are.
            sSelectCmdText = sSelectCmdText & " AND (TSF_Hote.Division_Id IS NULL OR TSF_Division.Division_Sortante = False)"

            If Not BDD.ExecuteSelect(sSelectCmdText, "IdSconet", dsHote) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            If dsHote.Tables("IdSconet").Rows.Count > 0 Then
                txtEleNoet.Focus()
                ErrorProviderHote.SetIconAlignment(txtEleNoet, Windows.Forms.ErrorIconAlignment.MiddleLeft)
                ErrorProviderHote.SetError(txtEleNoet, "Cet Id. Sconet/Siècle existe déjà")
                Return False
            End If
        End If

        'ELENOET Changement du code Siecle 
        If txtEleNoet.Text.Trim.PadLeft(5, "0"c) <> htOldValue("txtElenoet") Then
            sSelectCmdText = "  SELECT ELRETRA_Creance.Creance_Id "
            sSelectCmdText = sSelectCmdText & " FROM ELRETRA_Creance "
            sSelectCmdText = sSelectCmdText & " WHERE ELRETRA_Creance.Hote_Id = " & Me._Hote_Id
            sSelectCmdText = sSelectCmdText & "   AND ELRETRA_Creance.Etab_Id = " & EtabId

            If Not BDD.ExecuteSelect(sSelectCmdText, "Creances", dsHote, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            If dsHote.Tables("Creances").Rows.Count > 0 Then
                Dim strMessage As String
                strMessage = "Attention !"
                strMessage = strMessage & ControlChars.CrLf
                strMessage = strMessage & ControlChars.CrLf & "Modification de l'Id. Sconet/Siècle de cet élève détectée"
                strMessage = strMessage & ControlChars.CrLf
                strMessage = strMessage & ControlChars.CrLf & "Si vous utilisez le fichier de transfert GFC,"
                strMessage = strMessage & ControlChars.CrLf & "il est fortement déconseillé de modifier ce numéro."
                strMessage = strMessage & ControlChars.CrLf & "Si vous le modifiez, cela changera le numéro des créances existantes de cet"
                strMessage = strMessage & ControlChars.CrLf & "élève dans l'établissement indiqué dans les droits constatés."
                strMessage = strMessage & ControlChars.CrLf & "Voulez-vous quand même le modifier ?"
                ' Answering Yes lets validation go on to the e-mail check. Answering No focuses
                ' the box and returns False without setting an ErrorProvider message.
                If MessageBox.Show(strMessage, "LORBEVO Droits Constatés", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                    txtEleNoet.Focus()
                    Return False
                End If
            End If
        End If

        'email responsable 1
        '--------------------------------------------------------------------------------------------------
        If txtMail2.Text.Trim.Length = 0 AndAlso
            (Me.htOldValue.Count > 0) AndAlso
            (Me.htOldValue.ContainsKey("txtMail2")) AndAlso
            (htOldValue("txtMail2").ToString().Trim().Length > 0) Then

            ' Runs only when responsible 1's e-mail box is now empty but htOldValue held a
            ' non-blank value for it, meaning the user is clearing it. COALESCE treats a NULL flag
            ' as False, so the result is True if either permission is set.
            sSelectCmdText = " SELECT COALESCE(HoteEspaceNum_AutorisePaiement, False) OR COALESCE(HoteEspaceNum_AutoriseReserv, False) AS AutoriseEspaceNum "
            sSelectCmdText = sSelectCmdText & " FROM INT_HoteEspaceNum"
            sSelectCmdText = sSelectCmdText & " WHERE Hote_Id = " & Me._Hote_Id

            If Not BDD.ExecuteSelect(sSelectCmdText, "HoteEspaceNum", dsHote) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' The empty branch lets validation pass when the host has no INT_HoteEspaceNum row or
            ' neither permission is set. Only a True flag blocks removing the e-mail.
            If Not dsHote.Tables("HoteEspaceNum").Rows.Count > 0 OrElse
                Not CBool(dsHote.Tables("HoteEspaceNum").Rows(0)("AutoriseEspaceNum")) Then

            Else

                txtMail2.Focus()
                ErrorProviderHote.SetIconAlignment(txtMail2, Windows.Forms.ErrorIconAlignment.MiddleLeft)
                ErrorProviderHote.SetError(txtMail2, "Cet hôte étant autorisé à accéder à l'espace numérique, il" & Chr(13) & Chr(10) & "n'est plus possible de supprimer l'e-Mail de son responsable 1.")
                Return False

            End If

        End If
        '------------------------------------------------------------------------------------------------------------------

        Return True

    End Function

#End Region

#End Region


#Region " Evènements publics "

    ''' <summary>
    ''' Delegate types for events raised by this control: one carries a card-pass flag, one carries
    ''' no data, and one carries an image file name plus whether it comes from resources.
    ''' </summary>
    Public Delegate Sub InitCartePassIdentiteEventHandler(ByVal _CartePass As Boolean)
    Public Delegate Sub CheckCartePassIdentiteEventHandler()
    Public Delegate Sub HotePhotoImageEventHandler(ByVal imgFile As String, ByVal FromRessource As Boolean)

#End Region


End Class
