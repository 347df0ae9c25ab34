' Stores the reservation configuration, checks the reservation rules grid before it is saved, and
' creates reservations for one host over a date range. UpdateInsertReservConfig writes the
' configuration flags to RSV_Config inside a transaction. IsSaisieValideReserv and FormatRow both
' read ListEtabConfig for the establishment selected in cboEtab. They treat a grid row as the
' digital-space reservation kiosk when its Reserv_Borne_Reserv text equals the configured kiosk,
' then lock or force that row's values. InsertReserv takes its dates, count, application, usage
' and kiosks from DMM and writes one line per processed day into a clsRapport report.
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports System.Data
Imports System.Drawing

Imports Infragistics.Win.UltraWinGrid

Imports VELRELIA.Conversion.Convert
Imports VELRELIA.ControlsLook
Imports VELRELIA.Global
Imports VELRELIA.Global.Reserv
Imports VELRELIA.Global.Reserv.CodesErreur


Partial Public Class frmReserv
    Inherits VELRELIA.Forms.FormTS

#Region " Déclaration des variables "
#End Region

#Region " Gestion des transactions "
    ''' <summary>
    ''' Runs open, begin transaction, one UPDATE, commit and close in that order. At the first step
    ''' that fails it shows BDD.ErrorMessage and returns False without running the later steps; it
    ''' returns True only when all five succeed.
    ''' </summary>
    Private Function UpdateInsertReservConfig() As Boolean
        Dim MyDataSet As New DataSet

        '----- GESTION DES TRANSACTIONS -----
        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return (False)
        End If

        If Not BDD.BeginTransaction() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return (False)
        End If

        '----- MODIFICATION DE LA CONFIGURATION -----
        Dim MyRequete As String = "UPDATE RSV_Config "

        MyRequete += "SET "
        ' Values are concatenated into the SQL text. For the Checked property, VB string
        ' concatenation inserts the literal text True or False.
        MyRequete += "	Config_Active = " & GetReservActive() & ", "
        MyRequete += "	Config_Conf_Elv = " & GetConfigElvCom(TypeHote.Eleve) & ", "
        MyRequete += "	Config_Conf_Com = " & GetConfigElvCom(TypeHote.Commensal) & ", "
        MyRequete += "	Config_Conf_Stg = " & GetConfigElvCom(TypeHote.Stagiaire) & ", "
        MyRequete += "	Config_Save_Tentative = " & chkConfig_Save_Tentative.Checked & " "
        ' When the ConfigReservCommun parameter converts to True, there is no WHERE clause, so
        ' every RSV_Config row gets the same values. Otherwise only the row of the establishment
        ' selected in cboEtab is updated. CBool raises an error if the parameter text is not
        ' convertible.
        If Not CBool(Variables.ListParametre("ConfigReservCommun").Parametre_Valeur) Then
            MyRequete += "WHERE Etab_Id = " & CLng(cboEtab.Value) & " "
        End If

        If BDD.ExecuteUpdate(MyRequete, False) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return (False)
        End If

        '----- VALIDATION DES TRANSACTIONS -----
        If Not BDD.CommitTransaction() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return (False)
        End If
        If Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return (False)
        End If

        Return (True)
    End Function

#End Region

#Region " Gestion de validation des données saisies "
    ''' <summary>
    ''' Returns True only by reaching the assignment at the end. Every GoTo FinValidation leaves the
    ''' function result at its default False. Rows are checked in grid order and the first problem
    ''' found stops validation. Duplicate and overlap checks come next, then the digital-space kiosk
    ''' rows are forced to their fixed values.
    ''' </summary>
    Private Function IsSaisieValideReserv() As Boolean
        Dim R1 As Integer = 0
        Dim R2 As Integer = 0
        Dim Jour1, Jour2 As String
        Dim HorsJour As System.Collections.Generic.List(Of UltraGridRow)
        Dim MsgBox As String

        HorsJour = New System.Collections.Generic.List(Of UltraGridRow)

        ' Extended selection lets both conflicting rows be selected together further down. It is
        ' reset to Single at FinValidation on every exit path.
        grdReserv.SelectTypeRow = SelectType.Extended

        For R1 = 0 To grdReserv.Rows.Count - 1
            Dim Row As UltraGridRow = grdReserv.Rows(R1)

            ' Required fields are tested in a fixed order, so only the first missing one is
            ' reported and focused for each row.
            If Row.Cells("Reserv_Borne_Reserv").Text = "" Then
                grdReserv.CellFocus(R1, "Reserv_Borne_Reserv", False, "Le libellé doit être renseigné")
                GoTo FinValidation
            ElseIf Row.Cells("Reserv_Elecom").Text = "" Then
                grdReserv.CellFocus(R1, "Reserv_Elecom", False, "Un type d'hôte doit être renseigné")
                GoTo FinValidation
            ElseIf Not (CBool(Row.Cells("Jour_0").Value) OrElse CBool(Row.Cells("Jour_1").Value) OrElse _
                    CBool(Row.Cells("Jour_2").Value) OrElse CBool(Row.Cells("Jour_3").Value) OrElse _
                    CBool(Row.Cells("Jour_4").Value) OrElse CBool(Row.Cells("Jour_5").Value) OrElse _
                    CBool(Row.Cells("Jour_6").Value)) Then
                ' At least one of the seven day flags must be set. Focus goes to Jour_1 whichever
                ' day is unset.
                grdReserv.CellFocus(R1, "Jour_1", False, "Vous devez cocher au moins un jour autorisé à la réservation")
                GoTo FinValidation
            ElseIf Row.Cells("Reserv_Debut").Text = "" Then
                grdReserv.CellFocus(R1, "Reserv_Debut", False, "Une heure de début de réservation doit être renseignée")
                GoTo FinValidation
            ElseIf Row.Cells("Reserv_Fin").Text = "" Then
                grdReserv.CellFocus(R1, "Reserv_Fin", False, "Une heure de fin de réservation doit être renseignée")
                GoTo FinValidation
            ElseIf Row.Cells("Reserv_Pour").Text = "" Then
                grdReserv.CellFocus(R1, "Reserv_Pour", False, "Réservation effective pour le prochain repas ...")
                GoTo FinValidation
            ElseIf Row.Cells("Appli_Id").Text = "" Then
                grdReserv.CellFocus(R1, "Appli_Id", False, "Une application doit être renseignée")
                GoTo FinValidation
            ElseIf Row.Cells("Appli_Id").Value = Appli.Libre_Service And Row.Cells("Reserv_Usage").Text = "" Then
                ' A usage is required only when the application is Libre_Service; other
                ' applications may leave it empty.
                grdReserv.CellFocus(R1, "Reserv_Usage", False, "Un usage doit être renseigné")
                GoTo FinValidation
            End If

            ' Start must be strictly earlier than end. For example, 11:30 to 11:30 is rejected, as
            ' is 12:00 to 11:00.
            If CDate(Row.Cells("Reserv_Debut").Text) >= CDate(Row.Cells("Reserv_Fin").Text) Then
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxHeureDebutSupFin"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                grdReserv.CellFocus(R1, "Reserv_Debut")
                GoTo FinValidation
            End If

            '----- VERIFICATION DE LA CONFIGURATION LIEE A L'ESPACE NUMERIQUE -----
            If ListEtabConfig(cboEtab.Value) IsNot Nothing _
                AndAlso ListEtabConfig(cboEtab.Value).EtabEspaceNum_AuroriseReserv _
                AndAlso ListEtabConfig(cboEtab.Value).EtabEspaceNum_Login <> "" _
                AndAlso ListEtabConfig(cboEtab.Value).EtabEspaceNum_Pwd <> "" Then

                ' The kiosk rules apply only when the establishment has a config entry,
                ' reservation is authorised and both login and password are non-empty. A row is
                ' the kiosk row when the kiosk value's text equals its Reserv_Borne_Reserv text.
                If ListEtabConfig(cboEtab.Value).EtabEspaceNum_BorneReserv.ToString = Row.Cells("Reserv_Borne_Reserv").Text Then

                    '----- PAS TOUS LES JOURS -----
                    If Not (CBool(Row.Cells("Jour_0").Value) AndAlso CBool(Row.Cells("Jour_1").Value) AndAlso _
                        CBool(Row.Cells("Jour_2").Value) AndAlso CBool(Row.Cells("Jour_3").Value) AndAlso _
                        CBool(Row.Cells("Jour_4").Value) AndAlso CBool(Row.Cells("Jour_5").Value) AndAlso _
                        CBool(Row.Cells("Jour_6").Value)) AndAlso Not HorsJour.Contains(Row) Then

                        ' A kiosk row must allow all seven days, be for J + 0, use Libre_Service
                        ' and use the pedagogic usage. A row breaking any of these rules is added
                        ' to HorsJour once, and the Contains tests keep it from being added twice.
                        HorsJour.Add(Row)

                    End If

                    '----- PAS PREVISION REPAS J + 0 -----
                    If Row.Cells("Reserv_Pour").Text <> "J + 0" AndAlso _
                        Not HorsJour.Contains(Row) Then

                        HorsJour.Add(Row)

                    End If

                    '----- PAS LIBRE SERVICE -----
                    If Row.Cells("Appli_Id").Value <> Appli.Libre_Service AndAlso _
                        Not HorsJour.Contains(Row) Then

                        HorsJour.Add(Row)

                    End If

                    '----- PAS REPAS PEDAGOGIQUE -----
                    If Row.Cells("Reserv_Usage").Value <> Usage.Usage_Pedagogique AndAlso _
                        Not HorsJour.Contains(Row) Then

                        HorsJour.Add(Row)

                    End If


                End If

            End If

            ' Builds a key from the five columns that identify a reservation rule. Two rows with
            ' equal keys are candidates for a conflict.
            Jour1 = ""
            Jour1 += Row.Cells("Reserv_Borne_Reserv").Text
            Jour1 += Row.Cells("Reserv_Elecom").Text
            Jour1 += Row.Cells("Appli_Id").Text
            Jour1 += Row.Cells("Reserv_Pour").Text
            Jour1 += Row.Cells("Reserv_Usage").Text

            ' R2 starts at R1, so each pair is examined from its earlier row. The index test below
            ' excludes comparing a row with itself.
            For R2 = R1 To grdReserv.Rows.Count - 1

                Jour2 = ""
                Jour2 += grdReserv.Rows(R2).Cells("Reserv_Borne_Reserv").Text
                Jour2 += grdReserv.Rows(R2).Cells("Reserv_Elecom").Text
                Jour2 += grdReserv.Rows(R2).Cells("Appli_Id").Text
                Jour2 += grdReserv.Rows(R2).Cells("Reserv_Pour").Text
                Jour2 += grdReserv.Rows(R2).Cells("Reserv_Usage").Text

                ' A conflict needs an equal key and at least one day checked in both rows. For
                ' example, Monday–Friday and Friday–Sunday share Friday.
                If Row.Index <> grdReserv.Rows(R2).Index AndAlso Jour2 = Jour1 AndAlso _
                            (CBool(grdReserv.Rows(R2).Cells("Jour_0").Value And Row.Cells("Jour_0").Value) OrElse _
                            CBool(grdReserv.Rows(R2).Cells("Jour_1").Value And Row.Cells("Jour_1").Value) OrElse _
                            CBool(grdReserv.Rows(R2).Cells("Jour_2").Value And Row.Cells("Jour_2").Value) OrElse _
                            CBool(grdReserv.Rows(R2).Cells("Jour_3").Value And Row.Cells("Jour_3").Value) OrElse _
                            CBool(grdReserv.Rows(R2).Cells("Jour_4").Value And Row.Cells("Jour_4").Value) OrElse _
                            CBool(grdReserv.Rows(R2).Cells("Jour_5").Value And Row.Cells("Jour_5").Value) OrElse _
                            CBool(grdReserv.Rows(R2).Cells("Jour_6").Value And Row.Cells("Jour_6").Value)) Then

                    ' Picks which message to show. An overlap is reported when the other row's
                    ' start or end lies strictly inside this row's interval, otherwise the rule
                    ' already exists. Example: 11:00–13:00 against 12:00–14:00 reports an overlap,
                    ' while two identical 11:00–13:00 rows report an existing rule. Either case
                    ' fails validation.
                    If (grdReserv.Rows(R2).Cells("Reserv_Debut").Text <> "" AndAlso _
                        (CDate(grdReserv.Rows(R2).Cells("Reserv_Debut").Text) > CDate(Row.Cells("Reserv_Debut").Text) And _
                            CDate(grdReserv.Rows(R2).Cells("Reserv_Debut").Text) < CDate(Row.Cells("Reserv_Fin").Text))) Or _
                        (grdReserv.Rows(R2).Cells("Reserv_Fin").Text <> "" AndAlso _
                        (CDate(grdReserv.Rows(R2).Cells("Reserv_Fin").Text) > CDate(Row.Cells("Reserv_Debut").Text) And _
                            CDate(grdReserv.Rows(R2).Cells("Reserv_Fin").Text) < CDate(Row.Cells("Reserv_Fin").Text))) Then
                        MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxCroiseHeure"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxReservExiste"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    ' Both rows of the conflicting pair are selected so the user sees which two
                    ' clash.
                    Row.Selected = True
                    grdReserv.Rows(R2).Selected = True
                    GoTo FinValidation
                End If
            Next
        Next

        '----- GESTION DES LIGNES HORS JOUR REVERCHEZ POUR LA CONFIGURATION DE L'ESPACE NUMERIQUE -----
        If HorsJour.Count > 0 Then

            MsgBox = "La configuration des réservations sur l'espace numérique est activée sur la borne " & ListEtabConfig(cboEtab.Value).EtabEspaceNum_BorneReserv.ToString & "." & vbCrLf
            MsgBox += "Vous ne pouvez pas changer les jours de réservation, l'application et l'usage pour cette borne." & vbCrLf & vbCrLf
            MsgBox += "Ces données seront forcées pour maintenir une configuration cohérante."

            ' Reached only after every row passed the checks above. Each collected kiosk row is
            ' rewritten to all days, Reserv_Pour 0, Libre_Service and pedagogic usage, and
            ' validation still returns True.
            For Each Row As UltraGridRow In HorsJour
                Row.Cells("Jour_0").Value = True
                Row.Cells("Jour_1").Value = True
                Row.Cells("Jour_2").Value = True
                Row.Cells("Jour_3").Value = True
                Row.Cells("Jour_4").Value = True
                Row.Cells("Jour_5").Value = True
                Row.Cells("Jour_6").Value = True
                Row.Cells("Reserv_Pour").Value = 0
                Row.Cells("Appli_Id").Value = CInt(Appli.Libre_Service)
                Row.Cells("Reserv_Usage").Value = CInt(Usage.Usage_Pedagogique)

            Next

        End If

        IsSaisieValideReserv = True

FinValidation:
        grdReserv.SelectTypeRow = SelectType.Single

    End Function

#End Region

#Region " Fonctions génériques "
    ''' <summary>
    ''' Finds the kiosk of the selected establishment, left empty unless the digital-space config is
    ''' complete. It then sets the edit state of the day, Reserv_Pour, Reserv_Usage, Appli_Id and
    ''' Reserv_Debut columns. A kiosk row is locked with an explanatory tooltip. Other rows are
    ''' unlocked only when edit is True, and keep their current activation when edit is False.
    ''' </summary>
    Private Sub FormatRow(ByVal Row As UltraGridRow, ByVal edit As Boolean)
        Dim BorneReserv As String = ""
        Dim cell As UltraGridCell

        '----- VERIFICATION DE LA CONFIGURATION LIEE A L'ESPACE NUMERIQUE -----
        If ListEtabConfig(cboEtab.Value) IsNot Nothing _
                AndAlso ListEtabConfig(cboEtab.Value).EtabEspaceNum_AuroriseReserv _
                AndAlso ListEtabConfig(cboEtab.Value).EtabEspaceNum_Login <> "" _
                AndAlso ListEtabConfig(cboEtab.Value).EtabEspaceNum_Pwd <> "" Then
            ' The kiosk value is converted implicitly to String so it can be compared with the
            ' cell's display text.
            BorneReserv = ListEtabConfig(cboEtab.Value).EtabEspaceNum_BorneReserv
        End If

        '----- LECTURE DES DIFFERENTES COLONNES -----
        For Each cell In Row.Cells
            If cell.Column.Key.ToLower.StartsWith("jour") _
                OrElse cell.Column.Key.ToLower = "reserv_pour" _
                OrElse cell.Column.Key.ToLower = "reserv_usage" _
                OrElse cell.Column.Key.ToLower = "appli_id" _
                OrElse cell.Column.Key.ToLower.StartsWith("reserv_debut") Then

                If BorneReserv = Row.Cells("Reserv_Borne_Reserv").Text Then
                    cell.Activation = Activation.NoEdit
                    cell.ToolTipText = "Borne de réservation pour l'espace numérique." & vbCrLf & "Vous ne pouvez pas modifier ces données."

                ElseIf edit Then
                    cell.Activation = Activation.AllowEdit
                    cell.ToolTipText = Nothing

                End If

            End If
        Next

        '----- RESERVATION POUR TOUS LES JOURS SI LA BORNE EST DEFINIE SUR ESPACE NUMERIQUE -----
        If BorneReserv = Row.Cells("Reserv_Borne_Reserv").Text Then

            Row.Cells("Jour_0").Value = True
            Row.Cells("Jour_1").Value = True
            Row.Cells("Jour_2").Value = True
            Row.Cells("Jour_3").Value = True
            Row.Cells("Jour_4").Value = True
            Row.Cells("Jour_5").Value = True
            Row.Cells("Jour_6").Value = True
            Row.Cells("reserv_debut").Value = "00:00"
            Row.Cells("Reserv_Pour").Value = 0
            Row.Cells("Appli_Id").Value = CInt(Appli.Libre_Service)
            Row.Cells("Reserv_Usage").Value = CInt(Usage.Usage_Pedagogique)

        End If

    End Sub

    ''' <summary>
    ''' Selects the tab by its key; the key must exist in tabReserv.
    ''' </summary>
    Public Sub AfficheConfig()
        tabReserv.SelectedTab = tabReserv.Tabs("Configuration")
    End Sub

    Public Sub AfficheEdit()
        tabReserv.SelectedTab = tabReserv.Tabs("Edition")
    End Sub

    ''' <summary>
    ''' The parameterless load always shows the form afterwards.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        ChargeFeuille(True)
    End Sub

    ''' <summary>
    ''' The form stays hidden while the tabs are loaded. Historique is tagged and selected before
    ''' ChargeTabReserv, and the configuration page is loaded before ResetTab. The form is made
    ''' visible and focused only when Affiche is True.
    ''' </summary>
    Public Overloads Sub ChargeFeuille(ByVal Affiche As Boolean)

        Me.Visible = False

        tabReserv.Tabs("Historique").Tag = True
        tabReserv.Tabs("Historique").Selected = True
        ChargeTabReserv()

        ChargeTabPageConfiguration()

        ResetTab()

        If Affiche Then
            Me.Visible = True
            Me.Focus()
        End If

    End Sub
#End Region

#Region " Gestion des saisies - Insert, Update et Delete "
    ''' <summary>
    ''' Returns True if at least one reservation was saved. NbReservationsAjoutees is only
    ''' incremented and never reset, so it accumulates across calls. When NumSerie is empty, one
    ''' number is generated at the first save and reused for every later save in this call.
    ''' </summary>
    Public Function InsertReserv(ByVal Hote_Id As Integer, ByVal monRapport As clsRapport, ByRef NbReservationsAjoutees As Integer, Optional ByVal bTesterJoursSemaine As Boolean = False, Optional ByVal NumSerie As String = "") As Boolean
        Dim bOK As Boolean = True
        Dim nombreReservations As Integer
        Dim reservationsExistantes() As DataRow
        Dim typeHoteReserve As Integer
        Dim etabId As Integer
        Dim profilReserve As Integer
        Dim nomImage As String
        Dim IdentiteRapport As String
        Dim DateReserv As Date
        Dim Reservation As Boolean = False

        '----- Lecture de l'identité de l'hote pour le rapport -----
        reservationsExistantes = DMM.InfosHotes.Tables("HoteProfil").Select("Hote_Id = " & Hote_Id)
        ' Exactly one profile row is expected. With none, a message is shown and the function
        ' returns False. With several, a message is shown and the first row is used.
        If reservationsExistantes.Length <> 1 Then
            MessageBox.Show("Erreur de récupération de l'identité de l'hote n°" & Hote_Id)
            If reservationsExistantes.Length = 0 Then Exit Function
        End If
        profilReserve = CInt(reservationsExistantes(0).Item("HoteProfil_Reserve"))
        typeHoteReserve = CInt(reservationsExistantes(0).Item("Hote_Elecom"))
        etabId = CInt(reservationsExistantes(0).Item("Etab_Id"))
        IdentiteRapport = CStr(reservationsExistantes(0).Item("Hote_Elenom") & " " & reservationsExistantes(0).Item("Hote_Elepre"))
        ' A host whose profile is dispensed gets one red report line and no reservation, and the
        ' function returns False.
        If IsReservDispense(profilReserve) Then
            nomImage = IdentiteRapport & " - Dispensé de réservation "
            monRapport.Add(nomImage, Color.Red)
            Exit Function
        End If

        '----- Gestion des réservations pour l'hote -----
        DateReserv = DMM.Date_Repas
        ' Walks each day from DMM.Date_Repas to DMM.DateFin inclusive. If the start is after the
        ' end, nothing is processed and False is returned.
        Do While DateReserv <= DMM.DateFin
            bOK = True
            If bTesterJoursSemaine Then
                ' When requested, a day is kept only if DMM.JoursAReserver has the bit at position
                ' DayOfWeek + 1. Sunday gives 1 and Monday gives 2.
                bOK = IsBitTrue(DMM.JoursAReserver, CInt(DateReserv.DayOfWeek) + 1)
            End If

            If bOK Then
                nomImage = IdentiteRapport

                ' Needed count is DMM.Nombre minus the host's existing reservations for that date.
                ' Example: Nombre 3 with 1 existing gives 2 new ones. Zero or less writes a red
                ' "no additional reservation" line.
                nombreReservations = DMM.Nombre
                '----- On detecte si une ou des reservations existent -----
                reservationsExistantes = DMM.InfosHotes.Tables("HoteReservationsExistantes").Select("Hote_Id = " & Hote_Id & " AND Passage_Reserv_Pour = " & ToDateBDD(CStr(DateReserv)))
                If reservationsExistantes.Length = 1 Then
                    nombreReservations -= reservationsExistantes(0).Item("NbReservationsExistantes")
                End If

                If nombreReservations > 0 Then
                    ' The host must pass IsPresent. Unless DMM.ReserverSurRepasNonPrevu is set,
                    ' the meal must also be planned according to IsRepasPrevu; failing either
                    ' writes a red "no need" line for that day.
                    bOK = IsPresent(Hote_Id, etabId, DateReserv, True, True, False)

                    If bOK AndAlso DMM.ReserverSurRepasNonPrevu = False Then
                        bOK = IsRepasPrevu(Hote_Id, DateReserv, DMM.Usage, DMM.BorneReserv, GetSemaine(DateReserv), DMM.Appli)
                    End If

                    If bOK Then
                        For boucleSaisieMultipleReserv As Integer = 1 To nombreReservations
                            If NumSerie = "" Then
                                NumSerie = GetNumSerie.ToString
                            End If
                            ' Each iteration saves one passage. On the first failed save a red
                            ' line is written and the function returns at once, so later days are
                            ' skipped. The result is True if earlier saves succeeded.
                            If SavePassage(Hote_Id, etabId, DateReserv, DMM.Appli, DMM.Usage, DMM.BorneSelf, DMM.BorneReserv, True, False, NumSerie, False) Then
                                NbReservationsAjoutees += 1
                                Reservation = True
                            Else
                                nomImage &= " - Erreur lors de l'enregistrement pour le " & DateReserv.ToString("dd/MM/yyyy")
                                monRapport.Add(nomImage, Color.Red)
                                Return Reservation
                            End If
                        Next

                        ' The plural suffix is added only above one. For example, 2 gives "2
                        ' Réservations enregistrées pour le" followed by the date.
                        nomImage &= " - " & nombreReservations & " Réservation" & IIf(nombreReservations > 1, "s", "") & " enregistrée" & IIf(nombreReservations > 1, "s", "") & " pour le " & DateReserv.ToString("dd/MM/yyyy")
                        monRapport.Add(nomImage)
                    Else
                        nomImage &= " - Pas besoin de réservation pour le " & DateReserv.ToString("dd/MM/yyyy")
                        monRapport.Add(nomImage, Color.Red)
                    End If
                Else
                    nomImage &= " - Pas besoin de réservation supplémentaire pour le " & DateReserv.ToString("dd/MM/yyyy")
                    monRapport.Add(nomImage, Color.Red)
                End If

            End If
            ' Advances one day, including days skipped by the weekday filter.
            DateReserv = DateReserv.AddDays(1)
        Loop

        Return Reservation
    End Function

#End Region

End Class
