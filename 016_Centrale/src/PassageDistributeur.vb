' Runs a vending session for a card at a distributor reader. The constructor finds the reader row
' whose PIC address matches and, if one is found, loads the tariff, the access account and its
' balance. OuvrirSession applies a fixed chain of checks and stops at the first refusal, which it
' shows on the reader and the screen, usually with a buzzer, and records as an anomaly when the
' establishment config asks for it. On success it triggers distribution on the reader and its two
' associated addresses and starts the 60-second TimeOut clock. FermerSession resets those relays,
' drops the reader from lstDistributeur, and either debits through SauvePassage or reports
' cancellation.
Imports System.Resources
Imports VELRELIA
Imports VELRELIA.Global
Imports VELRELIA.Global.Variables

Public Class PassageDistributeur
    Inherits Passage
    ''' <summary>
    ''' _TimeOut sits one day ahead except between a successful OuvrirSession and FermerSession, so
    ''' this is false outside a session. For a session opened at 10:00:00 it turns true at 10:01:00.
    ''' </summary>
    Public ReadOnly Property TimeOut() As Boolean
        Get
            Return Date.Now >= _TimeOut.AddSeconds(60)
        End Get
    End Property

    ''' <summary>
    ''' Holds the last refusal code set by OuvrirSession. It stays at its default 0 when no check
    ''' failed and is passed to both SauveAnomalie and SavePassage.
    ''' </summary>
    Private lAnomalie As Long

    ''' <summary>
    ''' Set to -1 when no reader row matches the PIC address; SelectLecteur leaves it at 0 if the
    ''' query itself fails.
    ''' </summary>
    Private _Lecteur_Id As Integer
    Private _Lecteur_Actif As Boolean
    Private _Lecteur_Libre As Boolean
    Private _Lecteur_Type As Integer

    Private _Tarif_Num_Tarif As Integer
    Private _Tarif_Lib As String = ""
    Private _Prix_Montant As Integer

    Private _Compte_Id4 As Integer
    Private _Compte_Id7 As Integer
    Private _Solde As Integer

    Private _NomPrenom As String

    ''' <summary>
    ''' Starting one day ahead keeps TimeOut false until a session opens.
    ''' </summary>
    Private _TimeOut As Date = Date.Now.AddDays(1)

    Public Sub New(ByVal CarteS As String, ByVal Etabs As String, ByVal PIC As DriverPIC.CartePIC, ByVal bTicketRemplaceImprime As Boolean)
        MyBase.New(CarteS, Etabs, Usage.Invalide, PIC, bTicketRemplaceImprime)

        _Appli = [Global].Appli.Turbo_Acces

        SelectLecteur()

        ' With no matching reader, the tariff, account and balance keep their defaults;
        ' OuvrirSession refuses on -1 before using them.
        If _Lecteur_Id <> -1 Then
            [Global].Acces.GetTarif(_Hote_Id, _Lecteur_Id, _Tarif_Num_Tarif, _Tarif_Lib, _Prix_Montant)
            [Global].Acces.GetCompteAcces(_Hote_TypeHote, _Etab_Id, _Compte_Id4, _Compte_Id7)

            ' The balance is read once at construction, and both the balance check and the closing
            ' display use this snapshot.
            _Solde = [Global].Journal.GetSoldeCompte(_Compte_Id4, _Hote_Id)
        End If
    End Sub

    Public Sub FermerSession(ByVal PIC As DriverPIC.CartePIC, ByVal Debiter As Boolean)
        ' The main address and both associated ones are set back to Repos, undoing the
        ' Distribution commands sent by OuvrirSession.
        Trans.Relais(_PicUsed.Adresse, DriverPIC.frmTransPIC.CommandeRelais.Repos)

        Trans.Relais(_PicUsed.LecteurAssocie2, DriverPIC.frmTransPIC.CommandeRelais.Repos)
        Trans.Relais(_PicUsed.LecteurAssocie3, DriverPIC.frmTransPIC.CommandeRelais.Repos)

        ' The entry is removed by the address of the PIC argument, not by _PicUsed.
        lstDistributeur.Remove(PIC.Adresse)

        ' This pushes the deadline a day away, so TimeOut is false again.
        _TimeOut = Date.Now.AddDays(1)

        If Debiter Then
            If SauvePassage() Then
                ' The new balance comes from the snapshot and is not reread: a balance of 500 with
                ' a price of 120 shows 380 after AmountToDecimal.
                Trans_Afficher(_PicUsed, "Prix: " & Conversion.Convert.AmountToDecimal(_Prix_Montant), "Nouv.Solde: " & Conversion.Convert.AmountToDecimal(_Solde - _Prix_Montant), DriverPIC.frmTransPIC.Voyant.Aucun)

                AfficherMessage("Distribution - Session cloturée : " & _NomPrenom)
            Else
                Trans_Afficher(_PicUsed, "Erreur data", "OPERATION ECHOUEE", DriverPIC.frmTransPIC.Voyant.Aucun)

                AfficherMessage("Sauvegarde distribution : Erreur data, OPERATION ECHOUEE")

                Exit Sub
            End If
        Else
            ' With Debiter False nothing is charged, and the screen log labels the close as a
            ' TimeOut.
            Trans_Afficher(_PicUsed, "OPERATION ANNULEE", " ", DriverPIC.frmTransPIC.Voyant.Aucun)

            AfficherMessage("Distribution - TimeOut - Session cloturée : " & _NomPrenom)
        End If
    End Sub

    Public Function OuvrirSession() As Boolean
        ' Anomaly texts come from the Anomalie resource set, keyed by the numeric anomaly code
        ' converted to a string.
        Dim rmAnomalie As New ResourceManager(GetType(Ressources.Ressources).Namespace & ".Anomalie", GetType(Ressources.Ressources).Assembly)
        Dim sMessage As String

        Dim sAutorise As String = rmMsg.GetString("photocop_autorise")
        Dim sRefuse As String = rmMsg.GetString("acces_refuse")

        ' Order matters: reader configuration and state come first, then card identity, then the
        ' holder's rights and quota, and the balance last. The first failure returns False, and
        ' the later checks never run.
        If _Lecteur_Id = -1 Then
            AfficherMessage(_PicUsed.LibelleAdresse & "Mauvaise configuration des adresses PIC dans LorbeVo !")

            Return False
        End If

        If Not _Lecteur_Actif Then
            AfficherMessage(_PicUsed.LibelleAdresse & "Lecteur inactif")

            ' An inactive reader is refused with True as the fifth argument of
            ' TraiterNotLaisserPasser, while the later refusals pass False.
            TraiterNotLaisserPasser(_PicUsed, _Hote_Id, "Lecteur inactif", "adr : " & _PicUsed.Adresse, True, 0)

            Return False
        End If

        ' For an unknown card no anomaly code is set and nothing is saved; the raw card string is
        ' added to the log only when it is non-empty.
        If _Hote_Id = 0 Then 'Inconnue
            sMessage = rmMsg.GetString("carte_inconnue")
            Trans_Afficher(_PicUsed, sMessage, _Hote_Carte & "   " & _Hote_Carte2, DriverPIC.frmTransPIC.Voyant.Aucun)

            Trans.BeepBis(_PicUsed.Adresse)

            AfficherMessage(sMessage & IIf(_CarteS.Length > 0, " (" & _CarteS & ")", "") & " : " & sRefuse)

            Return False
        End If

        _NomPrenom = _Hote_EleNom & " " & _Hote_ElePre

        If Not IsFicheValide() Then
            lAnomalie = Anomalie.Inconnue

            sMessage = rmAnomalie.GetString(CStr(Anomalie.Inconnue))
            AfficherMessage(sMessage & " : " & _NomPrenom)
            Trans_Afficher(_PicUsed, sMessage, sRefuse, DriverPIC.frmTransPIC.Voyant.Aucun)
            Trans.Buzzer(_PicUsed.Adresse)

            ' Anomaly rows are written only when the establishment config enables saving attempts.
            If ListEtabConfig(_Etab_Id).EtabConfig_Save_Tentative Then SauveAnomalie()

            Return False
        End If

        If Not IsCarteValide() Then
            lAnomalie = Anomalie.Interdit

            sMessage = rmAnomalie.GetString(CStr(Anomalie.Interdit))
            AfficherMessage(sMessage & " : " & _NomPrenom)
            Trans_Afficher(_PicUsed, sMessage, sRefuse, DriverPIC.frmTransPIC.Voyant.Aucun)
            Trans.Buzzer(_PicUsed.Adresse)

            If ListEtabConfig(_Etab_Id).EtabConfig_Save_Tentative Then SauveAnomalie()

            Return False
        End If

        ' A pass card is refused without setting lAnomalie or saving an anomaly.
        If _Hote_Carte_Pass Then
            sMessage = rmMsg.GetString("carte_passe")
            AfficherMessage(sMessage & " : " & sRefuse)
            Trans_Afficher(_PicUsed, sMessage, sRefuse, DriverPIC.frmTransPIC.Voyant.Aucun)
            Trans.Buzzer(_PicUsed.Adresse)

            Return False
        End If

        ' From this check on, refusals go through TraiterNotLaisserPasser instead of a direct
        ' display and buzzer.
        If Not [Global].Acces.IsLecteurAutorise(_Hote_Id, _Date_Passage, _Lecteur_Id) Then
            lAnomalie = Anomalie.AccesRefusePersonne

            sMessage = rmAnomalie.GetString(CStr(Anomalie.AccesRefusePersonne))
            AfficherMessage(_PicUsed.LibelleAdresse & sMessage & ", " & _NomPrenom)
            TraiterNotLaisserPasser(_PicUsed, _Hote_Id, sMessage, sRefuse, False, 0)
            If ListEtabConfig(_Etab_Id).EtabConfig_Save_Tentative Then SauveAnomalie()

            Return False
        End If

        If [Global].Data.IsInOpposition(_Hote_Id, Now, Appli.Turbo_Acces, Usage.Quota, _Lecteur_Id) Then
            lAnomalie = Anomalie.Opposition

            sMessage = rmAnomalie.GetString(CStr(Anomalie.Opposition))
            AfficherMessage(_PicUsed.LibelleAdresse & sMessage & ", " & _NomPrenom)
            TraiterNotLaisserPasser(_PicUsed, _Hote_Id, sMessage, sRefuse, False, 0)
            If ListEtabConfig(_Etab_Id).EtabConfig_Save_Tentative Then SauveAnomalie()

            Return False
        End If

        ' Bits 2 and 3 of the holder's access profile are negated and passed as the fifth and
        ' sixth arguments of IsPresent.
        If Not [Global].Data.IsPresent(_Hote_Id, _Hote_Date_Sortie, _Etab_Id, _Date_Passage, Not Conversion.Convert.IsBitTrue(_HoteProfil_Acces, 2), Not Conversion.Convert.IsBitTrue(_HoteProfil_Acces, 3), True) Then
            lAnomalie = Anomalie.NonPresent

            sMessage = rmAnomalie.GetString(CStr(Anomalie.NonPresent))
            AfficherMessage(_PicUsed.LibelleAdresse & sMessage & ", " & _NomPrenom)
            TraiterNotLaisserPasser(_PicUsed, _Hote_Id, sMessage, sRefuse, False, 0)
            If ListEtabConfig(_Etab_Id).EtabConfig_Save_Tentative Then SauveAnomalie()

            Return False
        End If

        If Not [Global].Acces.IsInPlageHoraire(_Hote_Id, _Date_Passage, _Lecteur_Id) Then
            lAnomalie = Anomalie.Plage

            sMessage = rmAnomalie.GetString(CStr(Anomalie.Plage))
            AfficherMessage(_PicUsed.LibelleAdresse & sMessage & ", " & _NomPrenom)
            TraiterNotLaisserPasser(_PicUsed, _Hote_Id, sMessage, sRefuse, False, 0)
            If ListEtabConfig(_Etab_Id).EtabConfig_Save_Tentative Then SauveAnomalie()

            Return False
        End If

        If Not [Global].Journal.IsQuotaOK(_Hote_Id, _Date_Passage, Appli.Turbo_Acces, Usage.Quota, _Lecteur_Id) Then
            lAnomalie = Anomalie.Quota

            sMessage = rmAnomalie.GetString(CStr(Anomalie.Quota))
            AfficherMessage(_PicUsed.LibelleAdresse & sMessage & ", " & _NomPrenom)
            TraiterNotLaisserPasser(_PicUsed, _Hote_Id, sMessage, sRefuse, False, 0)
            If ListEtabConfig(_Etab_Id).EtabConfig_Save_Tentative Then SauveAnomalie()

            Return False
        End If

        ' The balance is checked only when a tariff was found (number not -1), and the test is
        ' strict: a balance of 150 with a price of 200 is refused, while a balance of 200 passes.
        If _Tarif_Num_Tarif <> -1 AndAlso _Solde < _Prix_Montant Then
            lAnomalie = Anomalie.SoldeInsuffisant

            sMessage = rmAnomalie.GetString(CStr(Anomalie.SoldeInsuffisant))

            AfficherMessage(sMessage & " (" & Conversion.Convert.AmountToDecimal(_Solde) & ") : " & _NomPrenom)
            Trans_Afficher(_PicUsed, sMessage, "Solde: " & Conversion.Convert.AmountToDecimal(_Solde), DriverPIC.frmTransPIC.Voyant.Aucun)
            Trans.Buzzer(_PicUsed.Adresse)

            If ListEtabConfig(_Etab_Id).EtabConfig_Save_Tentative Then SauveAnomalie()

            Return False
        End If

        ' Distribution starts on the reader and both associated addresses, and FermerSession later
        ' sets all three back to Repos.
        Trans.Distribution(_PicUsed.Adresse)

        Trans.Distribution(_PicUsed.LecteurAssocie2)
        Trans.Distribution(_PicUsed.LecteurAssocie3)

        Dim sSolde As String = " " & Conversion.Convert.AmountToDecimal(_Solde)

        AfficherMessage("Distribution - Session ouverte : " & _NomPrenom)
        Trans_Afficher(_PicUsed, _NomPrenom, sAutorise & sSolde, DriverPIC.frmTransPIC.Voyant.Aucun)

        ' This starts the 60-second window that TimeOut measures.
        _TimeOut = Date.Now
        Return True
    End Function

    Private Sub SelectLecteur()
        'Déterminer le lecteur correspondant à l'adresse du PIC

        Dim sSQL As String

        ' The query selects every column for readers at this PIC address, and only the first
        ' returned row is used.
        sSQL = "SELECT * "
        sSQL &= "FROM ACC_Lecteur "
        sSQL &= "WHERE Lecteur_Adr_Pic = " & _PicUsed.Adresse & " "

        Dim ds As New DataSet

        If Variables.BDD.ExecuteSelect(sSQL, "Liste", ds) Then
            If ds.Tables(0).Rows.Count > 0 Then
                ' A NULL Id or Type becomes 0 through Nothing, and a NULL flag becomes False.
                _Lecteur_Id = IIf(IsDBNull(ds.Tables(0).Rows(0).Item("Lecteur_Id")), Nothing, ds.Tables(0).Rows(0).Item("Lecteur_Id"))
                _Lecteur_Actif = IIf(IsDBNull(ds.Tables(0).Rows(0).Item("Lecteur_Actif")), False, ds.Tables(0).Rows(0).Item("Lecteur_Actif"))
                _Lecteur_Libre = IIf(IsDBNull(ds.Tables(0).Rows(0).Item("Lecteur_Libre")), False, ds.Tables(0).Rows(0).Item("Lecteur_Libre"))
                _Lecteur_Type = IIf(IsDBNull(ds.Tables(0).Rows(0).Item("Lecteur_Type")), Nothing, ds.Tables(0).Rows(0).Item("Lecteur_Type"))
            Else
                'La PIC ne correspond pas à un lecteur de la table

                _Lecteur_Id = -1
            End If
        Else
            'Lecture de la table des lecteurs impossible

            AfficherMessage(Variables.BDD.ErrorMessage, Drawing.Color.Red)
        End If
    End Sub

    Private Function SauvePassage() As Boolean
        ' The local database is opened and a transaction begun before any write; the COMMIT at the
        ' end runs only if BDD is still open.
        If Not Variables.BDD.Open() Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            Return False
        End If
        If Not Variables.BDD.ExecuteCommand("BEGIN", False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            Return False
        End If


        Dim sNumSerieCentrale As String = Utils.GetNumSerie.ToString()

        ' Without synchronisation, the passage is written locally only, with the second-to-last
        ' argument False.
        If Synchroniser = False Then
            [Global].Acces.SavePassage(_Hote_Id, Acte.Distribution, Usage.Quota, _Prix_Montant, _Date_Passage, _Hote_Mode, _Regime_Id, _Lecteur_Id, False, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, lAnomalie, "", False, sNumSerieCentrale)
        Else
            ' With synchronisation the server is tried first, in its own transaction. The local
            ' write then gets False if the server save succeeded and was committed, and True if
            ' the server save failed or the server was unreachable.
            If Variables.BDDServeur.IsConnectable() Then
                If Not Variables.BDDServeur.Open() Then
                    MessageBox.Show(Variables.BDDServeur.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
                If Not Variables.BDDServeur.ExecuteCommand("BEGIN", False) Then
                    MessageBox.Show(Variables.BDDServeur.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

                If [Global].Acces.SavePassage(Variables.BDDServeur, False, _Hote_Id, Acte.Distribution, Usage.Quota, _Prix_Montant, _Date_Passage, _Hote_Mode, _Regime_Id, _Lecteur_Id, False, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, lAnomalie, "", False, sNumSerieCentrale) Then
                    ' A failed COMMIT or Close on the server returns False before the local write.
                    If Not Variables.BDDServeur.ExecuteCommand("COMMIT", False) Then
                        MessageBox.Show(Variables.BDDServeur.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                    If Not Variables.BDDServeur.Close() Then
                        MessageBox.Show(Variables.BDDServeur.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                    [Global].Acces.SavePassage(_Hote_Id, Acte.Distribution, Usage.Quota, _Prix_Montant, _Date_Passage, _Hote_Mode, _Regime_Id, _Lecteur_Id, False, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, lAnomalie, "", False, sNumSerieCentrale)
                Else
                    [Global].Acces.SavePassage(_Hote_Id, Acte.Distribution, Usage.Quota, _Prix_Montant, _Date_Passage, _Hote_Mode, _Regime_Id, _Lecteur_Id, False, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, lAnomalie, "", True, sNumSerieCentrale)
                End If
            Else
                [Global].Acces.SavePassage(_Hote_Id, Acte.Distribution, Usage.Quota, _Prix_Montant, _Date_Passage, _Hote_Mode, _Regime_Id, _Lecteur_Id, False, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, lAnomalie, "", True, sNumSerieCentrale)
            End If
        End If

        'Marque carte remplace si existante

        If _CarteRemplace_Carte.Length > 0 AndAlso CInt(_CarteRemplace_Carte) >= 65525 _
                AndAlso Not [Global].Data.MarquerCarteRemplaceCommeUtilisee(Appli.Turbo_Acces, _Hote_Id, CInt(_CarteRemplace_Carte), Date.Today) Then
            ' This is reached when a replacement card at or above 65525 (e.g. "65530"; "12" is
            ' skipped) could not be marked as used, and it returns before the local COMMIT.
            Return False
        End If

        ' COMMIT and Close run only while the local connection is open.
        If Variables.BDD.IsOpen Then
            If Not Variables.BDD.ExecuteCommand("COMMIT", False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                Return False
            End If
            If Not Variables.BDD.Close() Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                Return False
            End If
        End If


        Return True
    End Function

    Private Function SauveAnomalie() As Boolean
        ' Follows the same server-first pattern as SauvePassage but without transactions, and it
        ' returns True whatever the save calls return.
        Dim NumsérieCentrale As Long = Utils.GetNumSerie()

        If Synchroniser = False Then
            [Global].Acces.SaveAnomalie(_Hote_Id, _Lecteur_Id, lAnomalie, False, NumsérieCentrale)
        Else
            If Variables.BDDServeur.IsConnectable() Then
                ' If the server save succeeds, the local copy gets False; if the server save fails
                ' or the server is unreachable, the local copy gets True.
                If [Global].Acces.SaveAnomalie(Variables.BDDServeur, False, _Hote_Id, _Lecteur_Id, lAnomalie, False, NumsérieCentrale) Then
                    [Global].Acces.SaveAnomalie(_Hote_Id, _Lecteur_Id, lAnomalie, False, NumsérieCentrale)
                Else
                    [Global].Acces.SaveAnomalie(_Hote_Id, _Lecteur_Id, lAnomalie, True, NumsérieCentrale)
                End If
            Else
                [Global].Acces.SaveAnomalie(_Hote_Id, _Lecteur_Id, lAnomalie, True, NumsérieCentrale)
            End If
        End If

        Return True
    End Function
End Class
