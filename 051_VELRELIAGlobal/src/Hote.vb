' Loads one host from the database when an instance is built and exposes its columns as read-only
' properties. It also offers shared functions that insert a host's rows into several tables and
' change its division, mode, regime, self tariff, INE code and bank details. The constructor
' stores the id and then calls SelectHote, which fills every private field from a single joined
' query. The shared functions need no instance: each builds SQL text, runs it through BDD, and
' turns a failed call into an exception that the Catch converts into a False or error return.
' ModifierRegime chains into ModifierMode and ModifierTarifSelf, and the Modifier functions log
' the change with SetEvenFiche only after their update succeeds.
Imports VELRELIA.Data
Imports VELRELIA.Conversion
Imports VELRELIA.Ressources
Imports VELRELIA.Variables
Imports System.Resources.ResourceManager
Imports System.Math


''' <summary>
''' Classe "wrapper" de manipulation d'un hôte
''' </summary>
''' <remarks>
''' Les hôtes pouvant être des clients ou des familles, il pourra s'agir d'une classe abstraite
''' </remarks>
''' <history>
''' 25/08/2009  Création
''' </history>
Public Class Hote

    ' Autres noms (autre version des énumérations) employés par TSCompta.
    Public Enum EnumModeHote
        ''' <summary>
        ''' Each member takes the numeric value of a Mode member, so converting between EnumModeHote
        ''' and Mode keeps the same number.
        ''' </summary>
        AL = Mode.Argent
        DP = Mode.Forfait
        DPA = Mode.ForfaitModule
    End Enum

    ''' <summary>
    ''' The single member carries the value of TypeHote.Stagiaire, so converting it to TypeHote
    ''' gives that member unchanged.
    ''' </summary>
    Public Enum EnumModeElecom
        Stagiaire = TypeHote.Stagiaire
    End Enum

    ''' <summary>
    ''' These constants re-expose TypeHote members on Hote, so they compare directly with
    ''' Hote_Elecom.
    ''' </summary>
    Public Const Elenia As TypeHote = TypeHote.Elenia
    Public Const Elelica As TypeHote = TypeHote.Elelica
    Public Const eleNIC75 As TypeHote = TypeHote.eleNIC75

#Region " Attributs "

    ''' <summary>
    ''' This is the only field set before the query runs, so it still holds the requested id when no
    ''' row is found.
    ''' </summary>
    Private _Hote_Id As Integer
    Private _Etab_Id As Integer
    ''' <summary>
    ''' Read from the Hote_Elecom column, with NULL turned into 0. It also selects the
    ''' account-application code in the CompteSelf_Id4 subquery.
    ''' </summary>
    Private _Hote_Elecom As TypeHote
    Private _Hote_Elenom As String
    Private _Hote_Elepre As String
    Private _Division_Divcod As String
    Private _Regime_Lib As String
    Private _Hote_Mode As Mode
    ''' <summary>
    ''' Built inside the SQL from resource strings. It stays empty for any mode other than
    ''' Classique, Acces and Forfait, because the CASE then yields NULL.
    ''' </summary>
    Private _Hote_Mode_Lib As String
    Private _Hote_Carte As Integer
    ''' <summary>
    ''' Account id found by the subquery in SelectHote. It is 0 when no account matches or when the
    ''' host type is not one of the three types the CASE handles.
    ''' </summary>
    Private _CompteSelf_Id4 As Integer
    Private _HoteProfil_Forfait_Module As Integer 'si egal à 0 => modification interdite

    ' Booléens
    Private _Exists As Boolean

#End Region

#Region " Propriétés publiques "

    Public ReadOnly Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
    End Property

    Public ReadOnly Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
    End Property

    Public ReadOnly Property Hote_Elecom() As TypeHote
        Get
            Return _Hote_Elecom
        End Get
    End Property

    Public ReadOnly Property Hote_Elenom() As String
        Get
            Return _Hote_Elenom
        End Get
    End Property

    Public ReadOnly Property Hote_Elepre() As String
        Get
            Return _Hote_Elepre
        End Get
    End Property

    Public ReadOnly Property Division_Divcod() As String
        Get
            Return _Division_Divcod
        End Get
    End Property

    Public ReadOnly Property Regime_Lib() As String
        Get
            Return _Regime_Lib
        End Get
    End Property

    Public ReadOnly Property Hote_Mode() As Mode
        Get
            Return _Hote_Mode
        End Get
    End Property

    Public ReadOnly Property Hote_Mode_Lib() As String
        Get
            Return _Hote_Mode_Lib
        End Get
    End Property

    Public ReadOnly Property Hote_Carte() As Integer
        Get
            Return _Hote_Carte
        End Get
    End Property

    Public ReadOnly Property CompteSelf_Id4() As Integer
        Get
            Return _CompteSelf_Id4
        End Get
    End Property

    Public ReadOnly Property HoteProfil_Forfait_Module() As Integer
        Get
            Return _HoteProfil_Forfait_Module
        End Get
    End Property

    ''' <summary>
    ''' True only after SelectHote has read a row. When it is False, the numeric fields stay 0 and
    ''' the string fields stay Nothing rather than empty strings.
    ''' </summary>
    Public ReadOnly Property Exists() As Boolean
        Get
            Return _Exists
        End Get
    End Property

#End Region

#Region " Constructeurs "

    ''' <summary>
    ''' The query runs once, here. Nothing reloads the instance, so changes made later through the
    ''' shared functions need a new instance to be seen.
    ''' </summary>
    Public Sub New(ByVal Hote_Id As Integer)
        _Hote_Id = Hote_Id
        SelectHote()
    End Sub

#End Region

#Region " Méthodes privées "

    ''' <summary>
    ''' Sélectionne un hôte
    ''' </summary>
    ''' <history>
    ''' 28/08/2009  Création
    ''' </history>
    Private Sub SelectHote()
        Dim dsHote As New DataSet
        Dim hshRessources As New Hashtable
        ' Mode labels are looked up by the numeric mode value converted to a string, and then
        ' written into the SQL as quoted literals.
        Dim rm As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(Ressources.Ressources).Assembly)

        ' Chaîne SQL
        Dim sSql As String = "SELECT Hote_Elenom, Hote_Elepre, Division_Divcod, Regime_Lib, Hote_Carte, Hote_Elecom, Hote_Mode, "
        ' This translates the stored mode number into its resource label inside the query, so
        ' Hote_Mode_Lib arrives already formatted.
        sSql &= " CASE H.Hote_Mode "
        sSql &= "   WHEN " & Mode.Classique & " THEN '" & rm.GetString(CInt(Mode.Classique)) & "' "
        sSql &= "   WHEN " & Mode.Acces & " THEN '" & rm.GetString(CInt(Mode.Acces)) & "' "
        sSql &= "   WHEN " & Mode.Forfait & " THEN '" & rm.GetString(CInt(Mode.Forfait)) & "' "
        sSql &= " END AS Hote_Mode_Lib, "
        ' The correlated subquery finds the account of the host's establishment whose application
        ' code depends on the host type and whose account number starts with 4. For a host type
        ' outside the CASE, the comparison is with NULL and matches nothing, so the column reads
        ' NULL and becomes 0.
        sSql &= " (SELECT TSC_CptAffect.Compte_Id "
        sSql &= "   FROM TSC_CptAffect"
        sSql &= "       INNER JOIN TSC_Compte ON TSC_CptAffect.Compte_Id = TSC_Compte.Compte_Id"
        sSql &= "   WHERE TSC_CptAffect.CptAffect_Application = "
        sSql &= "        (SELECT CASE H.Hote_Elecom "
        sSql &= "           WHEN " & TypeHote.Commensal & " THEN " & 10
        sSql &= "           WHEN " & TypeHote.Invite & " THEN " & 12
        sSql &= "           WHEN " & TypeHote.Famille & " THEN " & 11
        sSql &= "      END)"
        sSql &= "   AND TSC_Compte.Compte_Cpt_Affect LIKE '4%'"
        sSql &= "   AND TSC_CptAffect.Etab_Id = H.Etab_Id) AS CompteSelf_Id4, H.Etab_Id, HoteProfil_Forfait_Module "
        sSql &= " FROM TSF_Hote As H"
        ' Because of the inner join, a host with no TSF_HoteProfil row returns no row and Exists
        ' stays False. The left joins let a host without a division or regime still load, with
        ' empty labels.
        sSql &= "   INNER JOIN TSF_HoteProfil ON H.Hote_Id = TSF_HoteProfil.Hote_Id "
        sSql &= "   LEFT JOIN TSF_Division ON H.Division_Id = TSF_Division.Division_Id "
        sSql &= "   LEFT JOIN TSF_Regime ON H.Regime_Id = TSF_Regime.Regime_Id "
        sSql &= " WHERE H.Hote_Id = " & _Hote_Id

        ' Requête de sélection
        If BDD.ExecuteSelect(sSql, "Hote", dsHote) Then
            If dsHote.Tables(0).Rows.Count > 0 Then
                ' Only the first returned row is read. Text columns map NULL to an empty string
                ' and numeric columns map NULL to 0 through SiDbNull.
                _Hote_Elenom = SiDbNull(dsHote.Tables("Hote").Rows(0).Item("Hote_Elenom"), RetourDbNull.ChaineVide)
                _Hote_Elepre = SiDbNull(dsHote.Tables("Hote").Rows(0).Item("Hote_Elepre"), RetourDbNull.ChaineVide)
                _Division_Divcod = SiDbNull(dsHote.Tables("Hote").Rows(0).Item("Division_Divcod"), RetourDbNull.ChaineVide)
                _Regime_Lib = SiDbNull(dsHote.Tables("Hote").Rows(0).Item("Regime_Lib"), RetourDbNull.ChaineVide)
                _Hote_Mode = SiDbNull(dsHote.Tables("Hote").Rows(0).Item("Hote_Mode"), RetourDbNull.Zero)
                _Hote_Mode_Lib = SiDbNull(dsHote.Tables("Hote").Rows(0).Item("Hote_Mode_Lib"), RetourDbNull.ChaineVide)
                _Hote_Carte = SiDbNull(dsHote.Tables("Hote").Rows(0).Item("Hote_Carte"), RetourDbNull.Zero)
                _Hote_Elecom = SiDbNull(dsHote.Tables("Hote").Rows(0)("Hote_Elecom"), RetourDbNull.Zero)
                _CompteSelf_Id4 = SiDbNull(dsHote.Tables("Hote").Rows(0)("CompteSelf_Id4"), RetourDbNull.Zero)
                _Etab_Id = dsHote.Tables("Hote").Rows(0)("Etab_Id")
                _HoteProfil_Forfait_Module = SiDbNull(dsHote.Tables("Hote").Rows(0).Item("HoteProfil_Forfait_Module"), RetourDbNull.Zero)
                _Exists = True
            End If
        End If
    End Sub

#End Region

#Region " Méthodes publiques "

    ''' <summary>
    ''' Ajoute une nouvelle fiche à la table des espaces numériques hôtes
    ''' </summary>
    ''' <returns>Retourne vrai si l'insertion a réussie</returns>
    ''' <history>
    ''' 14/02/2011 Création
    ''' </history>
    Public Shared Function InsertIntHoteEspaceNum(ByVal Hote_Id As Integer, Optional ByVal bWithMessage As Boolean = True) As Boolean
        ' The new row's id comes from the database function NextId, and only the link to the host
        ' comes from the caller.
        Try
            Dim sSql As String

            ' HoteEspaceNum
            sSql = " INSERT INTO INT_HoteEspaceNum "
            sSql &= " (HoteEspaceNum_Id, Hote_Id) VALUES (NextId('INT_HoteEspaceNum'), " & Hote_Id & ")"
            ' A BDD failure is raised as an exception so that the single Catch handles both SQL
            ' errors and unexpected ones. With bWithMessage False, the caller only sees False.
            If Not BDD.ExecuteInsert(sSql, False) Then Throw New Exception(BDD.ErrorMessage)

            Return True
        Catch ex As Exception
            If bWithMessage Then MessageBox.Show(ex.Message & vbNewLine & "(Fonction:InsertIntHoteEspaceNum)", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Ajoute une nouvelle fiche à la table des hotes
    ''' </summary>
    ''' <returns>Retourne vrai si l'insertion a réussie</returns>
    ''' <history>
    ''' 27/08/2009  Création
    ''' </history>
    Public Shared Function InsertTsfHote(ByVal Hote_Id As Integer, ByVal Regime_Id As Integer, ByVal Division_Id As Integer, _
                                              ByVal Etab_Id As Integer, ByVal HoteInfos_Id As Integer, ByVal Hote_Elecom As Integer, _
                                              ByVal Hote_Elenom As String, ByVal Hote_Elepre As String, ByVal Hote_Mode As Integer, _
                                              Optional ByVal bWithMessage As Boolean = True) As Boolean
        ' Hote_Id is supplied by the caller, not generated. The ids are concatenated as given, so
        ' a 0 regime or division is written as 0, not NULL. The constructor only finds this host
        ' once a TSF_HoteProfil row exists too, because of its inner join.
        Try
            Dim sSql As String

            ' Hote
            sSql = " INSERT INTO TSF_Hote "
            sSql &= " (Hote_Id, "
            sSql &= "  Regime_Id, "
            sSql &= "  Division_Id, "
            sSql &= "  Etab_Id, "
            sSql &= "  HoteInfos_Id, "
            sSql &= "  Hote_Elecom, "
            sSql &= "  Hote_Elenom, "
            sSql &= "  Hote_Elepre, "
            sSql &= "  Hote_Mode "
            sSql &= " ) VALUES ("
            sSql &= Hote_Id & ", "
            sSql &= Regime_Id & ", "
            sSql &= Division_Id & ", "
            sSql &= Etab_Id & ", "
            sSql &= HoteInfos_Id & ", "
            sSql &= Hote_Elecom & ", "
            ' Only the two text values go through ToTxtBDD for quoting. The numeric arguments are
            ' concatenated directly.
            sSql &= ToTxtBDD(Hote_Elenom) & ", "
            sSql &= ToTxtBDD(Hote_Elepre) & ", "
            sSql &= Hote_Mode & ") "
            If Not BDD.ExecuteInsert(sSql, False) Then Throw New Exception(BDD.ErrorMessage)

            Return True
        Catch ex As Exception
            If bWithMessage Then MessageBox.Show(ex.Message & vbNewLine & "(Fonction:InsertTsfHote)", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Ajoute une nouvelle fiche à la table TSF_HoteInfos
    ''' </summary>
    ''' <returns>Retourne vrai si l'insertion est réussie</returns>
    ''' <history>
    ''' 03/09/2009 Création
    ''' </history>
    Public Shared Function InsertTsfHoteInfos(ByVal HoteInfos_Id As Integer, Optional ByVal bWithMessage As Boolean = True) As Boolean
        ' Both the creation date and the last-modification date are set to today's date, with no
        ' time part, through ToDateBDD.
        Try
            Dim sSql As String

            ' TSF_HoteInfos
            sSql = " INSERT INTO TSF_HoteInfos "
            sSql &= " (HoteInfos_Id, HoteInfos_Creation, HoteInfos_LastModif "
            sSql &= " ) VALUES ("
            sSql &= HoteInfos_Id & ","
            sSql &= ToDateBDD(Now.Date) & ", "
            sSql &= ToDateBDD(Now.Date) & ") "
            If Not BDD.ExecuteInsert(sSql, False) Then Throw New Exception(BDD.ErrorMessage)

            Return True
        Catch ex As Exception
            If bWithMessage Then MessageBox.Show(ex.Message & vbNewLine & "(Fonction:InsertTsfHoteInfos)", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Crée une nouvelle fiche dans la table TSF_HoteMemo
    ''' </summary>
    ''' <returns>Retourne vrai si l'insertion est réussie</returns>
    ''' <history>
    ''' 03/09/2009 Création
    ''' </history>
    Public Shared Function InsertTsfHoteMemo(ByVal Hote_Id As Integer, Optional ByVal bWithMessage As Boolean = True) As Boolean
        ' The memo row gets its own id from NextId and is linked to the host by Hote_Id.
        Try
            Dim sSql As String

            ' TSF_HoteMemo
            sSql = " INSERT INTO TSF_HoteMemo "
            sSql &= " (Hote_Id, HoteMemo_Id "
            sSql &= " ) VALUES ("
            sSql &= Hote_Id & ", "
            sSql &= " NextId('TSF_HoteMemo') ) "
            If Not BDD.ExecuteInsert(sSql, False) Then Throw New Exception(BDD.ErrorMessage)

            Return True
        Catch ex As Exception
            If bWithMessage Then MessageBox.Show(ex.Message & vbNewLine & "(Fonction:InsertTsfHoteMemo)", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Ajoute une nouvelle fiche à la table des profils hôtes
    ''' </summary>
    ''' <returns>Retourne vrai si l'insertion a réussie</returns>
    ''' <history>
    ''' 03/09/2009 Création
    ''' </history>
    Public Shared Function InsertTsfHoteProfil(ByVal Hote_Id As Integer, Optional ByVal bWithMessage As Boolean = True) As Boolean
        ' Every new profile starts from the same literal values in the columns listed below.
        ' Because SelectHote inner-joins on this table, this row is what lets a Hote instance load
        ' the host.
        Try
            Dim sSql As String

            ' TSF_Profil
            sSql = " INSERT INTO TSF_HoteProfil"
            sSql &= " (HoteProfil_Id, Hote_Id, "
            sSql &= " HoteProfil_Pass_Max_Passages, HoteProfil_Pass_Self_Repas, HoteProfil_Reserve, HoteProfil_Self, "
            sSql &= " HoteProfil_General, HoteProfil_Acces, HoteProfil_Cafeteria, HoteProfil_Forfait_Module"
            sSql &= " ) VALUES ( "
            sSql &= " NextId('TSF_HoteProfil'), " & Hote_Id & ","
            sSql &= " 1, 31, 0, 0, "
            sSql &= " 0, 0, 0, 127)"
            If Not BDD.ExecuteInsert(sSql, False) Then Throw New Exception(BDD.ErrorMessage)

            Return True
        Catch ex As Exception
            If bWithMessage Then MessageBox.Show(ex.Message & vbNewLine & "(Fonction:InsertTsfHoteProfil)", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Modifie un rib principal ou le crée, modifie l'IBAN et le BIC
    ''' </summary>
    ''' <returns>Retourne vrai si la modification est réussie</returns>
    ''' <history>
    ''' 01/09/2009  Création.
    ''' </history>
    Public Shared Function ModifierCoordonneesBancairesPrincipales(ByVal Hote_Id As Integer, _
                                                           ByVal sRIB As String, ByVal sIBAN As String, ByVal sBIC As String, _
                                                           ByVal sTitulaire As String, _
                                                           ByVal LieuCompensId As Integer, ByVal EtabPayeur_Lib As String, _
                                                           ByVal bForcerEnPrincipal As Boolean, _
                                                           Optional ByVal bWithMessage As Boolean = True) As Boolean

        ' http://www.zytrust.com/zytrust/interop-ux/doc/modelisation/www.cmcicenligne.com/Import/CMCIC_Fichier_DocumentationTechnique_MP4.pdf

        '---------------------------------------------------------------------------------------------------------------------------
        '                   Préparation d'un RIB principal en mode prélèvement
        '------------------------------------------------------- ------------------------------------------------------------------
        ' 1) Trouver le Lieu de compensation (55, 0610 ou 20041)
        ' 2) Trouver le Nom de la banque (SOCIETE GENERALE CASTELNAU SAS, etc)
        ' 3) Trouver le Code de paiement (01, etc)
        '---------------------------------------------------------------------------------------------------------------------------
        Try
            ' Variables
            Dim dsHoteRib As New DataSet
            ' Holds the host's existing RIB row that matches the given RIB or IBAN, or Nothing. It
            ' decides further down whether the row is inserted or updated.
            Dim rowHoteRibPrincipal As DataRow

            ' Récupération du RIB principal s'il existe et choix
            If Not BDD.ExecuteSelect("SELECT * FROM TSC_HoteRib WHERE Hote_Id = " & Hote_Id, "HoteRib", dsHoteRib, False) Then Throw New Exception(BDD.ErrorMessage)
            rowHoteRibPrincipal = Nothing
            ' A row matches when the non-empty RIB equals its HoteRib_Rib, or when the non-empty
            ' IBAN equals its HoteRib_Iban, and the first match wins. Empty inputs never match, so
            ' they lead to the insert branch, which the checks below then reject.
            For Each r As DataRow In dsHoteRib.Tables("HoteRib").Rows
                If (sRIB.Length > 0 AndAlso r("HoteRib_Rib").ToString.CompareTo(sRIB) = 0) OrElse (sIBAN.Length > 0 AndAlso r("HoteRib_Iban").ToString.CompareTo(sIBAN) = 0) Then
                    rowHoteRibPrincipal = r
                    Exit For
                End If
            Next

            ' Demande de mise en principal
            If rowHoteRibPrincipal Is Nothing OrElse rowHoteRibPrincipal("HoteRib_Rib_Principal") = False Then
                ' Si demandé
                If bForcerEnPrincipal Then
                    ' Mettre tous les autres RIB en secondaire
                    If Not BDD.ExecuteUpdate("UPDATE TSC_HoteRib SET HoteRib_Rib_Principal = False WHERE Hote_Id = " & Hote_Id, False) Then Throw New Exception(BDD.ErrorMessage)

                    ' Sauf si le RIB existe déjà comme principal, supprimer l'ancienne RUM (MAIS NE PAS DE TOUTE FAÇON SUPPRIMER)
                    If dsHoteRib.Tables("HoteRib").Rows.Count > 0 OrElse Not Sepa.IsRumDifferenteDePreviousRum(Hote_Id) Then
                        ' The RUM is removed whenever the host already has at least one RIB row.
                        ' With no rows, it is removed only when Sepa reports that the RUM is not
                        ' different from the previous one. These writes happen before the format
                        ' checks, so input rejected later has already demoted the other RIBs.
                        If Not Sepa.SupprimerRUM(Hote_Id) Then Throw New Exception(BDD.ErrorMessage)
                    End If
                End If
            End If

            ' Vérifications
            If sRIB.Length <> 23 Then Throw New Exception("'" & sRIB & "' n'est pas un RIB valide.")
            ' The checks use fixed lengths: 23 characters for the RIB and 27 for the IBAN, and a
            ' BIC of 8 or 11 characters. OrElse means VerifierIBAN only ever sees 27-character
            ' strings.
            If sIBAN.Length <> 27 OrElse Not Iban.VerifierIBAN(sIBAN) Then Throw New Exception("'" & sIBAN & "' n'est pas un IBAN valide.")
            If sBIC.Length <> 8 AndAlso sBIC.Length <> 11 Then Throw New Exception("'" & sBIC & "' n'est pas un BIC valide.")
            If sTitulaire.Length = 0 Then Throw New Exception("'" & sTitulaire & "' n'est pas un titulaire valide.")

            ' Recherche ou préparation du lieu de compensation 
            If LieuCompensId < 1 Then
                ' When the caller gives no clearing place (an id below 1), the one labelled FRANCE
                ' is used. A result still below 1 counts as a failure.
                LieuCompensId = GetLieuCompensId("FRANCE", True)
                If LieuCompensId < 1 Then Throw New Exception("Erreur lors de la préparation du lieu de compensation 'FRANCE'")
            End If

            ' Recherche ou préparation de l'établissement payeur
            If EtabPayeur_Lib.Length = 0 Then EtabPayeur_Lib = "Non spécifié"
            ' The bank code is the first five characters of the RIB. For example, a RIB starting
            ' with "12345" gives 12345. The length check above makes Substring safe. CInt throws
            ' on non-digit characters, and the Catch turns that into False.
            Dim EtabPayeurId As Integer = GetEtabPayeurId(EtabPayeur_Lib, sBIC, CInt(sRIB.Substring(0, 5)), True)
            If EtabPayeurId < 1 Then Throw New Exception("Erreur lors de la préparation de l'établissement payeur '" & EtabPayeur_Lib & "'")

            ' Insertion ou mise à jour du RIB
            Dim sSql As String
            ' On insert, the payment code is NULL, the principal flag follows bForcerEnPrincipal,
            ' and the CMC7 and direct-debit authorisation flags start False.
            If rowHoteRibPrincipal Is Nothing Then
                ' Insertion
                sSql = "  INSERT INTO TSC_HoteRib "
                sSql &= " (HoteRib_Id, Hote_Id, LieuCompens_Id, EtabPayeur_Id, HoteRib_Rib, HoteRib_Iban, HoteRib_Bic, HoteRib_Titulaire, HoteRib_Code_Paiement, HoteRib_Rib_Principal, HoteRib_Cmc7, HoteRib_AutorisePrelev "
                sSql &= " ) VALUES ("
                sSql &= " NextId('TSC_HoteRib'), "
                sSql &= Hote_Id & ", "
                sSql &= LieuCompensId & ", "
                sSql &= EtabPayeurId & ", "
                sSql &= ToTxtBDD(sRIB) & ", "
                sSql &= ToTxtBDD(sIBAN) & ", "
                sSql &= ToTxtBDD(sBIC) & ", "
                sSql &= ToTxtBDD(sTitulaire) & ", "
                sSql &= "Null, "
                sSql &= IIf(bForcerEnPrincipal, "True", "False") & ", "
                sSql &= "False, "
                sSql &= "False) "
                If Not BDD.ExecuteInsert(sSql, False) Then Throw New Exception(BDD.ErrorMessage)
            Else
                ' Mise à jour
                sSql = "  UPDATE TSC_HoteRib "
                ' The update never clears the principal flag: it is set when forced and otherwise
                ' kept as stored. All bank fields are overwritten, and the matched row is
                ' addressed by its HoteRib_Id.
                sSql &= " SET HoteRib_Rib_Principal = " & IIf(bForcerEnPrincipal, "True", "HoteRib_Rib_Principal")
                sSql &= ", LieuCompens_Id = " & LieuCompensId
                sSql &= ", EtabPayeur_Id = " & EtabPayeurId
                sSql &= ", HoteRib_Titulaire = " & ToTxtBDD(sTitulaire)
                sSql &= ", HoteRib_Iban = " & ToTxtBDD(sIBAN)
                sSql &= ", HoteRib_Bic = " & ToTxtBDD(sBIC)
                sSql &= ", HoteRib_Rib = " & ToTxtBDD(sRIB)
                sSql &= " WHERE HoteRib_Id = " & rowHoteRibPrincipal("HoteRib_Id")
                If Not BDD.ExecuteInsert(sSql, False) Then Throw New Exception(BDD.ErrorMessage)
            End If

            Return True
        Catch ex As Exception
            If bWithMessage Then MessageBox.Show(ex.Message & vbNewLine & "(Fonction:ModifierCoordonneesBancairesPrincipales)", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Modifie la division d'un hôte
    ''' </summary>
    ''' <returns>Retourne vrai si la modification est réussie</returns>
    ''' <history>
    ''' 27/08/2009  Création
    ''' </history>
    Public Shared Function ModifierDivision(ByVal Hote_Id As Integer, ByVal Division_Divcod As String, Optional ByVal bWithMessage As Boolean = True) As Boolean
        Try
            ' Variables
            Dim dsDonnees As New DataSet
            Dim sSql As String
            Dim rowDonnees As DataRow
            Dim Division_Id As Integer

            ' Interrogation BDD indépendtan du client
            sSql = "  SELECT TSF_Hote.Etab_Id, Hote_Elecom, Hote_Supprime, COALESCE(Division_Divcod, '') AS Division_Divcod "
            sSql &= " FROM TSF_Hote "
            sSql &= "   LEFT JOIN TSF_Division ON TSF_Division.Division_Id = TSF_Hote.Division_Id "
            sSql &= " WHERE Hote_Id = " & Hote_Id
            If Not BDD.ExecuteSelect(sSql, "InfosActuelles", dsDonnees, False) Then Throw New Exception(BDD.ErrorMessage)
            ' A host id with no row makes Rows(0) throw, and the Catch turns that into the error
            ' return.
            rowDonnees = dsDonnees.Tables("InfosActuelles").Rows(0)

            ' Modification
            If rowDonnees.Item("Division_Divcod").ToUpper.Trim.CompareTo(Division_Divcod.ToUpper.Trim) <> 0 Then
                Division_Id = -1
                ' Clearing the division is allowed only for a Commensal host or one flagged as
                ' deleted. Other hosts raise an error and nothing is written.
                If Division_Divcod.Trim.Length = 0 Then
                    If CBool(rowDonnees.Item("Hote_Elecom") = TypeHote.Commensal) OrElse rowDonnees.Item("Hote_Supprime") Then
                        Division_Id = 0
                    Else
                        Throw New Exception("Il n'est pas permis de supprimer la division d'un élève présent dans l'établissement.")
                    End If
                Else
                    ' The division code is resolved within the host's own establishment, and an id
                    ' below 1 counts as a failure.
                    Division_Id = GetDivisionId(Division_Divcod, rowDonnees.Item("Etab_Id"), False)
                    If Division_Id < 1 Then Throw New Exception("Erreur lors de la recherche de la division '" & Division_Divcod & "'.")
                End If

                ' Modification effective
                sSql = " UPDATE TSF_Hote SET "
                ' Any id below 1, including the 0 used for clearing, is written as SQL Null.
                sSql &= "   Division_Id = " & IIf(Division_Id < 1, "Null", Division_Id)
                sSql &= " WHERE Hote_Id = " & Hote_Id
                If Not BDD.ExecuteUpdate(sSql, False) Then Throw New Exception(BDD.ErrorMessage)

                ' Ajout de l'évènement
                SetEvenFiche(Hote_Id, Acte.Modif_Division, rowDonnees("Division_Divcod") & " vers " & Division_Divcod)
            End If

            Return True
        Catch ex As Exception
            ' Unlike the Insert functions, errors here go through GererRetourErreur, which
            ' receives the inverse of bWithMessage. Its result is returned as this function's
            ' result.
            Return GererRetourErreur(ex.Message & vbNewLine & "(Fonction:ModifierDivision)", False, Not bWithMessage)
        End Try
    End Function

    ''' <summary>
    ''' Modifie le mode (Client, Accens, Forfait) d'un hôte
    ''' </summary>
    ''' <returns>Retourne vrai si la modification est réussie</returns>
    ''' <history>
    ''' 17/05/2010 Création
    ''' </history>
    Public Shared Function ModifierMode(ByVal Hote_Id As Integer, ByVal Hote_Mode As Mode, Optional ByVal bWithMessage As Boolean = True) As Boolean
        Try
            ' Variables
            Dim dsDonnees As New DataSet
            Dim sSql As String
            Dim rowDonnees As DataRow
            Dim rm As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(Ressources.Ressources).Assembly)

            ' Interrogation BDD indépendtan du client
            sSql = "  SELECT Hote_Mode "
            sSql &= " FROM TSF_Hote "
            sSql &= " WHERE Hote_Id = " & Hote_Id
            If Not BDD.ExecuteSelect(sSql, "InfosActuelles", dsDonnees, False) Then Throw New Exception(BDD.ErrorMessage)
            ' The update and the event happen only when the stored mode differs from the requested
            ' one, so passing the current mode writes nothing. The event shows both modes through
            ' GetModeLib labels.
            rowDonnees = dsDonnees.Tables("InfosActuelles").Rows(0)

            ' Modification
            If rowDonnees.Item("Hote_Mode") <> Hote_Mode Then
                ' Modification effective
                sSql = " UPDATE TSF_Hote SET "
                sSql &= "   Hote_Mode = " & Hote_Mode
                sSql &= " WHERE Hote_Id = " & Hote_Id
                If Not BDD.ExecuteUpdate(sSql, False) Then Throw New Exception(BDD.ErrorMessage)

                ' Ajout de l'évènement
                SetEvenFiche(Hote_Id, Acte.Modif_Mode, GetModeLib(rowDonnees.Item("Hote_Mode")) & " vers " & GetModeLib(Hote_Mode))
            End If

            Return True
        Catch ex As Exception
            Return GererRetourErreur(ex.Message & vbNewLine & "(Fonction:ModifierDivision)", False, Not bWithMessage)
        End Try
    End Function

    ''' <summary>
    ''' Modifie le régime d'un hôte
    ''' </summary>
    ''' <returns>Retourne vrai si la modification est réussie</returns>
    ''' <history>
    ''' 24/02/2010 Création
    ''' </history>
    Public Shared Function ModifierRegime(ByVal Hote_Id As Integer, ByVal Regime_Id As Integer, ByVal dtQualite As DataTable, Optional ByVal bWithMessage As Boolean = True) As Boolean
        Try
            ' Variables
            Dim dsDonnees As New DataSet
            Dim sSql As String
            Dim rowDonnees As DataRow

            ' Interrogation BDD indépendtan du client
            sSql = "  SELECT Etab_Id, COALESCE(TSF_Hote.Regime_Id, -1) AS Regime_Id, COALESCE(Regime_Lib, '') AS Regime_Lib "
            sSql &= " FROM TSF_Hote "
            sSql &= "   LEFT JOIN TSF_Regime ON TSF_Regime.Regime_Id = TSF_Hote.Regime_Id "
            sSql &= " WHERE Hote_Id = " & Hote_Id
            If Not BDD.ExecuteSelect(sSql, "InfosActuelles", dsDonnees, False) Then Throw New Exception(BDD.ErrorMessage)
            ' The id check below runs only when the regime actually changes. Asking for the
            ' current regime returns True even when the id is below 1.
            rowDonnees = dsDonnees.Tables("InfosActuelles").Rows(0)

            ' Modification
            If rowDonnees.Item("Regime_Id") <> Regime_Id Then
                ' Contrôle de validité
                If Regime_Id < 1 Then Throw New Exception("Erreur lors de l'attribution de la qualité de clé primaire '" & Regime_Id & "'.")

                ' Modification effective
                sSql = " UPDATE TSF_Hote SET "
                sSql &= "   Regime_Id = " & Regime_Id
                sSql &= " WHERE Hote_Id = " & Hote_Id
                If Not BDD.ExecuteUpdate(sSql, False) Then Throw New Exception(BDD.ErrorMessage)

                ' Ajout de l'évènement
                SetEvenFiche(Hote_Id, Acte.Modif_Regime, rowDonnees("Regime_Lib") & " vers " & GetRegimeLib(Regime_Id))

                ' Modification du tarif self et du mode
                If dtQualite IsNot Nothing Then
                    ' dtQualite is optional. When it has a row for the new regime, the first such
                    ' row supplies the default mode and self tariff. Both calls get the same
                    ' bWithMessage, and a failure there returns False after the regime update and
                    ' its event are already saved.
                    Dim rows As DataRow() = dtQualite.Select("Regime_Id = " & Regime_Id)
                    If rows.Length > 0 Then
                        If Not ModifierMode(Hote_Id, rows(0)("Regime_Defaut_Mode"), bWithMessage) Then Return False
                        ' A NULL default tariff becomes 0, which makes ModifierTarifSelf remove
                        ' the restaurant tariffs without adding a new one.
                        If Not ModifierTarifSelf(Hote_Id, SiDbNull(rows(0)("Regime_Defaut_Tarif_Self"), RetourDbNull.Zero), bWithMessage) Then Return False
                    End If
                End If
            End If

            Return True
        Catch ex As Exception
            Return GererRetourErreur(ex.Message & vbNewLine & "(Fonction:ModifieRegime)", False, Not bWithMessage)
        End Try
    End Function

    ''' <summary>
    ''' Modifie le tarif self d'un hôte
    ''' </summary>
    ''' <returns>Retourne vrai si la modification est réussie</returns>
    ''' <history>
    ''' 24/02/2010 Création
    ''' </history>
    Public Shared Function ModifierTarifSelf(ByVal Hote_Id As Integer, ByVal Tarif_Id As Integer, Optional ByVal bWithMessage As Boolean = True) As Boolean
        Try
            ' Suppression
            Dim sSql As String = "  DELETE FROM TSC_HoteTarif "
            sSql &= " WHERE Hote_Id = " & Hote_Id
            sSql &= "   AND Tarif_Id IN (SELECT TSC_Tarif.Tarif_Id FROM TSC_Tarif WHERE Appli_Id = " & AppliID.Restauration & ")"
            If Not BDD.ExecuteDelete(sSql, False) Then Throw New Exception(BDD.ErrorMessage)

            ' Ajout d'une fiche
            If Tarif_Id > 0 Then
                sSql = " INSERT INTO TSC_HoteTarif "
                sSql &= " (Hote_Id, Tarif_Id"
                sSql &= " ) VALUES ("
                sSql &= Hote_Id & "," & Tarif_Id & ")"
                If Not BDD.ExecuteInsert(sSql, False) Then Throw New Exception(BDD.ErrorMessage)
            End If

            ' Si Accens est installé
            If ListAppli(3).IsActivate() Then
                '  S'il n'y a pas de tarif self, affecter l'hôte au tarif normal du site accens
                Dim dsHoteTarifNormalAccens As New DataSet
                Dim dsListeTarifAccens As New DataSet
                Dim row As DataRow

                ' Existe-t-il un tarif accens ?
                sSql = "  SELECT * "
                sSql &= " FROM TSC_HoteTarif "
                sSql &= "   INNER JOIN TSC_Tarif USING (Tarif_Id) "
                sSql &= " WHERE Appli_Id = " & AppliID.Acces
                sSql &= " AND Hote_Id = " & Hote_Id
                ' Failures in this block return False directly, without an exception, so no
                ' message is shown even when bWithMessage is True.
                If Not BDD.ExecuteSelect(sSql, "HoteTarif", dsHoteTarifNormalAccens, False) Then Return False

                ' Si non, 
                If dsHoteTarifNormalAccens.Tables(0).Rows.Count = 0 Then
                    ' Trouver le tarif accens normal
                    sSql = "  SELECT * "
                    sSql &= " FROM TSC_Tarif "
                    sSql &= "   INNER JOIN TSC_Prix USING (Tarif_Id) "
                    sSql &= " WHERE Appli_Id = " & AppliID.Acces
                    If Not BDD.ExecuteSelect(sSql, "ListeTarif", dsListeTarifAccens, False) Then Return False

                    ' Rechercher le prix normal 1 euro soit 100 centimes
                    Tarif_Id = -1
                    ' The first tariff priced 100 wins. Otherwise the last row's tariff is kept.
                    ' For amounts 80, 100 and 150 the 100 tariff is chosen; for 80 and 150 the 150
                    ' tariff is chosen. An empty list leaves -1, and nothing is inserted.
                    For Each row In dsListeTarifAccens.Tables(0).Rows
                        If row("Prix_Montant") = 100 Then
                            Tarif_Id = row("Tarif_Id")
                            Exit For
                        Else
                            Tarif_Id = row("Tarif_Id")
                        End If
                    Next

                    ' S'il existe, insérer une nouvelle fiche pour associer l'hôte au tarif accens
                    If Tarif_Id > 0 Then
                        sSql = " INSERT INTO TSC_HoteTarif "
                        sSql &= " (Hote_Id, Tarif_Id"
                        sSql &= " ) VALUES ("
                        sSql &= Hote_Id & "," & Tarif_Id & ")"
                        If Not BDD.ExecuteInsert(sSql, False) Then Return False
                    End If
                End If
            End If

            Return True
        Catch ex As Exception
            If bWithMessage Then MessageBox.Show(ex.Message & vbNewLine & "(Fonction:ModifierTarifSelf)", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Modifie le code ine d'un hôte
    ''' </summary>
    ''' <returns>Retourne vrai si la modification est réussie</returns>
    ''' <history>
    ''' 04/03/2010 Création
    ''' </history>
    Public Shared Function ModifierINE(ByVal Hote_Id As Integer, ByVal sINE As String, Optional ByVal bWithMessage As Boolean = True) As Boolean
        Try
            ' Variables
            Dim dsDonnees As New DataSet
            Dim sSql As String
            Dim rowDonnees As DataRow

            ' Interrogation BDD indépendtan du client
            sSql = "  SELECT COALESCE(HoteInfos_INE, '') AS HoteInfos_INE, TSF_HoteInfos.HoteInfos_Id "
            sSql &= " FROM TSF_HoteInfos "
            sSql &= "   INNER JOIN TSF_Hote ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
            sSql &= " WHERE Hote_Id = " & Hote_Id
            If Not BDD.ExecuteSelect(sSql, "InfosActuelles", dsDonnees, False) Then Throw New Exception(BDD.ErrorMessage)
            rowDonnees = dsDonnees.Tables("InfosActuelles").Rows(0)

            ' Modification
            If rowDonnees("HoteInfos_INE").ToString.Trim.CompareTo(sINE.Trim) <> 0 Then
                ' Modification effective
                sSql = " UPDATE TSF_HoteInfos SET "
                ' Both sides are trimmed before comparing, so whitespace-only differences are
                ' ignored. The trimmed value is what gets stored and logged as the new INE.
                sSql &= "   HoteInfos_INE = " & ToTxtBDD(sINE.Trim)
                sSql &= " WHERE HoteInfos_Id = " & rowDonnees("HoteInfos_Id")
                If Not BDD.ExecuteUpdate(sSql, False) Then Throw New Exception(BDD.ErrorMessage)

                ' Ajout de l'évènement
                SetEvenFiche(Hote_Id, Acte.Modif_Ine, rowDonnees("HoteInfos_INE") & " vers " & sINE.Trim)
            End If

            Return True
        Catch ex As Exception
            Return GererRetourErreur(ex.Message & vbNewLine & "(Fonction:ModifierINE)", False, Not bWithMessage)
        End Try
    End Function

#End Region

End Class
