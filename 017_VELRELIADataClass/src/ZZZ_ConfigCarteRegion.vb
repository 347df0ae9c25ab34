' Holds the single-row FTP settings and conversion format stored in ZZZ_ConfigCarteRegion. Charger
' reads the first row and, through AddColumnIfNotExists, either reads the format column or adds it
' to the table when it is missing. SauverConfig replaces the table's content with one row built
' from the current properties. Every failure in these three throws an Exception carrying
' BDD.ErrorMessage.
Imports System.Data.SqlClient
Imports VELRELIA.Database
Imports VELRELIA.Conversion
Imports System.Windows.Forms

Public Class ZZZ_ConfigCarteRegion


    Private _urlFtp As String = ""
    Private _login As String = ""
    Private _pwd As String = ""
    Private _CarteRegionFormat As Short = 0

    Public Property UrlFtp() As String
        Get
            Return _urlFtp
        End Get
        Set(ByVal value As String)
            _urlFtp = value
        End Set
    End Property

    Public Property Login() As String
        Get
            Return _login
        End Get
        Set(ByVal value As String)
            _login = value
        End Set
    End Property

    Public Property Pwd() As String
        Get
            Return _pwd
        End Get
        Set(ByVal value As String)
            _pwd = value
        End Set
    End Property

    Public Property CarteRegionFormat() As Short
        Get
            Return _CarteRegionFormat
        End Get
        Set(ByVal value As Short)
            _CarteRegionFormat = value
        End Set
    End Property

    Private BDD As BddNpgsql

    Public Sub New(ByVal GlobalBDD As BddNpgsql)
        BDD = GlobalBDD
    End Sub

    Public Sub Charger()
        Dim Ligne As DataRow
        Dim dv As New DataSet
        Dim Requete As String

        Requete = "SELECT *"
        Requete &= " FROM ZZZ_ConfigCarteRegion "

        ' Unlike ZZZ_Config.Charger, a failed query throws rather than showing a message box.
        If BDD.ExecuteSelect(Requete, "Liste", dv) = False Then
            Throw New Exception(BDD.ErrorMessage)
        End If

        ' Only the first row is used; with no rows the three text fields keep their values, and
        ' the format check below still runs.
        If dv.Tables("Liste").Rows.Count > 0 Then
            Ligne = dv.Tables("Liste").Rows(0)

            _urlFtp = Convert.SiDbNull(Ligne("ConfigCarteRegion_UrlFtp"), Convert.RetourDbNull.ChaineVide)
            _login = Convert.SiDbNull(Ligne("ConfigCarteRegion_Login"), Convert.RetourDbNull.ChaineVide)
            _pwd = Convert.SiDbNull(Ligne("ConfigCarteRegion_Pwd"), Convert.RetourDbNull.ChaineVide)
        End If

        AddColumnIfNotExists(dv)
    End Sub

    ''' <summary>
    ''' ds.Tables(0) is the Liste table just filled by Charger. Short.Parse throws on an empty cell,
    ''' which cannot occur once the NOT NULL constraint added below is in place.
    ''' </summary>
    Private Sub AddColumnIfNotExists(ByVal ds As DataSet)
        If ds.Tables.Count > 0 AndAlso ds.Tables(0).Columns.Contains("ConfigCarteRegion_Format") Then
            If ds.Tables(0).Rows.Count > 0 Then
                _CarteRegionFormat = Short.Parse(ds.Tables(0).Rows(0)("ConfigCarteRegion_Format").ToString)
            End If
        Else
            ' Order matters: the column is added as nullable, given default 0, set to 0 in
            ' existing rows, and only then made NOT NULL, which would fail while any row still
            ' held NULL. _CarteRegionFormat keeps its current value (0 on a new instance).
            Dim requete As String = " ALTER TABLE zzz_configcarteregion ADD COLUMN configcarteregion_format smallint;" & vbCrLf
            requete &= " ALTER TABLE zzz_configcarteregion ALTER COLUMN configcarteregion_format SET DEFAULT 0;" & vbCrLf
            requete &= " COMMENT ON COLUMN zzz_configcarteregion.configcarteregion_format IS 'Enum du format de convertion';" & vbCrLf
            requete &= " UPDATE zzz_configcarteregion SET configcarteregion_format = 0;" & vbCrLf
            requete &= " ALTER TABLE zzz_configcarteregion ALTER COLUMN configcarteregion_format SET NOT NULL;" & vbCrLf
            If Not BDD.ExecuteCommand(requete) Then
                Throw New Exception(BDD.ErrorMessage)
            End If
        End If
    End Sub

    Public Sub SauverConfig()
        ' Keeps the table at one row by deleting every row before the insert; the delete has
        ' already run when the insert executes, so an insert failure leaves the table empty and
        ' throws.
        If BDD.ExecuteDelete("DELETE FROM ZZZ_ConfigCarteRegion") = False Then
            Throw New Exception(BDD.ErrorMessage)
        End If

        Dim Requete As String = " INSERT INTO ZZZ_ConfigCarteRegion ("
        Requete &= " ConfigCarteRegion_UrlFtp,"
        Requete &= " ConfigCarteRegion_Login,"
        Requete &= " ConfigCarteRegion_Pwd,"
        Requete &= " ConfigCarteRegion_Format"
        Requete &= ") "
        Requete &= "VALUES ("
        Requete = Requete & Convert.ToTxtBDD(_urlFtp) + ", "
        Requete = Requete & Convert.ToTxtBDD(_login) + ", "
        Requete = Requete & Convert.ToTxtBDD(_pwd) + ", "
        ' The Short format is appended as an unquoted integer, so format 2 ends the values list as
        ' ", 2)".
        Requete &= CInt(_CarteRegionFormat)
        Requete &= ") "

        If BDD.ExecuteInsert(Requete) = False Then
            Throw New Exception(BDD.ErrorMessage)
        End If
    End Sub


End Class
