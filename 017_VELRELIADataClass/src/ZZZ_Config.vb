' Loads a single-row application configuration from table ZZZ_Config into read-only fields, then
' finds the PC flagged as server in ZZZ_Pc. The caller builds the object with a BddNpgsql
' connection and must call Charger before the properties hold anything but type defaults. Charger
' fills the fields from the first row and then runs VerifSemaine, which clamps the current week to
' the week count and writes that clamp back to the database. ModifierSemaineActuelle changes the
' two week fields in memory only.
Imports VELRELIA.Database
Imports VELRELIA.Conversion
Imports System.Windows.Forms

Public Class ZZZ_Config

    Private _Config_Monnaie As Char 'char(1) NOT NULL,
    Private _Config_Nb_Semaine As Integer 'int4 NOT NULL,
    ''' <summary>
    ''' Expected to stay at or below Config_Nb_Semaine; VerifSemaine enforces this each time Charger
    ''' reads a row.
    ''' </summary>
    Private _Config_Semaine_Actuel As Integer 'int4,
    Private _Config_Caution_Use As Boolean 'bool NOT NULL,
    Private _Config_Langues As String 'varchar(50) NOT NULL,
    Private _Config_Lect_Secours As String 'varchar(50) NOT NULL,
    Private _Config_PcRef_Time As String 'varchar(50) NOT NULL,
    Private _Config_Prioritaire_Use As Boolean 'bool,
    Private _Config_NormeSepa_IBANBIC As Boolean 'bool, 
    ''' <summary>
    ''' Set by VerifSemaine to today's calendar week number when it clamps Config_Semaine_Actuel;
    ''' otherwise it comes from the database or from ModifierSemaineActuelle.
    ''' </summary>
    Private _Config_Semaine_Changement As Integer '"Config_Semaine_Changement" int4,
    ''' <summary>
    ''' Five Debut/Fin/Use groups follow (Pdj, Dej, Din, Coll, Gout), each a start time, an end time
    ''' and an on/off flag read from matching columns; nothing in this class checks that Debut comes
    ''' before Fin.
    ''' </summary>
    Private _Config_Pdj_Debut As DateTime 'time,
    Private _Config_Pdj_Fin As DateTime 'time,
    Private _Config_Pdj_Use As Boolean 'bool, 
    Private _Config_Dej_Debut As DateTime 'time,
    Private _Config_Dej_Fin As DateTime 'time,
    Private _Config_Dej_Use As Boolean 'bool, 
    Private _Config_Din_Debut As DateTime 'time,
    Private _Config_Din_Fin As DateTime 'time,
    Private _Config_Din_Use As Boolean 'bool, 
    Private _Config_Coll_Debut As DateTime 'time,
    Private _Config_Coll_Fin As DateTime 'time,
    Private _Config_Coll_Use As Boolean 'bool, 
    Private _Config_Gout_Debut As DateTime 'time,
    Private _Config_Gout_Fin As DateTime 'time,
    Private _Config_Gout_Use As Boolean 'bool, 
    Private _Config_Extra_Use As Boolean 'bool, 
    ''' <summary>
    ''' Initialised to empty so the server properties read "" before Charger runs or when no PC is
    ''' flagged as server.
    ''' </summary>
    Private _Nom_PC_Serveur As String = ""
    Private _IP_PC_Serveur As String = ""

    ''' <summary>
    ''' Connection passed to the constructor; Charger and VerifSemaine run all their SQL through it.
    ''' </summary>
    Private BDD As BddNpgsql

#Region "GET"
    ''' <summary>
    ''' Every property here is read-only; values change only through Charger, VerifSemaine and
    ''' ModifierSemaineActuelle.
    ''' </summary>
    Public ReadOnly Property Config_Monnaie() As Char
        Get
            Return _Config_Monnaie
        End Get
    End Property

    Public ReadOnly Property Config_Nb_Semaine() As Integer
        Get
            Return _Config_Nb_Semaine
        End Get
    End Property

    Public ReadOnly Property Config_Semaine_Actuel() As Integer
        Get
            Return _Config_Semaine_Actuel
        End Get
    End Property

    Public ReadOnly Property Config_Caution_Use() As Boolean
        Get
            Return _Config_Caution_Use
        End Get
    End Property

    Public ReadOnly Property Config_Langues() As String
        Get
            Return _Config_Langues
        End Get
    End Property

    Public ReadOnly Property Config_Lect_Secours() As String
        Get
            Return _Config_Lect_Secours
        End Get
    End Property

    Public ReadOnly Property Config_PcRef_Time() As String
        Get
            Return _Config_PcRef_Time
        End Get
    End Property

    Public ReadOnly Property Config_Prioritaire_Use() As Boolean
        Get
            Return _Config_Prioritaire_Use
        End Get
    End Property

    Public ReadOnly Property Config_NormeSepa_IBANBIC() As Boolean
        Get
            Return _Config_NormeSepa_IBANBIC
        End Get
    End Property

    Public ReadOnly Property Config_Semaine_Changement() As Integer
        Get
            Return _Config_Semaine_Changement
        End Get
    End Property


    Public ReadOnly Property Config_Pdj_Debut() As DateTime
        Get
            Return _Config_Pdj_Debut
        End Get
    End Property

    Public ReadOnly Property Config_Pdj_Fin() As DateTime
        Get
            Return _Config_Pdj_Fin
        End Get
    End Property

    Public ReadOnly Property Config_Pdj_Use() As Boolean
        Get
            Return _Config_Pdj_Use
        End Get
    End Property

    Public ReadOnly Property Config_Dej_Debut() As DateTime
        Get
            Return _Config_Dej_Debut
        End Get
    End Property

    Public ReadOnly Property Config_Dej_Fin() As DateTime
        Get
            Return _Config_Dej_Fin
        End Get
    End Property

    Public ReadOnly Property Config_Dej_Use() As Boolean
        Get
            Return _Config_Dej_Use
        End Get
    End Property

    Public ReadOnly Property Config_Din_Debut() As DateTime
        Get
            Return _Config_Din_Debut
        End Get
    End Property

    Public ReadOnly Property Config_Din_Fin() As DateTime
        Get
            Return _Config_Din_Fin
        End Get
    End Property

    Public ReadOnly Property Config_Din_Use() As Boolean
        Get
            Return _Config_Din_Use
        End Get
    End Property

    Public ReadOnly Property Config_Coll_Debut() As DateTime
        Get
            Return _Config_Coll_Debut
        End Get
    End Property

    Public ReadOnly Property Config_Coll_Fin() As DateTime
        Get
            Return _Config_Coll_Fin
        End Get
    End Property

    Public ReadOnly Property Config_Coll_Use() As Boolean
        Get
            Return _Config_Coll_Use
        End Get
    End Property

    Public ReadOnly Property Config_Gout_Debut() As DateTime
        Get
            Return _Config_Gout_Debut
        End Get
    End Property

    Public ReadOnly Property Config_Gout_Fin() As DateTime
        Get
            Return _Config_Gout_Fin
        End Get
    End Property

    Public ReadOnly Property Config_Gout_Use() As Boolean
        Get
            Return _Config_Gout_Use
        End Get
    End Property

    Public ReadOnly Property Config_Extra_Use() As Boolean
        Get
            Return _Config_Extra_Use
        End Get
    End Property

    ''' <summary>
    ''' Name from the first ZZZ_Pc row with Pc_Serveur true; it is cleared when that query fails.
    ''' </summary>
    Public ReadOnly Property Nom_PC_Serveur() As String
        Get
            Return _Nom_PC_Serveur
        End Get
    End Property

    ''' <summary>
    ''' Taken from the same row as Nom_PC_Serveur; a failed server query clears the name but leaves
    ''' this at its previous value.
    ''' </summary>
    Public ReadOnly Property IP_PC_Serveur() As String
        Get
            Return _IP_PC_Serveur
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Stores the connection only; no query runs until Charger is called.
    ''' </summary>
    Public Sub New(ByVal GlobalBDD As BddNpgsql)
        BDD = GlobalBDD
    End Sub

    ''' <summary>
    ''' Reads the configuration and then the server PC, in that order; a failed configuration query
    ''' shows an error box and returns before the server PC is looked up.
    ''' </summary>
    Public Sub Charger()

        Dim Ligne As DataRow
        Dim DataSet1 As New DataSet
        Dim Requete As String

        Requete = "SELECT * "
        Requete &= "FROM ZZZ_Config "

        ' ExecuteSelect fills DataSet1 with a table named Liste; on False the message shown comes
        ' from BDD.ErrorMessage and no field changes.
        If BDD.ExecuteSelect(Requete, "Liste", DataSet1) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Only the first row is read; with no rows every field keeps its previous value and
        ' VerifSemaine is skipped.
        If DataSet1.Tables("Liste").Rows.Count > 0 Then
            Ligne = DataSet1.Tables("Liste").Rows(0)
            ' Each column is read through Convert.SiDbNull with a RetourDbNull argument matched to
            ' the field type: ChaineVide for text, ZERO for integers, FALSE for flags, VieilleDate
            ' for times.
            _Config_Monnaie = Convert.SiDbNull(Ligne("Config_Monnaie"), Convert.RetourDbNull.ChaineVide)
            _Config_Nb_Semaine = Convert.SiDbNull(Ligne("Config_Nb_Semaine"), Convert.RetourDbNull.ZERO)
            _Config_Semaine_Actuel = Convert.SiDbNull(Ligne("Config_Semaine_Actuel"), Convert.RetourDbNull.ZERO)
            _Config_Caution_Use = Convert.SiDbNull(Ligne("Config_Caution_Use"), Convert.RetourDbNull.FALSE)
            _Config_Langues = Convert.SiDbNull(Ligne("Config_Langues"), Convert.RetourDbNull.ChaineVide)
            _Config_Lect_Secours = Convert.SiDbNull(Ligne("Config_Lect_Secours"), Convert.RetourDbNull.ChaineVide)
            _Config_PcRef_Time = Convert.SiDbNull(Ligne("Config_PcRef_Time"), Convert.RetourDbNull.ChaineVide)
            _Config_Prioritaire_Use = Convert.SiDbNull(Ligne("Config_Prioritaire_Use"), Convert.RetourDbNull.FALSE)
            _Config_Semaine_Changement = Convert.SiDbNull(Ligne("Config_Semaine_Changement"), Convert.RetourDbNull.ZERO)
            _Config_Pdj_Debut = Convert.SiDbNull(Ligne("Config_Pdj_Debut"), Convert.RetourDbNull.VieilleDate)
            _Config_Pdj_Fin = Convert.SiDbNull(Ligne("Config_Pdj_Fin"), Convert.RetourDbNull.VieilleDate)
            _Config_Pdj_Use = Convert.SiDbNull(Ligne("Config_Pdj_Use"), Convert.RetourDbNull.FALSE)
            _Config_Dej_Debut = Convert.SiDbNull(Ligne("Config_Dej_Debut"), Convert.RetourDbNull.VieilleDate)
            _Config_Dej_Fin = Convert.SiDbNull(Ligne("Config_Dej_Fin"), Convert.RetourDbNull.VieilleDate)
            _Config_Dej_Use = Convert.SiDbNull(Ligne("Config_Dej_Use"), Convert.RetourDbNull.FALSE)
            _Config_Din_Debut = Convert.SiDbNull(Ligne("Config_Din_Debut"), Convert.RetourDbNull.VieilleDate)
            _Config_Din_Fin = Convert.SiDbNull(Ligne("Config_Din_Fin"), Convert.RetourDbNull.VieilleDate)
            _Config_Din_Use = Convert.SiDbNull(Ligne("Config_Din_Use"), Convert.RetourDbNull.FALSE)
            _Config_Coll_Debut = Convert.SiDbNull(Ligne("Config_Coll_Debut"), Convert.RetourDbNull.VieilleDate)
            _Config_Coll_Fin = Convert.SiDbNull(Ligne("Config_Coll_Fin"), Convert.RetourDbNull.VieilleDate)
            _Config_Coll_Use = Convert.SiDbNull(Ligne("Config_Coll_Use"), Convert.RetourDbNull.FALSE)
            _Config_Gout_Debut = Convert.SiDbNull(Ligne("Config_Gout_Debut"), Convert.RetourDbNull.VieilleDate)
            _Config_Gout_Fin = Convert.SiDbNull(Ligne("Config_Gout_Fin"), Convert.RetourDbNull.VieilleDate)
            _Config_Gout_Use = Convert.SiDbNull(Ligne("Config_Gout_Use"), Convert.RetourDbNull.FALSE)
            _Config_Extra_Use = Convert.SiDbNull(Ligne("Config_Extra_Use"), Convert.RetourDbNull.FALSE)
            _Config_NormeSepa_IBANBIC = Convert.SiDbNull(Ligne("Config_NormeSepa_IBANBIC"), Convert.RetourDbNull.FALSE)

            ' Must run after both Config_Semaine_Actuel and Config_Nb_Semaine are loaded, since it
            ' compares them.
            Call VerifSemaine()
        End If

        ' Any exception in the server PC lookup is discarded, so configuration loading finishes
        ' even if this part fails.
        Try
            '########## Charge le PC serveur 
            Requete = "SELECT Pc_Nom, Pc_IpAddress FROM ZZZ_Pc WHERE Pc_Serveur = True"

            ' Reuses DataSet1, adding a second table named PC beside Liste.
            If BDD.ExecuteSelect(Requete, "PC", DataSet1) = False Then
                _Nom_PC_Serveur = ""
                Exit Try
            End If

            ' If several PCs are flagged as server, the first row returned is used; the query has
            ' no ORDER BY, so which one comes first depends on the database.
            If DataSet1.Tables("PC").Rows.Count > 0 Then
                _Nom_PC_Serveur = DataSet1.Tables("PC").Rows(0)("Pc_Nom").ToString
                _IP_PC_Serveur = DataSet1.Tables("PC").Rows(0)("Pc_IpAddress").ToString
            End If
            '###########################
        Catch
        End Try


    End Sub

    ''' <summary>
    ''' Writes nothing to ZZZ_Config and does no range check against Config_Nb_Semaine; the values
    ''' last until the next Charger.
    ''' </summary>
    Public Sub ModifierSemaineActuelle(ByVal NumSemaine As Integer, ByVal SemaineChangement As Integer)
        Me._Config_Semaine_Actuel = NumSemaine
        Me._Config_Semaine_Changement = SemaineChangement
    End Sub

    ''' <summary>
    ''' Example: Nb_Semaine 4 and Semaine_Actuel 6 on a date in calendar week 10 give Semaine_Actuel
    ''' 4 and Semaine_Changement 10, in memory and in the database. Equal or lower values leave
    ''' everything unchanged.
    ''' </summary>
    Private Sub VerifSemaine()
        Try
            If Me._Config_Semaine_Actuel > Me._Config_Nb_Semaine Then
                Dim GregorianCalendar As New System.Globalization.GregorianCalendar()
                ' Weeks start on Monday and week 1 is the week that holds January 1, so if January
                ' 1 is a Wednesday, Monday January 6 begins week 2; results run from 1 to 54.
                Dim NumSemaine As Integer = GregorianCalendar.GetWeekOfYear(Now, System.Globalization.CalendarWeekRule.FirstDay, System.DayOfWeek.Monday)
                GregorianCalendar = Nothing

                Me._Config_Semaine_Actuel = _Config_Nb_Semaine
                Me._Config_Semaine_Changement = NumSemaine
                ' The SET copies Config_Nb_Semaine from the row itself, matching the in-memory
                ' clamp; with no WHERE clause it applies to every row of ZZZ_Config.
                Dim Requete As String = "UPDATE ZZZ_Config"
                Requete &= " SET Config_Semaine_Actuel = Config_Nb_Semaine,"
                Requete &= " Config_Semaine_Changement = " & NumSemaine
                ' The update's result is not checked and any exception in the block is discarded,
                ' so the in-memory clamp stays even if the write fails.
                Me.BDD.ExecuteUpdate(Requete)
            End If
        Catch
        End Try
    End Sub

End Class
