' Base for the settings classes. It owns the path of one configuration file and reads, overwrites
' or deletes that whole file, while each subclass turns its fields into lines and back.
Imports System.IO

Public MustInherit Class FileConfigBase
    Private _fileConfig As String = ""

    Public Sub New(ByVal fileName As String, ByVal ip As String)
        _fileConfig = Path.GetTempPath()
        ' The path is the temp folder, then an ip subfolder when ip is not empty, then fileName;
        ' ip "A" with "com.ini" gives ...\Temp\A\com.ini.
        _fileConfig = _fileConfig & IIf(_fileConfig.EndsWith("\"), "", "\")
        If Not ip.Equals("") Then
            _fileConfig = _fileConfig & ip & "\"
        End If
        _fileConfig &= fileName
    End Sub

    Public Property FileConfig() As String
        Get
            Return Me._fileConfig
        End Get
        Set(ByVal value As String)
            Me._fileConfig = value
        End Set
    End Property

    Public Function ReadConfig() As String()
        If File.Exists(_fileConfig) Then
            Return File.ReadAllLines(_fileConfig)
        Else
            Return New String() {}
        End If
    End Function

    Protected Function SaveConfig(ByVal text As String) As Boolean
        If File.Exists(_fileConfig) Then
            File.Delete(_fileConfig)
        End If

        File.WriteAllText(_fileConfig, text.ToString)

        Return True
    End Function

    Public Sub DeleteFile()
        If System.IO.File.Exists(_fileConfig) Then
            System.IO.File.Delete(_fileConfig)
        End If
    End Sub

End Class
