Imports VELRELIA.Affichage.Affichage
Imports Infragistics.Win

Imports System.Windows.Forms
Imports VELRELIA.Conversion
Imports VELRELIA.Affichage
Imports VELRELIA.Validation
Imports VELRELIA.Environnement
Imports VELRELIA.Global
Imports VELRELIA.Graphisme
Imports VELRELIA.Global.Droit

Imports VELRELIA.Forms.FormTS

Partial Public Class frmELRETRA
    Inherits VELRELIA.Forms.FormTS

#Region "Declaration des variables, Enumerations et Constantes"

#End Region

#Region "Configuration ELRETRA"

    ''' <summary>
    ''' Mise à jour de la configuration de la comptabilité ELRETRA pour un établissement donné
    ''' </summary>
    ''' <param name="Etab_Id">Identifiant de l'établissement</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub UpdateEtabConfig(ByVal Etab_Id As Integer)

        ' curseur Attente
        Cursor.Current = Curseur(Curseurs.Attente)

        Dim Reader As New DataSet

        ' Ouverture de la Base de Données
        If BDD.Open = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        ' Début de la Transaction 
        If BDD.BeginTransaction = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        ' Lecture de la config de la ELRETRA pour l'établissement courant
        Dim Sql As String
        Sql = "  SELECT EtabConfig_Id "
        Sql &= " FROM ELRETRA_EtabConfig "
        Sql &= " WHERE Etab_Id = " & Etab_Id

        If BDD.ExecuteSelect(Sql, "EtabConfig", Reader, False) = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        'Si la config existe déjà
        If Reader.Tables(0).Rows.Count > 0 Then

            ' Si les comptes ont été modifié le compte en visibilité est modifié
            If Compte_Hebergement <> 0 AndAlso cboCompteHebergement.Value <> Nothing Then
                ' Relinks only when the chosen account differs from the one held before the edit.
                If Compte_Hebergement <> cboCompteHebergement.Value Then
                    ModifLiaisonCompteELRETRA(Compte_Hebergement, cboCompteHebergement.Value, "Modif. Compte Hebergement", cboEtabConfig.Value)
                End If
            End If

            If Compte_Creance <> 0 AndAlso cboCompteCreance.Value <> Nothing Then
                If Compte_Creance <> cboCompteCreance.Value Then
                    ModifLiaisonCompteELRETRA(Compte_Creance, cboCompteCreance.Value, "Modif. Compte Creance", cboEtabConfig.Value)

                    ' Moves this establishment's receivables off the old account. Only rows still
                    ' pointing at the old account change. For example, if the account goes from 12
                    ' to 15, every ELRETRA_Creance row with this Etab_Id and Compte_Id 12 becomes 15.
                    ' Past-year receivables get the same move below; accommodation and litigation
                    ' accounts are only relinked.
                    Sql = "  UPDATE ELRETRA_Creance "
                    Sql &= " SET Compte_Id = " & cboCompteCreance.Value
                    Sql &= " WHERE Etab_Id = " & Etab_Id
                    Sql &= "   AND Compte_Id = " & CStr(Compte_Creance)

                    If BDD.ExecuteUpdate(Sql, False) = False Then
                        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Cursor.Current = Curseur(Curseurs.Normal)
                        Exit Sub
                    End If
                End If
            End If

            If Compte_CreancePassee <> 0 AndAlso cboCompteCreancePassee.Value <> Nothing Then
                If Compte_CreancePassee <> cboCompteCreancePassee.Value Then
                    ModifLiaisonCompteELRETRA(Compte_CreancePassee, cboCompteCreancePassee.Value, "Modif. Compte Creance Passée", cboEtabConfig.Value)

                    Sql = "  UPDATE ELRETRA_Creance "
                    Sql &= " SET Compte_Id = " & cboCompteCreancePassee.Value
                    Sql &= " WHERE Etab_Id = " & Etab_Id
                    Sql &= "   AND Compte_Id = " & CStr(Compte_CreancePassee)

                    If BDD.ExecuteUpdate(Sql, False) = False Then
                        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Cursor.Current = Curseur(Curseurs.Normal)
                        Exit Sub
                    End If
                End If
            End If

            If Compte_Contentieux <> 0 AndAlso cboCompteContentieux.Value <> Nothing Then
                If Compte_Contentieux <> cboCompteContentieux.Value Then
                    ModifLiaisonCompteELRETRA(Compte_Contentieux, cboCompteContentieux.Value, "Modif. Compte Contentieux", cboEtabConfig.Value)
                End If
            End If

            Sql = "  UPDATE ELRETRA_EtabConfig "
            Sql &= " SET "
            Sql &= " EtabConfig_CompteHebergement = " & cboCompteHebergement.Value
            Sql &= ",EtabConfig_CompteCreance = " & cboCompteCreance.Value
            Sql &= ",EtabConfig_CompteCreancePassee = " & cboCompteCreancePassee.Value
            Sql &= ",EtabConfig_CompteContentieux = " & cboCompteContentieux.Value
            Sql &= ",EtabConfig_SourceBourse = " & cboSourceBourse.Value
            Sql &= ",EtabConfig_TypeAvanceRappelEncaiss = " & cboTypeAvanceRappelsEncaiss.Value
            ' The update is keyed by the first EtabConfig_Id read for this establishment.
            Sql &= " WHERE EtabConfig_Id = " & Reader.Tables(0).Rows(0)("EtabConfig_Id")

            If BDD.ExecuteUpdate(Sql, False) = False Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Cursor.Current = Curseur(Curseurs.Normal)
                Exit Sub
            End If


            ' Sinon on la créée
        Else


            Sql = "  INSERT INTO ELRETRA_EtabConfig "
            Sql &= " ( "
            Sql &= " EtabConfig_Id, "
            Sql &= " Etab_Id, "
            Sql &= " EtabConfig_CompteHebergement, "
            Sql &= " EtabConfig_CompteCreance, "
            Sql &= " EtabConfig_CompteCreancePassee, "
            Sql &= " EtabConfig_CompteContentieux, "
            Sql &= " EtabConfig_SourceBourse, "
            Sql &= " EtabConfig_TypeAvanceRappelEncaiss "
            Sql &= " ) "
            Sql &= " VALUES ("
            ' The new identifier is produced by NextId inside the statement, not computed in the
            ' form.
            Sql &= "NextId('ELRETRA_EtabConfig'), "
            Sql &= Etab_Id & ", "
            Sql &= cboCompteHebergement.Value & ", "
            Sql &= cboCompteCreance.Value & ", "
            Sql &= cboCompteCreancePassee.Value & ", "
            Sql &= cboCompteContentieux.Value & ", "
            Sql &= cboSourceBourse.Value & ", "
            Sql &= cboTypeAvanceRappelsEncaiss.Value & " "
            Sql &= " ) "

            If BDD.ExecuteUpdate(Sql, False) = False Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Cursor.Current = Curseur(Curseurs.Normal)
                Exit Sub
            End If

        End If

        ' Mettre tous ces comptes de l'établissement en visible pour qu'ils soient saisissables
        ' dans le reste de l'application
        If SetCompteVisibleParEtab(Etab_Id, cboCompteHebergement.Value) = False Then
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        If SetCompteVisibleParEtab(Etab_Id, cboCompteCreance.Value) = False Then
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        If SetCompteVisibleParEtab(Etab_Id, cboCompteCreancePassee.Value) = False Then
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        If SetCompteVisibleParEtab(Etab_Id, cboCompteContentieux.Value) = False Then
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        ' Fin de Transaction
        If BDD.CommitTransaction() = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        ' Fermeture de la Base de Données
        If BDD.Close() = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        ' Reloads the combos and reselects the establishment after the connection is closed, so
        ' the screen shows the saved values.
        InitCombosEtabConfig()
        SelectEtabConfig(Etab_Id)

        Cursor.Current = Curseur(Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' Vérification de la validité des données saîsies dans le contrôle du ELRETRA
    ''' </summary>
    ''' <returns>True si tout est valide sinon False</returns>
    ''' <remarks>
    ''' Cette fonction peut afficher des messages à l'utilisateur : 
    ''' <list type="bullet">Il faut sélectionner une caisse d'hébergement avant de valider, 
    ''' Il faut sélectionner une compte des créances de l'année en cours avant de valider, 
    ''' Il faut sélectionner une compte des créances des années passées avant de valider,
    ''' Il faut sélectionner un compte de contentieux avant de valider,
    ''' Il faut sélectionner une source pour les bourses avant de valider, 
    ''' Il faut sélectionner un type d'excédent pour ceux de rappels (de RO ou de RP), d'encaissements et de transferts avant de valider, 
    ''' Ce type d'excédent est déjà utilisé par une Source de Bourse ou d'Aides,
    ''' Le compte des créances des années passées doit être différent de celui des créances de l'année en cours, 
    ''' Le compte des contentieux doit être différent de ceux des créances</list>
    ''' </remarks>
    Private Function IsSaisieValideEtabConfig() As Boolean

        Dim Sql As String
        Dim TypeAvanceUtilise As DataSet

        ' on remet erreur provider
        ErrorProvider.Clear()

        ' The emptiness checks test the displayed text and return at the first empty combo, so
        ' only one error shows at a time. The Value comparisons further down only run once every
        ' combo has text.
        If cboCompteHebergement.Text.Trim = String.Empty Then
            cboCompteHebergement.Focus()
            ErrorProvider.SetIconAlignment(cboCompteHebergement, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(cboCompteHebergement, "Une caisse d'hébergement doit être sélectionnée")
            Return False
        End If

        If cboCompteCreance.Text.Trim = String.Empty Then
            cboCompteCreance.Focus()
            ErrorProvider.SetIconAlignment(cboCompteCreance, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(cboCompteCreance, "Un compte des créances de l'année en cours doit être sélectionné")
            Return False
        End If

        If cboCompteCreancePassee.Text.Trim = String.Empty Then
            cboCompteCreancePassee.Focus()
            ErrorProvider.SetIconAlignment(cboCompteCreancePassee, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(cboCompteCreancePassee, "Un compte des créances des années passées doit être sélectionné")
            Return False
        End If

        If cboCompteContentieux.Text.Trim = String.Empty Then
            cboCompteContentieux.Focus()
            ErrorProvider.SetIconAlignment(cboCompteContentieux, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(cboCompteContentieux, "Un compte de contentieux doit être sélectionné")
            Return False
        End If

        If cboSourceBourse.Text.Trim = String.Empty Then
            cboSourceBourse.Focus()
            ErrorProvider.SetIconAlignment(cboSourceBourse, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(cboSourceBourse, "Une source pour les bourses doit être sélectionnée")
            Return False
        End If

        If cboTypeAvanceRappelsEncaiss.Text.Trim = String.Empty Then
            cboTypeAvanceRappelsEncaiss.Focus()
            ErrorProvider.SetIconAlignment(cboTypeAvanceRappelsEncaiss, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(cboTypeAvanceRappelsEncaiss, "Un type d'excédent pour ceux de rappels" &
                                                 " (de RO ou de RP), d'encaissements, de transferts doit être sélectionné")
            Return False
        End If

        ' A type chosen here must not already belong to any scholarship source. Any ELRETRA_Source row
        ' with this TypeAvance_Id rejects it.
        TypeAvanceUtilise = New DataSet
        Sql = "  SELECT Source_Id "
        Sql &= " FROM ELRETRA_Source "
        Sql &= " WHERE TypeAvance_Id = " & cboTypeAvanceRappelsEncaiss.Value()
        If BDD.ExecuteSelect(Sql, "TypeAvanceUtilise", TypeAvanceUtilise, False) = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If TypeAvanceUtilise.Tables(0).Rows.Count > 0 Then
            cboTypeAvanceRappelsEncaiss.Focus()
            ErrorProvider.SetIconAlignment(cboTypeAvanceRappelsEncaiss, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(cboTypeAvanceRappelsEncaiss, "Ce type d'excédent est déjà utilisé par une Source de Bourse ou d'Aides")
            Return False
        End If

        ' Current-year and past-year receivables must use different accounts. Litigation must
        ' differ from both, but accommodation is not compared with the others.
        If cboCompteCreance.Value = cboCompteCreancePassee.Value Then
            cboCompteCreancePassee.Focus()
            ErrorProvider.SetIconAlignment(cboCompteCreancePassee, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(cboCompteCreancePassee, "Le compte des créances des années passées doit être différent de celui des créances de l'année en cours")
            Return False
        End If

        If cboCompteContentieux.Value = cboCompteCreance.Value _
        OrElse cboCompteContentieux.Value = cboCompteCreancePassee.Value Then
            cboCompteContentieux.Focus()
            ErrorProvider.SetIconAlignment(cboCompteContentieux, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(cboCompteContentieux, "Le compte des contentieux doit être différent de ceux des créances")
            Return False
        End If

        Return True

    End Function

#End Region

#Region "Type Avance et Sources"


    ''' <summary>
    ''' On charge l'onglet des Types d'avances et des Sources de Bourse
    ''' </summary>
    Private Sub ChargeTabPageConfigurationSource_TypeAvance()

        ' Pour chaque bouton le premier niveau de menu
        BoutonsSource.AccesBoutons(Droit.Lecture_Ecriture_Modification_Suppression)

        ' Pour chaque bouton le premier niveau de menu
        BoutonsTypeAvance.AccesBoutons(Droit.Lecture_Ecriture_Modification_Suppression)

        ' On affiche les Sources de Bourse
        SelectListeSource()

        ' On affiche les Types Avance
        SelectListeTypeAvance()

    End Sub

    ''' <summary>
    ''' Listage des Sources des Bourses
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub SelectListeSource()

        Cursor.Current = Curseur(Curseurs.Attente)

        Dim Sql As String

        ' Initialisation de la grille
        Sql = "SELECT Source_Id, Source_Lib, Compte_Id As Compte_Id_Initial, Compte_Id, TypeAvance_Id "
        Sql &= "FROM ELRETRA_Source "
        Sql &= "ORDER BY Source_Lib "
        ' BeginUpdate holds repainting while the grid is filled and reformatted. EndUpdate must
        ' follow ModifGridSource, or the grid is left frozen.
        grdSource.BeginUpdate()
        grdSource.RempliGrid(Sql, True, False, False, False)

        ' On modifie l'affichage du Grid
        ModifGridSource()
        grdSource.EndUpdate()

        Cursor.Current = Curseur(Curseurs.Normal)

    End Sub


    ''' <summary>
    ''' Mise en forme du grid des Sources de Bourse
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub ModifGridSource()

        ' Récupération des bandes
        Dim Band As UltraWinGrid.UltraGridBand = grdSource.Bands(0)

        ' Affectation des libellés
        Dim Column As UltraWinGrid.UltraGridColumn
        For Each Column In Band.Columns
            ' Each caption is looked up in the resources under the form name plus the column key.
            ' A renamed column or form needs a matching resource entry.
            Column.Header.Caption = rmLibelle.GetString(Me.Name & "." & Column.Key)
        Next

        ' On masque les ID
        Band.Columns("Source_Id").Hidden = True
        ' Compte_Id_Initial is hidden so that only the editable Compte_Id column shows an account.
        Band.Columns("Compte_Id_Initial").Hidden = True

        ' Longueur maximale du libellé
        Band.Columns("Source_Lib").MaxLength = 50

        ' Param listes
        Band.Columns("Compte_Id").ValueList = ListCompteSource()
        Band.Columns("Compte_Id").Style = UltraWinGrid.ColumnStyle.DropDownList
        Band.Columns("Compte_Id").ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        ' Param listes
        Band.Columns("TypeAvance_Id").ValueList = ListTypeAvance()
        Band.Columns("TypeAvance_Id").Style = UltraWinGrid.ColumnStyle.DropDownList
        Band.Columns("TypeAvance_Id").ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        ' On les dimensionne
        Band.Columns("Source_Lib").Width = 105
        Band.Columns("Compte_Id").Width = 137
        Band.Columns("TypeAvance_Id").Width = 125

        ' grille auto
        grdSource.AutoFitStyle = UltraWinGrid.AutoFitStyle.ResizeAllColumns

    End Sub
    ''' <summary>
    ''' Insertion d'une source de bourse
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub InsertSource()

        Cursor.Current = Curseur(Curseurs.Attente)

        Dim Sql As String

        ' Ouverture de la Base de Données
        If BDD.Open() = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Début de la Transaction 
        If BDD.BeginTransaction(False) = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' On ajoute dans la table
        Sql = "  INSERT INTO ELRETRA_Source "
        Sql &= " (Source_Id, Source_Lib, Compte_Id, TypeAvance_Id) "
        Sql &= " VALUES ("
        Sql &= " NextId('ELRETRA_Source'), "
        ' The source to insert is always read from the last grid row, so the new entry must be
        ' that row. The label goes through ToTxtBDD, but the two ids are concatenated as they are
        ' and must hold values.
        Sql &= VELRELIA.Conversion.Convert.ToTxtBDD(grdSource.Rows(grdSource.Rows.Count - 1).Cells("Source_Lib").Value) & ", "
        Sql &= grdSource.Rows(grdSource.Rows.Count - 1).Cells("Compte_Id").Value & ", "
        Sql &= grdSource.Rows(grdSource.Rows.Count - 1).Cells("TypeAvance_Id").Value & " "
        Sql &= ")"

        ' on insère la source de bourse 
        If BDD.ExecuteInsert(Sql, False) = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        ' Pour mettre le compte en visibilité 
        If SetCompteVisibleParEtab(-1, grdSource.Rows(grdSource.Rows.Count - 1).Cells("Compte_Id").Value) = False Then
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        ' Fin de la Transaction 
        If BDD.CommitTransaction(False) = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Fermeture de la Base de Données
        If BDD.Close() = False Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' on met à jour la liste des Sources de Bourse
        SelectListeSource()

        Cursor.Current = Curseur(Curseurs.Normal)

    End Sub
#End Region

End Class
