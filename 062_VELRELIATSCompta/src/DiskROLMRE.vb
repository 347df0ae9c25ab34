' Produces a fixed-width ROLMRE file made of 500-character records from an in-memory DataSet of
' hosts and their debts. It can also total usage lines and print the data through a report.
' Callers set the collectivity, role, period and date properties, fill the Hote table, then call
' GenererDiskROLMRE. That call runs IsConfigOk, asks for confirmation in Generer, builds the
' records in Generer_DDPAC and hands the text to WriteBinaryFile. AjouterTableRecapitulatif folds
' Passage rows into Recapitulatif, and EditionDiskROLMRE exports a copy of the DataSet as XML for
' the report form. All methods share the member fields and _dtHote, and every user-facing outcome
' goes through message boxes.
Imports System.Text
Imports System.IO
Imports VELRELIA.[Global]
Imports VELRELIA.DateTime


Public Class DiskROLMRE


    '********************************************************************************************************************
    '********************************************************* DECLARATIONS *********************************************
    '********************************************************************************************************************

#Region "Variables membres"

    ''' <summary>
    ''' Establishment key used in the WHERE clause of GetConfigEtab and passed to the report form;
    ''' the row it selects supplies the name written in each record and appended to the report
    ''' title.
    ''' </summary>
    Private _Etab_Id As Integer
    ''' <summary>
    ''' Written in each record as yyyyMMdd; IsConfigOk rejects a Sunday or any day flagged by
    ''' DateTime.IsJourFerie.
    ''' </summary>
    Private _DateCompens As System.DateTime
    ''' <summary>
    ''' Only chooses the default 32-character debt label in Generer when _Message is blank; the
    ''' parameterised constructor overrides this default.
    ''' </summary>
    Private _TypeDisk As TypeDiskROLMRE = TypeDiskROLMRE.ConstatationELRETRA
    ''' <summary>
    ''' Drives both the generator branch in Generer and the output file name in WriteBinaryFile;
    ''' only DDPAC produces content.
    ''' </summary>
    Private _FormatDisk As FormatDiskROLMRE = FormatDiskROLMRE.DDPAC

    ''' <summary>
    ''' Passed through Format_ROLMRE, then forced to exactly two characters, zero-padded on the
    ''' left; the result also feeds the first check key.
    ''' </summary>
    Private _CodeCollectivite As String
    ''' <summary>
    ''' Written as two characters: 7 becomes "07", while 123 keeps only "12"; it is also sent to the
    ''' report as the "Role" criterion.
    ''' </summary>
    Private _NatureRole As Integer
    ''' <summary>
    ''' Written as two characters after Format_ROLMRE, left-aligned and space-padded.
    ''' </summary>
    Private _CodeRecette As String
    ''' <summary>
    ''' Fills two record fields: its first two characters padded to 10, then the whole value padded
    ''' to 20.
    ''' </summary>
    Private _Imputation As String
    Private _NumTitre As Integer
    ''' <summary>
    ''' Written as two zero-padded characters, so 3 gives "03".
    ''' </summary>
    Private _NumRole As Integer
    ''' <summary>
    ''' Only the first character of its decimal text is written, so 3 gives "3" and 12 gives "1"; it
    ''' is also the "Periode" report criterion.
    ''' </summary>
    Private _CodePeriode As Integer
    Private _NumPremiereDette As Integer

    ''' <summary>
    ''' Default label for debt rows without Libelle_Dette; when null or blank, Generer replaces it
    ''' with a text chosen from _TypeDisk.
    ''' </summary>
    Private _Message As String

    ''' <summary>
    ''' DataSet built by InitDataTable with the tables Hote, Passage and Recapitulatif; it feeds the
    ''' file generator, the summary and the report, and can be replaced whole through DataHote.
    ''' </summary>
    Private _dtHote As DataSet = Nothing

#End Region


    '********************************************************************************************************************
    '********************************************************* CONSTRUCTEUR *********************************************
    '********************************************************************************************************************

#Region "Constructeur"

    ''' <summary>
    ''' Builds the empty schema so the tables exist before any caller fills them.
    ''' </summary>
    Public Sub New()

        InitDataTable()

    End Sub

    Public Sub New(ByVal _TypeDiskROLMRE As DiskROLMRE.TypeDiskROLMRE)

        ' Chaining to the parameterless constructor builds the schema first; only then is the type
        ' overridden.
        Me.New()

        _TypeDisk = _TypeDiskROLMRE

    End Sub

#End Region


    '********************************************************************************************************************
    '********************************************************** PROPRIETES **********************************************
    '********************************************************************************************************************

#Region "Proprietes"

    ' Etablissement
    Public Property Etab_Id() As Integer
        Get
            Return (_Etab_Id)
        End Get
        Set(ByVal Etab_Id As Integer)
            _Etab_Id = Etab_Id
        End Set
    End Property

    ' Date de compensation
    Public Property DateCompens() As System.DateTime
        Get
            Return (_DateCompens)
        End Get
        Set(ByVal DateCompens As System.DateTime)
            _DateCompens = DateCompens
        End Set
    End Property

    ' Type du disk ROLMRE
    Public Property TypeDisk() As TypeDiskROLMRE
        Get
            Return (_TypeDisk)
        End Get
        Set(ByVal TypeDisk As TypeDiskROLMRE)
            _TypeDisk = TypeDisk
        End Set
    End Property

    ' Format du disk ROLMRE
    Public Property FormatDisk() As FormatDiskROLMRE
        Get
            Return (_FormatDisk)
        End Get
        Set(ByVal FormatDisk As FormatDiskROLMRE)
            _FormatDisk = FormatDisk
        End Set
    End Property

    ' Code de la collectivité
    Public Property CodeCollectivite() As String
        Get
            Return (_CodeCollectivite)
        End Get
        Set(ByVal CodeCollectivite As String)
            _CodeCollectivite = CodeCollectivite
        End Set
    End Property

    ' Nature du role
    Public Property NatureRole() As Integer
        Get
            Return (_NatureRole)
        End Get
        Set(ByVal NatureRole As Integer)
            _NatureRole = NatureRole
        End Set
    End Property

    ' Code recette
    Public Property CodeRecette() As String
        Get
            Return (_CodeRecette)
        End Get
        Set(ByVal CodeRecette As String)
            _CodeRecette = CodeRecette
        End Set
    End Property

    ' Imputation
    Public Property Imputation() As String
        Get
            Return (_Imputation)
        End Get
        Set(ByVal Imputation As String)
            _Imputation = Imputation
        End Set
    End Property

    ' Numéro Titre
    Public Property NumTitre() As Integer
        Get
            Return (_NumTitre)
        End Get
        Set(ByVal NumTitre As Integer)
            _NumTitre = NumTitre
        End Set
    End Property

    ' Numéro Role
    Public Property NumRole() As Integer
        Get
            Return (_NumRole)
        End Get
        Set(ByVal NumRole As Integer)
            _NumRole = NumRole
        End Set
    End Property

    ' Code période
    Public Property CodePeriode() As Integer
        Get
            Return (_CodePeriode)
        End Get
        Set(ByVal CodePeriode As Integer)
            _CodePeriode = CodePeriode
        End Set
    End Property

    ' Numéro de la première dette
    Public Property NumPremiereDette() As Integer
        Get
            Return (_NumPremiereDette)
        End Get
        Set(ByVal NumPremiereDette As Integer)
            _NumPremiereDette = NumPremiereDette
        End Set
    End Property

    ' Message
    Public Property Message() As String

        Get
            Return (_Message)
        End Get

        Set(ByVal Message As String)
            _Message = Message
        End Set

    End Property

    ' Données des tables
    Public Property DataHote() As DataSet

        Get
            Return (_dtHote)
        End Get

        Set(ByVal value As DataSet)
            ' A replacement DataSet must keep the table and column names that Generer_DDPAC,
            ' AjouterTableRecapitulatif and EditionDiskROLMRE look up by name, or those lookups
            ' fail.
            _dtHote = value
        End Set

    End Property

#End Region


    '********************************************************************************************************************
    '*********************************************************** METHODES ***********************************************
    '********************************************************************************************************************

#Region "Methodes"

    ''' <summary>
    ''' Entry point for the file: IsConfigOk must pass before Generer runs. False covers a failed
    ''' check, a declined confirmation, an unsupported format or a stopped write.
    ''' </summary>
    Public Function GenererDiskROLMRE() As Boolean

        Dim ret As Boolean = False

        If IsConfigOk(False) = True Then
            ret = Generer()
        End If

        Return (ret)

    End Function


    ' Description   : Fonction lançant l'edition du disk ROLMRE
    Public Sub EditionDiskROLMRE(ByVal sTitreEdition As String)

        '------------------------------------------------------------------------------------
        'Code de l'état
        Dim sCodeEtat As Integer = 20090

        ' Ajouts LJ standards
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        ' The only string read from this resource set is the notice shown when the Hote table is
        ' empty.
        Dim rm As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(Ressources.Ressources).Assembly)


        Dim drEtab As DataRow       'Information de l'établissement
        Dim ds As DataSet           'DataSet à passer à l'état

        Dim edt As New Crystal.frmCrystal()

        'Remplir le dataset à passer à l'état
        '------------------------------------
        ds = New DataSet()
        ' The report works on a copy, so writing the XML leaves the live DataSet untouched.
        ds = _dtHote.Copy()


        'Ecriture du dataset dans un fichier XML
        '---------------------------------------
        Dim sPathXmlFile As String = [Global].Variables.EditionDir & "\" & sCodeEtat.ToString() & ".xml"

        ' When the lookup returns a row, the establishment name is appended to the title on a new
        ' line; otherwise the title is used as given.
        drEtab = GetConfigEtab()

        Dim hstCriteres As New Hashtable()

        If drEtab IsNot Nothing Then
            sTitreEdition &= vbCrLf & drEtab("Etab_Nom")
        End If

        ' These criteria reach the report form alongside the title under the keys "Periode" and
        ' "Role".
        hstCriteres.Add("Periode", _CodePeriode)
        hstCriteres.Add("Role", _NatureRole)

        Try
            ' Deleting the previous XML first means an empty copy leaves no stale file behind, so
            ' the later File.Exists check stays false.
            If (File.Exists(sPathXmlFile)) Then File.Delete(sPathXmlFile)

            ' Only the first table, Hote, is tested. Exit Try skips the write and the report but
            ' still reaches the cursor reset after the block.
            If (ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0) Then
                MessageBox.Show(rm.GetString("frmRemboursement.MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Try
            End If

            'Ecriture
            ds.WriteXml(sPathXmlFile, XmlWriteMode.WriteSchema)

            ' The report opens only once the XML really exists; WriteSchema embeds the column
            ' types so they travel with the data.
            If (File.Exists(sPathXmlFile)) Then
                With edt
                    .PrintEtat(sCodeEtat, _Etab_Id, sTitreEdition, hstCriteres)
                    .ShowDialog()
                    .Dispose()
                End With
            End If
        Catch ex As Exception
            ' Any failure from the delete, the write or the report is shown and swallowed, so the
            ' cursor is always restored afterwards.
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
        '------------------------------------------------------------------------------------

    End Sub

    ''' <summary>
    ''' Groups Passage rows by Usage_Lib into Recapitulatif, summing Mnt_Num and counting rows. For
    ''' example, rows (A, 300), (B, 150) and (A, 200) give A with 500 and NbLignes 2, and B with 150
    ''' and 1. Existing Recapitulatif rows serve as running totals, so a second call over the same
    ''' Passage data adds every amount again. The function always returns True.
    ''' </summary>
    Public Function AjouterTableRecapitulatif() As Boolean

        Dim bFound As Boolean = False

        Dim rowRecap As DataRow

        For Each rowPassage As DataRow In _dtHote.Tables("Passage").Rows

            bFound = False

            ' Linear search for each Passage row; the first summary row with the same label wins
            ' and the search stops there.
            For Each rich As DataRow In _dtHote.Tables("Recapitulatif").Rows

                If rich("Usage_Lib") = rowPassage("Usage_Lib") Then

                    bFound = True

                    rowRecap = rich
                    ' Adds onto the running totals through late-bound arithmetic on the cell
                    ' values.
                    rowRecap("Mnt_Num") += rowPassage("Mnt_Num")
                    rowRecap("NbLignes") += 1

                    Exit For

                End If

            Next

            ' No summary row exists yet for this label, so one is started with this row's amount
            ' and a count of 1; its Facture_Num_Fact and Hote_Id stay empty.
            If bFound = False Then

                rowRecap = _dtHote.Tables("Recapitulatif").NewRow()

                rowRecap("Usage_Lib") = rowPassage("Usage_Lib")
                rowRecap("Mnt_Num") = rowPassage("Mnt_Num")
                rowRecap("NbLignes") = 1

                _dtHote.Tables("Recapitulatif").Rows.Add(rowRecap)

            End If

        Next

        ' Mnt is filled only after every sum is final, converting each total with
        ' Conversion.Convert.AmountToDecimal.
        For Each rich As DataRow In _dtHote.Tables("Recapitulatif").Rows

            rich("Mnt") = Conversion.Convert.AmountToDecimal(rich("Mnt_Num"))

        Next

        Return True

    End Function

    ''' <summary>
    ''' Defines the schema: Hote holds one row per debt with the host, payer and bank data; Passage
    ''' holds priced usage lines; Recapitulatif holds per-label totals.
    ''' </summary>
    Private Sub InitDataTable()

        _dtHote = New DataSet("ROLMRE")

        Dim drRelation As DataRelation
        Dim dcParent As DataColumn
        Dim dcChild As DataColumn

        '-------------------------------------------------------------
        _dtHote.Tables.Add("Hote")

        _dtHote.Tables("Hote").Columns.Add("Hote_Id", GetType(Integer))
        _dtHote.Tables("Hote").Columns.Add("Hote_Elenom", GetType(String))
        _dtHote.Tables("Hote").Columns.Add("Hote_Elepre", GetType(String))

        _dtHote.Tables("Hote").Columns.Add("HoteInfos_Erenom", GetType(String))
        _dtHote.Tables("Hote").Columns.Add("HoteInfos_Erepre", GetType(String))

        _dtHote.Tables("Hote").Columns.Add("HoteInfos_Ereadr1", GetType(String))
        _dtHote.Tables("Hote").Columns.Add("HoteInfos_Ereadr2", GetType(String))
        _dtHote.Tables("Hote").Columns.Add("HoteInfos_Erecld", GetType(String))
        _dtHote.Tables("Hote").Columns.Add("HoteInfos_Erelcom", GetType(String))

        ' Decides, for each record, between the SEPA block (code 5 with RIB fields) and the blank
        ' block (code 2).
        _dtHote.Tables("Hote").Columns.Add("HoteRib_AutorisePrelev", GetType(Boolean))
        _dtHote.Tables("Hote").Columns.Add("HoteRib_Rib", GetType(String))
        _dtHote.Tables("Hote").Columns.Add("HoteRib_Iban", GetType(String))
        _dtHote.Tables("Hote").Columns.Add("HoteRib_Bic", GetType(String))
        _dtHote.Tables("Hote").Columns.Add("HoteRib_Titulaire", GetType(String))

        ' Num_Dette is Long and is later cut to 13 characters; Mnt_Dette is Integer and written as
        ' a 12-digit, zero-padded amount in two fields.
        _dtHote.Tables("Hote").Columns.Add("Num_Dette", GetType(Long))
        _dtHote.Tables("Hote").Columns.Add("Libelle_Dette", GetType(String))
        _dtHote.Tables("Hote").Columns.Add("Mnt_Dette", GetType(Integer))

        _dtHote.Tables("Hote").Columns.Add("Annee_Exercice", GetType(Integer))
        _dtHote.Tables("Hote").Columns.Add("Facture_Num_Fact", GetType(Integer))
        _dtHote.Tables("Hote").Columns.Add("Periode_Lib", GetType(String))
        _dtHote.Tables("Hote").Columns.Add("Facture_CodeRolmre", GetType(String))


        '-------------------------------------------------------------
        _dtHote.Tables.Add("Passage")

        _dtHote.Tables("Passage").Columns.Add("Facture_Num_Fact", GetType(Integer))
        _dtHote.Tables("Passage").Columns.Add("Hote_Id", GetType(Integer))

        _dtHote.Tables("Passage").Columns.Add("Usage_Lib", GetType(String))
        _dtHote.Tables("Passage").Columns.Add("NbPassages", GetType(Double))
        _dtHote.Tables("Passage").Columns.Add("Tarif_Mnt_Num", GetType(Integer))
        _dtHote.Tables("Passage").Columns.Add("Tarif_Mnt", GetType(String))
        _dtHote.Tables("Passage").Columns.Add("Mnt_Num", GetType(Integer))
        _dtHote.Tables("Passage").Columns.Add("Mnt", GetType(String))


        '-------------------------------------------------------------
        _dtHote.Tables.Add("Recapitulatif")

        _dtHote.Tables("Recapitulatif").Columns.Add("Facture_Num_Fact", GetType(Integer))
        _dtHote.Tables("Recapitulatif").Columns.Add("Hote_Id", GetType(Integer))

        _dtHote.Tables("Recapitulatif").Columns.Add("Usage_Lib", GetType(String))
        _dtHote.Tables("Recapitulatif").Columns.Add("Mnt_Num", GetType(Integer))
        _dtHote.Tables("Recapitulatif").Columns.Add("Mnt", GetType(String))
        _dtHote.Tables("Recapitulatif").Columns.Add("NbLignes", GetType(Integer))

        ' Passage rows link to Hote by invoice number. The False argument creates no constraints,
        ' so orphan Passage rows and duplicate invoice numbers in Hote are both accepted.
        dcParent = _dtHote.Tables("Hote").Columns("Facture_Num_Fact")
        dcChild = _dtHote.Tables("Passage").Columns("Facture_Num_Fact")
        drRelation = New DataRelation("rel", dcParent, dcChild, False)
        _dtHote.Relations.Add(drRelation)

        '-------------------------------------------------------------


    End Sub

    ''' <summary>
    ''' Writes the content to a local temp file and checks its byte length. It then optionally
    ''' copies the file to a folder the user picks and reports the number of 500-byte records. It
    ''' returns False on an error or when the user stops at the size warning.
    ''' </summary>
    Private Function WriteBinaryFile(ByVal Content As String) As Boolean

        Dim sFileName As String = ""
        Dim fdSaveDisk As New SaveFileDialog

        Dim sCheminDisk As String
        Dim Writer As BinaryWriter
        Dim fsDisk As FileInfo
        Dim sMessage As String, sDestination As String
        Dim nbFactures As Integer

        Try
            ' The working folder is sCheminLocal from the configuration, with the default shown,
            ' plus \Temp\; it is created on demand.
            sCheminDisk = [Global].Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\Temp\"

            'Création du répertoire s'il n'existe pas
            If Directory.Exists(sCheminDisk) = False Then Directory.CreateDirectory(sCheminDisk)

            ' DDPAC gets ROLMRE.txt and EAU gets a name without an extension.
            Select Case _FormatDisk
                Case FormatDiskROLMRE.DDPAC : sFileName = "ROLMRE.txt"
                Case FormatDiskROLMRE.EAU : sFileName = "ROLMRE"
            End Select

            ' The old file must go first because FileMode.CreateNew throws if the file already
            ' exists.
            If File.Exists(sCheminDisk & sFileName) Then File.Delete(sCheminDisk & sFileName)

            ' Création du fichier binaire
            Writer = New BinaryWriter(File.Open(sCheminDisk & sFileName, FileMode.CreateNew), System.Text.Encoding.Default)
            ' Write(Char()) emits the encoded characters with no length prefix, unlike
            ' Write(String), so the file holds exactly the record text in the system default
            ' encoding.
            Writer.Write(Content.ToCharArray())
            Writer.Close()

            ' Informations sur le fichier créé
            fsDisk = New FileInfo(sCheminDisk & sFileName)

            ' Vérification de la taille du fichier
            If (fsDisk.Length Mod 500) <> 0 Then
                ' The check works on bytes on disk. Answering Yes lets the export continue despite
                ' the odd size.
                sMessage = "La taille du fichier n'est pas correcte (" & fsDisk.Length & " octets)." & vbCrLf
                sMessage += "Elle doit être un multiple de 500." & vbCrLf & vbCrLf
                sMessage += "Voulez-vous continuer quand même ?" & vbCrLf
                If MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then Return False
            End If

            ' Demande de la destination du fichier
            sDestination = [Global].Controls.FolderBrowserDialog([Global].Variables.fMain, "Destination du fichier " & sFileName & " à générer", [Global].Variables.ConfigTS.Value("sCheminExport", [Global].Variables.ConfigTS.Value("sCheminLocal\Echanges", "C:\VELRELIA\Echanges")))

            ' S'il y a une destination, alors copie du fichier sur disque
            If sDestination <> "" Then

                ' The trailing backslash lets the path be concatenated with the file name and
                ' compared with the temp folder.
                If Not sDestination.EndsWith("\") Then sDestination &= "\"

                ' The case-insensitive comparison avoids copying the file onto itself when the
                ' user picks the temp folder; at any other destination an existing file is
                ' overwritten.
                If sCheminDisk.ToUpper <> sDestination.ToUpper Then
                    File.Copy(sCheminDisk & sFileName, sDestination & sFileName, True)
                End If

                ' The division yields a Double assigned to an Integer with banker's rounding: 1500
                ' bytes give 3, while 1250 bytes, accepted past the warning, give 2.5, which
                ' rounds to 2.
                nbFactures = (fsDisk.Length / 500)

                ' Affichage d'un message à l'utilisateur
                If nbFactures = 1 Then
                    MessageBox.Show("Export de la facture réalisé avec succès. " & vbCrLf & vbCrLf & "Fichier disponible à l'emplacement :" & vbCrLf & sDestination & sFileName, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("Export des " & nbFactures & " factures réalisé avec succès. " & vbCrLf & vbCrLf & "Fichier disponible à l'emplacement :" & vbCrLf & sDestination & sFileName, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End If

            ' Also reached when the folder dialog returns an empty path; the file then stays only
            ' in the temp folder and no success message appears.
            Return True

        Catch e As Exception

            MessageBox.Show(e.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Returns False without a message when no establishment row is found, since GetConfigEtab
    ''' reports only query errors. It then checks the format and the compensation date, showing a
    ''' separate message for each failure.
    ''' </summary>
    Private Function IsConfigOk(ByVal Regenerer As Boolean) As Boolean

        Dim drConfig As DataRow = GetConfigEtab() : Dim sMessage As String
        If drConfig Is Nothing Then Return (False)

        ' Vérifie la validité du format
        Dim i As Integer
        Dim bFormatOK As Boolean = False
        ' Compares the current format against every declared enum value, which catches an integer
        ' cast into the enum outside its range.
        For Each i In [Enum].GetValues(GetType(FormatDiskROLMRE))
            If _FormatDisk = i Then
                bFormatOK = True
                Exit For
            End If
        Next

        If (bFormatOK = False) Then

            sMessage = "Le format de fichier demandé est inconnu" & vbCrLf & vbCrLf
            sMessage += "Veuillez sélectionner un autre format de fichier"

            MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            Return (False)

        End If

        ' Vérifie la date de compensation
        If _DateCompens.DayOfWeek = DayOfWeek.Sunday OrElse _
           DateTime.DateTime.IsJourFerie(_DateCompens) = True Then

            ' Reached for a Sunday or a holiday; Saturday and other weekdays pass.
            sMessage = "La date de compensation" & vbCr
            sMessage += "ne peut pas être un Dimanche ou un jour férié" & vbCr & vbCr
            sMessage += "Veuillez changer la date de compensation"

            MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            Return (False)

        End If

        Return (True)

    End Function

    ''' <summary>
    ''' Loads the establishment joined with its info and bank rows. The inner joins mean an
    ''' establishment missing either related row yields Nothing; with several bank rows, only the
    ''' first returned row is used.
    ''' </summary>
    Private Function GetConfigEtab() As DataRow

        Dim ds As New DataSet
        Dim drReturn As DataRow

        ' Récupère les informations sur l'établissement
        Dim strSQL As String = "SELECT TSF_EtabInfos.*, TSF_Etab.*, TSC_EtabRib.* "
        strSQL += " FROM TSF_Etab "
        strSQL += vbTab & "INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "
        strSQL += vbTab & "INNER JOIN TSC_EtabRib ON TSF_Etab.Etab_Id = TSC_EtabRib.Etab_Id "
        strSQL += " WHERE TSF_Etab.Etab_Id = " & _Etab_Id & " "

        ' A failed query shows the database error and returns Nothing; an empty result also
        ' returns Nothing, but without any message.
        If ([Global].Variables.BDD.ExecuteSelect(strSQL, "Etab", ds) = False) Then

            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing

        End If

        ' S'il y a des données, alors les retourne
        drReturn = Nothing

        If (ds.Tables(0).Rows.Count > 0) Then
            drReturn = ds.Tables(0).Rows(0)
        End If

        Return (drReturn)

    End Function

    ''' <summary>
    ''' Asks for confirmation, loads the establishment, takes every Hote row, picks a default label,
    ''' builds the content for the chosen format and writes it. Declining the prompt leaves the
    ''' function without a Return, so it yields False.
    ''' </summary>
    Private Function Generer() As Boolean

        Dim drEtab As DataRow
        Dim rowsHote() As DataRow
        Dim sMessage As String
        Dim sContenuFichier As String

        ' Demande de confirmation à l'utilisateur
        If MessageBox.Show("Voulez-vous créer le fichier trésor (ROLMRE) ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

            ' Récupération de la configuration de l'établissement
            drEtab = GetConfigEtab()

            ' Récupération des factures à traiter
            rowsHote = _dtHote.Tables("Hote").Select()

            ' Message par défaut
            sMessage = _Message

            ' A blank or whitespace-only message is replaced by a fixed text of exactly 32
            ' characters; any other text is kept here, and Generer_DDPAC cuts it to 32.
            If sMessage Is Nothing OrElse sMessage.Trim.Length = 0 Then
                Select Case _TypeDisk
                    Case TypeDiskROLMRE.ConstatationELRETRA
                        sMessage = "FACTURE FORFAIT CANTINE".PadRight(32).Substring(0, 32)
                    Case TypeDiskROLMRE.FactureTS
                        sMessage = "FACTURE REPAS CANTINE".PadRight(32).Substring(0, 32)
                End Select
            End If

            'Création du disk en fonction du format sélectionné
            sContenuFichier = ""

            ' Only DDPAC produces content; EAU stops with a message before anything is written.
            Select Case _FormatDisk

                Case FormatDiskROLMRE.DDPAC

                    If Not Generer_DDPAC(drEtab, rowsHote, sMessage, sContenuFichier) Then Return (False)

                Case FormatDiskROLMRE.EAU

                    MessageBox.Show("Fichier ROLMRE au format EAU en cours de développement", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return (False)

            End Select
            ' The Try covers the write step; WriteBinaryFile also catches and reports its own
            ' errors.
            Try

                'ECRITURE DU FICHIER DISQUE (BINAIRE, CONTENU, REPERTOIRE, DESTINATION, SAUVEGARDE DB ...)
                'ecriture binaire du fichier dans le repertoire indique par le client
                If WriteBinaryFile(sContenuFichier) = True Then
                    Return (True)
                Else
                    Return (False)
                End If


            Catch e As Exception

                MessageBox.Show(e.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return (False)

            End Try

        End If

    End Function

    ' Génération du fichier
    Private Function Generer_DDPAC(ByVal drEtab As DataRow, ByVal rowsHote() As DataRow, ByVal sMessage As String, ByRef sContenuFichier As String) As Boolean

        ' sLigne accumulates every record and is never reset, so it ends as the whole file
        ' content, with records joined without any separator.
        Dim sLigne As String = ""
        Dim decProgress As Decimal
        ' When HoteRib_AutorisePrelev is true, HoteRib_Rib must hold at least 23 characters, split
        ' as bank 5, branch 5, account 11 and key 2, or Substring throws; the account holder is
        ' cut to 24 characters.
        Dim drHote As DataRow : Dim sCol, sNumDette As String

        Dim sCod_Nat, sExercice, sPeriode As String

        ' Initialisation
        [Global].Variables.fMain.ProgressBar.Position = 0
        [Global].Variables.fMain.ProgressBar.Visible = True
        decProgress = 0

        For Each drHote In rowsHote

            ' Initialisation des informations pour cette dette
            sCol = VELRELIA.Conversion.Convert.Format_ROLMRE(_CodeCollectivite).PadLeft(2, "0").Substring(0, 2)
            ' These fixed-width pieces also feed both check keys: NatureRole 7 gives "07", the
            ' year 2023 stays "2023", and period 12 keeps only "1".
            sCod_Nat = _NatureRole.ToString.PadLeft(2, "0").Substring(0, 2)
            sExercice = drHote("Annee_Exercice").ToString.PadLeft(4, "0").Substring(0, 4)
            sPeriode = _CodePeriode.ToString.PadLeft(1, "0").Substring(0, 1)
            ' Num_Dette is zero-padded to 13 characters, so 42 becomes "0000000000042"; a longer
            ' value keeps only its first 13 characters.
            sNumDette = drHote("Num_Dette").ToString.PadLeft(13, "0").Substring(0, 13)

            '----------------------------------------------------------------------------

            ' Identifiant fiche : 1 (fixé)
            sLigne = sLigne & "1"
            ' Code Collectivité : comme renseigné
            sLigne = sLigne & sCol
            ' Natcod (code nature société) : comme renseigné
            sLigne = sLigne & sCod_Nat
            ' Exercice (année du rôle) : comme renseigné
            sLigne = sLigne & sExercice
            ' Période (Trimestre) : comme renseigné
            sLigne = sLigne & sPeriode
            ' Numéro de dette : comme renseigné
            sLigne = sLigne & sNumDette
            ' Clé1 : Calculé
            sLigne = sLigne & CalculCle1(sCol, sCod_Nat, sExercice, sPeriode, sNumDette).ToString.PadLeft(1, "0").Substring(0, 1)
            ' Code extrait (Toujours à 0) : 0 (fixé)
            sLigne = sLigne & "0"
            ' Clé 2 : Calculé
            sLigne = sLigne & (VELRELIA.Conversion.Convert.Format_ROLMRE(CalculCle2(sExercice, sPeriode, sNumDette))).PadRight(1, " ").Substring(0, 1)
            ' Code recette : comme renseigné
            sLigne = sLigne & (VELRELIA.Conversion.Convert.Format_ROLMRE(_CodeRecette)).PadRight(2, " ").Substring(0, 2)
            ' Date de mise en recouvrement : DateCompens au format AAAAMMJJ
            sLigne = sLigne & _DateCompens.ToString("yyyyMMdd").PadLeft(8, "0").Substring(0, 8)
            ' Numéro de mise en recouvrement : comme renseigné
            sLigne = sLigne & _NumRole.ToString.PadLeft(2, "0").Substring(0, 2)
            ' Montant total de la créance : Montant de la facture
            sLigne = sLigne & drHote("Mnt_Dette").ToString.PadLeft(12, "0").Substring(0, 12)
            ' Montant de la part communale : zéro (fixé)
            sLigne = sLigne & "0".ToString.PadLeft(12, "0").Substring(0, 12)
            ' Montant de la part départmentale : zéro (fixé)
            sLigne = sLigne & "0".ToString.PadLeft(12, "0").Substring(0, 12)
            ' Montant de la part régionale : zéro (fixé)
            sLigne = sLigne & "0".ToString.PadLeft(12, "0").Substring(0, 12)
            ' Montant de la part Etat : Montant de la facture
            sLigne = sLigne & drHote("Mnt_Dette").ToString.PadLeft(12, "0").Substring(0, 12)
            ' Montant du principal 1 : zéro (fixé)
            sLigne = sLigne & "0".ToString.PadLeft(12, "0").Substring(0, 12)

            ' Nom du débiteur
            If (drHote("HoteInfos_Erenom") & drHote("HoteInfos_Erepre")).ToString.Length = 0 OrElse _
               (drHote("HoteInfos_Erenom") & " " & drHote("HoteInfos_Erepre")).ToString.CompareTo(drHote("Hote_Elenom") & " " & drHote("Hote_Elepre")) = 0 Then

                ' Taken when no payer name exists or when it equals the host's own name: the
                ' host's name fills the first 32-character field and the second stays blank.
                sLigne = sLigne & (VELRELIA.Conversion.Convert.Format_ROLMRE((drHote("Hote_Elenom") & " " & drHote("Hote_Elepre")))).PadRight(32, " ").Substring(0, 32)
                sLigne = sLigne & "".PadRight(32, " ").Substring(0, 32)

            Else

                ' Otherwise the payer is written as the debtor, and the host follows in
                ' parentheses in the second field; each field is cut to 32 characters.
                sLigne = sLigne & (VELRELIA.Conversion.Convert.Format_ROLMRE((drHote("HoteInfos_Erenom") & " " & drHote("HoteInfos_Erepre")))).PadRight(32, " ").Substring(0, 32)
                sLigne = sLigne & (VELRELIA.Conversion.Convert.Format_ROLMRE("(" & drHote("Hote_Elenom") & " " & drHote("Hote_Elepre") & ")")).PadRight(32, " ").Substring(0, 32)

            End If

            ' Premier prénom à aliméter par blancs
            sLigne = sLigne & "".PadRight(32, " ").Substring(0, 32)

            ' Adresse du domicile 1 + 2
            sLigne = sLigne & VELRELIA.Conversion.Convert.Format_ROLMRE(CStr(drHote("HoteInfos_Ereadr1"))).PadRight(32, " ").Substring(0, 32)
            ' Address lines, postcode and town take 32, 32, 5 and 27 characters; CStr on these
            ' cells expects a value rather than DBNull.
            sLigne = sLigne & VELRELIA.Conversion.Convert.Format_ROLMRE(CStr(drHote("HoteInfos_Ereadr2"))).PadRight(32, " ").Substring(0, 32)
            ' Code postal du domicile
            sLigne = sLigne & VELRELIA.Conversion.Convert.Format_ROLMRE(CStr(drHote("HoteInfos_Erecld"))).PadRight(5, " ").Substring(0, 5)
            ' Ville du domicile
            sLigne = sLigne & VELRELIA.Conversion.Convert.Format_ROLMRE(CStr(drHote("HoteInfos_Erelcom"))).PadRight(27, " ").Substring(0, 27)
            ' Nom de la collectivité(Etablissement)
            sLigne = sLigne & VELRELIA.Conversion.Convert.Format_ROLMRE(CStr(drEtab("Etab_Nom"))).PadRight(32, " ").Substring(0, 32)
            ' Libellé de la dette : comme renseigné (Libellé de l'Etat liquidatif) ou Message par défaut
            If IsDBNull(drHote("Libelle_Dette")) OrElse drHote("Libelle_Dette").ToString = "" Then
                ' Falls back to the label chosen in Generer when the debt row has none.
                sLigne = sLigne & VELRELIA.Conversion.Convert.Format_ROLMRE(sMessage).PadRight(32, " ").Substring(0, 32)
            Else
                sLigne = sLigne & VELRELIA.Conversion.Convert.Format_ROLMRE(CStr(drHote("Libelle_Dette"))).PadRight(32, " ").Substring(0, 32)
            End If
            'Prélèvement SEPA
            If CBool(drHote("HoteRib_AutorisePrelev")) Then

                ' SEPA : 5
                sLigne = sLigne & "5"
                'RIB Code banque
                sLigne = sLigne & drHote("HoteRib_Rib").ToString.Substring(0, 5).ToString.PadLeft(5, "0").Substring(0, 5)
                'RIB Code guichet
                sLigne = sLigne & drHote("HoteRib_Rib").ToString.Substring(5, 5).ToString.PadLeft(5, "0").Substring(0, 5)
                'RIB N° compte
                sLigne = sLigne & (VELRELIA.Conversion.Convert.Format_ROLMRE((drHote("HoteRib_Rib").ToString.Substring(10, 11))).PadRight(11, " ").Substring(0, 11))
                'RIB Code clef
                sLigne = sLigne & drHote("HoteRib_Rib").ToString.Substring(21, 2).ToString.PadLeft(2, "0").Substring(0, 2)
                'RIB Titulaire Compte
                sLigne = sLigne & VELRELIA.Conversion.Convert.Format_ROLMRE(CStr(drHote("HoteRib_Titulaire"))).PadRight(24, " ").Substring(0, 24)

            Else    'prelevement classique

                ' Collectivité : 2
                sLigne = sLigne & "2"
                ' RIB Code banque
                sLigne = sLigne & "".PadLeft(5, "0").Substring(0, 5)
                ' RIB Code guichet
                sLigne = sLigne & "".PadLeft(5, "0").Substring(0, 5)
                ' RIB N° compte
                sLigne = sLigne & "".PadRight(11, " ").Substring(0, 11)
                ' RIB Code clef
                sLigne = sLigne & "".PadLeft(2, "0").Substring(0, 2)
                ' RIB Titulaire Compte
                sLigne = sLigne & "".PadRight(24, " ").Substring(0, 24)

            End If
            ' Numéro de facture
            sLigne = sLigne & (VELRELIA.Conversion.Convert.Format_ROLMRE(CStr(drHote("Facture_Num_Fact")))).PadRight(20, " ").Substring(0, 20)
            ' Imputation
            sLigne = sLigne & (VELRELIA.Conversion.Convert.Format_ROLMRE((_Imputation).PadRight(2).Substring(0, 2))).PadRight(10, " ").Substring(0, 10)
            ' Ancienneté dette
            sLigne = sLigne & (VELRELIA.Conversion.Convert.Format_ROLMRE(_Imputation)).PadRight(20, " ").Substring(0, 20)
            ' Validation : E
            sLigne = sLigne & "E"
            ' Sens : 1 blanc
            sLigne = sLigne & " "
            ' Edition : blancs
            sLigne = sLigne & "  "
            ' Libre : non utilisable
            sLigne = sLigne & " ".PadRight(31)
            ' Code fin de fiche (correspondant au code extrait) : 2 (fixé)
            sLigne = sLigne & "2"

            ' Every earlier record is already a multiple of 500, so this test on the running text
            ' catches a current record of any other length. The layout sums to 500: 38 for the
            ' identifiers, keys, dates and codes, 72 for six amounts, 256 for names, addresses and
            ' labels, 48 for the bank block, and 86 for the trailing fields.
            If (sLigne.Length Mod 500) <> 0 Then
                ' The warning names the host whose record broke the length, and nothing is
                ' written.
                MessageBox.Show("Données incorrectes ! (" & drHote("Hote_Elenom").ToString & " " & drHote("Hote_Elepre") & ")", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return (False)
            End If

            ' Affichage de l'avancement du traitement
            decProgress += 100 / rowsHote.Length
            ' Each row adds 100 divided by the row count: with 3 rows the label reads 33.3%, 66.7%
            ' and 100.0%. With no rows the loop never runs and the content is empty.
            [Global].Variables.fMain.ProgressBar.Position = decProgress
            [Global].Variables.fMain.ProgressBar.LabelMessage = decProgress.ToString("0.0") & "%"

        Next

        ' Hands the whole concatenated text back through the ByRef parameter; after an early False
        ' it keeps the empty value Generer set.
        sContenuFichier = sLigne

        ' Fin
        [Global].Variables.fMain.ProgressBar.Visible = False
        Return (True)

    End Function

    ''' <summary>
    ''' Computes a one-digit key over the collectivity, nature, last two digits of the year, period
    ''' and debt number. Digits are weighted 2, 3, … 7 from the rightmost leftwards, cycling back to
    ''' 2, and the sum is reduced modulo 11. Every character must be a digit, since CInt of a letter
    ''' throws.
    ''' </summary>
    Private Function CalculCle1(ByVal ROL_COL As String, ByVal ROL_NAT As String, ByVal ROL_EX As String, ByVal ROL_PER As String, ByVal ROL_DET As String) As Integer

        Dim sChaine As String
        Dim i, iTotal, iPond As Integer
        Dim iCle As Object
        Dim ROL_MODULE As Integer

        ROL_MODULE = 11

        ' With the two-digit year suffix, the chain has 2 + 2 + 2 + 1 + 13 = 20 digits.
        sChaine = ROL_COL & ROL_NAT & ROL_EX.ToString.Substring(ROL_EX.ToString.Length - 2, 2) & ROL_PER & ROL_DET

        iTotal = 0 : iPond = 2

        For i = (sChaine.Length - 1) To 0 Step -1

            iTotal = iTotal + (CInt(sChaine.Substring(i, 1)) * iPond)

            iPond += 1
            If iPond > 7 Then iPond = 2

        Next i

        ' A remainder of 0 gives 0 and a remainder of 1 gives 1, keeping a single digit; any other
        ' remainder r gives 11 − r. A sum of 50 leaves 6 and yields 5, so the result always lies
        ' between 0 and 9.
        iCle = (iTotal Mod ROL_MODULE)

        If iCle = 0 Then
            Return (0)
        ElseIf (ROL_MODULE - iCle = 10) Then
            Return (1)
        Else
            Return (ROL_MODULE - iCle)
        End If

    End Function

    Private Function CalculCle2(ByVal ROL_EX As String, ByVal ROL_PER As String, ByVal ROL_DET As String) As String

        Dim sChaine As String
        Dim iCle As Object, iModule As Object
        Dim iValue As Long

        ' Eighteen digits stay below the Long limit, so the conversion cannot overflow.
        sChaine = ROL_EX.ToString.Substring(ROL_EX.ToString.Length - 2, 2) & ROL_PER & "00" & ROL_DET

        iValue = 0
        ' Leading zeros are trimmed before the numeric test; when nothing numeric remains, iValue
        ' stays 0 and the key is A.
        If IsNumeric(sChaine.TrimStart("0")) Then iValue = sChaine.TrimStart("0")

        iCle = 23
        ' For example, a value of 47 leaves 1; adding 1 gives 2, so the key is B.
        iModule = ((iValue Mod iCle) + 1)

        If (iModule = 1) Then : Return ("A")
        ElseIf (iModule = 2) Then : Return ("B")
        ElseIf (iModule = 3) Then : Return ("C")
        ElseIf (iModule = 4) Then : Return ("D")
        ElseIf (iModule = 5) Then : Return ("E")
        ElseIf (iModule = 6) Then : Return ("F")
        ElseIf (iModule = 7) Then : Return ("G")
        ElseIf (iModule = 8) Then : Return ("H")
        ElseIf (iModule = 9) Then : Return ("J")
        ElseIf (iModule = 10) Then : Return ("K")
        ElseIf (iModule = 11) Then : Return ("L")
        ElseIf (iModule = 12) Then : Return ("M")
        ElseIf (iModule = 13) Then : Return ("N")
        ElseIf (iModule = 14) Then : Return ("P")
        ElseIf (iModule = 15) Then : Return ("Q")
        ElseIf (iModule = 16) Then : Return ("R")
        ElseIf (iModule = 17) Then : Return ("S")
        ElseIf (iModule = 18) Then : Return ("T")
        ElseIf (iModule = 19) Then : Return ("U")
        ElseIf (iModule = 20) Then : Return ("V")
        ElseIf (iModule = 21) Then : Return ("W")
        ElseIf (iModule = 22) Then : Return ("X")
        ElseIf (iModule = 23) Then : Return ("Y")
        End If

        ' Not reached for numeric input, since the offset keeps the index between 1 and 23.
        Return ("")

    End Function

#End Region

    '********************************************************************************************************************
    '********************************************************* DEFINITIONS **********************************************
    '********************************************************************************************************************

    Public Enum FormatDiskROLMRE
        ''' <summary>
        ''' DDPAC is the only format with a generator; EAU still selects its file name in
        ''' WriteBinaryFile, but Generer stops before writing.
        ''' </summary>
        DDPAC
        EAU
    End Enum

    Public Enum TypeDiskROLMRE
        ''' <summary>
        ''' Only affects the default debt label chosen in Generer when no message is set.
        ''' </summary>
        ConstatationELRETRA
        FactureTS
    End Enum

End Class
