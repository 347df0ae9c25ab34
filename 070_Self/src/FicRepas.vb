' Keeps an XML file of meal passages under a "Passages" root, holding Passage, PassageCJ,
' PassageAnomalie and Preparation elements. SetNomFicRepas chooses the file and opens it. Every
' other method works through the DocXml it creates, so it has to be called first. Records are
' appended one per call and read back by index. They are removed by matching NumSerie. A single
' Preparation element stores the id of an open TSF_Preparation row taken from the database.
Imports VELRELIA.Global
Imports VELRELIA.IO

Public Class FicRepas
    ''' <summary>
    ''' Assigned only in SetNomFicRepas; any other method called before it dereferences Nothing and
    ''' throws NullReferenceException.
    ''' </summary>
    Private DocXml As XML
    Private _NomFicRepas As String

#Region "Propriétés"
    Public ReadOnly Property NomFicRepas() As String
        Get
            Return _NomFicRepas
        End Get
    End Property
#End Region

#Region "Fonctions Publiques"
    ''' <summary>
    ''' With bRetour True the path is the fixed Temp\RetourSelf.xml and FichierCree is forced True,
    ''' so a fresh root is created whether or not that file already exists.
    ''' </summary>
    Public Sub SetNomFicRepas(Optional ByVal bRetour As Boolean = False)
        Dim FichierCree As Boolean = False

        If bRetour Then
            _NomFicRepas = Variables.AppDir & "\Temp\RetourSelf.xml"
            FichierCree = True
        Else
            If LigneDeCmd.NumEvrotec = "" Then
                ' Example: with UsageActuel text "U" on the 7th, the file is AppDir\U_07.xml.
                ' When NumEvrotec is set, "-" and FileEVROTEC are added before ".xml".
                _NomFicRepas = Variables.AppDir & "\" & UsageActuel.ToString & "_" & Now.ToString("dd") & ".xml"
            Else
                _NomFicRepas = Variables.AppDir & "\" & UsageActuel.ToString & "_" & Now.ToString("dd") & "-" & LigneDeCmd.FileEVROTEC & ".xml"
            End If

            ' The name carries only the day of the month, so a file with the same name may be left
            ' over from another month or year; the full date check below tells a reusable file
            ' from a stale one.
            If System.IO.File.Exists(_NomFicRepas) Then
                Dim LastWriteTime As Date = System.IO.File.GetLastWriteTime(_NomFicRepas)

                ' Example: a U_07.xml last written on the 7th of the previous month differs in
                ' Month, so it is deleted and recreated; one written earlier today matches on all
                ' three parts and is kept, so new records append to it.
                If (LastWriteTime.Day <> Now.Day OrElse LastWriteTime.Month <> Now.Month OrElse LastWriteTime.Year <> Now.Year) Then
                    System.IO.File.Delete(_NomFicRepas)
                    FichierCree = True
                End If
            Else
                FichierCree = True
            End If
        End If

        ' Opened only after any deletion, and CreateRoot runs only for a new or deleted file, so
        ' an existing same-day file keeps its previous passages.
        DocXml = New XML(_NomFicRepas)
        If FichierCree Then DocXml.CreateRoot("Passages")
    End Sub

    ''' <summary>
    ''' Adds a Preparation element when either ConfigEVROTEC flag is True; both are read with False
    ''' as the second argument.
    ''' </summary>
    Public Sub InitFicRepas()
        ' Si tickets restant à imprimer, on ajoute une ligne Preparation dans le fichier
        If Variables.ConfigEVROTEC.Value("bCheminUSB", False) OrElse Variables.ConfigEVROTEC.Value("bCheminURL", False) Then AddPreparation()
    End Sub

    ''' <summary>
    ''' Writes one Passage element from a Hashtable of 22 name/value pairs. The enums Acte, Usage
    ''' and Mode are stored as their integer codes, and the dates are stored as Date.ToString text.
    ''' </summary>
    Public Sub AddPassage(ByVal _Hote_Id As Integer, ByVal _Acte As Acte, ByVal _Usage As Usage, ByVal _Prix_Montant As Integer, ByVal _Date_Passage As Date, ByVal _Hote_Mode As Mode, ByVal _Regime_Id As Integer, ByVal _Num_Borne As Integer, ByVal _Compte_Id4 As Integer, ByVal _Compte_Id7 As Integer, ByVal _Solde As Integer, ByVal _Tarif_Num_Tarif As String, ByVal _Tarif_Lib As String, ByVal _Anomalie As Long, ByVal _Detail As String, ByVal Local As Boolean, ByVal _NumSerie As String, ByVal _Hote_EleNom As String, ByVal _Hote_ElePre As String, ByVal _Division_Divcod As String, ByVal _Hote_EleCom As String, ByVal _Totalisateur As String)
        Dim LigneXML As New Hashtable
        LigneXML.Add("Hote_Id", _Hote_Id.ToString)
        LigneXML.Add("Acte", CInt(_Acte).ToString)
        LigneXML.Add("Usage", CInt(_Usage).ToString)
        LigneXML.Add("Prix_Montant", _Prix_Montant.ToString)
        LigneXML.Add("Date_Passage", _Date_Passage.ToString)
        LigneXML.Add("Hote_Mode", CInt(_Hote_Mode).ToString)
        LigneXML.Add("Regime_Id", _Regime_Id.ToString)
        LigneXML.Add("Num_Borne", _Num_Borne.ToString)
        LigneXML.Add("Compte_Id4", _Compte_Id4.ToString)
        LigneXML.Add("Compte_Id7", _Compte_Id7.ToString)
        LigneXML.Add("Solde", _Solde.ToString)
        LigneXML.Add("Tarif_Num_Tarif", _Tarif_Num_Tarif.ToString)
        LigneXML.Add("Tarif_Lib", _Tarif_Lib)
        LigneXML.Add("Anomalie", _Anomalie.ToString)
        LigneXML.Add("Detail", _Detail)
        LigneXML.Add("Local", Local.ToString)
        LigneXML.Add("NumSerie", _NumSerie)
        LigneXML.Add("Hote_EleNom", _Hote_EleNom)
        LigneXML.Add("Hote_ElePre", _Hote_ElePre)
        LigneXML.Add("Division_Divcod", _Division_Divcod)
        LigneXML.Add("Hote_EleCom", _Hote_EleCom)
        LigneXML.Add("Totalisateur", _Totalisateur)

        DocXml.AddElement("Passages/Passage", LigneXML)
    End Sub

    Public Sub AddPassageCJ(ByVal _Jet_Id As Integer, ByVal _Acte As Acte, ByVal _Usage As Usage, ByVal _Montant As Integer, ByVal _Date_Passage As Date, ByVal _Num_Borne As Integer, ByVal _Compte_Id4 As Integer, ByVal _Compte_Id7 As Integer, ByVal _Detail As String, ByVal _Num_Tatif As Integer, ByVal _Lib_Tarif As String, ByVal _Anomalie As Long, ByVal Local As Boolean, ByVal _NumSerie As String, ByVal _Hote_EleNom As String, ByVal _Hote_ElePre As String, ByVal _Division_Divcod As String, ByVal _Totalisateur As String)
        ' Appends an empty PassageCJ and then fills it child by child, addressing it by index
        ' among the PassageCJ elements.
        DocXml.AddElement("Passages", "PassageCJ", "")
        ' Count minus one is the index of the element just added, assuming it is appended last.
        ' Example: with two PassageCJ already present the count becomes 3, so Position 2 targets
        ' the new third one.
        Dim Position As Integer = DocXml.CountElements("Passages/PassageCJ") - 1

        DocXml.AddElement("Passages/PassageCJ", "Jet_Id", CStr(_Jet_Id), Position)
        DocXml.AddElement("Passages/PassageCJ", "Acte", CStr(CInt(_Acte)), Position)
        DocXml.AddElement("Passages/PassageCJ", "Usage", CStr(CInt(_Usage)), Position)
        DocXml.AddElement("Passages/PassageCJ", "Montant", CStr(_Montant), Position)
        DocXml.AddElement("Passages/PassageCJ", "Date_Passage", CStr(_Date_Passage), Position)
        DocXml.AddElement("Passages/PassageCJ", "Num_Borne", CStr(_Num_Borne), Position)
        DocXml.AddElement("Passages/PassageCJ", "Compte_Id4", CStr(_Compte_Id4), Position)
        DocXml.AddElement("Passages/PassageCJ", "Compte_Id7", CStr(_Compte_Id7), Position)
        DocXml.AddElement("Passages/PassageCJ", "Detail", _Detail, Position)
        ' Tariff and amount fields use the names Num_Tarif, Lib_Tarif and Montant here, while
        ' Passage uses Tarif_Num_Tarif, Tarif_Lib and Prix_Montant. Readers of each kind must use
        ' the matching names.
        DocXml.AddElement("Passages/PassageCJ", "Num_Tarif", CStr(_Num_Tatif), Position)
        DocXml.AddElement("Passages/PassageCJ", "Lib_Tarif", _Lib_Tarif, Position)
        DocXml.AddElement("Passages/PassageCJ", "Anomalie", CStr(_Anomalie), Position)
        DocXml.AddElement("Passages/PassageCJ", "Local", CStr(Local), Position)
        DocXml.AddElement("Passages/PassageCJ", "NumSerie", _NumSerie, Position)
        DocXml.AddElement("Passages/PassageCJ", "Hote_EleNom", _Hote_EleNom, Position)
        DocXml.AddElement("Passages/PassageCJ", "Hote_ElePre", _Hote_ElePre, Position)
        DocXml.AddElement("Passages/PassageCJ", "Division_Divcod", _Division_Divcod, Position)
        DocXml.AddElement("Passages/PassageCJ", "Totalisateur", _Totalisateur, Position)
    End Sub

    Public Sub AddAnomalie(ByVal _Hote_Id As Integer, ByVal _Acte As Acte, ByVal _Usage As Usage, ByVal _Date_Passage As Date, ByVal _Hote_Mode As Mode, ByVal _Regime_Id As Integer, ByVal _Num_Borne As Integer, ByVal _Anomalie As Long, ByVal Local As Boolean, ByVal _NumSerie As String)
        ' Follows the same append-then-fill pattern as AddPassageCJ, using the count of
        ' PassageAnomalie elements to find the new one. It stores no name, price or balance
        ' fields.
        DocXml.AddElement("Passages", "PassageAnomalie", "")
        Dim Position As Integer = DocXml.CountElements("Passages/PassageAnomalie") - 1

        DocXml.AddElement("Passages/PassageAnomalie", "Hote_Id", CStr(_Hote_Id), Position)
        DocXml.AddElement("Passages/PassageAnomalie", "Acte", CStr(CInt(_Acte)), Position)
        DocXml.AddElement("Passages/PassageAnomalie", "Usage", CStr(CInt(_Usage)), Position)
        DocXml.AddElement("Passages/PassageAnomalie", "Date_Passage", CStr(_Date_Passage), Position)
        DocXml.AddElement("Passages/PassageAnomalie", "Hote_Mode", CStr(CInt(_Hote_Mode)), Position)
        DocXml.AddElement("Passages/PassageAnomalie", "Regime_Id", CStr(_Regime_Id), Position)
        DocXml.AddElement("Passages/PassageAnomalie", "Num_Borne", CStr(_Num_Borne), Position)
        DocXml.AddElement("Passages/PassageAnomalie", "Anomalie", CStr(_Anomalie), Position)
        DocXml.AddElement("Passages/PassageAnomalie", "Local", CStr(Local), Position)
        DocXml.AddElement("Passages/PassageAnomalie", "NumSerie", _NumSerie, Position)
    End Sub

    Public Function GetNbPassages() As Integer
        ' A count of -1 from CountElements is reported as 0, so callers can loop from 0 to the
        ' result minus one safely.
        GetNbPassages = DocXml.CountElements("Passages/Passage")

        If GetNbPassages = -1 Then
            GetNbPassages = 0
        End If
    End Function

    Public Function GetNbPassagesCJ() As Integer
        ' Same -1 to 0 mapping as GetNbPassages, applied to PassageCJ elements; PassageAnomalie
        ' elements are counted by neither.
        GetNbPassagesCJ = DocXml.CountElements("Passages/PassageCJ")

        If GetNbPassagesCJ = -1 Then
            GetNbPassagesCJ = 0
        End If
    End Function

    Public Sub GetPassage(ByVal Position As Integer, ByRef Hote_EleNom As String, ByRef Hote_ElePre As String, ByRef Division_Divcod As String, ByRef Heure_Passage As String, ByRef NumBorne As String, ByRef NumSerie As String, ByRef Hote_EleCom As String, ByRef Totalisateur As String)
        ' Position is an index among Passage elements, the same zero-based scheme the Add methods
        ' use. Heure_Passage receives the whole stored Date_Passage text, not only a time.
        Hote_EleNom = DocXml.GetElementValue("Passages/Passage/Hote_EleNom", Position)
        Hote_ElePre = DocXml.GetElementValue("Passages/Passage/Hote_ElePre", Position)
        Division_Divcod = DocXml.GetElementValue("Passages/Passage/Division_Divcod", Position)
        Heure_Passage = DocXml.GetElementValue("Passages/Passage/Date_Passage", Position)
        NumBorne = DocXml.GetElementValue("Passages/Passage/Num_Borne", Position)
        NumSerie = DocXml.GetElementValue("Passages/Passage/NumSerie", Position)
        Hote_EleCom = DocXml.GetElementValue("Passages/Passage/Hote_EleCom", Position)
        Totalisateur = DocXml.GetElementValue("Passages/Passage/Totalisateur", Position)
    End Sub

    Public Function GetPassages() As System.Data.DataRow()
        ' Only the element name is passed here, unlike the slash paths used by the other reads.
        Return DocXml.GetElements("Passage")
    End Function

    Public Function GetPassagesCJ() As System.Data.DataRow()
        Return DocXml.GetElements("PassageCJ")
    End Function

    Public Sub GetPassageCJ(ByVal Position As Integer, ByRef Hote_EleNom As String, ByRef Hote_ElePre As String, ByRef Division_Divcod As String, ByRef Heure_Passage As String, ByRef NumBorne As String, ByRef NumSerie As String, ByRef Totalisateur As String)
        ' Mirrors GetPassage for PassageCJ elements, without Hote_EleCom, which AddPassageCJ never
        ' writes.
        Hote_EleNom = DocXml.GetElementValue("Passages/PassageCJ/Hote_EleNom", Position)
        Hote_ElePre = DocXml.GetElementValue("Passages/PassageCJ/Hote_ElePre", Position)
        Division_Divcod = DocXml.GetElementValue("Passages/PassageCJ/Division_Divcod", Position)
        Heure_Passage = DocXml.GetElementValue("Passages/PassageCJ/Date_Passage", Position)
        NumBorne = DocXml.GetElementValue("Passages/PassageCJ/Num_Borne", Position)
        NumSerie = DocXml.GetElementValue("Passages/PassageCJ/NumSerie", Position)
        Totalisateur = DocXml.GetElementValue("Passages/PassageCJ/Totalisateur", Position)
    End Sub

    Public Sub DeletePassage(ByVal NumSerie As String)
        ' Looks up the index of a Passage whose NumSerie matches. If the lookup returns -1,
        ' nothing is deleted, and at most one element is removed per call.
        Dim Position As Integer = DocXml.GetIndexOfElement("Passages/Passage/NumSerie", NumSerie)
        If Position > -1 Then DocXml.DeleteElement("Passages", "Passage", Position)
    End Sub

    Public Sub DeletePassageCJ(ByVal NumSerie As String)
        ' Same lookup-then-delete as DeletePassage, but indexes among PassageCJ elements, so
        ' Passage records with the same NumSerie are untouched.
        Dim Position As Integer = DocXml.GetIndexOfElement("Passages/PassageCJ/NumSerie", NumSerie)
        If Position > -1 Then DocXml.DeleteElement("Passages", "PassageCJ", Position)
    End Sub
#End Region

#Region "Fonctions privées"
    ' Nouvelle procédure qui met à jour le fichier des repas en ajoutant une ligne Preparation si besoin
    Public Sub UpdatePreparation()
        ' A count of -1 skips the update entirely. A count of 0 only adds. A positive count
        ' deletes the Preparation at index 0 and then adds a new one, so with a single Preparation
        ' the file ends up holding exactly one fresh copy.
        Dim NbPrep As Integer = GetNbPreparations()

        If NbPrep > -1 Then
            If NbPrep > 0 Then DeletePreparation()
            AddPreparation()
        End If
    End Sub

    Private Sub AddPreparation()
        Dim ds As New DataSet
        ' Selects every preparation with no reception recorded. The query has no ORDER BY, so
        ' which row counts as first depends on the order the database returns.
        Dim sRequete As String = "SELECT * "
        sRequete &= "FROM TSF_Preparation "
        sRequete &= "WHERE Preparation_Reception IS Null "

        ' On a failed query the error is shown and the method returns before touching DocXml, so
        ' no Preparation element is added.
        If Not Variables.BDD.ExecuteSelect(sRequete, "Preparation", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Preparation_Id is written into Preparation index 0. This is the new element when no
        ' other Preparation precedes it, which UpdatePreparation arranges by deleting the old one
        ' first.
        DocXml.AddElement("Passages", "Preparation", "")
        If ds.Tables(0).Rows.Count > 0 Then
            DocXml.AddElement("Passages/Preparation", "Preparation_Id", CStr(ds.Tables(0).Rows(0).Item("Preparation_Id")), 0)
        Else
            ' When no open preparation exists, -1 is stored so the element is still present with
            ' an id.
            DocXml.AddElement("Passages/Preparation", "Preparation_Id", CStr(-1), 0)
        End If
    End Sub

    Private Function GetNbPreparations() As Integer
        Return DocXml.CountElements("Passages/Preparation")
    End Function

    Private Sub DeletePreparation()
        ' Always removes the first Preparation element; the caller checks the count first, because
        ' this method does not.
        DocXml.DeleteElement("Passages", "Preparation", 0)
    End Sub
#End Region

End Class
