' Decodes reply frames from a card terminal into typed results: operating mode, device status,
' transaction registration, and the outcome of the last telecollection and teleparameterisation.
' Each class passes the raw byte frame to EMVBase, then its DecodeTrame override runs the base
' decoding and reads the frame field by field with GetValue, which uses one cursor, iIndex, across
' successive calls. Each decoded field is stored behind a read-only property and also appended as
' a French line to the inherited Message text. Binary blocks are copied with Array.Copy into
' arrays whose element 0 is left empty and handed to the CRInfos classes, whose own Message is
' appended in turn.
Imports VELRELIA.Conversion

Public Class EMVExploitationMode
  Inherits EMVBase

#Region "Constantes"

  ''' <summary>
  ''' Set from the one-character state code: "0" ModeOk, "1" FormatIncorrect, "2"
  ''' ParametreNonValide. ModeOk is also the default value, so any other code leaves it unchanged.
  ''' </summary>
  Public Enum CREtatAppli
    ModeOk
    FormatIncorrect
    ParametreNonValide
  End Enum

#End Region

#Region "Attributs"

  Private _CodeSousFonction As String
  Private _NbAppli As Integer
  Private _Libelle As String
  Private _EtatAppli As CREtatAppli
  Private _EtatAppliText As String = ""

#End Region

#Region "Propriétés"

  Public ReadOnly Property CodeSousFonction() As String
    Get
      Return _CodeSousFonction
    End Get
  End Property

  Public ReadOnly Property NbAppli() As Integer
    Get
      Return _NbAppli
    End Get
  End Property

  Public ReadOnly Property Libelle() As String
    Get
      Return _Libelle
    End Get
  End Property

  Public ReadOnly Property EtatAppli() As CREtatAppli
    Get
      Return _EtatAppli
    End Get
  End Property

  Public ReadOnly Property EtatAppliText() As String
    Get
      Return _EtatAppliText
    End Get
  End Property

#End Region

#Region "Fonctions Publiques"

  ''' <summary>
  ''' The frame is decoded after EMVBase has been built from it, so the properties are filled as
  ''' soon as the object exists.
  ''' </summary>
  Public Sub New(ByVal trame() As Byte)
    MyBase.new(trame)
    DecodeTrame(trame)
  End Sub

#End Region

#Region "Fonctions Protegées"

  Protected Overrides Sub DecodeTrame(ByVal trame() As Byte)
    ' Cursor used by every GetValue call below. Fields are read in frame order, so moving or
    ' removing a read shifts every field after it.
    Dim iIndex As Integer = 2
    ' Base decoding runs before any field of this class is read, so its lines come first in
    ' Message.
    MyBase.DecodeTrame(trame)

    _CodeSousFonction = GetValue(2, iIndex)
    Message &= "-> Code sous fonction : " & _CodeSousFonction & " (Mode d'exploitation)" & vbCrLf

    ' The count is two characters converted to an integer. Only one label and one state are read,
    ' whatever count is announced.
    _NbAppli = Conversion.Convert.ToInt(GetValue(2, iIndex))
    Message &= "-> Nombre d'application : " & _NbAppli & vbCrLf

    _Libelle = GetValue(6, iIndex)
    Message &= "-> Libellé : " & _Libelle & vbCrLf

    Message &= "-> Etat : "
    ' A code other than "0" to "2" leaves _EtatAppliText empty and EtatAppli at ModeOk, so the
    ' "Etat" line ends blank.
    Dim sType As String = GetValue(1, iIndex)
    If sType = "0" Then
      _EtatAppliText = "Mode OK"
      _EtatAppli = CREtatAppli.ModeOk
    ElseIf sType = "1" Then
      _EtatAppliText = "Format incorrect"
      _EtatAppli = CREtatAppli.FormatIncorrect
    ElseIf sType = "2" Then
      _EtatAppliText = "Paramètres non valides"
      _EtatAppli = CREtatAppli.ParametreNonValide
    End If
    Message &= _EtatAppliText & vbCrLf

    ' These two three-character fields only go into Message and are not stored. They are still
    ' read in sequence after the state character.
    Message &= "-> Nombre TLV : " & GetValue(3, iIndex) & vbCrLf
    Message &= "-> Longueur data: " & GetValue(3, iIndex) & vbCrLf
    Message &= vbCrLf
  End Sub

#End Region

End Class

Public Class EMVEtatCAD30
  Inherits EMVBase

#Region "Constantes"

  ''' <summary>
  ''' Set from the third one-character field: "0" to "3" map to these members in order. Fonctionnel
  ''' is the default when the code is unknown.
  ''' </summary>
  Public Enum CREtatPeripherique
    Fonctionnel
    PinPadHS
    LecteurHS
    LecteurEtPinPadHS
  End Enum

  ''' <summary>
  ''' Set from the second one-character field, "0" to "2" in member order.
  ''' </summary>
  Public Enum CREtatServeur
    PasAppelEnCours
    TelecollecteEnCours
    TeleparametrageEnCours
  End Enum

#End Region

#Region "Attributs"

  Private _CartePresenteDansLecteur As Boolean
  Private _EtatPeripherique As CREtatPeripherique
  Private _EtatServeur As CREtatServeur
  Private _PeripheriquesFonctionnels As Boolean

#End Region

#Region "Propriétés"

  Public ReadOnly Property CartePresenteDansLecteur() As Boolean
    Get
      Return _CartePresenteDansLecteur
    End Get
  End Property

  Public ReadOnly Property EtatPeripherique() As CREtatPeripherique
    Get
      Return _EtatPeripherique
    End Get
  End Property

  Public ReadOnly Property EtatServeur() As CREtatServeur
    Get
      Return _EtatServeur
    End Get
  End Property

  Public ReadOnly Property PeripheriquesFonctionnels() As Boolean
    Get
      Return _PeripheriquesFonctionnels
    End Get
  End Property

#End Region

#Region "Fonctions Publiques"

  Public Sub New(ByVal trame() As Byte)
    MyBase.New(trame)
    DecodeTrame(trame)
  End Sub

#End Region

#Region "Fonctions Protegées"

  Protected Overrides Sub DecodeTrame(ByVal trame() As Byte)
    ' The frame carries three single characters in this order: card presence, server state, then
    ' peripheral state. This is not the order the enums are declared in.
    Dim iIndex As Integer = 2
    MyBase.DecodeTrame(trame)

    Message &= "-> Présence carte : "
    ' Only "0" and "1" are recognised. Any other character leaves CartePresenteDansLecteur False
    ' and writes only the label to Message.
    Dim sType As String = GetValue(1, iIndex)
    If sType = "0" Then
      Message &= "Pas de carte dans le lecteur"
      _CartePresenteDansLecteur = False
    ElseIf sType = "1" Then
      Message &= "Carte présente dans le lecteur"
      _CartePresenteDansLecteur = True
    End If
    Message &= vbCrLf

    Message &= "-> Etat des serveurs : "
    Dim sType2 As String = GetValue(1, iIndex)
    If sType2 = "0" Then
      Message &= "Pas d'appel en cours"
      _EtatServeur = CREtatServeur.PasAppelEnCours
    ElseIf sType2 = "1" Then
      Message &= "Télécollecte en cours"
      _EtatServeur = CREtatServeur.TelecollecteEnCours
    ElseIf sType2 = "2" Then
      Message &= "Téléparamètrage en cours"
      _EtatServeur = CREtatServeur.TeleparametrageEnCours
    End If
    Message &= vbCrLf

    Message &= "-> Etat des périphériques : "
    ' An unrecognised peripheral code leaves EtatPeripherique at Fonctionnel.
    Dim sType3 As String = GetValue(1, iIndex)
    If sType3 = "0" Then
      Message &= "Périphériques fonctionnels"
      _EtatPeripherique = CREtatPeripherique.Fonctionnel
    ElseIf sType3 = "1" Then
      Message &= "Pin-Pad HS"
      _EtatPeripherique = CREtatPeripherique.PinPadHS
    ElseIf sType3 = "2" Then
      Message &= "Lecteur HS"
      _EtatPeripherique = CREtatPeripherique.LecteurHS
    ElseIf sType3 = "3" Then
      Message &= "Lecteur et Pin-Pad HS"
      _EtatPeripherique = CREtatPeripherique.LecteurEtPinPadHS
    End If
    Message &= vbCrLf
  End Sub

#End Region

End Class

Public Class EMVEnregistrement
  Inherits EMVBase

#Region "Constantes"

  ''' <summary>
  ''' Inconnu comes first, so it is both the default value and the result for unlisted status codes.
  ''' </summary>
  Public Enum CREnregistrement
    Inconnu
    TransactionEnregistree
    NonDisponible
    ModeMaintenance
    AppliNonInitialisee
    SolvabiliteNonAccordee
    MntSuperieurAuMntAutorise
    SovabiliteAnnuleeMntNull
    RepriseTransactionApresRedemarrage
    NoApplicationInitialised
  End Enum

#End Region

#Region "Attributs"

  ''' <summary>
  ''' True only when the data block was decoded and the base Etat is Disponible.
  ''' </summary>
  Private _EnregistrementAbouti As Boolean
  Private _EtatEnregistrement As CREnregistrement
  Private _EtatEnregistrementText As String = ""
  Private _InfosEnregistrement As CRInfosEnregistrement
  Private _LibelleLogiciel As String

#End Region

#Region "Propriétés"

  Public ReadOnly Property EnregistrementAbouti() As Boolean
    Get
      Return _EnregistrementAbouti
    End Get
  End Property

  Public ReadOnly Property EtatEnregistrement() As CREnregistrement
    Get
      Return _EtatEnregistrement
    End Get
  End Property

  Public ReadOnly Property EtatEnregistrementText() As String
    Get
      Return _EtatEnregistrementText
    End Get
  End Property

  Public ReadOnly Property InfosEnregistrement() As CRInfosEnregistrement
    Get
      Return _InfosEnregistrement
    End Get
  End Property

  Public ReadOnly Property LibelleLogiciel() As String
    Get
      Return _LibelleLogiciel
    End Get
  End Property

#End Region

#Region "Fonctions Publiques"

  Public Sub New(ByVal trame() As Byte)
    MyBase.New(trame)
    DecodeTrame(trame)
  End Sub

#End Region

#Region "Fonctions Protegées"

  Protected Overrides Sub DecodeTrame(ByVal trame() As Byte)
    ' Starts at 1, one position earlier than the other decoders. The status character is read
    ' before the Etat test, so the cursor is past it on both paths.
    Dim iIndex As Integer = 1
    Dim iLong As Integer
    Dim CollectData() As Byte

    MyBase.DecodeTrame(trame)
    Dim sEtat As String = GetValue(1, iIndex)
    ' When the base reports NonDisponible, the status character gives the reason. The method stops
    ' after it, and no software label or data block is read.
    If MyBase.Etat = CREtat.NonDisponible Then
      Message &= "-> Compte rendu : "
      Select Case sEtat
        Case "0"
          _EtatEnregistrementText = "Transaction enregistrée"
          _EtatEnregistrement = CREnregistrement.TransactionEnregistree
        Case "1"
          _EtatEnregistrementText = "Non disponible"
          _EtatEnregistrement = CREnregistrement.NonDisponible
        Case "2"
          _EtatEnregistrementText = "En mode maintenance"
          _EtatEnregistrement = CREnregistrement.ModeMaintenance
        Case "3"
          _EtatEnregistrementText = "Application non initialisée ou non activée"
          _EtatEnregistrement = CREnregistrement.AppliNonInitialisee
        Case "4"
          _EtatEnregistrementText = "Pas de solvabilité accordée préalablement"
          _EtatEnregistrement = CREnregistrement.SolvabiliteNonAccordee
        Case "5"
          _EtatEnregistrementText = "Montant d'enregistrement supérieur au montant autorisé en classe 1"
          _EtatEnregistrement = CREnregistrement.MntSuperieurAuMntAutorise
        Case "6"
          _EtatEnregistrementText = "Solvabilité annuler sur montant = 0"
          _EtatEnregistrement = CREnregistrement.SovabiliteAnnuleeMntNull
        Case "8"
          _EtatEnregistrementText = "Reprise de la transaction suite à un redémarrage"
          _EtatEnregistrement = CREnregistrement.RepriseTransactionApresRedemarrage
        Case "E"
          _EtatEnregistrementText = "Pas d'application initialisée"
          _EtatEnregistrement = CREnregistrement.NoApplicationInitialised
        ' Unlisted codes, "7" included, land here and keep the raw character in the text, e.g.
        ' "Problème inconnu (9)".
        Case Else
          _EtatEnregistrementText = "Problème inconnu (" & sEtat & ")"
          _EtatEnregistrement = CREnregistrement.Inconnu
      End Select
      Message &= _EtatEnregistrementText & vbCrLf
      Exit Sub
    Else
      ' On this path only the text is set. EtatEnregistrement is not assigned and keeps its
      ' default, Inconnu.
      _EtatEnregistrementText = "Transaction enregistrée"
    End If

    _LibelleLogiciel = GetValue(6, iIndex)
    Message &= "-> Libellé logiciel : " & _LibelleLogiciel & vbCrLf
    ' The declared data length is three characters, read whatever the label turns out to be.
    iLong = Conversion.Convert.ToInt(GetValue(3, iIndex))

    ' Only CBEMV and CBCL carry a data block here, compared after trimming and upper-casing. The
    ' spaced spellings accepted by the telecollection decoders are not matched.
    If _LibelleLogiciel.Trim.ToUpper = "CBEMV" OrElse _LibelleLogiciel.ToUpper.Trim = "CBCL" Then
      ' Any other length is ignored: nothing is copied, and InfosEnregistrement stays Nothing.
      If iLong = 345 OrElse iLong = 347 Then
        ' ReDim with upper bound iLong gives iLong+1 bytes. Element 0 stays zero and the data
        ' starts at index 1; a length of 345 makes a 346-byte array.
        ReDim CollectData(iLong)
        Try
          ' A short frame is copied as far as it goes and the tail is left zero. For example, a
          ' 300-byte frame with iIndex 12 copies 288 bytes.
          If iIndex + iLong > trame.Length Then
            Array.Copy(trame, iIndex, CollectData, 1, trame.Length - iIndex)
          Else
            Array.Copy(trame, iIndex, CollectData, 1, iLong)
          End If
          ' This is reached only when Etat is not NonDisponible. A base state other than
          ' Disponible still decodes the block but reports "Non abouti".
          _EnregistrementAbouti = (MyBase.Etat = CREtat.Disponible)
          Message &= "-> Enregistrement : " & IIf(_EnregistrementAbouti, "Ok", "Non abouti") & vbCrLf
          _InfosEnregistrement = New CRInfosEnregistrement(CollectData)
          Message &= _InfosEnregistrement.Message
        Catch ex As Exception
          ' The failure is only recorded in Message. The lengths are listed to show the mismatch,
          ' and no exception leaves the constructor.
          Message &= "Longueur des données d'enregistrement incorrecte (trame=" & trame.Length & " data=" & CollectData.Length & " iIndex=" & iIndex & ") " & ex.Message & vbCrLf
        End Try
      End If
    End If
  End Sub

#End Region

End Class

Public Class EMVEtatTelecollecte
  Inherits EMVBase

#Region "Constantes"

  Public Enum CREtatTelecollecte
    TelecollecteOk
    Incomplete
    AppelErrone
    PasAppel
  End Enum

#End Region

#Region "Attributs"

  Private _CodeSousFonction As String
  Private _EtatTelecollecte As CREtatTelecollecte
  Private _EtatTelecollecteText As String = ""
  Public _InfosTelecollecte As CRInfosTelecollecte
  Private _Libelle As String
  Private _NbAppli As Integer
  Private _NbRemise As Integer
  Public _InfosRemises As List(Of CRInfosRemise)

#End Region

#Region "Propriétés"

  Public ReadOnly Property CodeSousFonction() As String
    Get
      Return _CodeSousFonction
    End Get
  End Property

  Public ReadOnly Property EtatTelecollecte() As CREtatTelecollecte
    Get
      Return _EtatTelecollecte
    End Get
  End Property

  Public ReadOnly Property EtatTelecollecteText() As String
    Get
      Return _EtatTelecollecteText
    End Get
  End Property

  Public ReadOnly Property InfosTelecollecte() As CRInfosTelecollecte
    Get
      Return _InfosTelecollecte
    End Get
  End Property

  Public ReadOnly Property Libelle() As String
    Get
      Return _Libelle
    End Get
  End Property

  Public ReadOnly Property NbAppli() As Integer
    Get
      Return _NbAppli
    End Get
  End Property

  Public ReadOnly Property NbRemise() As Integer
    Get
      Return _NbRemise
    End Get
  End Property

  Public ReadOnly Property InfosRemises() As List(Of CRInfosRemise)
    Get
      Return _InfosRemises
    End Get
  End Property

#End Region

#Region "Fonctions Publiques"

  Public Sub New(ByVal trame() As Byte)
    MyBase.new(trame)
    DecodeTrame(trame)
  End Sub

#End Region

#Region "Fonctions Protegées"

  Protected Overrides Sub DecodeTrame(ByVal trame() As Byte)
    ' Cursor used by every GetValue call and advanced by hand after each Array.Copy, since
    ' Array.Copy does not move it.
    Dim iIndex As Integer = 2
    MyBase.DecodeTrame(trame)

    _CodeSousFonction = GetValue(2, iIndex)
    Message &= "-> Code sous fonction : " & _CodeSousFonction & " (Etat télécollecte)" & vbCrLf

    _NbAppli = Conversion.Convert.ToInt(GetValue(2, iIndex))
    Message &= "-> Nombre d'application : " & _NbAppli & vbCrLf & vbCrLf

    ' Each application entry starts with a 6-character label. The state fields are overwritten on
    ' each pass, so they hold the last CB entry's values, while Libelle holds the last label read,
    ' CB or not.
    For i As Integer = 1 To _NbAppli
      _Libelle = GetValue(6, iIndex)
      Message &= "-> Libellé : " & _Libelle & vbCrLf

      ' For any other application only the label is consumed, so the next entry's label is read
      ' right after it.
      If _Libelle.ToUpper.Trim <> "CBEMV" AndAlso _Libelle.ToUpper.Trim <> "CB EMV" AndAlso _Libelle.ToUpper.Trim <> "CBCL" AndAlso _Libelle.ToUpper.Trim <> "CB CL" Then
        Continue For
      End If

      Message &= "-> Compte rendu : "
      ' A code other than "0" to "3" keeps the text and state left by an earlier entry, or the
      ' defaults.
      Dim sCompteRendu As String = GetValue(1, iIndex)
      If sCompteRendu = "0" Then
        _EtatTelecollecteText = "Dernière télécollecte OK"
        _EtatTelecollecte = CREtatTelecollecte.TelecollecteOk
      ElseIf sCompteRendu = "1" Then
        _EtatTelecollecteText = "Télécollecte incomplète"
        _EtatTelecollecte = CREtatTelecollecte.Incomplete
      ElseIf sCompteRendu = "2" Then
        _EtatTelecollecteText = "Appel erroné ou aucune transaction à envoyer"
        _EtatTelecollecte = CREtatTelecollecte.AppelErrone
      ElseIf sCompteRendu = "3" Then
        _EtatTelecollecteText = "Pas d'appel"
        _EtatTelecollecte = CREtatTelecollecte.PasAppel
      End If
      Message &= _EtatTelecollecteText & vbCrLf

      ' The 182-byte block is decoded only when the declared length is at least 183. Otherwise the
      ' cursor stays just after this length field and nothing more of the entry is consumed.
      Dim iLong As Integer = Conversion.Convert.ToInt(GetValue(3, iIndex))
      Message &= "-> Longueur : " & iLong
      Dim iLongData As Integer = 182

      If iLong >= iLongData + 1 Then
        Try
          ' Upper bound 182 gives 183 bytes, with element 0 empty and 182 bytes copied from index
          ' 1 on.
          Dim CollectData(iLongData) As Byte
          Array.Copy(trame, iIndex, CollectData, 1, iLongData)
          _InfosTelecollecte = New CRInfosTelecollecte(CollectData)
          Message &= _InfosTelecollecte.Message
          iIndex += iLongData

          ' A one-character count of remises follows the block.
          _NbRemise = Conversion.Convert.ToInt(GetValue(1, iIndex))
          Message &= "---> Nombre de remises : " & _NbRemise & vbCrLf
          If _NbRemise > 0 Then
            ' The list is recreated only when remises are present. With a count of zero,
            ' InfosRemises keeps what an earlier entry set, or Nothing.
            _InfosRemises = New List(Of CRInfosRemise)
            For j As Integer = 0 To _NbRemise - 1
              Message &= "----> INFOS REMISE : " & j + 1 & vbCrLf
              ' Each remise takes 40 frame bytes, copied into a 41-byte array from index 1. The
              ' cursor moves 40 after each, so three remises consume 120 bytes.
              Dim CollectData2(40) As Byte
              Array.Copy(trame, iIndex, CollectData2, 1, 40)
              Dim IRemise As New CRInfosRemise(CollectData2)
              Message &= IRemise.Message
              _InfosRemises.Add(IRemise)
              iIndex += 40
            Next
            ' The same list is also attached to the telecollection info object, so both views
            ' share it.
            _InfosTelecollecte.InfosRemises = _InfosRemises
          End If
          Message &= vbCrLf
        Catch ex As Exception
          Message &= "Longueur des données CRInfosTelecollecte incorrecte"
        End Try
      End If
    Next
    Message &= vbCrLf
  End Sub

#End Region

End Class

Public Class EMVEtatTeleparametrage
  Inherits EMVBase

#Region "Constantes"

  Public Enum CREtatTeleparametrage
    TeleparametrageOk
    PasAppel
    AppelErrone
  End Enum

#End Region

#Region "Attributs"

  Private _CodeSousFonction As String
  Private _EtatTeleparametrage As CREtatTeleparametrage
  Public _InfosTeleparametrage As CRInfosTeleparametrage
  Private _Libelle As String
  Private _NbAppli As Integer
  Private _NbTable As Integer
  Public _InfosTable As List(Of CRInfosTable)

#End Region

#Region "Propriétés"

  Public ReadOnly Property CodeSousFonction() As String
    Get
      Return _CodeSousFonction
    End Get
  End Property

  Public ReadOnly Property EtatTeleparametrage() As CREtatTeleparametrage
    Get
      Return _EtatTeleparametrage
    End Get
  End Property

  Public ReadOnly Property InfosTeleparametrage() As CRInfosTeleparametrage
    Get
      Return _InfosTeleparametrage
    End Get
  End Property

  Public ReadOnly Property Libelle() As String
    Get
      Return _Libelle
    End Get
  End Property

  Public ReadOnly Property NbAppli() As Integer
    Get
      Return _NbAppli
    End Get
  End Property

  Public ReadOnly Property NbTable() As Integer
    Get
      Return _NbTable
    End Get
  End Property

  Public ReadOnly Property InfosTable() As List(Of CRInfosTable)
    Get
      Return _InfosTable
    End Get
  End Property

#End Region

#Region "Fonctions Publiques"

  Public Sub New(ByVal trame() As Byte)
    MyBase.New(trame)
    DecodeTrame(trame)
  End Sub

#End Region

#Region "Fonctions Protegées"

  Protected Overrides Sub DecodeTrame(ByVal trame() As Byte)
    ' Cursor used by the GetValue calls and advanced by hand past each copied block.
    Dim iIndex As Integer = 2
    MyBase.DecodeTrame(trame)

    _CodeSousFonction = GetValue(2, iIndex)
    Message &= "-> Code sous fonction : " & _CodeSousFonction & " (Etat téléparamétrage)" & vbCrLf

    _NbAppli = Conversion.Convert.ToInt(GetValue(2, iIndex))
    Message &= "-> Nombre d'application : " & _NbAppli & vbCrLf & vbCrLf

    ' Same entry layout as the telecollection state: a label, then for CB entries a result code, a
    ' length and a block. Non-CB entries consume only their label.
    For i As Integer = 1 To _NbAppli
      _Libelle = GetValue(6, iIndex)
      Message &= "-> Libellé : " & _Libelle & vbCrLf

      If _Libelle.ToUpper.Trim <> "CBEMV" AndAlso _Libelle.ToUpper.Trim <> "CB EMV" AndAlso _Libelle.ToUpper.Trim <> "CBCL" AndAlso _Libelle.ToUpper.Trim <> "CB CL" Then
        Continue For
      End If

      Message &= "-> Compte rendu : "
      ' An unknown code appends nothing, not even a line break, and leaves EtatTeleparametrage
      ' unchanged.
      Dim sCompteRendu As String = GetValue(1, iIndex)
      If sCompteRendu = "0" Then
        Message &= "Dernière téléparamétrage OK" & vbCrLf
        _EtatTeleparametrage = CREtatTeleparametrage.TeleparametrageOk
      ElseIf sCompteRendu = "1" Then
        Message &= "Pas d'appel en téléparamétrage" & vbCrLf
        _EtatTeleparametrage = CREtatTeleparametrage.PasAppel
      ElseIf sCompteRendu = "2" Then
        Message &= "Appel erroné" & vbCrLf
        _EtatTeleparametrage = CREtatTeleparametrage.AppelErrone
      End If

      Dim iLong As Integer = Conversion.Convert.ToInt(GetValue(3, iIndex))
      Message &= "-> Longueur : " & iLong & vbCrLf
      Dim iLongData As Integer = 192

      ' The 192-byte block is decoded only when the length is at least 194. A declared 193, for
      ' instance, skips it and leaves the cursor after the length field.
      If iLong >= iLongData + 2 Then
        Try
          Dim CollectData(iLongData) As Byte
          CollectData = New Byte(iLongData) {}
          Array.Copy(trame, iIndex, CollectData, 1, iLongData)
          ' The 193-byte array, with element 0 empty, is handed to CRInfosTeleparametrage, and its
          ' Message text is appended.
          _InfosTeleparametrage = New CRInfosTeleparametrage(CollectData)
          Message &= _InfosTeleparametrage.Message
          iIndex += iLongData

          ' Here the table count is two characters, unlike the one-character remise count of the
          ' telecollection frame.
          _NbTable = Conversion.Convert.ToInt(GetValue(2, iIndex))
          Message &= "--> Nombre de tables : " & _NbTable & vbCrLf
          If _NbTable > 0 Then
            ' The table list is exposed only through InfosTable and is not attached to
            ' InfosTeleparametrage.
            _InfosTable = New List(Of CRInfosTable)
            For j As Integer = 0 To _NbTable - 1
              ' Each table takes 6 frame bytes, copied into a 7-byte array from index 1. The
              ' cursor moves 6 per table, so 4 tables consume 24 bytes.
              Dim CollectData2(6) As Byte
              Array.Copy(trame, iIndex, CollectData2, 1, 6)
              Dim ITable As New CRInfosTable(CollectData2)
              Message &= ITable.Message
              iIndex += 6
              _InfosTable.Add(ITable)
            Next
          End If
          Message &= vbCrLf
        Catch ex As Exception
          Message &= "Longueur des données CRInfosTeleparametrage incorrecte"
        End Try
      End If
    Next
    Message &= vbCrLf
  End Sub

#End Region

End Class
