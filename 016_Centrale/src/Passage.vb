Imports VELRELIA.Global
Imports VELRELIA.Global.Variables
Imports VELRELIA.DriverPIC

' ========================================
' Base des passages de la centrale : l'hôte de la carte lue (vue HoteCentrale)
' ========================================
Public MustInherit Class Passage

#Region " Variables "
    Protected _CarteS As String = ""
    Protected _Appli As Appli
    Protected _Usage As Usage
    Protected _PicUsed As CartePIC
    Protected Friend _Date_Passage As Date
    Protected _TicketRemplaceImprime As Boolean

    Protected _Hote_Id As Integer
    Protected _Hote_TypeHote As TypeHote
    Protected _Hote_Mode As Mode
    Protected _Hote_EleNom As String = ""
    Protected _Hote_ElePre As String = ""
    Protected _Hote_Carte As String = ""
    Protected _Hote_Carte2 As String = ""
    Protected _Hote_Carte_Codee As String = ""
    Protected _CarteRemplace_Carte As String = ""
    Protected _Hote_Carte_Pass As Boolean
    Protected _Hote_Cas_Particulier As Boolean
    Protected _Hote_Naissance As Date
    Protected _Hote_Fiche_Bloque As Boolean
    Protected _Hote_Supprime As Boolean
    Protected _Hote_Cache As Boolean
    Protected _Hote_Date_Sortie As Date

    Protected _Regime_Id As Integer
    Protected _Regime_Lib As String = ""
    Protected _Division_Divcod As String = ""
    Protected _Etab_Id As Integer
    Protected _Etab_Nom As String = ""

    Protected _HoteProfil_Self As Integer
    Protected _HoteProfil_Cafeteria As Integer
    Protected _HoteProfil_Forfait_Module As Integer
    Protected _HoteProfil_Reserve As Integer
    Protected _HoteProfil_Acces As Integer
    Protected _HoteProfil_Photocopie As Integer
    Protected _HoteProfil_Photocopie_MntNegatif As Integer
    Protected _HoteProfil_Photocopie_Debut As Date
    Protected _HoteProfil_Photocopie_Fin As Date
    Protected _Config_Id As Integer

    Protected _Message_Lib As String = ""
#End Region

#Region " Constructeurs "
    Public Sub New()
        ' Constructeur vide
    End Sub

    ''' <summary>
    ''' Recherche l'hôte de la carte lue ; sans hôte, _Hote_Id reste à 0 (carte inconnue).
    ''' </summary>
    Public Sub New(ByVal CarteS As String, ByVal Etabs As String, ByVal Usage As Usage, ByVal PIC As CartePIC, ByVal bTicketRemplaceImprime As Boolean)
        _CarteS = CarteS
        _Usage = Usage
        _PicUsed = PIC
        _Appli = CType(PIC.Application, Appli)
        _Date_Passage = Date.Now
        _TicketRemplaceImprime = bTicketRemplaceImprime
        SelectHote(CarteS, Etabs)
    End Sub
#End Region

#Region " Propriétés "
    ' Modifiables : le billet de retard reçu d'un autre poste (modMain.RetardImprimerTicket)
    Public Property Hote_EleNom() As String
        Get
            Return _Hote_EleNom
        End Get
        Set(ByVal value As String)
            _Hote_EleNom = value
        End Set
    End Property
    Public Property Hote_ElePre() As String
        Get
            Return _Hote_ElePre
        End Get
        Set(ByVal value As String)
            _Hote_ElePre = value
        End Set
    End Property
    Public Property Division_Divcod() As String
        Get
            Return _Division_Divcod
        End Get
        Set(ByVal value As String)
            _Division_Divcod = value
        End Set
    End Property
    Public Property Regime_Lib() As String
        Get
            Return _Regime_Lib
        End Get
        Set(ByVal value As String)
            _Regime_Lib = value
        End Set
    End Property
    Public Property Hote_Carte() As String
        Get
            Return _Hote_Carte
        End Get
        Set(ByVal value As String)
            _Hote_Carte = value
        End Set
    End Property
    Public Property Hote_Carte2() As String
        Get
            Return _Hote_Carte2
        End Get
        Set(ByVal value As String)
            _Hote_Carte2 = value
        End Set
    End Property
    Public Property Etab_Nom() As String
        Get
            Return _Etab_Nom
        End Get
        Set(ByVal value As String)
            _Etab_Nom = value
        End Set
    End Property
#End Region

    Public Overridable Sub Traiter()
    End Sub

    Protected Function IsFicheValide() As Boolean
        Return Data.IsFicheValide(_Hote_Fiche_Bloque, _Hote_Supprime, _Hote_Cache)
    End Function

    Protected Function IsCarteValide() As Boolean
        Return Data.IsCarteValide(_Hote_Id, _Date_Passage)
    End Function

#Region " Sélection de l'hôte "
    ''' <summary>
    ''' La carte (ou les cartes séparées par des virgules) est cherchée en carte principale,
    ''' en carte 2, puis en carte de remplacement valide ce jour.
    ''' </summary>
    Private Sub SelectHote(ByVal CarteS As String, ByVal Etabs As String)
        Dim lstNum As New List(Of Integer)
        Dim lstTexte As New List(Of String)
        For Each sCarte As String In CarteS.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
            Dim iCarte As Integer
            If Integer.TryParse(sCarte.Trim, iCarte) Then lstNum.Add(iCarte)
            lstTexte.Add(sCarte.Trim)
        Next
        Dim lstEtab As New List(Of Integer)
        For Each sEtab As String In Etabs.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
            Dim iEtab As Integer
            If Integer.TryParse(sEtab.Trim, iEtab) AndAlso iEtab <> 0 Then lstEtab.Add(iEtab)
        Next

        Dim sSQL As String = "  SELECT HoteCentrale.*, Null AS CarteRemplace_Carte "
        sSQL &= " FROM HoteCentrale"
        sSQL &= " WHERE (Hote_Carte = ANY(@p0) OR Trim(Hote_Carte2) = ANY(@p1))"
        sSQL &= "   AND (cardinality(@p2) = 0 OR Etab_Id = ANY(@p2))"
        sSQL &= " UNION ALL "
        sSQL &= " SELECT HoteCentrale.*, TSF_CarteRemplace.CarteRemplace_Carte "
        sSQL &= " FROM HoteCentrale"
        sSQL &= "   INNER JOIN TSF_CarteRemplace ON TSF_CarteRemplace.Hote_Id = HoteCentrale.Hote_Id "
        sSQL &= " WHERE CarteRemplace_Carte = ANY(@p0)"
        sSQL &= "   AND CarteRemplace_DateDebut <= @p3 AND CarteRemplace_DateFin >= @p3"
        sSQL &= "   AND CarteRemplace_Imprimee = @p4"
        sSQL &= "   AND (cardinality(@p2) = 0 OR Etab_Id = ANY(@p2))"
        Dim ds As New DataSet
        If Not BDD.ExecuteSelectParam(sSQL, "Liste", ds, lstNum.ToArray, lstTexte.ToArray, lstEtab.ToArray, Date.Today, _TicketRemplaceImprime) Then
            AfficherMessage(BDD.ErrorMessage, Color.Red)
            Exit Sub
        End If
        If ds.Tables(0).Rows.Count = 0 Then Exit Sub

        With ds.Tables(0).Rows(0)
            _Hote_Id = .Item("Hote_Id")
            _Hote_TypeHote = IIf(IsDBNull(.Item("Hote_EleCom")), Nothing, .Item("Hote_EleCom"))
            _Hote_Mode = IIf(IsDBNull(.Item("Hote_Mode")), Nothing, .Item("Hote_Mode"))
            _Hote_EleNom = IIf(IsDBNull(.Item("Hote_EleNom")), "", .Item("Hote_EleNom"))
            _Hote_ElePre = IIf(IsDBNull(.Item("Hote_ElePre")), "", .Item("Hote_ElePre"))
            _Hote_Carte = IIf(IsDBNull(.Item("Hote_Carte")), "", .Item("Hote_Carte"))
            _Hote_Carte2 = IIf(IsDBNull(.Item("Hote_Carte2")), "", .Item("Hote_Carte2"))
            _Hote_Carte_Codee = IIf(IsDBNull(.Item("Hote_Carte_Codee")), "", .Item("Hote_Carte_Codee"))
            _CarteRemplace_Carte = IIf(IsDBNull(.Item("CarteRemplace_Carte")), "", .Item("CarteRemplace_Carte"))
            _Hote_Carte_Pass = IIf(IsDBNull(.Item("Hote_Carte_Pass")), False, .Item("Hote_Carte_Pass"))
            _Hote_Cas_Particulier = IIf(IsDBNull(.Item("Hote_Cas_Particulier")), False, .Item("Hote_Cas_Particulier"))
            _Hote_Naissance = IIf(IsDBNull(.Item("Hote_Naissance")), Nothing, .Item("Hote_Naissance"))
            _Hote_Fiche_Bloque = IIf(IsDBNull(.Item("Hote_Fiche_Bloque")), False, .Item("Hote_Fiche_Bloque"))
            _Hote_Supprime = IIf(IsDBNull(.Item("Hote_Supprime")), False, .Item("Hote_Supprime"))
            _Hote_Cache = IIf(IsDBNull(.Item("Hote_Cache")), False, .Item("Hote_Cache"))
            _Hote_Date_Sortie = IIf(IsDBNull(.Item("Hote_Date_Sortie")), Nothing, .Item("Hote_Date_Sortie"))

            _Regime_Id = IIf(IsDBNull(.Item("Regime_Id")), Nothing, .Item("Regime_Id"))
            _Regime_Lib = IIf(IsDBNull(.Item("Regime_Lib")), "", .Item("Regime_Lib"))
            _Division_Divcod = IIf(IsDBNull(.Item("Division_Divcod")), "", .Item("Division_Divcod"))
            _Etab_Id = IIf(IsDBNull(.Item("Etab_Id")), Nothing, .Item("Etab_Id"))
            _Etab_Nom = IIf(IsDBNull(.Item("Etab_Nom")), "", .Item("Etab_Nom"))

            _HoteProfil_Self = IIf(IsDBNull(.Item("HoteProfil_Self")), Nothing, .Item("HoteProfil_Self"))
            _HoteProfil_Cafeteria = IIf(IsDBNull(.Item("HoteProfil_Cafeteria")), Nothing, .Item("HoteProfil_Cafeteria"))
            _HoteProfil_Forfait_Module = IIf(IsDBNull(.Item("HoteProfil_Forfait_Module")), Nothing, .Item("HoteProfil_Forfait_Module"))
            _HoteProfil_Reserve = IIf(IsDBNull(.Item("HoteProfil_Reserve")), Nothing, .Item("HoteProfil_Reserve"))
            _HoteProfil_Acces = IIf(IsDBNull(.Item("HoteProfil_Acces")), Nothing, .Item("HoteProfil_Acces"))
            _HoteProfil_Photocopie = IIf(IsDBNull(.Item("HoteProfil_Photocopie")), Nothing, .Item("HoteProfil_Photocopie"))
            _HoteProfil_Photocopie_MntNegatif = IIf(IsDBNull(.Item("HoteProfil_Photocopie_MntNegatif")), Nothing, .Item("HoteProfil_Photocopie_MntNegatif"))
            _HoteProfil_Photocopie_Debut = IIf(IsDBNull(.Item("HoteProfil_Photocopie_Debut")), Nothing, .Item("HoteProfil_Photocopie_Debut"))
            _HoteProfil_Photocopie_Fin = IIf(IsDBNull(.Item("HoteProfil_Photocopie_Fin")), Nothing, .Item("HoteProfil_Photocopie_Fin"))
            _Config_Id = IIf(IsDBNull(.Item("Config_Id")), Nothing, .Item("Config_Id"))
        End With
        SelectMessage()
    End Sub

    ''' <summary>
    ''' Le message personnel de l'hôte affiché à cette date.
    ''' </summary>
    Protected Sub SelectMessage()
        Dim sSQL As String = "SELECT Message_Lib FROM TSF_Message"
        sSQL &= " WHERE Hote_Id = @p0 AND Message_Aff_Debut <= @p1 AND Message_Aff_Fin >= @p1"
        Dim ds As New DataSet
        If Not BDD.ExecuteSelectParam(sSQL, "Liste", ds, _Hote_Id, _Date_Passage) Then
            AfficherMessage(BDD.ErrorMessage, Color.Red)
            Exit Sub
        End If
        If ds.Tables(0).Rows.Count = 0 Then
            _Message_Lib = ""
        Else
            _Message_Lib = ds.Tables(0).Rows(0).Item("Message_Lib")
        End If
    End Sub
#End Region

End Class

' Bits de TSF_HoteProfil.HoteProfil_Photocopie (lus par Photocop.IsAutorise)
Public Enum HoteProfil
    Photocopie_Acces = 1
    Photocopie_BP_Present = 2
End Enum
