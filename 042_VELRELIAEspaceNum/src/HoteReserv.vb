' Decides whether one hote may reserve a meal for a given date and self borne, and separately
' whether the balance covers it. The constructor stores the Hote and the shared
' ReservConfigGlobal, then runs SelectRepasNonPrevu to load the hote's meal-right grid, which
' IsRepasPrevu reads later. ReservAutorise runs its checks in a fixed order, stops at the first
' failure and hands back a message from the Anomalie resources through its ByRef argument.
' IsSoldeSuffisant projects the balance after already-booked future meals.
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Global
Imports System.Resources
Imports System.Reflection

Friend Class HoteReserv
    ''' <summary>
    ''' Aucune is returned only when the configuration has BorneReserv or Bornes_Self at zero; every
    ''' other failed check returns Refuse.
    ''' </summary>
    Enum ResultReservAutorise
        Autorise
        Refuse
        Aucune
    End Enum

    ''' <summary>
    ''' Holds table "Grille" filled by SelectRepasNonPrevu; stays Nothing when a query fails or the
    ''' hote has no rights.
    ''' </summary>
    Private _dsDroitResto As DataSet
    Dim rmMsg As New ResourceManager("VELRELIA.Ressources.Message_Centrale", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Dim rmAnomalie As New ResourceManager("VELRELIA.Ressources.Anomalie", GetType(VELRELIA.Ressources.Ressources).Assembly)

    Private _Hote As Hote
    Private _MessageAnomalie As String = ""
    Private _ReservConfig As ReservConfigGlobal

    Public ReadOnly Property Hote() As Hote
        Get
            Return _Hote
        End Get
    End Property

    Public ReadOnly Property MessageAnomalie() As String
        Get
            Return _MessageAnomalie
        End Get
    End Property

    Public ReadOnly Property ReservConfig() As ReservConfigGlobal
        Get
            Return _ReservConfig
        End Get
    End Property

#Region "New"
    Public Sub New(ByVal h As Hote, ByVal reservConfig As ReservConfigGlobal)
        _Hote = h
        _ReservConfig = reservConfig

        ' Any failure while loading the grid is swallowed; the object is still built, and
        ' IsRepasPrevu then answers False.
        Try
            SelectRepasNonPrevu()
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "ReservAutorise"
    ''' <summary>
    ''' Order: dispense profile, missing configuration, intendance profile, inactive reservation,
    ''' expired card, cover limit, opposition, then unplanned meal. The message goes to the caller
    ''' through the ByRef parameter, which shadows the field of the same name, and is left untouched
    ''' on Autorise.
    ''' </summary>
    Public Function ReservAutorise(ByVal Date_Test As Date, ByVal BorneSelf As Integer, ByRef _MessageAnomalie As String) As ResultReservAutorise
        Dim raison As String = ""
        Dim strOpposition As String = ""

        If IsReservDispense(_Hote.HoteProfil_Reserve) Then
            _MessageAnomalie = rmAnomalie.GetString(34.ToString)
            Return ResultReservAutorise.Refuse
        End If

        If _ReservConfig.BorneReserv = 0 OrElse _ReservConfig.Bornes_Self = 0 Then
            _MessageAnomalie = rmAnomalie.GetString(7.ToString)
            Return ResultReservAutorise.Aucune
        End If

        If IsReservIntendance(_Hote.HoteProfil_Reserve) Then
            _MessageAnomalie = rmAnomalie.GetString(24.ToString)
            Return ResultReservAutorise.Refuse
        End If

        If Not IsReservActive(_Hote.Etab_Id, _Hote.Hote_Elecom, _Hote.Hote_Mode, _Hote.HoteProfil_Forfait_Module, Date_Test) Then
            _MessageAnomalie = rmAnomalie.GetString(17.ToString)
            Return ResultReservAutorise.Refuse
        End If

        If Data.IsCarteValide(_Hote.Hote_Carte_Expiration, Date_Test) = False Then
            _MessageAnomalie = rmAnomalie.GetString(2.ToString)
            Return ResultReservAutorise.Refuse
        End If

        If IsLimiteCouvert(Date_Test, BorneSelf) Then
            _MessageAnomalie = rmAnomalie.GetString(3.ToString)
            Return ResultReservAutorise.Refuse
        End If

        ' Hotes with the AutoriseMAJOpposition flag skip this check; otherwise a non-empty
        ' opposition reason is appended after " - ".
        If Not IsBitTrue(_Hote.ExploitSelf_Autorisations, CInt(AutorisationsExploitSelf.AutoriseMAJOpposition)) Then
            strOpposition = ""
            If IsInOpposition(Date_Test.ToString("dd/MM/yy"), BorneSelf, strOpposition) Then
                _MessageAnomalie = rmAnomalie.GetString(4.ToString)
                If strOpposition <> "" Then
                    _MessageAnomalie &= " - " & strOpposition
                End If
                Return ResultReservAutorise.Refuse
            End If
        End If

        ' Applies only when neither the hote's flags, the establishment for this hote type, nor
        ' the reservation profile allow unplanned meals, and only for a borne set in Bornes_Self.
        If Not IsBitTrue(_Hote.ExploitSelf_Autorisations, CInt(AutorisationsExploitSelf.AutoriseMAJMenuNonPrevu)) Then
            If Not IsReservEtabRepasNonPrevu(_Hote.Etab_Id, _Hote.Hote_Elecom) AndAlso Not IsReservRepasNonPrevu(_Hote.HoteProfil_Reserve) Then
                Dim NumSemaine As Integer = [Global].Resto.GetSemaine(Date_Test)
                If IsBitTrue(_ReservConfig.Bornes_Self, BorneSelf) AndAlso Not IsRepasPrevu(Date_Test, BorneSelf, NumSemaine) Then
                    _MessageAnomalie = rmAnomalie.GetString(6.ToString)
                    Return ResultReservAutorise.Refuse
                End If
            End If
        End If

        Return ResultReservAutorise.Autorise
    End Function

    ''' <summary>
    ''' Returns False only when the projected balance falls below the allowed negative margin; hotes
    ''' with flag 6 of HoteProfil_Self are not checked, and an exception anywhere leaves the result
    ''' True.
    ''' </summary>
    Public Function IsSoldeSuffisant(ByVal dtDate As Date, ByVal BorneSelf As Integer) As Boolean
        'Si l'hote n'est pas autorise a passer en negatif on verifie son solde
        Try
            Dim lNbReservFutur As Integer
            Dim lSoldeReservFutur As Integer
            Dim _PrixRepas As Integer
            ' Stays 0 for hote types other than Eleve, Commensal and Stagiaire, giving no negative
            ' margin.
            Dim nbRepasNeg As Integer = 0

            If Not IsBitTrue(_Hote.HoteProfil_Self, 6) Then
                ' No charge in Liste mode, or in Periode mode on days outside the forfait;
                ' CInt(DayOfWeek) + 1 maps Sunday to 1 and Monday to 2, the flag tested in
                ' HoteProfil_Forfait_Module.
                If _Hote.Hote_Mode = [Global].Mode.Liste _
                        OrElse (_Hote.Hote_Mode = [Global].Mode.Periode AndAlso Not IsBitTrue(_Hote.HoteProfil_Forfait_Module, CInt(dtDate.DayOfWeek) + 1)) Then
                    _PrixRepas = 0

                Else
                    ' Price net of aid, floored at zero: price 300 with 350 of aid gives 0, which
                    ' skips the test below.
                    _PrixRepas = Math.Max(_Hote.Prix_Repas - GetTotalAide(_Hote.Hote_Id, [Global].Usage.Restaurant), 0)
                End If

                'Recupere la marge limite du solde du compte de l'ELV / ENS / STG
                Select Case _Hote.Hote_Elecom
                    Case [Global].TypeHote.Eleve
                        nbRepasNeg = [Global].Variables.ListExploitSelf(_Hote.Etab_Id).ExploitSelf_NbRepasNeg_Elv
                    Case [Global].TypeHote.Commensal
                        nbRepasNeg = [Global].Variables.ListExploitSelf(_Hote.Etab_Id).ExploitSelf_NbRepasNeg_Com
                    Case [Global].TypeHote.Stagiaire
                        nbRepasNeg = [Global].Variables.ListExploitSelf(_Hote.Etab_Id).ExploitSelf_NbRepasNeg_Stg
                End Select

                ' Counts bookings from Now over every borne in use: with 3 bornes the mask is 2^3
                ' - 1 = 7.
                lNbReservFutur = GetNbReservFutur(_Hote.Hote_Id, Now, [Global].Appli.Restaurant, [Global].Usage.Restaurant, Math.Pow(2, Variables.ListAppli([Global].Appli.Restaurant).Appli_Nb_Bornes_Used) - 1)

                lSoldeReservFutur = _Hote.SoldeCompteSelf - (lNbReservFutur * _PrixRepas)

                ' Threshold is PrixRepas * (1 - nbRepasNeg). Balance 500, price 300, one future
                ' booking: projected 200; with nbRepasNeg 0 the threshold is 300 and the result is
                ' False, with nbRepasNeg 1 it is 0 and the result is True.
                If _PrixRepas <> 0 AndAlso lSoldeReservFutur < (_PrixRepas - (nbRepasNeg * _PrixRepas)) Then Return False
            End If

        Catch ex As Exception
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Returns True on the first opposition covering the date and borne, setting Raison from it; if
    ''' Oppositions is Nothing the loop throws and the catch yields False.
    ''' </summary>
    Private Function IsInOpposition(ByVal dtDate As Date, ByVal BorneSelf As Integer, ByRef Raison As String) As Boolean
        Try
            'Opposition
            For Each rowOppo As Hote.Opposition In _Hote.Oppositions
                ' A default Debut marks an unset period and is skipped; a default Fin leaves it
                ' open after Debut. Both bounds are inclusive, and a Borne of 0 below matches
                ' every borne.
                If rowOppo.Debut <> #12:00:00 AM# AndAlso Not IsDBNull(rowOppo.Borne) _
                        AndAlso rowOppo.Debut <= dtDate AndAlso (rowOppo.Fin = #12:00:00 AM# OrElse rowOppo.Fin >= dtDate) Then
                    If IsBitTrue(rowOppo.Borne, BorneSelf) Or rowOppo.Borne = 0 Then
                        Raison = rowOppo.Raison
                        Return True
                    End If
                End If
            Next
        Catch ex As Exception
        End Try

        Return False
    End Function

    ''' <summary>
    ''' True only when a positive limit exists and passages reached it: limit 120 with 120 passages
    ''' refuses, limit 0 means no limit. Exceptions and the fall-through path both give False.
    ''' </summary>
    Private Function IsLimiteCouvert(ByVal dtDate As Date, ByVal BorneSelf As Integer) As Boolean
        Dim Limite As Integer = 0
        Dim Passages As Integer = 0

        Try
            Passages = _ReservConfig.GetReservPassages(dtDate, BorneSelf)
            Limite = _ReservConfig.GetLimiteCouvert(dtDate, BorneSelf)

            If Limite > 0 AndAlso Passages >= Limite Then
                Return True
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Looks for a row of the given week whose weekday column contains a "1"; a positive BorneSelf
    ''' also needs that row's DroitResto_Borne to pass IsBitTrue for it, while 0 accepts any
    ''' matching row.
    ''' </summary>
    Private Function IsRepasPrevu(ByVal dtDate As Date, ByVal BorneSelf As Integer, ByVal NumSemaine As Integer) As Boolean
        Dim rows() As DataRow
        Dim Columns As String = ""
        Dim row As DataRow

        Try
            ' No grid, or an empty one, counts as not planned, so ReservAutorise refuses when it
            ' reaches that test.
            If _dsDroitResto Is Nothing OrElse _dsDroitResto.Tables("Grille").Rows.Count = 0 Then
                Return False
            End If

            rows = _dsDroitResto.Tables("Grille").Select("DroitRestoGrille_Semaine = " & NumSemaine)

            Select Case dtDate.DayOfWeek
                Case DayOfWeek.Sunday
                    Columns = "DroitRestoGrille_Dim"
                Case DayOfWeek.Monday
                    Columns = "DroitRestoGrille_Lun"
                Case DayOfWeek.Tuesday
                    Columns = "DroitRestoGrille_Mar"
                Case DayOfWeek.Wednesday
                    Columns = "DroitRestoGrille_Mer"
                Case DayOfWeek.Thursday
                    Columns = "DroitRestoGrille_Jeu"
                Case DayOfWeek.Friday
                    Columns = "DroitRestoGrille_Ven"
                Case DayOfWeek.Saturday
                    Columns = "DroitRestoGrille_Sam"
            End Select

            For Each row In rows
                If Not IsDBNull(row(Columns)) Then
                    If row(Columns).ToString.IndexOf("1") > -1 Then
                        If BorneSelf > 0 Then
                            If IsBitTrue(row.Item("DroitResto_Borne"), BorneSelf) Then
                                Return True
                            End If
                        Else
                            Return True
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Loads the grid into _dsDroitResto in up to three queries: rights attached to the hote for
    ''' the Restaurant appli, otherwise rights of the hote's regime, then the in-service grid rows
    ''' of those rights for the Restaurant usage.
    ''' </summary>
    Private Sub SelectRepasNonPrevu()
        Dim dsDroitResto As DataSet = Nothing
        Dim Strselect As String
        Dim ListDroit As String

        Strselect = "SELECT TSF_HoteDroitResto.DroitResto_Id "
        Strselect &= " FROM TSF_HoteDroitResto "
        Strselect &= "   INNER JOIN TSF_DroitResto ON TSF_HoteDroitResto.DroitResto_Id = TSF_DroitResto.DroitResto_Id"
        Strselect &= " WHERE Hote_Id = " & _Hote.Hote_Id
        Strselect &= "   AND Appli_Id = " & [Global].Appli.Restaurant

        If Variables.BDD.ExecuteSelect(Strselect, "Droit", dsDroitResto) = False Then
            Log.LogSynchroOnLine("[SelectRepasNonPrevu] " & Strselect, False, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The regime is consulted only when the hote has no direct rights for the Restaurant
        ' appli.
        If dsDroitResto.Tables(0).Rows.Count = 0 Then
            Strselect = "SELECT DroitResto_Id"
            Strselect &= " FROM TSF_RegimeDroitResto"
            Strselect &= "   INNER JOIN TSF_Regime ON TSF_RegimeDroitResto.Regime_Id = TSF_Regime.Regime_Id"
            Strselect &= "   INNER JOIN TSF_Hote ON TSF_Regime.Regime_Id = TSF_Hote.Regime_Id"
            Strselect &= " WHERE TSF_Hote.Hote_Id = " & _Hote.Hote_Id

            dsDroitResto = New DataSet
            If Variables.BDD.ExecuteSelect(Strselect, "Droit", dsDroitResto) = False Then
                Log.LogSynchroOnLine("[SelectRepasNonPrevu] " & Strselect, False, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        If dsDroitResto.Tables(0).Rows.Count = 0 Then Exit Sub

        ListDroit = ""

        ' Builds the IN list, so ids 3 and 7 give "3, 7"; the row-count check above keeps it from
        ' being empty.
        For Each rowDroit As DataRow In dsDroitResto.Tables(0).Rows
            If ListDroit <> "" Then ListDroit &= ", "
            ListDroit &= rowDroit.Item("DroitResto_Id")
        Next

        'On s'interesse au champ DroitRestoGrille_Usage = 3 
        'ce champ est reserve a cette fin, donc si le cas n'existe pas cela ne va pas boucler sur 7 Grille 
        Strselect = "SELECT TSF_DroitResto.DroitResto_Borne, "
        Strselect &= "   DroitRestoGrille_Lun, DroitRestoGrille_Mar, DroitRestoGrille_Mer, DroitRestoGrille_Jeu, "
        Strselect &= "   DroitRestoGrille_Ven, DroitRestoGrille_Sam, DroitRestoGrille_Dim, DroitRestoGrille_Semaine "
        Strselect &= " FROM TSF_DroitResto "
        Strselect &= "   INNER JOIN TSF_DroitRestoGrille ON TSF_DroitResto.DroitResto_Id = TSF_DroitRestoGrille.DroitResto_Id "
        Strselect &= " WHERE TSF_DroitResto.DroitResto_En_Service "
        Strselect &= "   AND TSF_DroitResto.Appli_Id = " & [Global].Appli.Restaurant
        Strselect &= "   AND DroitRestoGrille_Usage = " & [Global].Usage.Restaurant
        Strselect &= "   AND TSF_DroitResto.DroitResto_Id IN (" & ListDroit & ") "

        ' On failure the grid is dropped so IsRepasPrevu sees Nothing; on success only the
        ' temporary id DataSet is disposed.
        If Variables.BDD.ExecuteSelect(Strselect, "Grille", _dsDroitResto) = False Then
            Log.LogSynchroOnLine("[SelectRepasNonPrevu] " & Strselect, False, MessageBoxIcon.Error)
            _dsDroitResto = Nothing
            Exit Sub
        Else
            dsDroitResto.Dispose()
            dsDroitResto = Nothing
        End If
    End Sub
#End Region

End Class
