' Saves the host edited in this form, either as a new record or as an update of the current one,
' through the shared BDD object inside one transaction. InsertHote reserves four identifiers with
' NextId and passes them to ctrlHoteIdentite. It then writes the info, host, memo, Sepa, profile
' and digital-space rows before committing. UpdateHote rewrites the same editable host columns for
' the current _Hote_Id. Both first require CarteBDD to accept the card text, and every failure
' path jumps to Fin, which resets the cursor. After a successful commit and close, both reload the
' host through SelectListeHote.
Imports VELRELIA.Global
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Forms
Imports VELRELIA.Validation.Validation
Imports VELRELIA.Database.BDD
Imports VELRELIA.Annexe.Annexe
Imports VELRELIA.Acces.Acces
Imports VELRELIA.Edition.Edition
Imports VELRELIA.ControlsActif
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Passe.Codage
Imports VELRELIA.EspaceNum.EspaceNum

Imports System.Data.SqlClient
Imports System.Resources
Imports System.Math

Partial Public Class frmHote
    Inherits VELRELIA.Forms.FormTS

#Region "Declarations"

    ' Declaration de variables

#End Region

#Region "Methodes"

#Region "InsertHote"
    '   Permet d'inserer un nouvel hote dans la base de données
    '
    '   Valeur :
    '           - Aucune valeur n'est retournée
    '
    '   Exemple :
    '           - Call InsertHote()
    Private Sub InsertHote()
        ' Declaration de variables
        Dim str_Carte As String = CarteBDD(Me.txtCarte.Text)
        ' CarteBDD gives Nothing only for non-empty text that is not an integer, for example
        ' "12a". Checking it before BDD.Open means a bad card leaves the database untouched.
        If str_Carte Is Nothing Then
            System.Windows.Forms.MessageBox.Show("Numéro de carte invalide.", Application.ProductName, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Each NextId call fills its own DataSet, so each result is read at Tables(0).Rows(0)
        ' without being mixed with another query's table.
        Dim DataSet_NextId As New DataSet

        Dim DataSet_Hote_Id As New DataSet
        Dim DataSet_HoteMemo_Id As New DataSet
        Dim DataSet_HoteProfil_Id As New DataSet

        ' Affichage du curseur
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Sablier)

        ' Ouverture de la base de données
        If BDD.Open = False Then
            ' The Fin label only restores the cursor, so an error here ends the method with just
            ' the message shown.
            System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' All statements from here to CommitTransaction run in this transaction, so the reserved
        ' identifiers and every insert are committed together.
        If BDD.BeginTransaction(False) = False Then
            System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' Creation d'un nouvel Id
        If BDD.ExecuteStoredProcedure("SELECT NextId('TSF_HoteInfos')", DataSet_NextId, False) = False Then
            System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            GoTo Fin
        End If
        ' The first column of the first row of the NextId result becomes HoteInfos_Id. It is
        ' copied to ctrlHoteIdentite so the control holds the same id when InsertHoteInfos runs.
        Me.HoteInfos_Id = DataSet_NextId.Tables(0).Rows(0).Item(0)
        Me.ctrlHoteIdentite.HoteInfos_Id = Me.HoteInfos_Id

        If BDD.ExecuteStoredProcedure("SELECT NextId('TSF_HoteMemo')", DataSet_HoteMemo_Id, False) = False Then
            System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            GoTo Fin
        End If
        ' The memo id is handed to the control ahead of InsertHoteMemo, which is called after the
        ' host row exists.
        Me.HoteMemo_Id = DataSet_HoteMemo_Id.Tables(0).Rows(0).Item(0)
        Me.ctrlHoteIdentite.HoteMemo_Id = Me.HoteMemo_Id

        If BDD.ExecuteStoredProcedure("SELECT NextId('TSF_HoteProfil')", DataSet_HoteProfil_Id, False) = False Then
            System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' HoteProfil_Id is not given to the control; only the TSF_HoteProfil insert below uses it.
        Me.HoteProfil_Id = DataSet_HoteProfil_Id.Tables(0).Rows(0).Item(0)

        ' The host id is reserved last, but it is still set on the control before InsertHoteInfos,
        ' so all three control ids are in place when that call runs.
        If BDD.ExecuteStoredProcedure("SELECT NextId('TSF_Hote')", DataSet_Hote_Id, False) = False Then
            System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            GoTo Fin
        End If
        Me._Hote_Id = DataSet_Hote_Id.Tables(0).Rows(0).Item(0)
        Me.ctrlHoteIdentite.Hote_Id = Me._Hote_Id

        ' Création d'une nouvelle fiche infos
        If Not ctrlHoteIdentite.InsertHoteInfos(True) Then GoTo Fin

        ' Inside this block, members written with a leading dot, such as .txtEleNom, refer to Me.
        With Me
            ' Création d'un membre
            Dim str_InsertHote As String
            ' The statement is built by concatenation, so the 23 names in the column list must
            ' stay in the same order as the 23 values appended below.
            str_InsertHote = "INSERT INTO TSF_Hote "
            str_InsertHote += "	(Hote_Id, Regime_Id, Division_Id, Etab_Id, HoteInfos_Id, Hote_EleCom, Hote_EleNom, Hote_ElePre, Hote_Carte, Hote_Carte_Codee, Hote_Carte2, Hote_Mode, Hote_Carte_Pass, Hote_Photo, Hote_EleSexe, Hote_Cas_Particulier, Hote_Naissance, Hote_Fiche_Bloque, Hote_Supprime, Hote_Cache, Hote_Date_Sortie, Hote_Carte_Expiration, Hote_Pwd) "
            str_InsertHote += "VALUES ("
            str_InsertHote += CStr(Me._Hote_Id) & ", "   ' Identifiant
            ' A missing Regime or the value -1 becomes the SQL literal Null. For example, -1
            ' appends "Null, ", while 4 appends "4, ".
            str_InsertHote += IIf(((Me.cboRegime.Value Is Nothing) OrElse (Me.cboRegime.Value = -1)), "Null", Me.cboRegime.Value) & ", " ' Regime
            ' Division falls back to Null when it is Nothing or DBNull, so a combo with no
            ' selection still produces valid SQL.
            str_InsertHote += IIf(Me.cboDivision.Value Is Nothing OrElse IsDBNull(Me.cboDivision.Value), "Null", Me.cboDivision.Value) & ", "   ' Division_Id
            ' Etab has no Null fallback, so its value is concatenated exactly as the combo returns
            ' it.
            str_InsertHote += Me.cboEtab.Value & ", "  ' Etablissement
            str_InsertHote += CStr(Me.HoteInfos_Id) & ", "  ' HoteInfos_Id
            str_InsertHote += CStr(Me._Hote_EleCom) & ", "  ' Type (Comptoir, Reservation, Master, Membre, Accompagnant)
            str_InsertHote += ToTxtBDD(.txtEleNom.Text.Trim) & ", "  ' Nom
            ' The first name is trimmed and put in proper case, so "  jean " is stored as "Jean".
            str_InsertHote += ToTxtBDD(StrConv(.txtElePre.Text.Trim, VbStrConv.ProperCase)) & ", "   ' Prenom
            ' str_Carte is the unquoted numeric text from CarteBDD, so a blank card is stored as
            ' 0.
            str_InsertHote += str_Carte & ", "    ' Numero de carte
            ' The coded card is computed from the raw card text together with the selected
            ' establishment.
            str_InsertHote += CoderCarte(Me.txtCarte.Text, Me.cboEtab.Value) & ", "       ' Numero de carte codee
            str_InsertHote += ToTxtBDD(Me.ctrlHoteIdentite.GetTxtCarte2) & ", "
            str_InsertHote += Me.cboMode.Value & ", "
            ' Boolean.ToString yields "True" or "False", which is written straight into the SQL
            ' like the three literal flags below.
            str_InsertHote += Me.ctrlHoteIdentite.CartePassChecked.ToString & ", "
            str_InsertHote += ToTxtBDD(Me.ctrlHoteIdentite.GetTxtPhoto) & ", "
            str_InsertHote += ToTxtBDD(IIf(Me.optEleSexe.Value Is Nothing, "", Me.optEleSexe.Value)) & ", "        ' Sexe homme ou femme
            str_InsertHote += Me.ctrlHoteIdentite.CasParticulier & ", "  ' Cas particulier
            str_InsertHote += ToDateBDD(Me.dtNaissance.Value) & ", "     ' Date de naissance
            ' A new host always starts as not blocked, not deleted and not hidden.
            str_InsertHote += "False, "   ' Fiche bloque
            str_InsertHote += "False, "   ' Supprime
            str_InsertHote += "False, "   ' Cache
            str_InsertHote += ToDateBDD(Me.ctrlHoteIdentite.DateSortie) & ", "   ' Date de sortie
            str_InsertHote += ToDateBDD(Me.dtCarteExpiration.Value) & ", " ' Date d'expiration de la carte 
            str_InsertHote += ToTxtBDD(Me.ctrlHoteIdentite.GetTxtPwd) & ") "  ' Mot de passe

            ' The host row is inserted after its info row, and before the memo and Sepa rows that
            ' refer to _Hote_Id.
            If BDD.ExecuteInsert(str_InsertHote, False) = False Then
                System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                GoTo Fin
            End If
            If ctrlHoteIdentite.InsertHoteMemo(True) = False Then GoTo Fin
            If Not Sepa.InsertTscHoteSepa(_Hote_Id, True) Then
                GoTo Fin
            End If

            'Insertion du profile de l'hôte
            str_InsertHote = " INSERT INTO TSF_HoteProfil"
            ' The new profile takes fixed defaults in column order: 1 for Pass_Max_Passages, 31
            ' for Pass_Self_Repas, 0 for Reserve, Self, General, Acces and Cafeteria, and 127 for
            ' Forfait_Module.
            str_InsertHote += " (HoteProfil_Id, Hote_Id, "
            str_InsertHote += " HoteProfil_Pass_Max_Passages, HoteProfil_Pass_Self_Repas, HoteProfil_Reserve, HoteProfil_Self, "
            str_InsertHote += " HoteProfil_General, HoteProfil_Acces, HoteProfil_Cafeteria, HoteProfil_Forfait_Module"
            str_InsertHote += " ) VALUES ( "
            str_InsertHote += Me.HoteProfil_Id & ", "
            str_InsertHote += Me._Hote_Id & ","

            str_InsertHote += " 1, 31, 0, 0, "
            str_InsertHote += " 0, 0, 0, 127)"


            If BDD.ExecuteInsert(str_InsertHote, False) = False Then
                System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                GoTo Fin
            End If

            'Création du profil espace numérique
            str_InsertHote = " INSERT INTO INT_HoteEspaceNum"
            str_InsertHote += " (HoteEspaceNum_Id, Hote_Id"
            str_InsertHote += " ) VALUES ( "
            ' The digital-space id is generated by NextId inside the SQL itself and is never read
            ' back into the form.
            str_InsertHote += " NextId('INT_HoteEspaceNum'), " & Me._Hote_Id
            str_InsertHote += " )"

            If BDD.ExecuteInsert(str_InsertHote, False) = False Then
                System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                GoTo Fin
            End If

            ' Suppression de la table des TSF_Tarif si le mode est forfait (mode par défaut !)
            If Me.cboMode.Value = Mode.Forfait Then
                ' In forfait mode, DeleteTarif runs before the commit, so it executes while the
                ' transaction is still open.
                DeleteTarif()
            End If

            '-------------------------------------------------
            ' Validation de la transaction
            '-------------------------------------------------

            If BDD.CommitTransaction(False) = False Then
                ' A failed commit skips Close and the reload, leaving the form showing its unsaved
                ' state.
                System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                GoTo Fin
            End If
            ' Fermeture de la base de données
            ' Fermeture et destruction de la chaine de connexion
            If BDD.Close = False Then
                ' MemoValueControl and SelectListeHote run only after both commit and close
                ' succeed.
                System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                GoTo Fin
            End If

            ' Chargement des valeurs relatives aux memos
            MemoValueControl()

            ' Chargement de l'hote
            Call SelectListeHote(Me._Hote_Id, False)
        End With

' Fin is reached on success and on every failure, so the arrow cursor is always restored.
Fin:
        ' Affichage du curseur
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Fleche)
    End Sub
#End Region

#Region "UpdateHote"
    '   Permet de modifier un hote de la base de données
    '
    '   Valeur :
    '           - Aucune valeur n'est retournée
    '
    '   Exemple :
    '           - Call UpdateHote()
    Private Sub UpdateHote()
        ' The card is validated the same way as on insert, before any database work begins.
        Dim str_Carte As String = CarteBDD(Me.txtCarte.Text)
        If str_Carte Is Nothing Then
            System.Windows.Forms.MessageBox.Show("Numéro de carte invalide.", Application.ProductName, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Affichage du curseur
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Sablier)

        ' Ouverture de la base de données
        If BDD.Open = False Then
            System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' The info update, the biometric card change, the host update, the memo update and
        ' DeleteTarif all share this transaction.
        If BDD.BeginTransaction(False) = False Then
            System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            GoTo Fin
        End If



        ' Mise à jour de la fiche infos
        If ctrlHoteIdentite.UpdateHoteInfos(True) = False Then GoTo Fin

        ' This branch runs only when the UseBiometrie parameter is truthy. On failure it still
        ' shows BDD.ErrorMessage.
        If ListParametre.Item("UseBiometrie").Parametre_Valeur Then   ' TS 3.2 Carte Biometrique 
            ' A blank card is sent as 0 and any other card as its trimmed text; for example, " 123
            ' " is sent as "123".
            If Biometrie.MajNumeroCarte(Me._Hote_Id, IIf(Me.txtCarte.Text.Trim = "", 0, Me.txtCarte.Text.Trim)) = False Then
                System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                GoTo Fin
            End If
        End If

        With Me
            ' Mise a jour plus generale du membre
            Dim str_UpdateHote As String
            str_UpdateHote = "UPDATE TSF_Hote "
            str_UpdateHote += "SET "
            ' Regime and Division use the same Null rules as the insert, so clearing a combo
            ' resets the column to Null.
            str_UpdateHote += "	Regime_Id = " & IIf(((Me.cboRegime.Value Is Nothing) OrElse (Me.cboRegime.Value = -1)), "Null", Me.cboRegime.Value) & ", " ' Regime
            str_UpdateHote += "	Division_Id = " & IIf(Me.cboDivision.Value Is Nothing OrElse IsDBNull(Me.cboDivision.Value), "Null", Me.cboDivision.Value) & ", "
            str_UpdateHote += "	Etab_Id = " & Me.cboEtab.Value & ", "
            str_UpdateHote += "	Hote_EleNom = " & ToTxtBDD(.txtEleNom.Text.Trim) & ", "       ' Nom
            str_UpdateHote += "	Hote_ElePre = " & ToTxtBDD(StrConv(.txtElePre.Text.Trim, VbStrConv.ProperCase)) & ", "        ' Prenom
            str_UpdateHote += "	Hote_Carte = " & str_Carte & ", " ' Carte
            ' The card text is trimmed before it is coded here.
            str_UpdateHote += "	Hote_Carte_Codee = " & CoderCarte(Me.txtCarte.Text.Trim, Me.cboEtab.Value) & ", " ' Carte
            str_UpdateHote += "	Hote_Carte2 = " & ToTxtBDD(Me.ctrlHoteIdentite.GetTxtCarte2) & ", "
            str_UpdateHote += "	Hote_Mode = " & Me.cboMode.Value & ", "
            str_UpdateHote += "	Hote_Carte_Pass = " & Me.ctrlHoteIdentite.CartePassChecked.ToString & ", "
            str_UpdateHote += "	Hote_Photo = " & ToTxtBDD(Me.ctrlHoteIdentite.GetTxtPhoto) & ", "
            str_UpdateHote += "	Hote_EleSexe = " & ToTxtBDD(IIf(Me.optEleSexe.Value Is Nothing, "", Me.optEleSexe.Value)) & ", " ' Sexe
            str_UpdateHote += "	Hote_Cas_Particulier = " & Me.ctrlHoteIdentite.CasParticulier & ", "
            str_UpdateHote += "	Hote_Naissance = " & ToDateBDD(Me.dtNaissance.Value) & ", "    ' Date de naissance
            str_UpdateHote += "	Hote_Date_Sortie = " & ToDateBDD(Me.ctrlHoteIdentite.DateSortie) & ", "  ' Date de sortie 
            str_UpdateHote += "	Hote_Carte_Expiration = " & ToDateBDD(Me.dtCarteExpiration.Value) & ", "  ' Date d'expiration de la carte
            ' The last SET item has no trailing comma, because the WHERE clause follows directly.
            str_UpdateHote += "	Hote_Pwd = " & ToTxtBDD(Me.ctrlHoteIdentite.GetTxtPwd) & " " ' Mot de passe 

            ' Only the row of the current _Hote_Id is changed. HoteInfos_Id, Hote_EleCom and the
            ' blocked, deleted and hidden flags are not part of this update.
            str_UpdateHote += "WHERE Hote_Id = " & Me._Hote_Id

            If BDD.ExecuteUpdate(str_UpdateHote, False) = False Then
                System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                GoTo Fin
            End If
            ' The memo update runs after the host row and before the commit, in the same
            ' transaction.
            If ctrlHoteIdentite.UpdateHoteMemo(True) = False Then GoTo Fin

            ' Suppression de la table des TSF_Tarif si le mode est forfait (mode par défaut !)
            If Me.cboMode.Value = Mode.Forfait Then
                ' DeleteTarif applies to forfait mode in the same way as on insert.
                DeleteTarif()
            End If

            '--------------------------------------------------
            ' Validation de la transaction 
            '--------------------------------------------------
            If BDD.CommitTransaction(False) = False Then
                ' If the commit fails, the host is not reloaded.
                System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                GoTo Fin
            End If

            ' Fermeture de la base de données
            ' Fermeture et destruction de la chaine de connexion
            If BDD.Close = False Then
                ' The host is reloaded only after the connection closes successfully.
                System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                GoTo Fin
            End If

            ' Chargement de l'hote
            Call SelectListeHote(Me._Hote_Id, True)
        End With

' Both the success path and the failure paths end here, resetting the cursor.
Fin:
        ' Affichage du curseur
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Fleche)
    End Sub
#End Region

    '   Retourne le numero de carte sous forme numerique pour la base de données
    '   ("0" si vide, Nothing si le texte n'est pas un nombre entier)
    Private Function CarteBDD(ByVal str_Carte As String) As String
        ' The card is parsed as Decimal, which holds about 28 digits, so card numbers longer than
        ' Long can handle still parse.
        Dim dec_Carte As Decimal
        ' Nothing, empty text and blank text all map to "0", which matches a blank card on insert.
        If str_Carte Is Nothing OrElse str_Carte.Trim = "" Then Return "0"
        ' NumberStyles.Integer accepts surrounding spaces and a leading sign but rejects decimal
        ' points and group separators. For example, "12.5" and "1,234" both fail.
        If Decimal.TryParse(str_Carte.Trim, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, dec_Carte) Then
            ' Re-emitting the parsed value drops leading zeros, so "00123" becomes "123", and the
            ' invariant culture keeps it free of separators.
            Return dec_Carte.ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If
        ' Nothing signals invalid input; both callers check for it and stop before opening the
        ' database.
        Return Nothing
    End Function

#End Region

End Class
