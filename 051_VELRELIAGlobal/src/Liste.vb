' Builds Infragistics ValueList objects for drop-down lists, each pairing a stored value with a
' display text. The entries come from three kinds of source. Some are enum members whose captions
' are read from resource files in the Ressources assembly, some come from SQL queries passed to
' Controls.RempliValueList with the value and display column names, and some are fixed in code.
' Several lists also read shared settings from Variables.ListParametre or Variables.ConfigGeneral,
' so those settings must be loaded before such a list is built. Overloads without a flag forward
' to the fuller version with a default, and nearly every list caps its drop-down at 30 visible
' rows.
Imports System.Data.SqlClient
Imports System.Collections

Public Class Liste


#Region " ListeTriHote() "

    ''' <summary>
    ''' Lists every TriHote member with its caption; most other enum-based lists in this class
    ''' follow the same loop.
    ''' </summary>
    Public Shared Function ListeTriHote() As Infragistics.Win.ValueList

        Dim Key As Integer
        Dim Liste As Infragistics.Win.ValueList = New Infragistics.Win.ValueList
        Dim ResourceManager As New Resources.ResourceManager("VELRELIA.Ressources.TriHote", GetType(Ressources.Ressources).Assembly)

        ' [Enum].GetValues returns the members sorted by value, and each is converted to the
        ' Integer loop variable; passing Key to GetString turns it into its decimal text, so
        ' resource entries must be named by the numeric values (for example "2"), and a missing
        ' entry leaves that item without text.
        For Each Key In [Enum].GetValues(GetType(TriHote))
            Liste.ValueListItems.Add(Key, ResourceManager.GetString(Key))
        Next

        ' Thirty rows show before the drop-down scrolls; the other lists use the same cap.
        Liste.MaxDropDownItems = 30
        Return Liste

    End Function

#End Region

#Region " ListeTypeHote() "

    ''' <summary>
    ''' The default form never offers CarteJet, because it passes False.
    ''' </summary>
    Public Shared Function ListeTypeHote() As Infragistics.Win.ValueList
        Return Liste.ListeTypeHote(False)
    End Function

    ''' <summary>
    ''' Every TypeHote member is listed except two gated ones: Stagiaire appears only when the
    ''' UseStagiaire parameter is true, and CarteJet only when the caller asks for it and
    ''' UseCarteJetable is also true.
    ''' </summary>
    Public Shared Function ListeTypeHote(ByVal WithCarteJet As Boolean) As Infragistics.Win.ValueList

        Dim Key As Integer
        Dim Liste As Infragistics.Win.ValueList = New Infragistics.Win.ValueList
        Dim ResourceManager As New Resources.ResourceManager("VELRELIA.Ressources.TypeHote", GetType(Ressources.Ressources).Assembly)

        For Each Key In [Enum].GetValues(GetType(TypeHote))
            If Key <> TypeHote.Stagiaire And Key <> TypeHote.CarteJet Then
                Liste.ValueListItems.Add(Key, ResourceManager.GetString(Key))
            ElseIf Key = TypeHote.Stagiaire Then
                ' Parametre_Valeur is used directly as the condition, so the stored value must
                ' convert to Boolean.
                If Variables.ListParametre("UseStagiaire").Parametre_Valeur Then
                    Liste.ValueListItems.Add(Key, ResourceManager.GetString(Key))
                End If
            ElseIf Key = TypeHote.CarteJet Then
                ' Both conditions must hold; AndAlso skips the parameter lookup entirely when
                ' WithCarteJet is False.
                If WithCarteJet AndAlso Variables.ListParametre("UseCarteJetable").Parametre_Valeur Then
                    Liste.ValueListItems.Add(Key, ResourceManager.GetString(Key))
                End If
            End If
        Next

        Liste.MaxDropDownItems = 30

        Return Liste

    End Function

#End Region

#Region " ListePeriode() "

    ''' <summary>
    ''' Lists every period with a label that combines its civil year and its own label.
    ''' </summary>
    Public Shared Function ListePeriode() As Infragistics.Win.ValueList

        Dim Liste As New Infragistics.Win.ValueList

        ' The || operator joins text in this SQL, so each label reads as the civil-year text, " :
        ' ", then the period text; the three-part ORDER BY groups periods by civil year, then
        ' school year, then start date.
        Dim StrSql As String = "  SELECT Periode_Id, (AnneeCivile_Lib || ' : ' || Periode_Lib) As Periode_Lib"
        StrSql &= " FROM TSC_Periode"
        StrSql &= " INNER JOIN TSC_AnneeCivile ON TSC_Periode.AnneeCivile_Id = TSC_AnneeCivile.AnneeCivile_Id"
        StrSql &= " INNER JOIN TSC_AnneeSco ON TSC_Periode.AnneeSco_Id = TSC_AnneeSco.AnneeSco_Id"
        StrSql &= " ORDER BY AnneeCivile_Lib, AnneeSco_Annee_Sco, Periode_Debut"

        ' The empty list created above is replaced by the one RempliValueList returns, keyed on
        ' Periode_Id and showing the combined label.
        Liste = Controls.RempliValueList(StrSql, "Periode_Id", "Periode_Lib")
        Liste.MaxDropDownItems = 30

        Return Liste

    End Function

#End Region

#Region " ListeEtab() "

    Public Shared Function ListeEtab() As Infragistics.Win.ValueList
        ' The default form restricts the list to establishments the user is authorised for.
        Return Liste.ListeEtab(True)
    End Function

    Public Shared Function ListeEtab(ByVal WithDroits As Boolean) As Infragistics.Win.ValueList

        Dim Liste As New Infragistics.Win.ValueList
        Dim strSQL As String = "SELECT Etab_Id, Etab_Nom "
        strSQL &= "FROM TSF_Etab "

        If WithDroits Then
            ' The text from Autorisation.GetListEtab is spliced inside IN (...), so it must be a
            ' non-empty comma-separated list of ids for the statement to be valid.
            strSQL &= " WHERE Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If

        strSQL &= " ORDER BY Etab_Id "

        Liste = Controls.RempliValueList(strSQL, "Etab_Id", "Etab_Nom")
        Liste.MaxDropDownItems = 30

        Return Liste

    End Function

#End Region

#Region " ListeDivision() "

    ''' <summary>
    ''' -1 is passed as the marker meaning all authorised establishments rather than a single one.
    ''' </summary>
    Public Shared Function ListeDivision() As Infragistics.Win.ValueList
        Return Liste.ListeDivision(-1)
    End Function

    Public Shared Function ListeDivision(ByVal Etab_Id As Integer) As Infragistics.Win.ValueList

        Dim strSQL As String = String.Empty
        Dim Liste As New Infragistics.Win.ValueList

        strSQL = "SELECT Division_Id, Division_Divcod"
        strSQL += " FROM TSF_Division "
        ' With a concrete Etab_Id only that establishment's divisions are returned and the
        ' authorisation list is not consulted; with -1 the same rights list as ListeEtab applies.
        If Etab_Id <> -1 Then
            strSQL += " WHERE Etab_Id = " & Etab_Id
        Else
            strSQL += " WHERE Etab_Id IN (" & Autorisation.GetListEtab & ")"
        End If
        strSQL += " ORDER BY Division_Divcod "

        Liste = Controls.RempliValueList(strSQL, "Division_Id", "Division_Divcod")
        Liste.MaxDropDownItems = 30

        Return Liste

    End Function

#End Region

#Region " ListeUser() "

    ''' <summary>
    ''' Lists all users with no filter, keyed on User_Id and sorted by name.
    ''' </summary>
    Public Shared Function ListeUser() As Infragistics.Win.ValueList

        Dim strSQL As String = String.Empty
        Dim Liste As New Infragistics.Win.ValueList

        strSQL = "SELECT User_Id, User_Nom "
        strSQL += "FROM TSF_User "
        strSQL += " ORDER BY User_Nom "

        Liste = Controls.RempliValueList(strSQL, "User_Id", "User_Nom")
        Liste.MaxDropDownItems = 30

        Return Liste

    End Function

#End Region

#Region " ListeAnomalie() "

    ''' <summary>
    ''' Every Anomalie member, captioned from the Anomalie resource file by numeric name.
    ''' </summary>
    Public Shared Function ListeAnomalie() As Infragistics.Win.ValueList

        Dim Key As Integer
        Dim Liste As Infragistics.Win.ValueList = New Infragistics.Win.ValueList
        Dim ResourceManager As New Resources.ResourceManager("VELRELIA.Ressources.Anomalie", GetType(Ressources.Ressources).Assembly)

        For Each Key In [Enum].GetValues(GetType(Anomalie))
            Liste.ValueListItems.Add(Key, ResourceManager.GetString(Key))
        Next

        Liste.MaxDropDownItems = 30
        Return Liste

    End Function

#End Region

#Region " ListeActe() "

    ''' <summary>
    ''' Every Acte member, captioned from the Acte resource file by numeric name.
    ''' </summary>
    Public Shared Function ListeActe() As Infragistics.Win.ValueList

        Dim Key As Integer
        Dim Liste As Infragistics.Win.ValueList = New Infragistics.Win.ValueList
        Dim ResourceManager As New Resources.ResourceManager("VELRELIA.Ressources.Acte", GetType(Ressources.Ressources).Assembly)

        For Each Key In [Enum].GetValues(GetType(Acte))
            Liste.ValueListItems.Add(Key, ResourceManager.GetString(Key))
        Next

        Liste.MaxDropDownItems = 30

        Return Liste

    End Function

#End Region

#Region " ListeMode() "

    ''' <summary>
    ''' Only three Mode members can ever appear, each behind its own parameter; any other member
    ''' falls through the ElseIf chain and is never added.
    ''' </summary>
    Public Shared Function ListeMode() As Infragistics.Win.ValueList

        Dim Key As Integer
        Dim Liste As Infragistics.Win.ValueList = New Infragistics.Win.ValueList
        Dim ResourceManager As New Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(Ressources.Ressources).Assembly)

        For Each Key In [Enum].GetValues(GetType(Mode))

            If Key = Mode.Argent Then
                If Variables.ListParametre("UseArgent").Parametre_Valeur Then
                    Liste.ValueListItems.Add(Key, ResourceManager.GetString(Key))
                End If
            ElseIf Key = Mode.Forfait Then
                If Variables.ListParametre("UseForfait").Parametre_Valeur Then
                    Liste.ValueListItems.Add(Key, ResourceManager.GetString(Key))
                End If
            ElseIf Key = Mode.ForfaitModulation Then
                If Variables.ListParametre("UseForfaitModule").Parametre_Valeur Then
                    Liste.ValueListItems.Add(Key, ResourceManager.GetString(Key))
                End If
            End If

        Next

        Liste.MaxDropDownItems = 30

        Return Liste

    End Function

#End Region

#Region " ListeRegime() "

    ''' <summary>
    ''' Lists all regimes keyed on Regime_Id and sorted by label.
    ''' </summary>
    Public Shared Function ListeRegime() As Infragistics.Win.ValueList

        Dim Liste As New Infragistics.Win.ValueList
        Dim StrSql As String = "SELECT Regime_Id, Regime_Lib"
        StrSql &= " FROM TSF_Regime"
        StrSql &= " ORDER BY Regime_Lib"

        Liste = Controls.RempliValueList(StrSql, "Regime_Id", "Regime_Lib")
        Liste.MaxDropDownItems = 30

        Return Liste

    End Function

#End Region

#Region " ListeUsageQuota() "

    ''' <summary>
    ''' Usage list for quota screens; keys are Decimal literals, and an Appli not named in the
    ''' Select gets an empty list.
    ''' </summary>
    Public Shared Function ListeUsageQuota(ByVal Appli_Id As Appli) As Infragistics.Win.ValueList

        Dim Liste As New Infragistics.Win.ValueList
        Dim ResourceManager As New Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(Ressources.Ressources).Assembly)

        Select Case Appli_Id

            ' Self and Cafeteria share the five meal usages 1 to 5, each added only when its
            ' ConfigGeneral flag is on; Cafeteria can also add 18.
            Case Appli.Self, Appli.Cafeteria

                If Variables.ConfigGeneral.Config_Pdj_Use Then Liste.ValueListItems.Add(1D, ResourceManager.GetString(1))
                If Variables.ConfigGeneral.Config_Coll_Use Then Liste.ValueListItems.Add(2D, ResourceManager.GetString(2))
                If Variables.ConfigGeneral.Config_Dej_Use Then Liste.ValueListItems.Add(3D, ResourceManager.GetString(3))
                If Variables.ConfigGeneral.Config_Gout_Use Then Liste.ValueListItems.Add(4D, ResourceManager.GetString(4))
                If Variables.ConfigGeneral.Config_Din_Use Then Liste.ValueListItems.Add(5D, ResourceManager.GetString(5))

                If Appli_Id = Appli.Cafeteria Then
                    If Variables.ConfigGeneral.Config_Extra_Use Then Liste.ValueListItems.Add(18D, ResourceManager.GetString(18))
                End If

                ' Entry 0 is placed first unless exactly one usage was added. For example, with
                ' Pdj and Dej on, items 1 and 3 give a count of 2, so 0 is inserted and the list
                ' becomes 0, 1, 3. With only Dej on, the list stays just 3. With every flag off, 0
                ' is the only entry.
                If Liste.ValueListItems.Count <> 1 Then Liste.ValueListItems.Insert(0, 0D, ResourceManager.GetString(0))

            ' Photocopie always gets 0 and 13 to 16, regardless of configuration.
            Case Appli.Photocopie
                Liste.ValueListItems.Add(0D, ResourceManager.GetString(0))
                Liste.ValueListItems.Add(13D, ResourceManager.GetString(13))
                Liste.ValueListItems.Add(14D, ResourceManager.GetString(14))
                Liste.ValueListItems.Add(15D, ResourceManager.GetString(15))
                Liste.ValueListItems.Add(16D, ResourceManager.GetString(16))

            Case Appli.Acces
                Liste.ValueListItems.Add(24D, ResourceManager.GetString(24))

            Case Appli.Retard
                Liste.ValueListItems.Add(28D, ResourceManager.GetString(28))

        End Select

        ' Sorting by value makes the displayed order independent of the order of the Add and
        ' Insert calls above.
        Liste.SortStyle = Infragistics.Win.ValueListSortStyle.AscendingByValue

        Liste.MaxDropDownItems = 30
        Return Liste

    End Function

#End Region

#Region " ListeUsage() "

    ''' <summary>
    ''' The default form uses full captions rather than abbreviations.
    ''' </summary>
    Public Shared Function ListeUsage(ByVal _Appli_Id As Appli) As Infragistics.Win.ValueList
        Return Liste.ListeUsage(_Appli_Id, False)
    End Function

    ''' <summary>
    ''' _Abreviation picks the UsageAbreviation resource file instead of Usage; both are read with
    ''' the same numeric names, so each usage needs an entry in each file.
    ''' </summary>
    Public Shared Function ListeUsage(ByVal _Appli_Id As Appli, ByVal _Abreviation As Boolean) As Infragistics.Win.ValueList

        Dim Liste As New Infragistics.Win.ValueList
        Dim ResourceManager As Resources.ResourceManager

        If _Abreviation Then
            ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.UsageAbreviation", GetType(Ressources.Ressources).Assembly)
        Else
            ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(Ressources.Ressources).Assembly)
        End If

        ' The six flags are read once into locals, so every branch below tests the same values.
        Dim Pdj As Boolean = Variables.ConfigGeneral.Config_Pdj_Use
        Dim Coll As Boolean = Variables.ConfigGeneral.Config_Coll_Use
        Dim Dej As Boolean = Variables.ConfigGeneral.Config_Dej_Use
        Dim Gout As Boolean = Variables.ConfigGeneral.Config_Gout_Use
        Dim Diner As Boolean = Variables.ConfigGeneral.Config_Din_Use
        Dim Extra As Boolean = Variables.ConfigGeneral.Config_Extra_Use

        Select Case _Appli_Id

            ' Aide, Self and Reservation build identical lists from the five meal flags; unlike
            ' ListeUsageQuota, no 0 entry is ever added here.
            Case Appli.Aide

                If Pdj Then Liste.ValueListItems.Add(1D, ResourceManager.GetString(1))
                If Coll Then Liste.ValueListItems.Add(2D, ResourceManager.GetString(2))
                If Dej Then Liste.ValueListItems.Add(3D, ResourceManager.GetString(3))
                If Gout Then Liste.ValueListItems.Add(4D, ResourceManager.GetString(4))
                If Diner Then Liste.ValueListItems.Add(5D, ResourceManager.GetString(5))

            Case Appli.Self

                If Pdj Then Liste.ValueListItems.Add(1D, ResourceManager.GetString(1))
                If Coll Then Liste.ValueListItems.Add(2D, ResourceManager.GetString(2))
                If Dej Then Liste.ValueListItems.Add(3D, ResourceManager.GetString(3))
                If Gout Then Liste.ValueListItems.Add(4D, ResourceManager.GetString(4))
                If Diner Then Liste.ValueListItems.Add(5D, ResourceManager.GetString(5))

            Case Appli.Reservation

                If Pdj Then Liste.ValueListItems.Add(1D, ResourceManager.GetString(1))
                If Coll Then Liste.ValueListItems.Add(2D, ResourceManager.GetString(2))
                If Dej Then Liste.ValueListItems.Add(3D, ResourceManager.GetString(3))
                If Gout Then Liste.ValueListItems.Add(4D, ResourceManager.GetString(4))
                If Diner Then Liste.ValueListItems.Add(5D, ResourceManager.GetString(5))

            ' Cafeteria is the only case that can add usage 18, and only when Extra is on.
            Case Appli.Cafeteria

                If Pdj Then Liste.ValueListItems.Add(1D, ResourceManager.GetString(1))
                If Coll Then Liste.ValueListItems.Add(2D, ResourceManager.GetString(2))
                If Dej Then Liste.ValueListItems.Add(3D, ResourceManager.GetString(3))
                If Gout Then Liste.ValueListItems.Add(4D, ResourceManager.GetString(4))
                If Diner Then Liste.ValueListItems.Add(5D, ResourceManager.GetString(5))
                If Extra Then Liste.ValueListItems.Add(18D, ResourceManager.GetString(18))

            Case Appli.Acces

                Liste.ValueListItems.Add(24D, ResourceManager.GetString(24))

            Case Appli.Photocopie

                Liste.ValueListItems.Add(13D, ResourceManager.GetString(13))
                Liste.ValueListItems.Add(14D, ResourceManager.GetString(14))
                Liste.ValueListItems.Add(15D, ResourceManager.GetString(15))
                Liste.ValueListItems.Add(16D, ResourceManager.GetString(16))

            ' Bail and Nuit get fixed usages; any Appli not named in this Select returns an empty
            ' list.
            Case Appli.Bail

                Liste.ValueListItems.Add(25D, ResourceManager.GetString(25))
                Liste.ValueListItems.Add(26D, ResourceManager.GetString(26))
                Liste.ValueListItems.Add(27D, ResourceManager.GetString(27))

            Case Appli.Nuit

                Liste.ValueListItems.Add(17D, ResourceManager.GetString(17))

        End Select

        Liste.SortStyle = Infragistics.Win.ValueListSortStyle.AscendingByValue
        Liste.MaxDropDownItems = 30

        Return Liste

    End Function

#End Region

#Region " ListeUsageOpposition() "

    ''' <summary>
    ''' Usage list for opposition screens, built like ListeUsageQuota but with its own set of cases.
    ''' </summary>
    Public Shared Function ListeUsageOpposition(ByVal _Appli_Id As Appli) As Infragistics.Win.ValueList

        Dim Liste As New Infragistics.Win.ValueList
        Dim ResourceManager As Resources.ResourceManager

        ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(Ressources.Ressources).Assembly)

        Select Case _Appli_Id

            Case Appli.Self

                ' If ConfigGeneral is Nothing, the Self list stays empty instead of the flag reads
                ' failing.
                If Not (Variables.ConfigGeneral Is Nothing) Then
                    If Variables.ConfigGeneral.Config_Pdj_Use Then Liste.ValueListItems.Add(1D, ResourceManager.GetString(1))
                    If Variables.ConfigGeneral.Config_Coll_Use Then Liste.ValueListItems.Add(2D, ResourceManager.GetString(2))
                    If Variables.ConfigGeneral.Config_Dej_Use Then Liste.ValueListItems.Add(3D, ResourceManager.GetString(3))
                    If Variables.ConfigGeneral.Config_Gout_Use Then Liste.ValueListItems.Add(4D, ResourceManager.GetString(4))
                    If Variables.ConfigGeneral.Config_Din_Use Then Liste.ValueListItems.Add(5D, ResourceManager.GetString(5))

                    If Liste.ValueListItems.Count <> 1 Then Liste.ValueListItems.Insert(0, 0D, ResourceManager.GetString(0))
                End If

            Case Appli.Cafeteria

                ' Cafeteria gets a single entry with key 0 and blank text.
                Liste.ValueListItems.Add(0, "   ")

            Case Appli.Photocopie

                Liste.ValueListItems.Add(13D, ResourceManager.GetString(13))
                Liste.ValueListItems.Add(14D, ResourceManager.GetString(14))
                Liste.ValueListItems.Add(15D, ResourceManager.GetString(15))
                Liste.ValueListItems.Add(16D, ResourceManager.GetString(16))

                ' Four items are always added just above, so the count is 4 and entry 0 is always
                ' inserted at the top.
                If Liste.ValueListItems.Count <> 1 Then Liste.ValueListItems.Insert(0, 0D, ResourceManager.GetString(0))

            Case Appli.Acces

                Liste.ValueListItems.Add(24D, ResourceManager.GetString(24))

        End Select

        Liste.SortStyle = Infragistics.Win.ValueListSortStyle.AscendingByValue
        Liste.MaxDropDownItems = 30

        Return Liste

    End Function

#End Region

#Region " ListeAppli() "

    ''' <summary>
    ''' The single-filter form passes an empty exclusion filter, which adds no NOT IN clause.
    ''' </summary>
    Public Shared Function ListeAppli(ByVal FiltreIn As String) As Infragistics.Win.ValueList
        Return Liste.ListeAppli(FiltreIn, "")
    End Function

    Public Shared Function ListeAppli(ByVal FiltreIn As String, ByVal FiltreOut As String) As Infragistics.Win.ValueList


        Dim Liste As New Infragistics.Win.ValueList
        Dim StrSql As String = "SELECT Appli_Id, Appli_Lib "
        StrSql += "FROM TSF_Appli "
        ' Rows whose Appli_Azip is empty are left out; NULL values also fail this SQL comparison
        ' and are left out too.
        StrSql += "WHERE Appli_Azip <> '' "

        ' FiltreIn and FiltreOut are comma-separated Appli_Id lists spliced into the statement,
        ' and an empty string skips its clause; for example, FiltreIn "1,3" with FiltreOut "3"
        ' leaves only id 1.
        If FiltreIn <> "" Then StrSql += "AND Appli_Id IN (" & FiltreIn & ") "
        If FiltreOut <> "" Then StrSql += "AND Appli_Id NOT IN (" & FiltreOut & ") "

        StrSql += "ORDER BY Appli_Lib "

        Liste = Controls.RempliValueList(StrSql, "Appli_Id", "Appli_Lib")
        Liste.MaxDropDownItems = 30

        Return Liste

    End Function

#End Region

#Region " ListeOppositionRaison() "

    ''' <summary>
    ''' Only OppositionRaison_Id and OppositionRaison_Libelle are used from the full rows that are
    ''' selected.
    ''' </summary>
    Public Shared Function ListeOppositionRaison() As Infragistics.Win.ValueList

        Dim strSQL As String = String.Empty
        Dim Liste As New Infragistics.Win.ValueList

        strSQL = "SELECT * "
        strSQL += "FROM TSF_OppositionRaison "
        strSQL += "ORDER BY OppositionRaison_Libelle "

        Liste = Controls.RempliValueList(strSQL, "OppositionRaison_Id", "OppositionRaison_Libelle")
        Liste.MaxDropDownItems = 30

        Return Liste

    End Function

#End Region

#Region " ListeMajorationObjet() "

    ''' <summary>
    ''' The parameterless form lists every Majoration member.
    ''' </summary>
    Public Shared Function ListeMajorationObjet() As Infragistics.Win.ValueList

        Dim Key As Integer
        Dim Liste As Infragistics.Win.ValueList = New Infragistics.Win.ValueList
        Dim ResourceManager As New Resources.ResourceManager("VELRELIA.Ressources.Majoration", GetType(Ressources.Ressources).Assembly)

        For Each Key In [Enum].GetValues(GetType(Majoration))
            Liste.ValueListItems.Add(Key, ResourceManager.GetString(Key))
        Next

        Liste.MaxDropDownItems = 30
        Return Liste

    End Function

    ''' <summary>
    ''' Only Appli.Self yields items; any other Appli returns an empty list.
    ''' </summary>
    Public Shared Function ListeMajorationObjet(ByVal Appli_Id As Appli) As Infragistics.Win.ValueList

        Dim Liste As Infragistics.Win.ValueList = New Infragistics.Win.ValueList
        Dim ResourceManager As New Resources.ResourceManager("VELRELIA.Ressources.Majoration", GetType(Ressources.Ressources).Assembly)

        Select Case Appli_Id

            Case Appli.Self
                ' No SortStyle is set in this method, so the items keep this insertion order: 0,
                ' 2, 3, 1, then 4 to 6.
                Liste.ValueListItems.Add(0, ResourceManager.GetString(0))
                Liste.ValueListItems.Add(2, ResourceManager.GetString(2))
                Liste.ValueListItems.Add(3, ResourceManager.GetString(3))
                Liste.ValueListItems.Add(1, ResourceManager.GetString(1))
                Liste.ValueListItems.Add(4, ResourceManager.GetString(4))
                Liste.ValueListItems.Add(5, ResourceManager.GetString(5))
                Liste.ValueListItems.Add(6, ResourceManager.GetString(6))

        End Select

        Liste.MaxDropDownItems = 30
        Return Liste

    End Function

#End Region

#Region " ListeRemisePrincipe() "

    ''' <summary>
    ''' Fixed reduction choices with literal captions rather than resources. Each value is the
    ''' displayed percentage times 100, so 2000 stands for -20% and 10000 for -100%. This is the
    ''' only list here that leaves MaxDropDownItems unchanged.
    ''' </summary>
    Public Shared Function ListeRemisePrincipe() As Infragistics.Win.ValueList

        Dim Liste As Infragistics.Win.ValueList = New Infragistics.Win.ValueList

        Liste.ValueListItems.Add(0, "Aucune")
        Liste.ValueListItems.Add(2000, "3 enfants à charge : -20%")
        Liste.ValueListItems.Add(3000, "4 enfants à charge : -30%")
        Liste.ValueListItems.Add(4000, "5 enfants à charge : -40%")
        Liste.ValueListItems.Add(10000, "6 enfants à charge : -100%")

        Return Liste

    End Function

#End Region

#Region " ListeCarteSpeciale() "

    ''' <summary>
    ''' Every CarteSpeciale member, captioned from its resource file by numeric name.
    ''' </summary>
    Public Shared Function ListeCarteSpeciale() As Infragistics.Win.ValueList

        Dim Key As Integer
        Dim Liste As Infragistics.Win.ValueList = New Infragistics.Win.ValueList
        Dim ResourceManager As New Resources.ResourceManager("VELRELIA.Ressources.CarteSpeciale", GetType(Ressources.Ressources).Assembly)

        For Each Key In [Enum].GetValues(GetType(CarteSpeciale))
            Liste.ValueListItems.Add(Key, ResourceManager.GetString(Key))
        Next

        Liste.MaxDropDownItems = 30
        Return Liste

    End Function

#End Region

#Region " ListeEtatClef() "

    ''' <summary>
    ''' Every EtatClef member, captioned from its resource file by numeric name.
    ''' </summary>
    Public Shared Function ListeEtatClef() As Infragistics.Win.ValueList

        Dim Key As Integer
        Dim Liste As Infragistics.Win.ValueList = New Infragistics.Win.ValueList
        Dim ResourceManager As New Resources.ResourceManager("VELRELIA.Ressources.EtatClef", GetType(Ressources.Ressources).Assembly)

        For Each Key In [Enum].GetValues(GetType(EtatClef))
            Liste.ValueListItems.Add(Key, ResourceManager.GetString(Key))
        Next

        Liste.MaxDropDownItems = 30
        Return Liste

    End Function

#End Region

#Region " ListeCarteRemplace() "

    ''' <summary>
    ''' Every CarteRemplace member, captioned from its resource file by numeric name.
    ''' </summary>
    Public Shared Function ListeCarteRemplace() As Infragistics.Win.ValueList

        Dim Key As Integer
        Dim Liste As Infragistics.Win.ValueList = New Infragistics.Win.ValueList
        Dim ResourceManager As New Resources.ResourceManager("VELRELIA.Ressources.CarteRemplace", GetType(Ressources.Ressources).Assembly)

        For Each Key In [Enum].GetValues(GetType(CarteRemplace))
            Liste.ValueListItems.Add(Key, ResourceManager.GetString(Key))
        Next

        Liste.MaxDropDownItems = 30
        Return Liste

    End Function

#End Region

#Region " ListeTarif() "

    Public Shared Function ListeTarif(ByVal _Appli As Appli) As Infragistics.Win.ValueList

        Dim Liste As New Infragistics.Win.ValueList
        Dim StrSql As String = "SELECT Tarif_Id, Tarif_Lib "
        StrSql += "FROM TSC_Tarif "
        ' _Appli is concatenated as its numeric enum value, so only that application's tariffs are
        ' returned.
        StrSql += "WHERE Appli_Id = " & _Appli & " "
        StrSql += "ORDER BY Tarif_Lib "

        Liste = Controls.RempliValueList(StrSql, "Tarif_Id", "Tarif_Lib")
        Liste.MaxDropDownItems = 30
        Return Liste

    End Function

#End Region

#Region " ListeMois() "

    Public Shared Function ListeMois() As Infragistics.Win.ValueList

        Dim Liste As New Infragistics.Win.ValueList

        ' Values run from 1 to 12; the year 2000 and day 1 only make a valid date, and "MMMM"
        ' gives the full month name in the current culture.
        For i As Integer = 1 To 12
            Liste.ValueListItems.Add(i, New Date(2000, i, 1).ToString("MMMM"))
        Next
        Liste.MaxDropDownItems = 30
        Return Liste

    End Function

#End Region

#Region " ListeRetardMotif_Code() "

    ''' <summary>
    ''' Both RetardMotif lists are keyed on RetardMotif_Id, so this code list and the label list
    ''' below can bind the same field and differ only in what they show and how they sort.
    ''' </summary>
    Public Shared Function ListeRetardMotif_Code() As Infragistics.Win.ValueList

        Dim strSQL As String = String.Empty
        Dim Liste As New Infragistics.Win.ValueList

        strSQL = "SELECT * "
        strSQL += "FROM RTD_RetardMotif "
        strSQL += "ORDER BY RetardMotif_Code "

        Liste = Controls.RempliValueList(strSQL, "RetardMotif_Id", "RetardMotif_Code")
        Liste.MaxDropDownItems = 30

        Return Liste

    End Function

#End Region

#Region " ListeRetardMotif_Lib() "

    Public Shared Function ListeRetardMotif_Lib() As Infragistics.Win.ValueList

        Dim strSQL As String = String.Empty
        Dim Liste As New Infragistics.Win.ValueList

        strSQL = "SELECT * "
        strSQL += "FROM RTD_RetardMotif "
        strSQL += "ORDER BY RetardMotif_Lib "

        Liste = Controls.RempliValueList(strSQL, "RetardMotif_Id", "RetardMotif_Lib")
        Liste.MaxDropDownItems = 30

        Return Liste

    End Function

#End Region

#Region " ListeLecteur() "

    ''' <summary>
    ''' A "Tous" entry with value 0 is added first, so it stays above the readers that follow in
    ''' Lecteur_Lib order.
    ''' </summary>
    Public Shared Function ListeLecteur() As Infragistics.Win.ValueList

        Dim strSQL As String = String.Empty
        Dim Objet As Infragistics.Win.ValueListItem
        Dim Enumerateur As Infragistics.Win.ValueListItemEnumerator
        Dim Liste As New Infragistics.Win.ValueList
        Dim Liste1 As New Infragistics.Win.ValueList

        Liste.ValueListItems.Add(0, "Tous")

        strSQL = "SELECT * "
        strSQL += "FROM ACC_Lecteur "
        strSQL += "ORDER BY Lecteur_Lib "

        Liste1 = Controls.RempliValueList(strSQL, "Lecteur_Id", "Lecteur_Lib")
        ' RempliValueList returns a separate list, so its items are copied one by one, keeping
        ' each DataValue and DisplayText, into the list that already holds "Tous".
        Enumerateur = Liste1.ValueListItems.GetEnumerator
        While Enumerateur.MoveNext
            Objet = Enumerateur.Current
            Liste.ValueListItems.Add(Objet.DataValue, Objet.DisplayText)
        End While

        Liste.MaxDropDownItems = 30

        Return Liste

    End Function

#End Region

#Region " ListeFrequence() "

    ''' <summary>
    ''' Every Frequence member, captioned from its resource file by numeric name.
    ''' </summary>
    Public Shared Function ListeFrequence() As Infragistics.Win.ValueList

        Dim Key As Integer
        Dim Liste As Infragistics.Win.ValueList = New Infragistics.Win.ValueList
        Dim ResourceManager As New Resources.ResourceManager("VELRELIA.Ressources.Frequence", GetType(Ressources.Ressources).Assembly)

        For Each Key In [Enum].GetValues(GetType(Frequence))
            Liste.ValueListItems.Add(Key, ResourceManager.GetString(Key))
        Next

        Liste.MaxDropDownItems = 30
        Return Liste

    End Function

#End Region

#Region " ListeActionTeleAcces() "

    ''' <summary>
    ''' Every ActionTeleAcces member, captioned from its resource file by numeric name.
    ''' </summary>
    Public Shared Function ListeActionTeleAcces() As Infragistics.Win.ValueList

        Dim Key As Integer
        Dim Liste As Infragistics.Win.ValueList = New Infragistics.Win.ValueList
        Dim ResourceManager As New Resources.ResourceManager("VELRELIA.Ressources.ActionTeleAcces", GetType(Ressources.Ressources).Assembly)

        For Each Key In [Enum].GetValues(GetType(ActionTeleAcces))
            Liste.ValueListItems.Add(Key, ResourceManager.GetString(Key))
        Next

        Liste.MaxDropDownItems = 30
        Return Liste

    End Function

#End Region

#Region " ListeActionPresentMax() "

    ''' <summary>
    ''' Every ActionPresentMax member, captioned from its resource file by numeric name.
    ''' </summary>
    Public Shared Function ListeActionPresentMax() As Infragistics.Win.ValueList

        Dim Key As Integer
        Dim Liste As Infragistics.Win.ValueList = New Infragistics.Win.ValueList
        Dim ResourceManager As New Resources.ResourceManager("VELRELIA.Ressources.ActionPresentMax", GetType(Ressources.Ressources).Assembly)

        For Each Key In [Enum].GetValues(GetType(ActionPresentMax))
            Liste.ValueListItems.Add(Key, ResourceManager.GetString(Key))
        Next

        Liste.MaxDropDownItems = 30
        Return Liste

    End Function

#End Region

#Region " ListeTriCarteJetable() "

    ''' <summary>
    ''' Every TriCarteJetable member, captioned from its resource file by numeric name.
    ''' </summary>
    Public Shared Function ListeTriCarteJetable() As Infragistics.Win.ValueList

        Dim Key As Integer
        Dim Liste As Infragistics.Win.ValueList = New Infragistics.Win.ValueList
        Dim ResourceManager As New Resources.ResourceManager("VELRELIA.Ressources.TriCarteJetable", GetType(Ressources.Ressources).Assembly)

        For Each Key In [Enum].GetValues(GetType(TriCarteJetable))
            Liste.ValueListItems.Add(Key, ResourceManager.GetString(Key))
        Next

        Liste.MaxDropDownItems = 30
        Return Liste

    End Function

#End Region

#Region " ListeTypeCompteEtab() "

    ''' <summary>
    ''' Every TypeCompteEtab member, captioned from its resource file by numeric name.
    ''' </summary>
    Public Shared Function ListeTypeCompteEtab() As Infragistics.Win.ValueList

        Dim Key As Integer
        Dim Liste As Infragistics.Win.ValueList = New Infragistics.Win.ValueList
        Dim ResourceManager As New Resources.ResourceManager("VELRELIA.Ressources.TypeCompteEtab", GetType(Ressources.Ressources).Assembly)

        For Each Key In [Enum].GetValues(GetType(TypeCompteEtab))
            Liste.ValueListItems.Add(Key, ResourceManager.GetString(Key))
        Next

        Liste.MaxDropDownItems = 30
        Return Liste

    End Function

#End Region

#Region " ListeTypeLecteur() "

    ''' <summary>
    ''' Every TypeLecteur member, captioned from its resource file by numeric name.
    ''' </summary>
    Public Shared Function ListeTypeLecteur() As Infragistics.Win.ValueList

        Dim Key As Integer
        Dim Liste As Infragistics.Win.ValueList = New Infragistics.Win.ValueList
        Dim ResourceManager As New Resources.ResourceManager("VELRELIA.Ressources.TypeLecteur", GetType(Ressources.Ressources).Assembly)

        For Each Key In [Enum].GetValues(GetType(TypeLecteur))
            Liste.ValueListItems.Add(Key, ResourceManager.GetString(Key))
        Next

        Liste.MaxDropDownItems = 30
        Return Liste

    End Function

#End Region

#Region " ListeEtatMailable() "

    ''' <summary>
    ''' Unlike the enum-based lists, the entries come straight from the EtatMailable resource file,
    ''' with one item for every entry it holds.
    ''' </summary>
    Public Shared Function ListeEtatMailable() As Infragistics.Win.ValueList

        Dim Enumerateur As IDictionaryEnumerator
        Dim Liste As Infragistics.Win.ValueList = New Infragistics.Win.ValueList
        Dim ResourceManager As New Resources.ResourceManager("VELRELIA.Ressources.EtatMailable", GetType(Ressources.Ressources).Assembly)

        ' The resource set is fetched for a fixed culture identifier; the two True arguments let
        ' it be loaded if it is not cached yet and fall back to parent cultures.
        Dim Cultures As New System.Globalization.CultureInfo(7, False)
        Dim Ressource As Resources.ResourceSet = ResourceManager.GetResourceSet(Cultures, True, True)

        Enumerateur = Ressource.GetEnumerator()
        While Enumerateur.MoveNext()
            ' Each resource name must convert with CInt to an integer or the call fails; no sort
            ' is applied, so items follow the resource set's enumeration order.
            Liste.ValueListItems.Add(CInt(Enumerateur.Key), CStr(Enumerateur.Value))
        End While

        Liste.MaxDropDownItems = 30
        Return Liste

    End Function

#End Region

End Class
