' Handles access control for card readers: it keeps presence counters on reader groupings, decides
' whether a host may pass a reader at a given moment, counts passages, finds tariffs, and records
' accepted or refused passages. Every method builds SQL text by concatenation and runs it on
' Variables.BDD or on a passed BddNpgsql; a failed query shows a MessageBox, and progress lines go
' to the shared Variables.Rapport. Day grids are strings with one character per 15-minute slot,
' tested with IsBitTrue against the slot number GetNumMinute computes. IsAccesPermisAcces chains
' IsLecteurAutorise, IsInPlageHoraire and the presence, opposition and quota checks. SavePassage
' writes two journal rows, then the passage row, then raises presence through
' AjoutSuppressionPresence, which DeletePassage calls with -1 to lower it again.
Imports VELRELIA.Database
Imports VELRELIA.Ressources
Imports VELRELIA.DateTime
Imports VELRELIA.Conversion
Imports VELRELIA.Conversion.Convert
Imports System.Windows.Forms
Imports VELRELIA.Ressources.Ressources
Imports System.Resources
Imports System.Data.SqlTypes
Imports System.ServiceProcess

Public Class Acces
    ''' <summary>
    ''' Resource set named Anomalie, loaded from the assembly that holds the Ressources type and
    ''' created once for the whole class.
    ''' </summary>
    Private Shared rmAnomalie As ResourceManager = New ResourceManager("VELRELIA.Ressources.Anomalie", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Despite its name, this manager reads the Rapport resource set; every report message in this
    ''' class is looked up through it by key.
    ''' </summary>
    Private Shared rmErreur As ResourceManager = New ResourceManager("VELRELIA.Ressources.Rapport", GetType(VELRELIA.Ressources.Ressources).Assembly)

#Region "Gestion de la liaison Présence et circuit des mouvments"

    ''' <summary>
    ''' Records one presence by PIC address instead of reader id: passing -1 as Lecteur_Id makes the
    ''' private overload filter on Lecteur_Adr_Pic.
    ''' </summary>
    Public Shared Sub AjoutPresence(ByVal Adresse_Pic As Integer)
        AjoutSuppressionPresence(-1, 1, Adresse_Pic)
    End Sub

    ''' <summary>
    ''' Ajoute ou supprime une présence par rapport a une entrée ou une sortie et un lecteur
    ''' </summary>
    ''' <param name="Lecteur_Id">Identifiant Lecteur</param>
    Public Shared Sub AjoutSuppressionPresence(ByVal Lecteur_Id As Integer)
        ' Adds one presence by reader id; the -1 address is ignored because a Lecteur_Id other
        ' than -1 takes precedence in the private overload.
        AjoutSuppressionPresence(Lecteur_Id, 1, -1)
    End Sub

    ''' <summary>
    ''' AddDelPresence is the signed step: SavePassage passes 1 after storing a passage, and
    ''' DeletePassage passes -1 to undo it.
    ''' </summary>
    Public Shared Sub AjoutSuppressionPresence(ByVal Lecteur_Id As Integer, ByVal AddDelPresence As Integer)
        AjoutSuppressionPresence(Lecteur_Id, AddDelPresence, -1)
    End Sub

    ''' <summary>
    ''' Adds a delta to Regroupement_NbPresent of every grouping linked to the reader. A scalar
    ''' subquery computes the delta from the reader's type: entry readers add AddDelPresence, exit
    ''' readers add minus AddDelPresence, and other types add 0. Example: deleting a passage on an
    ''' exit reader passes -1, giving -1 * -1 = +1, so the person counts as present again. Each
    ''' public overload sets one key to -1 and passes a real value for the other. When both keys
    ''' differ from -1, Lecteur_Id wins in both WHERE clauses.
    ''' </summary>
    Private Shared Sub AjoutSuppressionPresence(ByVal Lecteur_Id As Integer, ByVal AddDelPresence As Integer, ByVal Adresse_Pic As Integer)
        Dim Requete As String = "UPDATE ACC_Regroupement "
        Requete &= " SET Regroupement_NbPresent = Regroupement_NbPresent + "
        Requete &= " (SELECT "
        Requete &= " CASE "
        ' The two LecteurType members are inserted into the SQL text and compared with the stored
        ' Lecteur_Type column. Reader types other than these two contribute 0.
        Requete &= "   WHEN Lecteur_Type = " & LecteurType.Entree & " THEN " & AddDelPresence
        Requete &= "   WHEN Lecteur_Type = " & LecteurType.Sortie & " THEN -1 * " & AddDelPresence
        Requete &= "	ELSE 0"
        Requete &= " END As Presence"
        Requete &= " FROM ACC_Lecteur"

        ' Select the appropriate criteria in case of a Lecteur_Id or Adresse_Pic 
        If (Lecteur_Id <> -1) Then
            ' The closing parenthesis ends the scalar subquery opened by "(SELECT", so the same
            ' key must be applied here and in the outer filter below.
            Requete &= " WHERE Lecteur_Id = " & Lecteur_Id & ")"

        ElseIf (Adresse_Pic <> -1) Then
            Requete &= " WHERE Lecteur_Adr_Pic = " & Adresse_Pic & ")"

            ' End if 
        End If

        ' Internal Request that extract the good "Regroupement_Id(s)"
        Requete &= " WHERE Regroupement_Id IN "
        Requete &= " (SELECT ACC_RegroupementLecteur.Regroupement_Id "
        Requete &= " FROM ACC_RegroupementLecteur"
        Requete &= " INNER JOIN ACC_Regroupement ON ACC_RegroupementLecteur.Regroupement_Id = ACC_Regroupement.Regroupement_Id"

        ' The key choice repeats the one above, so the delta and the rows it is applied to always
        ' come from the same reader.
        If (Lecteur_Id <> -1) Then
            Requete &= " WHERE Lecteur_Id = " & Lecteur_Id & " )"

        ElseIf (Adresse_Pic <> -1) Then
            Requete &= " WHERE Lecteur_Adr_Pic = " & Adresse_Pic & " )"
        End If

        ' The delta is applied in one UPDATE statement, so every grouping containing the reader
        ' moves by the same amount.
        Variables.BDD.ExecuteUpdate(Requete)
    End Sub

#End Region

#Region "Contrôle des autorisations en sortie de groupe H.S."

    ' ------------------------------------------------------------------------------------------------------------------
    ' Purpose:	Vérifie si un mouvement doit être autoriser pour sortir du groupe Hors section du lecteur ou non. 
    '           Si un mouvement d'entrée à déjà eu lieu alors on autorise le mouvement de sortie du groupe H.Section
    ' ------------------------------------------------------------------------------------------------------------------
    ' Inputs:	    1. Hote_Id, permet de déterminer l'élève/Commensal/Stagiaire à traiter
    '           2. Lecteur_Id, permet de déterminer le lecteur
    ' Returns:	Mouvement en sortie de groupe 
    ' ------------------------------------------------------------------------------------------------------------------
    Public Shared Function MustExit(ByVal Hote_Id As Integer, ByVal Lecteur_Id As Integer) As Boolean

        ' Déclaration des variables 
        Dim _DS As New DataSet

        ' Returns True when the host's net balance of accepted passages today is positive. Entries
        ' count +1 and exits count -1, which means more entries than exits, so an exit is allowed.
        ' Example: entry at 08:00, exit at 12:00 and entry at 13:30 give 1 - 1 + 1 = 1, so the
        ' result is True. After a second exit the sum is 0 and the result is False. Either query
        ' failing shows the error and returns False.
        Dim DebutJournee As Date
        Dim Requete As String

        ' Récupère le début de journée  
        DebutJournee = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day, 0, 0, 0)

        ' Recherche si un lecteur existe dans des regroupements ouverts 
        Requete = " SELECT Regroupement_Id"
        ' Looks up which groupings the reader belongs to. Only the first returned row is used
        ' later, so a reader in several groupings is judged against one of them.
        Requete &= " FROM ACC_RegroupementLecteur"
        Requete &= "   WHERE Lecteur_Id = " & Lecteur_Id.ToString

        If Not Variables.BDD.ExecuteSelect(Requete, "Regroupement", _DS) Then
            MessageBox.Show(Variables.BDD.ErrorMessage,
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            Return False
        End If

        ' Réclamer tous les passages au lecteur pour toute la journée 
        Requete = " SELECT "
        ' Each passage is weighted by the type of the reader it happened on. Passages on readers
        ' of any other type, or with no matching reader row because of the LEFT JOIN, weigh 0.
        Requete &= "  Sum(Case Lecteur_Type"
        Requete &= "		WHEN " & LecteurType.Sortie & " THEN -1"
        Requete &= "		WHEN " & LecteurType.Entree & " THEN 1"
        Requete &= "		ELSE 0 "
        Requete &= "	END) As NbPassages"
        Requete &= " FROM ACC_Passage"
        Requete &= "	LEFT JOIN ACC_Lecteur ON ACC_Passage.Lecteur_Id = ACC_Lecteur.Lecteur_Id"

        ' The window is today from midnight, included, to the next midnight, excluded, computed
        ' from the machine clock rather than from any passage date.
        Requete &= " WHERE Passage_Date_Heure >= " & Convert.ToDateBDD(DebutJournee)
        Requete &= "	AND Passage_Date_Heure < " & Convert.ToDateBDD(DebutJournee.AddDays(1))
        ' Refused passages, which SaveAnomalie writes with Passage_Refus True, are left out of the
        ' balance.
        Requete &= "	AND Passage_Refus = False "

        Requete &= "	AND Hote_Id = " & Hote_Id.ToString

        ' If the "Lecteur_Id" is in an opened "Regroupement" 
        If (_DS.Tables("Regroupement").Rows.Count > 0) Then
            ' In a grouping, the balance covers passages on every reader of that grouping, so an
            ' entry on one of its readers allows an exit on another.
            Requete &= "	AND ACC_Passage.Lecteur_Id In ("
            Requete &= "	SELECT Lecteur_Id"
            Requete &= "		FROM ACC_RegroupementLecteur"
            Requete &= "	WHERE Regroupement_Id = " & _DS.Tables("Regroupement").Rows(0).Item(0)
            Requete &= ")"

            ' If the "Lecteur_Id" is not in an opened "Regroupement" 
        Else
            ' Outside any grouping, the balance covers only passages on readers that belong to no
            ' grouping at all.
            Requete &= "	AND ACC_Passage.Lecteur_Id Not In ("
            Requete &= "	SELECT Lecteur_Id"
            Requete &= "		FROM ACC_RegroupementLecteur"
            Requete &= ")"

            ' End if 
        End If

        If Not (Variables.BDD.ExecuteSelect(Requete, "Passages", _DS)) Then

            MessageBox.Show(Variables.BDD.ErrorMessage,
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            Return False

            ' End if 
        End If

        ' Recheck if the member must exit the "Regroupement" (Depending on the number of entrance and exit) 
        Return (Convert.ToInt(_DS.Tables("Passages").Rows(0).Item(0)) > 0)

    End Function


    Public Shared Sub GetCompteAcces(ByVal _Hote_EleCom As TypeHote,
                                     ByVal _Etab_Id As Integer,
                                     ByRef _Compte_Id4 As Integer,
                                     ByRef _Compte_Id7 As Integer)
        ' Fetches the default account pair for the establishment from the account type that
        ' matches the host kind. For a TypeHote value other than these three, the ByRef ids keep
        ' whatever the caller passed in.
        Select Case _Hote_EleCom
            Case TypeHote.Eleve
                Data.GetDefaultCompte(_Etab_Id, CompteAffecte.AccesEleves, _Compte_Id4, _Compte_Id7)
            Case TypeHote.Commensal
                Data.GetDefaultCompte(_Etab_Id, CompteAffecte.AccesCommensaux, _Compte_Id4, _Compte_Id7)
            Case TypeHote.Stagiaire
                Data.GetDefaultCompte(_Etab_Id, CompteAffecte.AccesStagiaires, _Compte_Id4, _Compte_Id7)
        End Select
    End Sub

    ''' <summary>
    ''' Merges several day grids with OR and then masks the result with the reader's grid using AND.
    ''' Example on the first four slots: grids "0101" and "0011" give "0111"; with reader grid
    ''' "0110" the result is "0110". With an empty Grilles array every slot of the result is "0".
    ''' The result always has the length of GrilleLecteur.
    ''' </summary>
    Public Shared Function SuperposeGrilles(ByVal GrilleLecteur As String, ByVal Grilles As String()) As String
        Dim _Lecteur As Integer
        Dim _Grilles As String = String.Empty
        Dim _Grille As Integer = 0
        Dim _Pos As Integer
        Dim _GrilleResultat As String

        If (Grilles.Length > 0) Then
            ' 96 slots make 24 hours of 15 minutes, so every non-blank grid in Grilles must be at
            ' least 96 characters long.
            For _Pos = 0 To 95 'Taille de la grille en 15 minutes pour 1 jour

                For _Lecteur = 0 To Grilles.Length - 1
                    If (Grilles(_Lecteur).Trim.Length > 0) Then
                        ' The one-character string is converted to a number implicitly by Or. Once
                        ' the accumulator reaches 1, no later grid can change the slot, so the
                        ' loop stops.
                        _Grille = _Grille Or Grilles(_Lecteur).Substring(_Pos, 1)
                        If (_Grille = 1) Then
                            Exit For
                        End If
                    Else
                        ' Because the loop exits as soon as the accumulator is 1, a blank grid can
                        ' only reset a 0, so blank grids behave as all-zero grids.
                        _Grille = 0
                    End If
                Next
                _Grilles &= _Grille.ToString
                ' The accumulator is reset so each slot starts from 0 again.
                _Grille = 0
            Next
        End If

        ' This loop indexes _Grilles at the same position, so GrilleLecteur must not be longer
        ' than the 96-character merged grid when one was built.
        _GrilleResultat = String.Empty
        For _Pos = 0 To GrilleLecteur.Length - 1

            If (_Grilles.Trim.Length > 0) Then
                ' A slot is open only if the reader grid and at least one host grid have "1"
                ' there; And again relies on implicit numeric conversion of the characters.
                _Grille = GrilleLecteur.Substring(_Pos, 1) And _Grilles.Substring(_Pos, 1)
            Else
                _Grille = 0
            End If

            _GrilleResultat &= _Grille.ToString
        Next
        Return _GrilleResultat

    End Function

    ' -------------------------------------------------------------------------------------
    ' Renvoyer le nombre de passages du jour, sur un lecteur donné ou sur tous (-1)
    ' -------------------------------------------------------------------------------------
    Public Shared Function GetNbPassages(ByVal _AdressePic As Integer) As Integer
        ' Counts today's accepted passages, either on all readers (-1) or on the reader at one PIC
        ' address. COUNT(DISTINCT Passage_Num_Serie) counts rows that share a serial number once.
        ' A query failure returns 0, the same value as a day with no passages.
        Dim _DS As DataSet
        Dim _Debut, _Fin As Date
        Dim Requete As String

        ' Today runs from midnight to the next midnight, taken from the machine clock; the upper
        ' bound is excluded.
        _Debut = New Date(Now.Year, Now.Month, Now.Day, 0, 0, 0)
        _Fin = _Debut.AddDays(1)

        Requete = "SELECT COUNT(DISTINCT ACC_Passage.Passage_Num_Serie) AS NbPassage "
        Requete &= " FROM ACC_Passage "
        ' The inner join with ACC_Lecteur is needed so the optional filter can use
        ' Lecteur_Adr_Pic.
        Requete &= "	INNER JOIN ACC_Lecteur ON ACC_Passage.Lecteur_Id = ACC_Lecteur.Lecteur_Id"
        Requete &= " WHERE ACC_Passage.Passage_Refus = False "
        Requete &= "	AND ACC_Passage.Passage_Date_Heure >= " & Convert.ToDateBDD(_Debut.ToString)
        Requete &= "	AND ACC_Passage.Passage_Date_Heure < " & Convert.ToDateBDD(_Fin.ToString)
        If _AdressePic <> -1 Then
            Requete &= " AND Lecteur_Adr_Pic = " & _AdressePic
        End If

        _DS = New DataSet
        If Not Variables.BDD.ExecuteSelect(Requete,
                                           "NbPassage",
                                           _DS) Then
            MessageBox.Show(Variables.BDD.ErrorMessage,
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            Return 0
        End If

        ' COUNT always returns exactly one row, so Rows(0) exists; the value is converted
        ' implicitly to Integer.
        Return _DS.Tables(0).Rows(0).Item("NbPassage")
    End Function

    Public Shared Function GetNbPassages(ByVal _Hote_Id As Integer,
                                         ByVal _DateDebut As Date,
                                         ByVal _DateFin As Date) As Integer
        ' Counts one host's passages on every reader over a period.
        Return GetNbPassages(_Hote_Id, _DateDebut, _DateFin, -1)
    End Function

    Public Shared Function GetNbPassages(ByVal _Hote_Id As Integer,
                                         ByVal _DateDebut As Date,
                                         ByVal _DateFin As Date,
                                         ByVal _Lecteur_Id As Integer) As Integer
        ' CType(-1, TypeHote) and establishment 0 are the sentinels the full overload reads as no
        ' type filter and no single establishment.
        Return GetNbPassages(_Hote_Id, _DateDebut, _DateFin, _Lecteur_Id, CType(-1, TypeHote), 0)
    End Function

    Public Shared Function GetNbPassages(ByVal _DateDebut As Date,
                                         ByVal _DateFin As Date,
                                         ByVal _Elecom As TypeHote,
                                         ByVal _Etab_Id As Integer) As Integer
        ' Counts the passages of every host of one type. With _Etab_Id 0 the full overload falls
        ' back to the establishments listed by Autorisation.GetListEtab.
        Return GetNbPassages(-1, _DateDebut, _DateFin, -1, _Elecom, _Etab_Id)
    End Function

    ' -------------------------------------------------------------------------------------
    ' Renvoyer le nombre de passages sur une période, filtré par hôte, lecteur, type et établissement
    ' -------------------------------------------------------------------------------------
    Public Shared Function GetNbPassages(ByVal _Hote_Id As Integer,
                                         ByVal _DateDebut As Date,
                                         ByVal _DateFin As Date,
                                         ByVal _Lecteur_Id As Integer,
                                         ByVal _Elecom As TypeHote,
                                         ByVal _Etab_Id As Integer) As Integer
        ' Counts accepted passages with distinct serial numbers over [_DateDebut, _DateFin). The
        ' host filter takes precedence over the establishment filter. With _Hote_Id -1,
        ' establishment 0 selects the list from Autorisation.GetListEtab. Example: _Hote_Id -1,
        ' _Etab_Id 3 and _Elecom Eleve count the passages of hosts of that type in establishment
        ' 3, on any reader unless _Lecteur_Id is given. A query failure returns 0.
        Dim _DS As DataSet
        Dim Requete As String

        Requete = "SELECT COUNT(DISTINCT ACC_Passage.Passage_Num_Serie) AS NbPassage "
        Requete &= "FROM ACC_Passage "
        ' Passages are joined with TSF_Hote so the establishment and host-type filters can apply;
        ' passages without a matching host row are not counted.
        Requete &= "  INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ACC_Passage.Hote_Id "
        Requete &= "WHERE ACC_Passage.Passage_Refus =False "
        If _Hote_Id <> -1 Then
            Requete &= "	AND ACC_Passage.Hote_Id = " & _Hote_Id & " "
        ElseIf _Etab_Id <> 0 Then
            Requete &= " AND TSF_Hote.Etab_Id = " & _Etab_Id
        Else
            Requete &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        End If
        Requete &= "	AND ACC_Passage.Passage_Date_Heure >= " & Convert.ToDateBDD(_DateDebut.ToString) & " "
        Requete &= "	AND ACC_Passage.Passage_Date_Heure < " & Convert.ToDateBDD(_DateFin.ToString) & " "
        If _Lecteur_Id <> -1 Then
            Requete &= "	AND ACC_Passage.Lecteur_Id = " & _Lecteur_Id & " "
        End If
        ' -1 cast to TypeHote is the "any type" sentinel passed by the shorter overloads.
        If _Elecom <> CType(-1, TypeHote) Then
            Requete &= "	AND TSF_Hote.Hote_Elecom = " & _Elecom & " "
        End If

        _DS = New DataSet
        If Not Variables.BDD.ExecuteSelect(Requete,
                                           "NbPassage",
                                           _DS) Then
            MessageBox.Show(Variables.BDD.ErrorMessage,
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            Return 0
        End If

        Return _DS.Tables(0).Rows(0).Item("NbPassage")
    End Function

    Public Shared Sub GetTarif(ByVal _Hote_Id As Integer,
                               ByVal _Lecteur_Id As Integer,
                               ByRef _Prix_Montant As Integer)
        ' Convenience overload for callers that only need the amount; the tariff number and label
        ' are computed and then dropped.
        Dim _Tarif_Lib As String = ""
        Dim _Tarif_Num_Tarif As Integer
        GetTarif(_Hote_Id, _Lecteur_Id, _Tarif_Num_Tarif, _Tarif_Lib, _Prix_Montant)
    End Sub

    ' -------------------------------------------------------------------------------------
    ' Récupère le tarif d'un hôte sur un lecteur, sinon celui de ses groupes
    ' -------------------------------------------------------------------------------------
    Public Shared Sub GetTarif(ByVal _Hote_Id As Integer,
                               ByVal _Lecteur_Id As Integer,
                               ByRef _Tarif_Num_Tarif As Integer,
                               ByRef _Tarif_Lib As String,
                               ByRef _Prix_Montant As Integer)
        ' Looks for a tariff set on this host for this reader first, and falls back to tariffs set
        ' on any of the host's groups for the reader. When several group tariffs match, the lowest
        ' price is chosen. When nothing matches or a query fails, the outputs keep -1, "" and 0.
        ' SavePassage skips the journal entries when the tariff number is -1.
        Dim _DS As New DataSet
        Dim Requete As String

        ' The defaults are set before any query, so every Exit Sub below leaves the outputs in a
        ' known state.
        _Tarif_Num_Tarif = -1
        _Tarif_Lib = ""
        _Prix_Montant = 0

        ' Tarif associé directement à l'hôte 
        Requete = "SELECT * "
        Requete &= "FROM TSC_Tarif "
        Requete &= "	INNER JOIN TSC_Prix ON TSC_Tarif.Tarif_Id = TSC_Prix.Tarif_Id "
        ' The direct query has no ORDER BY, so if several tariffs link this host to the reader,
        ' the row order the database returns decides which one is used.
        Requete &= " INNER JOIN ACC_HoteLecteur ON TSC_Tarif.Tarif_Id = ACC_HoteLecteur.Tarif_Id "
        Requete &= "WHERE ACC_HoteLecteur.Hote_Id = " & _Hote_Id & " "
        Requete &= "	AND ACC_HoteLecteur.Lecteur_Id = " & _Lecteur_Id & " "
        If Not Variables.BDD.ExecuteSelect(Requete,
                                           "Liste",
                                           _DS) Then
            MessageBox.Show(Variables.BDD.ErrorMessage,
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Sinon tarif associé aux groupes de l'hôte 
        If _DS.Tables(0).Rows.Count = 0 Then
            ' A fresh DataSet is created so the fallback result becomes Tables(0) instead of being
            ' added next to the empty direct result.
            _DS = New DataSet
            Requete = "SELECT * "
            Requete &= "FROM TSC_Tarif "
            Requete &= "	INNER JOIN TSC_Prix ON TSC_Tarif.Tarif_Id = TSC_Prix.Tarif_Id "
            Requete &= " INNER JOIN ACC_GroupeLecteur ON TSC_Tarif.Tarif_Id = ACC_GroupeLecteur.Tarif_Id "
            Requete &= " INNER JOIN TSF_Groupe ON ACC_GroupeLecteur.Groupe_Id = TSF_Groupe.Groupe_Id "
            Requete &= " INNER JOIN TSF_GroupeHote ON TSF_Groupe.Groupe_Id = TSF_GroupeHote.Groupe_Id "
            Requete &= "WHERE TSF_GroupeHote.Hote_Id = " & _Hote_Id & " "
            Requete &= "	AND ACC_GroupeLecteur.Lecteur_Id = " & _Lecteur_Id & " "
            ' The ascending price order puts the cheapest group tariff in Rows(0), which is the
            ' row read below.
            Requete &= "ORDER BY TSC_Prix.Prix_Montant "
            If Not Variables.BDD.ExecuteSelect(Requete,
                                               "Liste",
                                               _DS) Then
                MessageBox.Show(Variables.BDD.ErrorMessage,
                                Application.ProductName,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        If _DS.Tables(0).Rows.Count > 0 Then
            ' A matched tariff with a null number gives 0, not -1, so it still counts as a tariff
            ' when SavePassage tests for -1.
            _Tarif_Num_Tarif = Convert.SiDbNull(_DS.Tables(0).Rows(0).Item("Tarif_Num_Tarif"), Convert.RetourDbNull.Zero)
            _Tarif_Lib = Convert.SiDbNull(_DS.Tables(0).Rows(0).Item("Tarif_Lib"), Convert.RetourDbNull.ChaineVide)
            _Prix_Montant = Convert.SiDbNull(_DS.Tables(0).Rows(0).Item("Prix_Montant"), Convert.RetourDbNull.Zero)
        End If
    End Sub

    ' -------------------------------------------------------------------------------------
    ' Renvoyer l'identifiant du lecteur d'une adresse donnée, -1 si inconnu 
    ' -------------------------------------------------------------------------------------
    Public Shared Function GetLecteurId(ByVal _AdressePic As Integer) As Integer
        ' Returns the reader id for a PIC address, or -1 when no reader has it. A query failure
        ' returns 0, so callers cannot tell 0 from a failed lookup.
        Dim _DS As New DataSet
        Dim Requete As String

        Requete = "SELECT Lecteur_Id "
        Requete &= " FROM ACC_Lecteur "
        Requete &= " WHERE Lecteur_Adr_Pic = " & _AdressePic
        If Not Variables.BDD.ExecuteSelect(Requete,
                                           "Lecteur",
                                           _DS) Then
            MessageBox.Show(Variables.BDD.ErrorMessage,
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            Return 0
        End If

        If _DS.Tables("Lecteur").Rows.Count > 0 Then
            ' If several readers share the address, the first row returned is used.
            Return _DS.Tables("Lecteur").Rows(0).Item("Lecteur_Id")
        End If

        Return -1
    End Function


    '' -------------------------------------------------------------------------------------
    '' Renvoi vrai si le passage est authorisé entre un Hote et un Lecteur donné
    '' -------------------------------------------------------------------------------------
    Public Shared Function IsAccesPermisAcces(ByVal _Hote_Id As Integer,
                                              ByVal _Etab_Id As Integer,
                                              ByVal _Jour As Date,
                                              ByVal _Lecteur_Id As Integer) As Boolean
        ' Runs the checks without a report: the first failing check returns False and no summary
        ' line is written.
        Return Acces.IsAccesPermisAcces(_Hote_Id,
                                        _Etab_Id,
                                        _Jour,
                                        _Lecteur_Id,
                                        False)
    End Function

    ' -------------------------------------------------------------------------------------
    ' Renvoi vrai si le passage est authorisé entre un Hote et un Lecteur donné, 
    '   le paramétre WithRapport active ou non l'insertion des rapports
    ' -------------------------------------------------------------------------------------
    Public Shared Function IsAccesPermisAcces(ByVal _Hote_Id As Integer,
                                              ByVal _Etab_Id As Integer,
                                              ByVal _Jour As Date,
                                              ByVal _Lecteur_Id As Integer,
                                              ByVal _WithRapport As Boolean) As Boolean
        ' Contrôle de présence sur le lecteur au regard de la présence au restaurantScolaire 
        Dim _AccesValid As Boolean
        ' Counts failed checks in _Cpt1 when a report is requested; otherwise it returns at the
        ' first decision. If the reader is not assigned to the host, nothing else is checked. A
        ' host with a card pass skips every other check. For other hosts, the profile bits decide
        ' whether the time grids apply and which departure and return flags go to Data.IsPresent.
        ' Opposition and quota follow. In report mode the final summary is Ok only when _Cpt1 is
        ' 0.
        Dim _Cpt1 As Integer
        Dim _Profil_Depart As Integer
        Dim _Profil_Retour As Integer

        '1. Controle si le hote est autoriser à effectuer le passage 
        If Acces.IsLecteurAutorise(_Hote_Id,
                                   _Jour,
                                   _Lecteur_Id) = False Then

            ' Ajout du rapport 
            If _WithRapport = False Then
                Return False
            End If

            ' Because the next branch is an ElseIf, an unassigned reader is the only failure
            ' recorded, and the summary becomes Ko.
            Variables.Rapport.Add(rmErreur.GetString("LecteurAssocieHoteKo"),
                                  Drawing.Color.Red)
            _Cpt1 += 1

        ElseIf (Data.IsCartePass(_Hote_Id) = False) Then

            Dim Requete As String
            Dim _DsHote As DataSet

            ' Récupération de tout les bits du profil 
            Requete = "SELECT HoteProfil_Acces "

            ' Rows(0) is read without checking the row count, so every host that reaches this
            ' point needs a TSF_HoteProfil row.
            Requete += "FROM TSF_HoteProfil "

            Requete += "WHERE Hote_Id = " & _Hote_Id & " "

            ' Ouverture du DataReader 
            _DsHote = New DataSet
            If Not Variables.BDD.ExecuteSelect(Requete,
                                               "Liste",
                                               _DsHote) Then
                MessageBox.Show(Variables.BDD.ErrorMessage,
                                Application.ProductName,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
                Return False
            End If

            '2. Controle le profil d'accés 
            ' Ici plusieurs troits possibles 
            ' . interdire tout les passages m
            ' . autoriser les passages par carte 
            If _
                IsDBNull(_DsHote.Tables(0).Rows(0).Item("HoteProfil_Acces")) OrElse
                IsBitTrue(CInt(_DsHote.Tables(0).Rows(0).Item("HoteProfil_Acces")),
                          HoteAutorisationAcces.Carte) = False Then

                ' Time grids apply only when the profile is null or its Carte bit is clear.
                ' IsInPlageHoraire adds its own report lines before this count increases.
                If Acces.IsInPlageHoraire(_Hote_Id,
                                          _Jour,
                                          _Lecteur_Id,
                                          _WithRapport) = False Then

                    ' Ajout du rapport 
                    If _WithRapport = False Then
                        Return False
                    End If

                    _Cpt1 += 1

                End If

            End If

            '3. Retourner si le profil est/était hébergé
            If Not IsDBNull(_DsHote.Tables(0).Rows(0).Item("HoteProfil_Acces")) AndAlso
               IsBitTrue(CInt(_DsHote.Tables(0).Rows(0).Item("HoteProfil_Acces")), HoteAutorisationAcces.SansHeberge) = True Then
                ' SansHeberge set gives 0; a null profile or a clear bit gives 1. Example: only
                ' Heberge set gives _Profil_Depart 1 and _Profil_Retour 0.
                _Profil_Depart = 0
            Else
                _Profil_Depart = 1
            End If

            '4. Retourner si le profil est non hébergé
            If Not IsDBNull(_DsHote.Tables(0).Rows(0).Item("HoteProfil_Acces")) AndAlso
               IsBitTrue(CInt(_DsHote.Tables(0).Rows(0).Item("HoteProfil_Acces")), HoteAutorisationAcces.Heberge) = True Then
                ' Same rule with the Heberge bit: set gives 0, and a null profile or a clear bit
                ' gives 1.
                _Profil_Retour = 0
            Else
                _Profil_Retour = 1
            End If


            ' Contrôle de l'état de présence 
            _AccesValid = Data.IsPresent(_Hote_Id,
                                         _Etab_Id,
                                         _Jour,
                                         _Profil_Depart,
                                         _Profil_Retour,
                                         True)

            ' Ajout du rapport 
            If _WithRapport = True Then
                ' In report mode a failed presence check is counted, and the remaining checks
                ' still run so that their failures also reach the report.
                If _AccesValid = False Then
                    _Cpt1 += 1
                End If

            Else
                ' Renvoi de la valeur 
                Return _AccesValid

                ' End if 
            End If

            ' Vérifie si le passage est en Opposition 
            If Data.IsInOpposition(_Hote_Id,
                                   _Jour,
                                   Appli.Acces,
                                   Usage.Acces,
                                   _Lecteur_Id) = True Then
                ' Without a report, presence has already returned a result above, so opposition
                ' and quota are only evaluated in report mode.
                If _WithRapport = False Then
                    Return False
                End If
                _Cpt1 += 1

                ' End if 
            End If

            ' Vérifie si le quota a été dépassé 
            If Journal.IsQuotaOK(_Hote_Id,
                                 _Jour,
                                 Appli.Acces,
                                 Usage.Acces,
                                 _Lecteur_Id) = False Then
                If _WithRapport = False Then
                    Return False
                End If
                _Cpt1 += 1

            End If

        End If

        ' Retourne que l'accés est Ok si on n'a pas voulu les rapports 
        If Not _WithRapport Then
            ' In non-report mode only card-pass hosts get here, because the other two branches
            ' have already returned.
            Return True
        End If

        ' Ajout du rapport 
        If _Cpt1 = 0 Then
            ' The summary line is written in bold on top of the per-check lines, green for Ok and
            ' red for Ko.
            Variables.Rapport.Add(rmErreur.GetString("AccesPermisAccesOk"),
                                  Drawing.Color.Green,
                                  Drawing.FontStyle.Bold)
            Return True
        Else
            Variables.Rapport.Add(rmErreur.GetString("AccesPermisAccesKo"),
                                  Drawing.Color.Red,
                                  Drawing.FontStyle.Bold)
            Return False
        End If

    End Function

    ' -------------------------------------------------------------------------------------
    ' Renvoyer FALSE si le bouton poussoir n'est pas utilisé sur le lecteur donné 
    ' -------------------------------------------------------------------------------------
    Public Shared Function IsBoutonPoussoirActif(ByVal _Jour As Date,
                                                   ByVal _AdressePic As Integer) As Boolean
        ' Tells whether the push button is enabled right now for the reader at this PIC address.
        ' An inactive reader gives False. Otherwise the answer comes from the day's push-button
        ' grid at the 15-minute slot of _Jour. An unknown address or a failed query leaves the
        ' function through Exit Function, which returns the default False.
        Dim _DsLecteur As New DataSet

        Dim Requete, _GrillePouss As String
        Dim _Lecteur As DataRow

        ' Récupère des informations sur le lecteur 
        Requete = "SELECT * "
        Requete += "FROM ACC_Lecteur "
        Requete += "WHERE lecteur_adr_pic = " & _AdressePic & " "
        If Not Variables.BDD.ExecuteSelect(Requete,
                                           "Lecteur",
                                           _DsLecteur) Then
            MessageBox.Show(Variables.BDD.ErrorMessage,
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            ' Exit Function in a Boolean function returns False.
            Exit Function

            ' End if 
        End If
        If Not _DsLecteur.Tables("Lecteur").Rows.Count > 0 Then Exit Function

        _Lecteur = _DsLecteur.Tables("Lecteur").Rows(0)

        ' Contrôle si lecteur actif 
        If Not _Lecteur.Item("Lecteur_Actif") Then Return False

        '2. Contrôle en fonction des grilles 
        _GrillePouss = ""
        ' The Select covers all seven days, so _GrillePouss always receives that day's column.
        Select Case _Jour.DayOfWeek
            Case DayOfWeek.Monday
                _GrillePouss = _Lecteur.Item("Lecteur_Pouss_Lun")

            Case DayOfWeek.Tuesday
                _GrillePouss = _Lecteur.Item("Lecteur_Pouss_Mar")

            Case DayOfWeek.Wednesday
                _GrillePouss = _Lecteur.Item("Lecteur_Pouss_Mer")

            Case DayOfWeek.Thursday
                _GrillePouss = _Lecteur.Item("Lecteur_Pouss_Jeu")

            Case DayOfWeek.Friday
                _GrillePouss = _Lecteur.Item("Lecteur_Pouss_Ven")

            Case DayOfWeek.Saturday
                _GrillePouss = _Lecteur.Item("Lecteur_Pouss_Sam")

            Case DayOfWeek.Sunday
                _GrillePouss = _Lecteur.Item("Lecteur_Pouss_Dim")
        End Select

        ' The slot index comes from GetNumMinute with a 15-minute step, the same call every grid
        ' check in this class uses.
        Return IsBitTrue(_GrillePouss,
                         VELRELIA.DateTime.DateTime.GetNumMinute(_Jour, 15, Date.MinValue))
    End Function

    ' -------------------------------------------------------------------------------------
    ' Renvoyer FALSE si le contrôle annexe n'est pas utilisé sur le lecteur donné 
    ' -------------------------------------------------------------------------------------
    Public Shared Function IsControleAnnexeActif(ByVal _Jour As Date,
                                                   ByVal _AdressePic As Integer) As Boolean
        ' Same lookup as IsBoutonPoussoirActif with the Timer grids, plus a holiday rule. Unless
        ' Lecteur_Timer_IgnoreVacances is set, a holiday day reported by Data.IsJourVacances turns
        ' the control off. An unknown address or a failed query returns the default False.
        Dim _DsLecteur As New DataSet

        Dim Requete, _GrilleTimer As String
        Dim _Lecteur As DataRow

        ' Récupère des informations sur le lecteur 
        Requete = "SELECT * "
        Requete += "FROM ACC_Lecteur "
        Requete += "WHERE lecteur_adr_pic = " & _AdressePic & " "
        If Not Variables.BDD.ExecuteSelect(Requete,
                                           "Lecteur",
                                           _DsLecteur) Then
            MessageBox.Show(Variables.BDD.ErrorMessage,
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            Exit Function

            ' End if 
        End If
        If Not _DsLecteur.Tables("Lecteur").Rows.Count > 0 Then Exit Function

        _Lecteur = _DsLecteur.Tables("Lecteur").Rows(0)

        ' Contrôle si lecteur actif 
        If Not _Lecteur.Item("Lecteur_Actif") Then Return False

        '2. Contrôle si vacances 
        If Not _Lecteur.Item("Lecteur_Timer_IgnoreVacances") AndAlso
                Data.IsJourVacances(1, _Jour) Then
            Return False
        End If

        '3. Contrôle en fonction des grilles 
        _GrilleTimer = ""
        Select Case _Jour.DayOfWeek
            Case DayOfWeek.Monday
                _GrilleTimer = _Lecteur.Item("Lecteur_Timer_Lun")

            Case DayOfWeek.Tuesday
                _GrilleTimer = _Lecteur.Item("Lecteur_Timer_Mar")

            Case DayOfWeek.Wednesday
                _GrilleTimer = _Lecteur.Item("Lecteur_Timer_Mer")

            Case DayOfWeek.Thursday
                _GrilleTimer = _Lecteur.Item("Lecteur_Timer_Jeu")

            Case DayOfWeek.Friday
                _GrilleTimer = _Lecteur.Item("Lecteur_Timer_Ven")

            Case DayOfWeek.Saturday
                _GrilleTimer = _Lecteur.Item("Lecteur_Timer_Sam")

            Case DayOfWeek.Sunday
                _GrilleTimer = _Lecteur.Item("Lecteur_Timer_Dim")
        End Select

        ' The answer comes from the Timer grid of the weekday at the current 15-minute slot.
        Return IsBitTrue(_GrilleTimer,
                         VELRELIA.DateTime.DateTime.GetNumMinute(_Jour, 15, Date.MinValue))
    End Function

    Public Shared Function IsInPlageHoraire(ByVal _Hote_Id As Integer,
                                            ByVal _Jour As Date,
                                            ByVal _Lecteur_Id As Integer) As Boolean
        ' Without a report the first failed check returns False, although the failure lines below
        ' are still added to Variables.Rapport.
        Return Acces.IsInPlageHoraire(_Hote_Id,
                                      _Jour,
                                      _Lecteur_Id,
                                      False)
    End Function

    '-------------------------------------------------------------------------------------
    ' Renvoyer FALSE si l'hôte ne peut pas passer sur le lecteur donné au regard des grilles 
    ' Lecteur et Hote. Cette fonction prend en compte le paramétre Actif du lecteur 
    '-------------------------------------------------------------------------------------
    Public Shared Function IsInPlageHoraire(ByVal _Hote_Id As Integer,
                                            ByVal _Jour As Date,
                                            ByVal _Lecteur_Id As Integer,
                                            ByVal _WithRapport As Boolean) As Boolean
        ' Checks two layers. First, the reader must be active and its own day grid must have the
        ' current slot set. Second, at least one host assignment valid on _Jour must have that
        ' slot set in its day grid. In report mode, reader failures are counted in _Cpt and a
        ' matching host grid returns _Cpt = 0. With no matching host grid the result is False in
        ' both modes. A reader id with no row skips the first layer.
        Dim _Cpt As Integer

        Dim _DsLecteur, _DsHoteLecteur As New DataSet
        Dim Requete, _GrillePH As String
        Dim _Lecteur, _HoteLecteur As DataRow

        ' Récupère des informations sur le lecteur 
        Requete = "SELECT * "
        Requete += "FROM ACC_Lecteur "
        Requete += "WHERE Lecteur_Id = " & _Lecteur_Id & " "
        If Not Variables.BDD.ExecuteSelect(Requete,
                                           "Lecteur",
                                           _DsLecteur) Then
            MessageBox.Show(Variables.BDD.ErrorMessage,
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            Exit Function

            ' End if 
        End If
        ' _GrillePH is reused for each host row below, so it is reassigned on every pass.
        _GrillePH = ""
        If _DsLecteur.Tables("Lecteur").Rows.Count > 0 Then
            _Lecteur = _DsLecteur.Tables("Lecteur").Rows(0)

            ' Check: Actif 
            If Not _Lecteur.Item("Lecteur_Actif") Then
                ' This line is added before _WithRapport is tested, so it appears in both modes.
                Variables.Rapport.Add(rmErreur.GetString("LecteurActifKo"),
                                      Drawing.Color.Red)
                If _WithRapport = False Then
                    Return False
                Else
                    _Cpt += 1

                    ' End if 
                End If
            End If

            '1. Contrôle en fonction des grilles 
            Select Case _Jour.DayOfWeek
                Case DayOfWeek.Monday
                    _GrillePH = _Lecteur.Item("Lecteur_Grille_Lun")

                Case DayOfWeek.Tuesday
                    _GrillePH = _Lecteur.Item("Lecteur_Grille_Mar")

                Case DayOfWeek.Wednesday
                    _GrillePH = _Lecteur.Item("Lecteur_Grille_Mer")

                Case DayOfWeek.Thursday
                    _GrillePH = _Lecteur.Item("Lecteur_Grille_Jeu")

                Case DayOfWeek.Friday
                    _GrillePH = _Lecteur.Item("Lecteur_Grille_Ven")

                Case DayOfWeek.Saturday
                    _GrillePH = _Lecteur.Item("Lecteur_Grille_Sam")

                Case DayOfWeek.Sunday
                    _GrillePH = _Lecteur.Item("Lecteur_Grille_Dim")
            End Select

            ' A closed reader slot refuses the passage even if a host grid allows it.
            If Not IsBitTrue(_GrillePH,
                             VELRELIA.DateTime.DateTime.GetNumMinute(_Jour, 15, Date.MinValue)) Then
                Variables.Rapport.Add(rmErreur.GetString("PHLecteurKo"),
                                      Drawing.Color.Red)
                If _WithRapport = False Then
                    Return False
                Else
                    _Cpt += 1

                    ' End if 
                End If

            End If

        End If

        '2. Contrôle en fonction des grilles Hôte (normal et exceptionnel)
        Requete = "SELECT * "
        Requete += "FROM HoteLecteur "
        Requete += "WHERE Hote_Id = " & _Hote_Id & " "
        Requete += "	AND Lecteur_Id = " & _Lecteur_Id & " "
        ' An assignment is valid when Debut is null or on or before _Jour, and Fin is null or
        ' strictly after _Jour. A row whose Fin equals _Jour is already excluded.
        ' IsLecteurAutorise uses the same window.
        Requete += "	AND (Debut IS Null "
        Requete += "		OR Debut <= " & Convert.ToDateBDD(_Jour) & ") "
        Requete += "	AND (Fin IS Null "
        Requete += "		OR Fin > " & Convert.ToDateBDD(_Jour) & ") "

        If Not Variables.BDD.ExecuteSelect(Requete,
                                           "Liste",
                                           _DsHoteLecteur) Then
            MessageBox.Show(Variables.BDD.ErrorMessage,
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            Exit Function
        End If

        If (_DsHoteLecteur.Tables("Liste").Rows.Count > 0) Then

            ' One valid assignment with the slot set is enough. Rows are tried in order until one
            ' matches.
            For Each _HoteLecteur In _DsHoteLecteur.Tables("Liste").Rows

                Select Case _Jour.DayOfWeek
                    Case DayOfWeek.Monday
                        _GrillePH = _HoteLecteur.Item("Grille_Lun")

                    Case DayOfWeek.Tuesday
                        _GrillePH = _HoteLecteur.Item("Grille_Mar")

                    Case DayOfWeek.Wednesday
                        _GrillePH = _HoteLecteur.Item("Grille_Mer")

                    Case DayOfWeek.Thursday
                        _GrillePH = _HoteLecteur.Item("Grille_Jeu")

                    Case DayOfWeek.Friday
                        _GrillePH = _HoteLecteur.Item("Grille_Ven")

                    Case DayOfWeek.Saturday
                        _GrillePH = _HoteLecteur.Item("Grille_Sam")

                    Case DayOfWeek.Sunday
                        _GrillePH = _HoteLecteur.Item("Grille_Dim")
                End Select

                If IsBitTrue(_GrillePH,
                             VELRELIA.DateTime.DateTime.GetNumMinute(_Jour, 15, Date.MinValue)) Then
                    If _WithRapport Then
                        ' In report mode, a host grid match still fails if the reader layer
                        ' counted a failure.
                        Return (_Cpt = 0)
                    Else
                        Return True

                        ' End if 
                    End If
                End If
            Next

            ' Valid assignments exist but none has the current slot set.
            Variables.Rapport.Add(rmErreur.GetString("PHHoteKo"),
                                  Drawing.Color.Red)
            Return False
        Else
            ' No assignment is valid on _Jour, so the host cannot pass at any time.
            Variables.Rapport.Add(rmErreur.GetString("PHHoteKo"),
                                  Drawing.Color.Red)
            Return False

            ' End if 
        End If

    End Function

    Public Shared Function IsLecteurAutorise(ByVal _Hote_Id As Integer,
                                                 ByVal _Jour As Date,
                                                 ByVal _Lecteur_Id As Integer) As Boolean
        ' True when the host has at least one assignment to the reader valid on _Jour, using the
        ' same Debut/Fin window as IsInPlageHoraire. Time grids are not looked at here. A query
        ' failure returns False.
        Dim _Ds As New DataSet

        Dim Requete As String

        ' Contrôle si le hote est autorisé à passer sur ce lecteur 
        Requete = "SELECT * "
        Requete += "FROM HoteLecteur "
        Requete += "WHERE Hote_Id = " & _Hote_Id & " "
        Requete += "	AND Lecteur_Id = " & _Lecteur_Id & " "
        Requete += "	AND (Debut IS Null "
        Requete += "		OR Debut <= " & Convert.ToDateBDD(_Jour) & ") "
        Requete += "	AND (Fin IS Null "
        Requete += "		OR Fin > " & Convert.ToDateBDD(_Jour) & ") "
        If Not Variables.BDD.ExecuteSelect(Requete,
                                           "Liste",
                                           _Ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage,
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            Return False
        End If

        Return (_Ds.Tables(0).Rows.Count > 0)
    End Function

    ' -------------------------------------------------------------------------------------
    ' Renvoyer TRUE si le lecteur peut fonctionner en statut libre. 
    ' -------------------------------------------------------------------------------------
    Public Shared Function IsLecteurLibre(ByVal _AdressePic As Integer) As Boolean
        ' True only when the reader at this PIC address exists and its Lecteur_Libre column is
        ' true. AndAlso makes sure Rows(0) is read only when a row exists. A query failure returns
        ' False.
        Dim _DsLecteur As New DataSet

        Dim Requete As String

        ' Récupère des informations sur le lecteur 
        Requete = "SELECT * "
        Requete += "FROM ACC_Lecteur "
        Requete += "WHERE lecteur_adr_pic = " & _AdressePic & " "
        If Not Variables.BDD.ExecuteSelect(Requete,
                                           "Lecteur",
                                           _DsLecteur) Then
            MessageBox.Show(Variables.BDD.ErrorMessage,
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            Return False
        End If

        Return (_DsLecteur.Tables("Lecteur").Rows.Count > 0) AndAlso
               _DsLecteur.Tables("Lecteur").Rows(0).Item("Lecteur_Libre")
    End Function

    Public Shared Function IsCartePasse(ByVal _HoteProfil_Acces As Integer) As Boolean
        ' Same Carte bit test that IsAccesPermisAcces applies to HoteProfil_Acces.
        Return IsBitTrue(_HoteProfil_Acces, HoteAutorisationAcces.Carte)
    End Function

    Public Shared Function GetRegroupementName(ByVal Lecteur_Id As Integer) As String
        ' Returns the label of the first grouping that contains the reader, or "" when the reader
        ' belongs to none.
        Dim _DS As New DataSet

        Dim Requete As String

        Requete = " SELECT Regroupement_Lib "

        Requete += " FROM ACC_RegroupementLecteur"
        Requete += " INNER JOIN ACC_Regroupement ON ACC_RegroupementLecteur.Regroupement_Id = ACC_Regroupement.Regroupement_Id"
        Requete += "   WHERE Lecteur_Id = " & Lecteur_Id

        If Not Variables.BDD.ExecuteSelect(Requete,
                                           "Regroupement",
                                           _DS) Then
            MessageBox.Show(Variables.BDD.ErrorMessage,
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            Return False
        End If

        If (_DS.Tables(0).Rows.Count > 0) Then
            Return _DS.Tables(0).Rows(0).Item("Regroupement_Lib")

        Else
            ' If the "Lecteur_Id" doesn't belong to a "Regroupement" 
            Return ""

            ' End if 
        End If

    End Function

    Public Shared Function IsPresentMaxAtteint(ByVal Lecteur_Id As Integer,
                                                   ByRef Action_OnPresentMax As ActionPresentMax,
                                                   ByRef AdrPic_OnPresentMax As Integer) As Boolean
        ' True when a grouping containing the reader has Regroupement_NbPresent at or above
        ' Regroupement_PresentMax. In that case the grouping's configured action is copied from
        ' the first such row. Example: PresentMax 50 with 50 present returns True; with 49
        ' present, no row matches and the result is False. A query failure returns False after the
        ' message.
        Dim _DS As New DataSet

        Dim Requete As String

        Requete = " SELECT Lecteur_Id , ACC_RegroupementLecteur.Regroupement_Id, Regroupement_PresentMax, Regroupement_NbPresent, Regroupement_ActionPresentMax, Regroupement_Adr_Pic"

        Requete += " FROM ACC_RegroupementLecteur"
        Requete += " INNER JOIN ACC_Regroupement ON ACC_RegroupementLecteur.Regroupement_Id = ACC_Regroupement.Regroupement_Id"
        Requete += "   WHERE Lecteur_Id = " & Lecteur_Id

        ' The capacity test is done in SQL, so only groupings that are already full come back.
        Requete += " AND Regroupement_NbPresent >= Regroupement_PresentMax"

        If Not Variables.BDD.ExecuteSelect(Requete,
                                           "Regroupement",
                                           _DS) Then
            MessageBox.Show(Variables.BDD.ErrorMessage,
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            Return False
        End If

        If (_DS.Tables(0).Rows.Count > 0) Then
            ' If we are in this case, the following requirements have been met: 
            ' -> The "Lecteur_Id" belongs to a "Regroupement" 
            ' -> The number of present people of the "Regroupement" is greater than or equal to the maximum number of present people 

            ' Update the action that should be done 
            Action_OnPresentMax = _DS.Tables(0).Rows(0).Item("Regroupement_ActionPresentMax")

            Return True

        Else
            ' If the "Lecteur_Id" doesn't belong to a "Regroupement", we need step 2. 
            Return False

            ' End if 
        End If

    End Function


    ''' <summary>
    ''' Joins the Lecteur_Id values of the rows with commas. Example: rows with ids 3, 7 and 12 give
    ''' "3,7,12"; an empty array gives "".
    ''' </summary>
    Private Function GetListeLecteur(ByVal rows As DataRow()) As String
        Dim i As Integer
        Dim _Liste As String

        _Liste = ""
        For i = 0 To rows.Length - 1
            ' The comma is added before each id except the first, so there is never a leading or
            ' trailing comma.
            If _Liste <> "" Then _Liste &= ","
            _Liste &= rows(i).Item("Lecteur_Id")
        Next

        Return _Liste
    End Function

#End Region


    Public Shared Function DeletePassage(ByVal _NumSerie As String,
                                         ByVal _Hote_Id As Integer,
                                         ByVal _Lecteur_Id As Integer,
                                         ByVal _Date_Passage As Date,
                                         ByVal _Etab_Id As Integer) As Boolean
        ' Removes a passage only when Journal.IsModifiable accepts its date for the establishment.
        ' The order is: lower presence, delete the journal rows, delete the passage row, then log
        ' an event and report Ok. A non-modifiable date and a failed delete both end at
        ' ErrorHandler, which reports Ko and returns False.
        Dim _Requete As String

        ' Vérifier que le mouvement est modifiable (Date) 
        If Journal.IsModifiable(_Date_Passage, _Etab_Id) = True Then

            ' The presence step with -1 reverses the +1 that SavePassage applied. Through the
            ' reader type, this gives -1 on an entry reader and +1 on an exit reader.
            _Requete = ""

            ' Supprimer la présence 
            AjoutSuppressionPresence(_Lecteur_Id, -1)

            ' Supprimer les déplacements 
            _Requete = "DELETE "

            _Requete &= " FROM TSC_Journal "
            ' Serial number plus host matches both journal rows that SavePassage writes for one
            ' passage, the credit and the debit, so both are removed together.
            _Requete &= " WHERE Journal_Num_Serie = " & ToTxtBDD(_NumSerie)
            _Requete &= " AND Hote_Id = " & _Hote_Id
            If Variables.BDD.ExecuteDelete(_Requete,
                                           False) = False Then GoTo ErrorHandler


            ' Supprimer le passage 
            _Requete = "DELETE "

            _Requete &= " FROM ACC_Passage "
            ' The same serial and host keys select the passage row. SavePassage stores these two
            ' keys on the passage row and on both journal rows.
            _Requete &= " WHERE Passage_Num_Serie = " & ToTxtBDD(_NumSerie)
            _Requete &= " AND Hote_Id = " & _Hote_Id

            If Variables.BDD.ExecuteDelete(_Requete,
                                           False) = False Then GoTo ErrorHandler


            ' Créer un événement de suppression 
            Evenement.SetEvenFiche(_Hote_Id,
                                   Acte.Acces,
                                   "Suppression d'un passage du " & _Date_Passage.ToShortDateString)

            ' Add a Report "Suppression réussie" (Date) 
            Variables.Rapport.Add(rmErreur.GetString("SupprPassageAccesOk") & " (" & _Date_Passage.ToString & ")")

            Return True

        End If

' Reached by falling through when the date is not modifiable, or by GoTo when a delete fails; the
' report line is the same in both cases.
ErrorHandler:
        ' Add a Report "Suppression impossible dans une journée clôturée, contacter le directeur de l'établissement" 
        Variables.Rapport.Add(rmErreur.GetString("SupprPassageAccesKo") & " (" & _Date_Passage.ToString & ")",
                              System.Drawing.Color.Red)
        Return False

    End Function

    Public Shared Function SavePassage(ByVal _Hote_Id As Integer,
                                       ByVal _Acte As Acte,
                                       ByVal _Usage As Usage,
                                       ByVal _Prix_Montant As Integer,
                                       ByVal _Date_Passage As Date,
                                       ByVal _Hote_Mode As Mode,
                                       ByVal _Regime_Id As Integer,
                                       ByVal _Lecteur_Id As Integer,
                                       ByVal _Passage_Remote As Boolean,
                                       ByVal _Compte_Id4 As Integer,
                                       ByVal _Compte_Id7 As Integer,
                                       ByVal _Solde As Integer,
                                       ByVal _Tarif_Num_Tarif As String,
                                       ByVal _Tarif_Lib As String,
                                       ByVal _Anomalie As Long,
                                       ByVal _Detail As String,
                                       ByVal _Local As Boolean,
                                       ByVal _NumSerie As String) As Boolean

        ' Uses the shared connection and shows error messages; callers with their own BddNpgsql
        ' use the full overload.
        Return Acces.SavePassage(Variables.BDD, True,
                                 _Hote_Id,
                                 _Acte,
                                 _Usage,
                                 _Prix_Montant,
                                 _Date_Passage,
                                 _Hote_Mode,
                                 _Regime_Id,
                                 _Lecteur_Id,
                                 _Passage_Remote,
                                 _Compte_Id4,
                                 _Compte_Id7,
                                 _Solde,
                                 _Tarif_Num_Tarif,
                                 _Tarif_Lib,
                                 _Anomalie,
                                 _Detail,
                                 _Local,
                                 _NumSerie)
    End Function

    ''' <summary>
    ''' Records an accepted passage. When a tariff applies (number not -1), it takes the next piece
    ''' number and writes two TSC_Journal rows with that number: a credit on account 7 and a debit
    ''' on account 4 holding the balance before the charge. It then inserts the ACC_Passage row and
    ''' raises presence by 1. Amounts are in hundredths: a price of 350 and a balance of 1000 are
    ''' reported as (3.5) and (10 - 3.5). Any failure returns False, with a message only if
    ''' _MessageErreur is set.
    ''' </summary>
    Public Shared Function SavePassage(ByVal _BDD As BddNpgsql,
                                       ByVal _MessageErreur As Boolean,
                                       ByVal _Hote_Id As Integer,
                                       ByVal _Acte As Acte,
                                       ByVal _Usage As Usage,
                                       ByVal _Prix_Montant As Integer,
                                       ByVal _Date_Passage As Date,
                                       ByVal _Hote_Mode As Mode,
                                       ByVal _Regime_Id As Integer,
                                       ByVal _Lecteur_Id As Integer,
                                       ByVal _Passage_Remote As Boolean,
                                       ByVal _Compte_Id4 As Integer,
                                       ByVal _Compte_Id7 As Integer,
                                       ByVal _Solde As Integer,
                                       ByVal _Tarif_Num_Tarif As String,
                                       ByVal _Tarif_Lib As String,
                                       ByVal _Anomalie As Long,
                                       ByVal _Detail As String,
                                       ByVal _Local As Boolean,
                                       ByVal _NumSerie As String) As Boolean
        ' Déclaration des variables 
        Dim Requete As String

        ' Ajoute les mouvements: 
        '	- Crédit au compte 7 
        '	- Débit au compte 4 
        If CDbl(_Tarif_Num_Tarif) <> -1 Then
            ' Récupère le prochain piéce dans le cas où l'on a un tarif 
            Dim _DS As New DataSet

            ' NextValeur supplies the piece number that links the credit and debit rows of this
            ' passage.
            If Not _BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')",
                                               _DS,
                                               False) Then
                If _MessageErreur Then
                    MessageBox.Show(_BDD.ErrorMessage,
                                    Application.ProductName,
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Error)
                End If
                Return False
            End If

            ' The first column of the first row is converted implicitly to Integer.
            Dim _Piece As Integer = _DS.Tables(0).Rows(0)(0)


            ' Ajoute le mouvement de crédit au Compte 7 avec son numéro de pièce 
            Requete = "INSERT INTO TSC_Journal "
            Requete &= "(Journal_Id, Hote_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id, Aide_Id, Regime_Id, Journal_Local, Journal_Num_Serie, Journal_Passage_Ok) "
            Requete &= "VALUES ("
            ' The row id is produced by NextId inside the INSERT, so it is not known in this
            ' method.
            Requete &= "NextId('TSC_Journal'), "
            Requete &= _Hote_Id & ", "
            Requete &= ToTxtBDD(Variables.User_Nom) & ", "
            Requete &= _Piece & ", "
            ' The tariff number is inserted without quotes, so it must be numeric text.
            Requete &= _Tarif_Num_Tarif & ", "
            Requete &= ToTxtBDD(_Tarif_Lib) & ", "
            Requete &= _Usage & ", "
            ' The credit row carries the price in Journal_Mnt_Credit and leaves VAT,
            ' balance-before and debit null.
            Requete &= _Prix_Montant & ", "
            Requete &= "Null, "
            Requete &= "Null, "
            Requete &= _Hote_Mode & ", "
            ' An anomaly code of 0 is stored as NULL, not as 0.
            If _Anomalie = 0 Then
                Requete &= "Null, "
            Else
                Requete &= _Anomalie & ", "
            End If
            Requete &= _Acte & ", "
            Requete &= ToTxtBDD(_Detail) & ", "
            Requete &= "Null, "
            ' Journal_Date_Heure is the recording time. Journal_Date_Heure_Action, on the next
            ' line, is the passage time.
            Requete &= ToDateBDD(Now.ToString) & ", "
            Requete &= ToDateBDD(_Date_Passage.ToString) & ", "
            Requete &= _Compte_Id7 & ", "
            Requete &= "Null, "
            ' Regime 0 means none and is stored as NULL.
            If _Regime_Id = 0 Then
                Requete &= "Null, "
            Else
                Requete &= _Regime_Id & ", "
            End If
            ' The Boolean is inserted as its text form True or False.
            Requete &= _Local & ", "
            Requete &= ToTxtBDD(_NumSerie) & ", "
            Requete &= "True "
            Requete &= ")"

            If Not _BDD.ExecuteInsert(Requete,
                                      False) Then
                If _MessageErreur Then
                    MessageBox.Show(_BDD.ErrorMessage,
                                    Application.ProductName,
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Error)
                End If

                ' Le rapport 
                Variables.Rapport.Add(rmErreur.GetString("InsertPassageJournalCpt7Ko") & " (" & _Prix_Montant / 100 & ")",
                                      Drawing.Color.Red)
                Return False
            End If

            ' Le rapport 
            Variables.Rapport.Add(rmErreur.GetString("InsertPassageJournalCpt7Ok") & " (" & _Prix_Montant / 100 & ")")


            ' Ajoute le mouvement de débit au Compte 4 avec son numéro de pièce 
            Requete = "INSERT INTO TSC_Journal "
            Requete &= "(Journal_Id, Hote_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id, Aide_Id, Regime_Id, Journal_Local, Journal_Num_Serie, Journal_Passage_Ok) "
            Requete &= "VALUES ("
            Requete &= "NextId('TSC_Journal'), "
            Requete &= _Hote_Id & ", "
            Requete &= ToTxtBDD(Variables.User_Nom) & ", "
            Requete &= _Piece & ", "
            Requete &= _Tarif_Num_Tarif & ", "
            Requete &= ToTxtBDD(_Tarif_Lib) & ", "
            Requete &= _Usage & ", "
            Requete &= "Null, "
            Requete &= "Null, "
            ' The debit row stores the caller's balance in Journal_Solde_Avant and the price in
            ' Journal_Mnt_Debit.
            Requete &= _Solde & ", "
            Requete &= _Hote_Mode & ", "
            If _Anomalie = 0 Then
                Requete &= "Null, "
            Else
                Requete &= _Anomalie & ", "
            End If
            Requete &= _Acte & ", "
            Requete &= ToTxtBDD(_Detail) & ", "
            Requete &= _Prix_Montant & ", "
            Requete &= ToDateBDD(Now.ToString) & ", "
            Requete &= ToDateBDD(_Date_Passage.ToString) & ", "
            Requete &= _Compte_Id4 & ", "
            Requete &= "Null, "
            If _Regime_Id = 0 Then
                Requete &= "Null, "
            Else
                Requete &= _Regime_Id & ", "
            End If
            Requete &= _Local & ", "
            Requete &= ToTxtBDD(_NumSerie) & ", "
            Requete &= "True "
            Requete &= ")"

            If Not _BDD.ExecuteInsert(Requete,
                                      False) Then
                If _MessageErreur Then
                    MessageBox.Show(_BDD.ErrorMessage,
                                    Application.ProductName,
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Error)
                End If

                ' Le rapport 
                Variables.Rapport.Add(rmErreur.GetString("InsertPassageJournalCpt4Ko") & " (" & _Prix_Montant / 100 & ")",
                                      Drawing.Color.Red)
                Return False
            End If

            ' Le rapport 
            Variables.Rapport.Add(rmErreur.GetString("InsertPassageJournalCpt4Ok") & " (" & _Solde / 100 & " - " & _Prix_Montant / 100 & ")")

        End If

        ' Enregistrer le passage 
        Requete = "INSERT INTO ACC_Passage "
        Requete &= "	(Passage_Id, Hote_Id, Lecteur_Id, Passage_Remote, Passage_Refus, Passage_Date_Heure, Passage_Local, Passage_Num_Serie) "
        Requete &= "VALUES ("
        Requete &= "NextId('ACC_Passage'), "
        Requete &= _Hote_Id & ", "
        Requete &= _Lecteur_Id & ", "
        Requete &= _Passage_Remote & ", "
        ' Passage_Refus False is what MustExit and GetNbPassages filter on, so this row is counted
        ' by both.
        Requete &= "False, "
        Requete &= ToDateBDD(_Date_Passage) & ", "
        Requete &= _Local & ", "
        Requete &= ToTxtBDD(_NumSerie) & " "
        Requete &= ")"

        If Not _BDD.ExecuteInsert(Requete,
                                  False) Then
            If _MessageErreur Then
                MessageBox.Show(_BDD.ErrorMessage,
                                Application.ProductName,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
            End If

            ' Le rapport 
            Variables.Rapport.Add(rmErreur.GetString("InsertPassageAccesKo"),
                                  Drawing.Color.Red)
            Return False
        End If

        ' Presence is raised only after the passage row is stored, so a failed insert leaves the
        ' counters unchanged.
        AjoutSuppressionPresence(_Lecteur_Id, 1)

        ' Le rapport 
        Variables.Rapport.Add(rmErreur.GetString("InsertPassageAccesOk"))

        Return True

    End Function

    Public Shared Function SaveAnomalie(ByVal _Hote_Id As Integer,
                                        ByVal _Lecteur_Id As Integer,
                                        ByVal _Anomalie As Long,
                                        ByVal _Local As Boolean,
                                        ByVal _NumSerie As String) As Boolean

        ' Uses the shared connection and shows error messages.
        Return Acces.SaveAnomalie(Variables.BDD,
                                  True,
                                  _Hote_Id,
                                  _Lecteur_Id,
                                  _Anomalie,
                                  _Local,
                                  _NumSerie)
    End Function

    ''' <summary>
    ''' Records a refused passage in its own transaction: open, begin, insert, commit, close. The
    ''' row has Passage_Refus True and the current time, so the filters used by MustExit and
    ''' GetNbPassages leave it out. Presence counters are not touched. Each failing step returns
    ''' False, with a message only if _MessageErreur is set.
    ''' </summary>
    Public Shared Function SaveAnomalie(ByVal _BDD As BddNpgsql,
                                        ByVal _MessageErreur As Boolean,
                                        ByVal _Hote_Id As Integer,
                                        ByVal _Lecteur_Id As Integer,
                                        ByVal _Anomalie As Long,
                                        ByVal _Local As Boolean,
                                        ByVal _NumSerie As String) As Boolean
        ' Déclaration des variables 
        Dim Requete As String

        ' Ouvre la connexion 
        If Not _BDD.Open Then
            If _MessageErreur Then
                MessageBox.Show(_BDD.ErrorMessage,
                                Application.ProductName,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
            End If

            Return False
        End If

        ' Commence la transction 
        If Not _BDD.BeginTransaction(False) Then
            If _MessageErreur Then
                MessageBox.Show(_BDD.ErrorMessage,
                                Application.ProductName,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
            End If

            Return False
        End If

        ' Enregistrer l'anomalie 
        Requete = "INSERT INTO ACC_Passage "
        Requete &= "	(Passage_Id, Hote_Id, Lecteur_Id, Passage_Remote, Passage_Refus, Passage_Date_Heure, Passage_Local, Passage_Num_Serie) "
        Requete &= "VALUES ("
        Requete &= "NextId('ACC_Passage'), "
        Requete &= _Hote_Id & ", "
        Requete &= _Lecteur_Id & ", "
        ' Passage_Remote is always False for refused passages.
        Requete &= "False, "
        Requete &= "True, "
        ' The refusal is timestamped with the current machine time, not a passage date passed by
        ' the caller.
        Requete &= ToDateBDD(Now) & ", "
        Requete &= _Local & ", "
        Requete &= ToTxtBDD(_NumSerie) & " "
        Requete &= ")"

        If Not _BDD.ExecuteInsert(Requete,
                                  False) Then
            If _MessageErreur Then
                MessageBox.Show(_BDD.ErrorMessage,
                                Application.ProductName,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
            End If

            Return False
        End If

        ' Termine la transction 
        If Not _BDD.CommitTransaction(False) Then
            If _MessageErreur Then
                MessageBox.Show(_BDD.ErrorMessage,
                                Application.ProductName,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
            End If

            Return False
        End If

        ' ferme 
        If Not _BDD.Close Then
            If _MessageErreur Then
                MessageBox.Show(_BDD.ErrorMessage,
                                Application.ProductName,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
            End If

            Return False
        End If
        Return True
    End Function

End Class
