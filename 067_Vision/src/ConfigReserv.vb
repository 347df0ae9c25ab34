' Works out which meal is in progress or coming next for the Vision application, and the date it
' applies to. It uses the meal time windows and enable flags in the general configuration and the
' active-meal bits of the Vision reservation config. The constructor loads the Vision rows of
' RSV_Reserv into a private dataset, which only the OBSOLETE methods read. GetNextRepas reads the
' clock itself, reports the meal through its ByRef argument, and relies on IsUsageActif to skip
' disabled meals. GetNextRepas_OBSOLETE can fall back to FindNextRepas_OBSOLETE, which finishes by
' calling GetNextRepas.
Imports VELRELIA
Imports VELRELIA.[Global]
Imports Convert = VELRELIA.Conversion.Convert
Imports Data = VELRELIA.[Global].Data

Public Class ConfigReserv
    ''' <summary>
    ''' Reservation rows for Vision, filled by Init; the OBSOLETE methods read its first table, so
    ''' Init must have run first, as the constructor ensures.
    ''' </summary>
    Private _dsReserv As DataSet
    Public Sub New()
        Call Init()
    End Sub
    Private Sub Init()
        Dim sSQL As String
        Dim bRes As Boolean

        'Chargement de la dataset des plages de réservation
        sSQL = "SELECT * "
        sSQL = sSQL & " FROM RSV_Reserv "
        sSQL = sSQL & " WHERE Appli_Id = " & Appli.Vision
        ' ExecuteSelect fills _dsReserv under the table name "Liste". On failure the database
        ' error is shown in a message box and construction still completes without an exception.
        bRes = Variables.BDD.ExecuteSelect(sSQL, "Liste", _dsReserv)
        If bRes = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Picks the first active meal after the one Resto.GetNextRepas suggests. It then searches up
    ''' to seven days back from now for a reservation row of that meal on the same weekday, and
    ''' hands the resulting start time to GetNextRepas. Returns Nothing when the meal has no
    ''' reservation rows at all.
    ''' </summary>
    Private Function FindNextRepas_OBSOLETE(ByRef repas As Usage) As Date
        Dim dtTmp, dtReturn As Date
        Dim aDataRow(), aDataRowTmp() As DataRow
        Dim dtOldReturn As Date

        dtTmp = Date.Now

        dtOldReturn = dtTmp
        dtReturn = Nothing

        Dim listEtab As Infragistics.Win.ValueList = Liste.ListeUsage(Appli.Vision)

        Dim iCount As Integer
        Dim dr As DataRow
        Dim repasIndex As Usage
        Dim iIndex As Integer
        Dim dtFinRepas As Date
        Dim drReserv As DataRow

        ' Sélection du premier repas possible
        repasIndex = Resto.GetNextRepas(Appli.Vision, Nothing)

        ' Steps through the meals cyclically, at most once per entry of the usage list, and stops
        ' on the first whose bit is set in Config_Active; if none is set, repasIndex keeps its
        ' last value.
        For iCount = 0 To listEtab.ValueListItems.Count - 1
            If Convert.IsBitTrue(Variables.ListConfigReserv(Appli.Vision).Config_Active, repasIndex) = True Then
                Exit For
            End If

            ' Diner is treated as the last meal, so the next step wraps back to PetitDejeuner.
            If repasIndex = Usage.Diner Then
                repasIndex = Usage.PetitDejeuner
            Else
                repasIndex = CType(repasIndex + 1, Usage)
            End If
        Next iCount

        ' This selection only decides whether any row exists; each pass of the loop below performs
        ' the same weekday search.
        aDataRow = _dsReserv.Tables(0).Select("Reserv_Usage = " & repasIndex)

        If aDataRow.Length > 0 Then

            ' On boucle sur les lignes du repas demande
            For Each dr In aDataRow
                ' dtOldReturn is only reassigned just before returning, so every search starts
                ' from the current date and time.
                dtTmp = dtOldReturn
                ' On boucle sur tous les jours pour trouver le prochain jour possible du repas
                ' depuis le jour d'aujourd'hui jusqu'à 1 semaine en arrière
                For iIndex = 0 To 6
                    ' iIndex 0 is today with the current time; 1 to 6 go back one to six days,
                    ' keeping the time of day.
                    dtTmp = dtOldReturn.AddDays(0 - iIndex)

                    aDataRowTmp = _dsReserv.Tables(0).Select("Reserv_Usage = " & repasIndex & " AND Reserv_Jour_Reserv = " & dtTmp.DayOfWeek, "Reserv_Pour ASC")

                    If aDataRowTmp.Length > 0 Then
                        For Each drReserv In aDataRowTmp

                            ' Si le pour = 0, cela signifie que l'on applique ce repas sur aujourd'hui
                            ' Si aujourd'hui est inférieur à la fin de repas
                            dtFinRepas = Resto.GetHeureFinRepas(repasIndex)
                            ' Moves the meal's end time onto the candidate day so it can be
                            ' compared with dtTmp.
                            dtFinRepas = New Date(dtTmp.Year, dtTmp.Month, dtTmp.Day, dtFinRepas.Hour, dtFinRepas.Minute, dtFinRepas.Second)
                            ' A same-day row (Reserv_Pour = 0) is skipped today once the meal has
                            ' already ended; rows with other Reserv_Pour values, and all rows on
                            ' earlier days, are accepted.
                            If iIndex = 0 AndAlso drReserv("Reserv_Pour") = 0 AndAlso dtTmp > dtFinRepas Then
                                Continue For
                            End If

                            ' On récupère cette ligne
                            repas = repasIndex
                            ' The candidate day's date is combined with the row's reserv_debut
                            ' time.
                            dtOldReturn = New Date(dtTmp.Year, dtTmp.Month, dtTmp.Day, CDate(drReserv("reserv_debut")).Hour, CDate(drReserv("reserv_debut")).Minute, CDate(drReserv("reserv_debut")).Second)
                            ' On récupère ce repas
                            Return GetNextRepas(dtOldReturn, Appli.Vision, repasIndex, True)
                        Next drReserv
                    End If
                Next iIndex
            Next dr
        Else
            Return Nothing
        End If

        Return dtReturn
    End Function

    ''' <summary>
    ''' Ignores _DateHeure, _Appli and bNewDate and always works from Date.Now. The return value is
    ''' the current time when a meal is found for today, otherwise the next school day. complement
    ''' is set to " (non commencé)" whenever no meal is in progress.
    ''' </summary>
    Public Function GetNextRepas(ByVal _DateHeure As Date, ByVal _Appli As Appli, ByRef _Repas As Usage, Optional ByVal bNewDate As Boolean = False, Optional ByRef complement As String = "") As Date
        Dim dtOld As Date
        Dim dtNew As Date = Date.Now
        Dim tmp As Date
        Dim repasActif As Boolean

        ' Clearing _Repas lets the checks below detect that nothing matched.
        _Repas = Nothing

        dtOld = dtNew

        ' A meal is in progress when now lies strictly between its start and end times. Meals are
        ' tested in day order and each match overwrites the previous one, so with overlapping
        ' windows the later meal wins.
        repasActif = IsUsageActif(Usage.PetitDejeuner)
        If repasActif = True Then
            tmp = Variables.ConfigGeneral.Config_Pdj_Debut
            If tmp.TimeOfDay < dtOld.TimeOfDay Then
                tmp = Variables.ConfigGeneral.Config_Pdj_Fin
                If tmp.TimeOfDay > dtOld.TimeOfDay Then
                    _Repas = Usage.PetitDejeuner
                End If
            End If
        End If
        repasActif = IsUsageActif(Usage.Collation)
        If repasActif = True Then
            tmp = Variables.ConfigGeneral.Config_Coll_Debut
            If tmp.TimeOfDay < dtOld.TimeOfDay Then
                tmp = Variables.ConfigGeneral.Config_Coll_Fin
                If tmp.TimeOfDay > dtOld.TimeOfDay Then
                    _Repas = Usage.Collation
                End If
            End If
        End If
        repasActif = IsUsageActif(Usage.Dejeuner)
        If repasActif = True Then
            tmp = Variables.ConfigGeneral.Config_Dej_Debut
            If tmp.TimeOfDay < dtOld.TimeOfDay Then
                tmp = Variables.ConfigGeneral.Config_Dej_Fin
                If tmp.TimeOfDay > dtOld.TimeOfDay Then
                    _Repas = Usage.Dejeuner
                End If
            End If
        End If
        repasActif = IsUsageActif(Usage.Gouter)
        If repasActif = True Then
            tmp = Variables.ConfigGeneral.Config_Gout_Debut
            If tmp.TimeOfDay < dtOld.TimeOfDay Then
                tmp = Variables.ConfigGeneral.Config_Gout_Fin
                If tmp.TimeOfDay > dtOld.TimeOfDay Then
                    _Repas = Usage.Gouter
                End If
            End If
        End If
        repasActif = IsUsageActif(Usage.Diner)
        If repasActif = True Then
            tmp = Variables.ConfigGeneral.Config_Din_Debut
            If tmp.TimeOfDay < dtOld.TimeOfDay Then
                tmp = Variables.ConfigGeneral.Config_Din_Fin
                If tmp.TimeOfDay > dtOld.TimeOfDay Then
                    _Repas = Usage.Diner
                End If
            End If
        End If

        ' No meal in progress, so the meals are scanned in reverse order for one starting later
        ' today. Each match overwrites, so the earliest upcoming meal wins. Example: Dej starting
        ' 11:30, Gout 16:00, Din 19:00, now 14:00: Din is set, then Gout replaces it, and Dej is
        ' not later than 14:00, so Gouter is returned.
        If _Repas = Nothing OrElse IsUsageActif(_Repas) = False Then
            complement = " (non commencé)"
            ' Repas en fin
            repasActif = IsUsageActif(Usage.Diner)
            If repasActif = True Then
                tmp = Variables.ConfigGeneral.Config_Din_Debut
                If tmp.TimeOfDay > dtOld.TimeOfDay Then
                    _Repas = Usage.Diner
                End If
            End If
            repasActif = IsUsageActif(Usage.Gouter)
            If repasActif = True Then
                tmp = Variables.ConfigGeneral.Config_Gout_Debut
                If tmp.TimeOfDay > dtOld.TimeOfDay Then
                    _Repas = Usage.Gouter
                End If
            End If
            repasActif = IsUsageActif(Usage.Dejeuner)
            If repasActif = True Then
                tmp = Variables.ConfigGeneral.Config_Dej_Debut
                If tmp.TimeOfDay > dtOld.TimeOfDay Then
                    _Repas = Usage.Dejeuner
                End If
            End If

            repasActif = IsUsageActif(Usage.Collation)
            If repasActif = True Then
                tmp = Variables.ConfigGeneral.Config_Coll_Debut
                If tmp.TimeOfDay > dtOld.TimeOfDay Then
                    _Repas = Usage.Collation
                End If
            End If
            repasActif = IsUsageActif(Usage.PetitDejeuner)
            If repasActif = True Then
                tmp = Variables.ConfigGeneral.Config_Pdj_Debut
                If tmp.TimeOfDay > dtOld.TimeOfDay Then
                    _Repas = Usage.PetitDejeuner
                End If
            End If
        End If

        ' Aucun repas trouver 
        If _Repas = Nothing OrElse IsUsageActif(_Repas) = False Then

            ' Passage à la date demain
            dtOld = New Date(Date.Today.Year, Date.Today.Month, Date.Today.Day, 0, 0, 1)
            ' Nothing is left today, so the next school day is taken and the reverse scan is
            ' repeated against 00:00:01. In practice this selects the first active meal of the
            ' day.
            dtNew = Data.GetNextJourEcole(Appli.Vision, dtNew, 1)

            ' Repas en fin
            repasActif = IsUsageActif(Usage.Diner)
            If repasActif = True Then
                If Variables.ConfigGeneral.Config_Din_Debut.TimeOfDay > dtOld.TimeOfDay Then
                    _Repas = Usage.Diner
                End If
            End If
            repasActif = IsUsageActif(Usage.Gouter)
            If repasActif = True Then
                If Variables.ConfigGeneral.Config_Gout_Debut.TimeOfDay > dtOld.TimeOfDay Then
                    _Repas = Usage.Gouter
                End If
            End If
            repasActif = IsUsageActif(Usage.Dejeuner)
            If repasActif = True Then
                If Variables.ConfigGeneral.Config_Dej_Debut.TimeOfDay > dtOld.TimeOfDay Then
                    _Repas = Usage.Dejeuner
                End If
            End If
            repasActif = IsUsageActif(Usage.Collation)
            If repasActif = True Then
                If Variables.ConfigGeneral.Config_Coll_Debut.TimeOfDay > dtOld.TimeOfDay Then
                    _Repas = Usage.Collation
                End If
            End If
            repasActif = IsUsageActif(Usage.PetitDejeuner)
            If repasActif = True Then
                If Variables.ConfigGeneral.Config_Pdj_Debut.TimeOfDay > dtOld.TimeOfDay Then
                    _Repas = Usage.PetitDejeuner
                End If
            End If
        End If

        ' _Repas can still be unset or inactive here when no meal is enabled.
        Return dtNew
    End Function

    ''' <summary>
    ''' A meal counts as active only when the general configuration enables it and its bit is set in
    ''' the Vision Config_Active; any other value returns False.
    ''' </summary>
    Private Function IsUsageActif(ByVal usageTest As Usage) As Boolean
        Dim config As DataClass.RSV_Config
        config = Variables.ListConfigReserv(Appli.Vision)

        If usageTest = Usage.PetitDejeuner Then
            If Variables.ConfigGeneral.Config_Pdj_Use = True AndAlso Convert.IsBitTrue(config.Config_Active, Usage.PetitDejeuner) = True Then
                Return True
            End If
        ElseIf usageTest = Usage.Collation Then
            If Variables.ConfigGeneral.Config_Coll_Use = True AndAlso Convert.IsBitTrue(config.Config_Active, Usage.Collation) = True Then
                Return True
            End If
        ElseIf usageTest = Usage.Dejeuner Then
            If Variables.ConfigGeneral.Config_Dej_Use = True AndAlso Convert.IsBitTrue(config.Config_Active, Usage.Dejeuner) = True Then
                Return True
            End If
        ElseIf usageTest = Usage.Gouter Then
            If Variables.ConfigGeneral.Config_Gout_Use = True AndAlso Convert.IsBitTrue(config.Config_Active, Usage.Gouter) = True Then
                Return True
            End If
        ElseIf usageTest = Usage.Diner Then
            If Variables.ConfigGeneral.Config_Din_Use = True AndAlso Convert.IsBitTrue(config.Config_Active, Usage.Diner) = True Then
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Looks for reservation rows whose weekday and time window contain _DateHeure. For the given
    ''' meal it then returns the earliest date that row's Reserv_Pour gives across all
    ''' establishments.
    ''' </summary>
    Public Function GetNextRepas_OBSOLETE(ByVal _DateHeure As Date, ByVal _Appli As Appli, ByRef _Repas As Usage, Optional ByVal bNewDate As Boolean = False) As Date
        Dim dt As DataTable
        Dim sFiltreBase As String
        Dim sFiltre As String
        Dim aDataRow() As DataRow
        Dim dtNewDate As Date
        Dim etab As Integer
        Dim listEtab As Infragistics.Win.ValueList
        Dim tmpDate As Date
        Dim tmpRepas As Usage
        Dim enumEtab As Infragistics.Win.ValueListItemEnumerator
        Dim item As Infragistics.Win.ValueListItem

        dt = _dsReserv.Tables(0)

        ' The time bounds are compared as text against the TimeSpan string of _DateHeure.
        sFiltreBase = "Reserv_Jour_Reserv = " & _DateHeure.DayOfWeek & " AND Reserv_Debut <= '" & _DateHeure.TimeOfDay.ToString & "' AND Reserv_Fin >= '" & _DateHeure.TimeOfDay.ToString & "' "
        aDataRow = dt.Select(sFiltreBase, "Reserv_Jour_Reserv ASC")

        ' When no window contains the requested time, the result comes from
        ' FindNextRepas_OBSOLETE, which passes bNewDate = True into GetNextRepas.
        If aDataRow.Length = 0 AndAlso bNewDate = False Then
            Return FindNextRepas_OBSOLETE(_Repas)
        End If

        listEtab = Liste.ListeEtab()

        ' Only rows of the caller's meal on that weekday are considered, so tmpRepas can only take
        ' that meal's value.
        sFiltre = "Reserv_Usage = " & _Repas & " AND Reserv_Jour_Reserv = " & _DateHeure.DayOfWeek
        aDataRow = _dsReserv.Tables(0).Select(sFiltre, "Reserv_Jour_Reserv ASC")
        For Each dr As DataRow In aDataRow
            enumEtab = listEtab.ValueListItems.GetEnumerator
            While enumEtab.MoveNext
                item = enumEtab.Current

                etab = item.DataValue
                ' Reserv_Pour gives 0, 1 or 2 school days ahead for each establishment; any other
                ' value leaves tmpDate as it was.
                Select Case dr("Reserv_Pour")
                    Case AujourdhuiDemain.Aujourdhui
                        tmpDate = Data.GetNextJourEcole(etab, _DateHeure, 0)
                    Case AujourdhuiDemain.Demain
                        tmpDate = Data.GetNextJourEcole(etab, _DateHeure, 1)
                    Case AujourdhuiDemain.ApresDemain
                        tmpDate = Data.GetNextJourEcole(etab, _DateHeure, 2)
                End Select

                ' Si aucune date -> on s'init
                ' Si la date actuel est inférieur
                If dtNewDate = Nothing OrElse dtNewDate > tmpDate Then
                    ' Keeps the earliest date seen. On an equal date, the lower meal value is
                    ' kept.
                    dtNewDate = tmpDate
                    tmpRepas = CType(dr("Reserv_Usage"), Usage)
                ElseIf dtNewDate = tmpDate Then
                    If tmpRepas > CType(dr("Reserv_Usage"), Usage) Then
                        tmpRepas = CType(dr("Reserv_Usage"), Usage)
                    End If
                End If
            End While
        Next

        _Repas = tmpRepas

        ' Returns an unset Date, with _Repas cleared to its default, when no row matches.
        Return dtNewDate
    End Function

End Class
