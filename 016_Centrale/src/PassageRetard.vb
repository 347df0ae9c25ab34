' Handles a late-arrival card pass: it checks the card holder, then either refuses the pass or
' records the late arrival and prints a ticket. The first constructor builds the object from a
' card read and loads the teacher and student ticket messages from RTD_Config. The Integer
' constructor instead reloads a stored late record, with its holder and messages, from the
' database. Traiter runs the checks in a fixed order and calls SauvePassage only when all of them
' pass. SauvePassage wraps the local database in BEGIN/COMMIT and, when Synchroniser is set,
' writes to the server database first.
Imports VELRELIA.DriverPIC
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Global.Variables

' ========================================
' Gère le passage d'un le retard
' ========================================
Public Class PassageRetard
    Inherits Passage

    ''' <summary>
    ''' Both messages default to empty, so a ticket built without a matching config row prints blank
    ''' message fields.
    ''' </summary>
    Private _Message_Professeur As String = ""
    Private _Message_Eleve As String = ""

#Region "Constructeurs"
    ''' <summary>
    ''' SelectConfig runs after the base constructor has run, so it queries with whatever _Config_Id
    ''' the base left set.
    ''' </summary>
    Public Sub New(ByVal CarteS As String, ByVal Etabs As String, ByVal PIC As CartePIC, ByVal bTicketRemplaceImprime As Boolean)
        MyBase.New(CarteS, Etabs, VELRELIA.Global.Usage.Inconnu, PIC, bTicketRemplaceImprime)
        _Appli = VELRELIA.Global.Appli.Retard
        SelectConfig()
    End Sub

    ''' <summary>
    ''' Does not call the base card-lookup constructor or SelectConfig; SelectRetard fills the
    ''' holder fields and both messages from one joined query.
    ''' </summary>
    Public Sub New(ByVal _Retard_Id As Integer)
        _Appli = VELRELIA.Global.Appli.Retard
        SelectRetard(_Retard_Id)
    End Sub

    ''' <summary>
    ''' Leaves every field at its default, including the two empty messages.
    ''' </summary>
    Public Sub New()
        ' Constructeur vide
    End Sub
#End Region

#Region "Propriétés"

    Public Property Message_Professeur() As String
        Get
            Return _Message_Professeur
        End Get
        Set(ByVal Value As String)
            _Message_Professeur = Value
        End Set
    End Property
    Public Property Message_Eleve() As String
        Get
            Return _Message_Eleve
        End Get
        Set(ByVal Value As String)
            _Message_Eleve = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Checks run in this order: unknown card, pass card, no longer late, already recorded, daily
    ''' quota. The first that applies shows a refusal on the terminal and sounds the buzzer (BeepBis
    ''' for an unknown card); only when none applies is the late arrival saved and a ticket printed.
    ''' </summary>
    Public Overrides Sub Traiter()
        Dim rmAnom As New Resources.ResourceManager("VELRELIA.Ressources.Anomalie", GetType(VELRELIA.Ressources.Ressources).Assembly)
        Dim Id_Anomalie As Integer
        Dim StrTransAnom As String
        Dim strAffAnom As String
        Dim strAffOK As String = rmMsg.GetString("retard_enregistre")
        Dim strTransRefus As String = rmMsg.GetString("retard_refuse")
        ' A holder id of 0 means the card matched no holder. Both stored card numbers are shown on
        ' the terminal, and the raw card read is appended in parentheses only when it is not
        ' empty.
        If _Hote_Id = 0 Then 'Carte Hote inconnue
            StrTransAnom = rmMsg.GetString("carte_inconnue")
            Trans_Afficher(_PicUsed, StrTransAnom, _Hote_Carte + "   " + _Hote_Carte2, frmTransPIC.Voyant.Aucun)
            Trans.BeepBis(_PicUsed.Adresse)
            AfficherMessage(rmMsg.GetString("retard") + " : " + StrTransAnom & IIf(_CarteS.Length > 0, " (" + _CarteS + ")", ""))
        ElseIf _Hote_Carte_Pass Then
            Id_Anomalie = 8 'Carte passé
            StrTransAnom = rmMsg.GetString("carte_passe")
            AfficherMessage(strTransRefus)
            Trans_Afficher(_PicUsed, StrTransAnom, strTransRefus, frmTransPIC.Voyant.Aucun)
            Trans.Buzzer(_PicUsed.Adresse)
        Else
            strAffAnom = _Hote_EleNom + " " + _Hote_ElePre
            ' The two late-arrival checks use Date.Now, while the quota check below uses
            ' _Date_Passage.
            If Not VELRELIA.Global.Retard.IsInRetard(_Hote_Id, Date.Now) Then
                Id_Anomalie = 12 'Plus en Retard
                StrTransAnom = rmMsg.GetString("retard_considere_absent")
                AfficherMessage(strAffAnom + " " + StrTransAnom)
                Trans_Afficher(_PicUsed, rmMsg.GetString("retard_considere_absent"), strTransRefus, frmTransPIC.Voyant.Aucun)
                Trans.Buzzer(_PicUsed.Adresse)
            Else
                If VELRELIA.Global.Retard.IsRetardExiste(_Hote_Id, Date.Now) Then
                    Id_Anomalie = 11 ' Retard déjà enregistré
                    StrTransAnom = rmMsg.GetString("retard_deja_enregistre")
                    AfficherMessage(rmMsg.GetString("retard") & " " & StrTransAnom & " : " & strAffAnom)
                    Trans_Afficher(_PicUsed, rmMsg.GetString("retard"), StrTransAnom, frmTransPIC.Voyant.Aucun)
                    Trans.Buzzer(_PicUsed.Adresse)
                ElseIf Not VELRELIA.Global.Journal.IsQuotaOK(_Hote_Id, _Date_Passage, VELRELIA.Global.Appli.Retard, VELRELIA.Global.Usage.InconnuRetard, _PicUsed.Borne) Then
                    Id_Anomalie = 10 ' Quota journalier atteint
                    ' Only this branch takes its text from the anomaly resources, keyed by the id
                    ' as a string ("10"); the other branches read rmMsg.
                    StrTransAnom = rmAnom.GetString(CStr(Id_Anomalie))
                    AfficherMessage(rmMsg.GetString("retard") & " " & StrTransAnom & " : " & strAffAnom)
                    Trans_Afficher(_PicUsed, rmMsg.GetString("retard"), StrTransAnom, frmTransPIC.Voyant.Aucun)
                    Trans.Buzzer(_PicUsed.Adresse)
                Else
                    ' No ticket is printed when the save fails; the terminal shows a fixed error
                    ' text.
                    If Not SauvePassage() Then
                        AfficherMessage("Sauvegarde retard : Erreur data, OPERATION ECHOUEE")
                        Trans_Afficher(_PicUsed, "Erreur data", "OPERATION ECHOUEE", frmTransPIC.Voyant.Aucun)
                    Else
                        AfficherMessage(strAffOK + " : " + strAffAnom)
                        Trans_Afficher(_PicUsed, strAffOK, strAffAnom)
                        ImprimerTicket()
                    End If
                End If
            End If
        End If
    End Sub

#Region "Routines"

    ''' <summary>
    ''' Prints nothing when the terminal's printer number is 0. For a student holder, it prints only
    ''' when the bRTDTicketCommensaux setting is true; that setting defaults to False when absent.
    ''' </summary>
    Public Sub ImprimerTicket()
        If _PicUsed.Imprimante = 0 Then Exit Sub
        ' (RTD_Division et/ou HoteCentrale tickets)
        If _Hote_TypeHote = VELRELIA.Global.TypeHote.Eleve AndAlso Not VELRELIA.Global.Variables.ConfigEVROTEC.Value("bRTDTicketCommensaux", False) Then Exit Sub
        ImprimerTicket(_PicUsed.Imprimante)
    End Sub
    ''' <summary>
    ''' This overload skips the printer and setting checks above and prints on the printer it is
    ''' given. The fields are keyed by the ticket field enum, and the day and time use the current
    ''' culture's short date and time formats.
    ''' </summary>
    Public Sub ImprimerTicket(ByVal _Imprimante As Integer)
        Dim ht As New Hashtable
        ht.Add(frmTransPIC.ChampsUtilsTicket.Nom, _Hote_EleNom)
        ht.Add(frmTransPIC.ChampsUtilsTicket.Prenom, _Hote_ElePre)
        ht.Add(frmTransPIC.ChampsUtilsTicket.Division, _Division_Divcod)
        ht.Add(frmTransPIC.ChampsUtilsTicket.Regime, _Regime_Lib)
        ht.Add(frmTransPIC.ChampsUtilsTicket.Carte1, _Hote_Carte)
        ht.Add(frmTransPIC.ChampsUtilsTicket.Carte2, _Hote_Carte2)
        ht.Add(frmTransPIC.ChampsUtilsTicket.Etablissement, _Etab_Nom)
        ht.Add(frmTransPIC.ChampsUtilsTicket.MsgProfeseur, _Message_Professeur)
        ht.Add(frmTransPIC.ChampsUtilsTicket.MsgEleve, _Message_Eleve)
        ht.Add(frmTransPIC.ChampsUtilsTicket.Jour, _Date_Passage.ToShortDateString)
        ht.Add(frmTransPIC.ChampsUtilsTicket.Heure, _Date_Passage.ToShortTimeString)
        Trans.ImprimerTicketRetard(_Imprimante, ht)
    End Sub

    ''' <summary>
    ''' If the query fails, the error is shown in red and both messages keep their current values.
    ''' If no config row is found, both messages are reset to empty.
    ''' </summary>
    Friend Sub SelectConfig()
        Dim StrSql As String = "SELECT * "
        StrSql += "FROM RTD_Config "
        StrSql += "WHERE Config_Id = " & _Config_Id & " "
        Dim Ds As New DataSet
        If Not BDD.ExecuteSelect(StrSql, "Liste", Ds) Then
            AfficherMessage(BDD.ErrorMessage, Color.Red)
            Exit Sub
        End If
        If Ds.Tables(0).Rows.Count = 0 Then
            _Message_Professeur = ""
            _Message_Eleve = ""
        Else
            With Ds.Tables(0).Rows(0)
                _Message_Professeur = IIf(IsDBNull(.Item("Config_Message_Prof")), "", .Item("Config_Message_Prof"))
                _Message_Eleve = IIf(IsDBNull(.Item("Config_Message_Tut")), "", .Item("Config_Message_Tut"))
            End With
        End If
    End Sub
    ''' <summary>
    ''' Shows the busy cursor for the query and puts the previous cursor back on both the success
    ''' and the error path. RTD_Config is left-joined, so a holder with no config row still loads,
    ''' and its messages become empty through the DBNull checks.
    ''' </summary>
    Private Sub SelectRetard(ByVal _Retard_Id As Integer)
        Cursor.Current = Curseur(Curseurs.EnCours)

        Dim StrSql As String = "SELECT * "
        StrSql += "FROM HoteCentrale "
        StrSql += vbTab & "INNER JOIN RTD_Retard ON HoteCentrale.Hote_Id = RTD_Retard.Hote_Id "
        StrSql += vbTab & "LEFT JOIN RTD_Config ON HoteCentrale.Config_Id = RTD_Config.Config_Id "
        StrSql += " WHERE RTD_Retard.Retard_Id = " & _Retard_Id & " "
        Dim Ds As New DataSet
        If Not BDD.ExecuteSelect(StrSql, "Liste", Ds) Then
            AfficherMessage(BDD.ErrorMessage, Color.Red)
        Else
            If Ds.Tables(0).Rows.Count > 0 Then
                With Ds.Tables(0).Rows(0)
                    ' Nothing assigned to a numeric field gives 0, so a null Hote_Id loads as 0,
                    ' the same value Traiter treats as an unknown card.
                    _Hote_Id = IIf(IsDBNull(.Item("Hote_Id")), Nothing, .Item("Hote_Id"))
                    _Hote_TypeHote = IIf(IsDBNull(.Item("Hote_EleCom")), Nothing, .Item("Hote_EleCom"))
                    _Hote_Mode = IIf(IsDBNull(.Item("Hote_Mode")), Nothing, .Item("Hote_Mode"))
                    _Hote_EleNom = IIf(IsDBNull(.Item("Hote_EleNom")), "", .Item("Hote_EleNom"))
                    _Hote_ElePre = IIf(IsDBNull(.Item("Hote_ElePre")), "", .Item("Hote_ElePre"))
                    _Hote_Carte = IIf(IsDBNull(.Item("Hote_Carte")), "", .Item("Hote_Carte"))
                    _Hote_Carte2 = IIf(IsDBNull(.Item("Hote_Carte2")), "", .Item("Hote_Carte2"))
                    _Hote_Carte_Codee = IIf(IsDBNull(.Item("Hote_Carte_Codee")), "", .Item("Hote_Carte_Codee"))
                    _Hote_Carte_Pass = IIf(IsDBNull(.Item("Hote_Carte_Pass")), False, .Item("Hote_Carte_Pass"))
                    _Hote_Cas_Particulier = IIf(IsDBNull(.Item("Hote_Cas_Particulier")), False, .Item("Hote_Cas_Particulier"))
                    _Hote_Naissance = IIf(IsDBNull(.Item("Hote_Naissance")), Nothing, .Item("Hote_Naissance"))
                    _Hote_Fiche_Bloque = IIf(IsDBNull(.Item("Hote_Fiche_Bloque")), False, .Item("Hote_Fiche_Bloque"))
                    _Hote_Supprime = IIf(IsDBNull(.Item("Hote_Supprime")), False, .Item("Hote_Supprime"))
                    _Hote_Cache = IIf(IsDBNull(.Item("Hote_Cache")), False, .Item("Hote_Cache"))

                    _Regime_Id = IIf(IsDBNull(.Item("Regime_Id")), Nothing, .Item("Regime_Id"))
                    _Regime_Lib = IIf(IsDBNull(.Item("Regime_Lib")), "", .Item("Regime_Lib"))
                    _Division_Divcod = IIf(IsDBNull(.Item("Division_Divcod")), "", .Item("Division_Divcod"))
                    _Etab_Id = IIf(IsDBNull(.Item("Etab_Id")), Nothing, .Item("Etab_Id"))
                    _Etab_Nom = IIf(IsDBNull(.Item("Etab_Nom")), "", .Item("Etab_Nom"))
                    _HoteProfil_Self = IIf(IsDBNull(.Item("HoteProfil_Self")), Nothing, .Item("HoteProfil_Self"))
                    _HoteProfil_Forfait_Module = IIf(IsDBNull(.Item("HoteProfil_Forfait_Module")), Nothing, .Item("HoteProfil_Forfait_Module"))
                    _HoteProfil_Reserve = IIf(IsDBNull(.Item("HoteProfil_Reserve")), Nothing, .Item("HoteProfil_Reserve"))
                    _HoteProfil_Acces = IIf(IsDBNull(.Item("HoteProfil_Acces")), Nothing, .Item("HoteProfil_Acces"))
                    _HoteProfil_Cafeteria = IIf(IsDBNull(.Item("HoteProfil_Cafeteria")), Nothing, .Item("HoteProfil_Cafeteria"))
                    _Message_Professeur = IIf(IsDBNull(.Item("Config_Message_Prof")), "", .Item("Config_Message_Prof"))
                    _Message_Eleve = IIf(IsDBNull(.Item("Config_Message_Tut")), "", .Item("Config_Message_Tut"))
                    ' Restores the original pass time, so a reprinted ticket shows the recorded
                    ' date and time.
                    _Date_Passage = IIf(IsDBNull(.Item("Retard_Date_Heure")), "", .Item("Retard_Date_Heure"))
                End With
            End If

            ' Runs after every successful query, even when no row was found.
            SelectMessage()
        End If
        Cursor.Current = Curseur(Curseurs.Anterieur)
    End Sub

    ''' <summary>
    ''' Returns False on the first database step that fails, after showing an error box. If the
    ''' replacement card read is at or above 65525 (for example "65530", but not "120"), it must be
    ''' marked as used for today before the local COMMIT, or the method returns False.
    ''' </summary>
    Private Function SauvePassage() As Boolean
        ' Démarre la transaction
        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        If Not BDD.ExecuteCommand("BEGIN", False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' The value from GetNumSerie is passed as a string into the last argument of every
        ' SavePassage call.
        Dim _HoteProfil_Cafeteria2 As String = VELRELIA.Global.Utils.GetNumSerie.ToString

        '	Sauve en Local puis Synchronise
        If Not Synchroniser Then
            ' Sauvegarde le passage
            VELRELIA.Global.Retard.SavePassage(_Hote_Id, _Date_Passage, False, "", "", False, "", "", False, _HoteProfil_Cafeteria2)
            '	Synchronise avec le Serveur
        Else
            ' Reachability is tested before Open, so an unreachable server takes the local-only
            ' branch below instead of showing an error.
            If VELRELIA.Global.Variables.BDDServeur.IsConnectable Then
                ' Ouvre la BDD du Serveur
                If Not VELRELIA.Global.Variables.BDDServeur.Open() Then
                    MessageBox.Show(VELRELIA.Global.Variables.BDDServeur.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
                If Not VELRELIA.Global.Variables.BDDServeur.ExecuteCommand("BEGIN", False) Then
                    MessageBox.Show(VELRELIA.Global.Variables.BDDServeur.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
                ' Sauvegarde le passage
                If VELRELIA.Global.Retard.SavePassage(VELRELIA.Global.Variables.BDDServeur, False, _Hote_Id, _Date_Passage, False, "", "", False, "", "", False, _HoteProfil_Cafeteria2) Then
                    If Not VELRELIA.Global.Variables.BDDServeur.ExecuteCommand("COMMIT", False) Then
                        MessageBox.Show(VELRELIA.Global.Variables.BDDServeur.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                    If Not VELRELIA.Global.Variables.BDDServeur.Close() Then
                        MessageBox.Show(VELRELIA.Global.Variables.BDDServeur.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                    ' The server copy was committed, so the local copy is saved with the ninth
                    ' argument False.
                    VELRELIA.Global.Retard.SavePassage(_Hote_Id, _Date_Passage, False, "", "", False, "", "", False, _HoteProfil_Cafeteria2)
                Else
                    ' The server save failed, so the local copy is saved with the ninth argument
                    ' True instead.
                    VELRELIA.Global.Retard.SavePassage(_Hote_Id, _Date_Passage, False, "", "", False, "", "", True, _HoteProfil_Cafeteria2)
                End If
            Else
                ' Same local save with True, for a server that cannot be reached.
                VELRELIA.Global.Retard.SavePassage(_Hote_Id, _Date_Passage, False, "", "", False, "", "", True, _HoteProfil_Cafeteria2)
            End If
        End If

        ' Si Crateau Carte Remplacement utilisée : la marque dans RTD_Carte_Remplace
        If _CarteRemplace_Carte.Length > 0 AndAlso CInt(_CarteRemplace_Carte) >= 65525 AndAlso _
                Not VELRELIA.Global.Data.MarquerCarteRemplaceCommeUtilisee(VELRELIA.Global.Appli.Retard, _Hote_Id, CInt(_CarteRemplace_Carte), Date.Today) Then Return False

        ' Met à jour la BDD
        If BDD.IsOpen Then
            ' Commits only if the local connection is still open at this point.
            If Not BDD.ExecuteCommand("COMMIT", False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            If Not BDD.Close() Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End If

        ' True means the local transaction was committed and closed. With synchronisation on, the
        ' server copy may still not have been written.
        Return True
    End Function
#End Region

End Class
