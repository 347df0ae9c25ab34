Imports System.Data
Imports System.IO
Imports System.Xml

''' <summary>
''' Fichier de configuration (TS.CFG, EVROTEC*.CFG, Vision.CFG, ...) : des couples clé / valeur,
''' dans la table appSettings (key, value) d'un DataSet nommé Config, écrit en XML.
''' </summary>
''' <remarks>Les clés sont enregistrées en majuscules : "sCheminLocal" et "SCHEMINLOCAL" sont la même clé.</remarks>
Public Class XMLConfig
    Private _NomFichier As String
    Private dsConfig As New DataSet

    ''' <summary>
    ''' Charge le fichier ; le crée vide s'il n'existe pas
    ''' </summary>
    ''' <param name="NomFichier">Chemin du fichier de configuration</param>
    Public Sub New(ByVal NomFichier As String)
        _NomFichier = CheminMachine(NomFichier)
        dsConfig.DataSetName = "Config"
        dsConfig.Tables.Add("appSettings")
        dsConfig.Tables(0).Columns.Add("key", GetType(String))
        dsConfig.Tables(0).Columns.Add("value", GetType(String))

        If Not File.Exists(_NomFichier) Then
            Dim sRepertoire As String = Path.GetDirectoryName(_NomFichier)
            If sRepertoire <> "" AndAlso Not Directory.Exists(sRepertoire) Then Directory.CreateDirectory(sRepertoire)
            Save()
        Else
            dsConfig.ReadXml(_NomFichier, XmlReadMode.InferSchema)
        End If
    End Sub

    ''' <summary>
    ''' Chemin du fichier de configuration
    ''' </summary>
    Public ReadOnly Property NameFile() As String
        Get
            Return _NomFichier
        End Get
    End Property

    ''' <summary>
    ''' Recherche la ligne d'une clé
    ''' </summary>
    Private Function Ligne(ByVal Key As String) As DataRow
        Dim sKey As String = Key.Trim.ToUpper
        For Each Row As DataRow In dsConfig.Tables(0).Rows
            If Not IsDBNull(Row("key")) AndAlso CStr(Row("key")).Trim.ToUpper = sKey Then Return Row
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Retourne la valeur d'une clé
    ''' </summary>
    ''' <param name="Key">Clé</param>
    ''' <returns>La valeur, ou selon le préfixe de la clé False (b), 0 (i) ou une chaîne vide si elle est absente ; l'affecter la donne à la clé (SetValue)</returns>
    Default Public Property Value(ByVal Key As String) As Object
        Get
            If Key.StartsWith("b", StringComparison.Ordinal) Then Return Value(Key, False)
            If Key.StartsWith("i", StringComparison.Ordinal) Then Return Value(Key, 0)
            Dim Row As DataRow = Ligne(Key)
            If Row Is Nothing OrElse IsDBNull(Row("value")) Then Return String.Empty
            Return CStr(Row("value"))
        End Get
        Set(ByVal Valeur As Object)
            SetValue(Key, Valeur)
        End Set
    End Property

    ''' <summary>
    ''' Retourne la valeur d'une clé, convertie dans le type de la valeur par défaut
    ''' </summary>
    ''' <param name="Key">Clé</param>
    ''' <param name="ValeurDefaut">Valeur retournée si la clé est absente ou illisible</param>
    Default Public ReadOnly Property Value(ByVal Key As String, ByVal ValeurDefaut As Object) As Object
        Get
            Dim Row As DataRow = Ligne(Key)
            If Row Is Nothing OrElse IsDBNull(Row("value")) Then Return ValeurDefaut
            Dim sValeur As String = CStr(Row("value"))
            If ValeurDefaut Is Nothing OrElse TypeOf ValeurDefaut Is String Then Return sValeur
            Try
                Return CTypeDynamic(sValeur, ValeurDefaut.GetType)
            Catch ex As Exception
                Return ValeurDefaut
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Retourne la valeur d'une clé dans le type demandé (la valeur par défaut du type si elle est absente)
    ''' </summary>
    Public Function GetValue(Of T)(ByVal Key As String) As T
        Dim Row As DataRow = Ligne(Key)
        If Row Is Nothing OrElse IsDBNull(Row("value")) Then Return Nothing
        Try
            Return CTypeDynamic(Of T)(CStr(Row("value")))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Donne une valeur à une clé
    ''' </summary>
    ''' <param name="Key">Clé</param>
    ''' <param name="Valeur">Valeur</param>
    ''' <param name="Ajouter">Crée la clé si elle est absente</param>
    ''' <param name="Sauver">Enregistre aussitôt le fichier</param>
    Public Sub SetValue(ByVal Key As String, ByVal Valeur As Object, Optional ByVal Ajouter As Boolean = True, Optional ByVal Sauver As Boolean = True)
        Dim sValeur As String = ""
        If Valeur IsNot Nothing AndAlso Not IsDBNull(Valeur) Then sValeur = CStr(Valeur)
        Dim Row As DataRow = Ligne(Key)
        If Row Is Nothing Then
            If Not Ajouter Then Exit Sub
            dsConfig.Tables(0).Rows.Add(New Object() {Key.Trim.ToUpper, sValeur})
        Else
            Row("value") = sValeur
        End If
        If Sauver Then Save()
    End Sub

    ''' <summary>
    ''' Vide toutes les clés (le fichier n'est réécrit qu'au prochain Save)
    ''' </summary>
    Public Sub Clear()
        dsConfig.Tables(0).Rows.Clear()
    End Sub

    ''' <summary>
    ''' Enregistre le fichier
    ''' </summary>
    Public Sub Save()
        dsConfig.WriteXml(_NomFichier)
    End Sub

End Class
