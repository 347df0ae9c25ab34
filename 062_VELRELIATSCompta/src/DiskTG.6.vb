Partial Public Class DiskTG


    ''' <summary>
    ''' Builds the treasury file of 240-character records: a 01 header, one 04 record per row of
    ''' rowsHote and a 09 trailer with no total. Returns False after showing a message when a record
    ''' has the wrong length, and sContenuFichier is assigned only on success. With no rows the file
    ''' is header and trailer only.
    ''' </summary>
    Private Function Generer_GFC(ByVal drEtab As DataRow, _
                                 ByVal rowsHote As DataRow(), _
                                 ByVal sMessageReleveBancaire As String, _
                                 ByVal bDiskPrelev As Boolean, _
                                 ByRef sContenuFichier As String) As Boolean


        Dim drHote As DataRow
        Dim Montant, Total As Integer
        Dim sDateCompens As String
        Dim sDateSeance As String

        ' ---------------------------------------
        ' Initialisation des variables
        ' ---------------------------------------
        sDateCompens = _DateCompens.Day.ToString("00")
        sDateCompens += _DateCompens.Month.ToString("00")
        ' Builds DDMMYY, so 5 March 2024 gives "050324". A one-digit year, as in an unset date,
        ' makes Substring throw, and nothing here catches it.
        sDateCompens += _DateCompens.Year.ToString.Substring(2)

        ' An unassigned Date equals Nothing (01/01/0001), so a session date that was never set
        ' falls back to the clearing date.
        If _DateSeance <> Nothing Then
            sDateSeance = _DateSeance.Day.ToString("00")
            sDateSeance += _DateSeance.Month.ToString("00")
            sDateSeance += _DateSeance.Year.ToString.Substring(2)
        Else
            sDateSeance = sDateCompens
        End If

        '-----------------------------------------------------
        Dim sGFC As String

        ' ---------------------------------------
        ' Enregistrement de Début de fichier
        ' ---------------------------------------
        sGFC = "01" '------------------------------------- Type de l’enregistrement (01)
        ' "01" plus 238 blanks gives 240 characters. The length check below guards later edits to
        ' this record.
        sGFC += Strings.StrDup(238, " ") ' Zone de non-contrôle (Question 3)


        If sGFC.Length <> 240 Then
            MessageBox.Show("Données incorrectes en début de fichier !", _
                    Application.ProductName, _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        ' ---------------------------------------
        ' Enregistrement du Détail par cheque
        ' ---------------------------------------
        Dim sGFCHote As String
        sGFCHote = ""

        drHote = Nothing

        For Each drHote In rowsHote
            sGFCHote += "04" '----------------------------------- Type de l’enregistrement (04)
            sGFCHote += Strings.StrDup(75, " ") ' Zone de non-contrôle (Question 3)
            ' The RIB must have at least 21 characters. A shorter one throws
            ' ArgumentOutOfRangeException, which leaves this method because there is no Try.
            sGFCHote += drHote("HoteRib_Rib").ToString().Substring(0, 21) ' N° bancaire du tiré au format RIB
            sGFCHote += drHote("HoteRib_Titulaire").ToString.PadRight(24, " "c).Substring(0, 24) ' Nom du tiré
            sGFCHote += Strings.StrDup(6, " ") ' Zone de non-contrôle (Question 3)
            sGFCHote += drHote("EtabPayeur_Lib").ToString.PadRight(24, " "c).Substring(0, 24) ' Nom de l’établissement Payeur
            sGFCHote += " " & sMessageReleveBancaire.Trim.PadRight(62, " "c).Substring(0, 62) & " " ' Zone de non-contrôle (Question 3) Message Relevé de Compte
            ' Ten spaces followed by "54", filling 12 characters.
            sGFCHote += "54".PadLeft(12, " "c) ' Zone de non-contrôle (Question 3, 54)
            ' CType rounds a fractional amount to the nearest integer, ties to even, so 12.5 gives
            ' 12 and 13.5 gives 14. DBNull or non-numeric values throw, and no Try here catches
            ' them.
            Montant = CType(drHote("DiskTG_Mnt"), Integer)
            sGFCHote += Montant.ToString.PadLeft(12, "0"c).Substring(0, 12) ' Montant de la TG en euros
            ' Integer addition is checked, so a total past 2147483647 throws OverflowException. An
            ' Integer has at most ten digits, so the 12-character field above holds any
            ' non-negative amount.
            Total += Montant

            ' Every field above is fixed-width, so each record adds exactly 240 characters and the
            ' running length stays a multiple of 240.
            If sGFCHote.Length Mod 240 <> 0 Then
                MessageBox.Show("Données incorrectes ! (" & drHote("HoteRib_Titulaire").ToString & ")", _
                        Application.ProductName, _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        Next

        ' ---------------------------------------
        ' Enregistrement de Fin de fichier
        ' ---------------------------------------
        Dim sGFCFin As String = "09" '------------------------- Type de l’enregistrement
        sGFCFin += Strings.StrDup(238, " ") ' Zone de non-contrôle (Question 3)

        If sGFCFin.Length <> 240 Then
            MessageBox.Show("Données incorrectes en fin de fichier !", _
                    Application.ProductName, _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        ' Records are joined with no line separator, unlike the 160-character format.
        sContenuFichier = sGFC & sGFCHote & sGFCFin


        Return True
    End Function

    ''' <summary>
    ''' Builds the central-bank file of 240-character records: a 01 header, one 04 per row and a 09
    ''' trailer, each with a line number, and the trailer with the control total. bDiskPrelev
    ''' selects the direct-debit codes ("80", blanks instead of "E0001", the NNE field). Errors are
    ''' caught, shown and returned as False, and sContenuFichier is assigned only on success.
    ''' </summary>
    Private Function Generer_BDF(ByVal drEtab As DataRow, _
                                 ByVal rowsHote As DataRow(), _
                                 ByVal sMessageReleveBancaire As String, _
                                 ByVal bDiskPrelev As Boolean, _
                                 ByRef sContenuFichier As String) As Boolean

        Dim nLigne As Integer = 1
        Dim sDateCompens As String
        Dim sDateSeance As String

        ' ---------------------------------------
        ' Initialisation des variables
        ' ---------------------------------------
        Try
            ' Same DDMMYY build. A one-digit year (an unset date is year 1) makes Substring throw,
            ' and the Catch reports it as a date format error.
            sDateCompens = _DateCompens.Day.ToString("00")
            sDateCompens += _DateCompens.Month.ToString("00")
            sDateCompens += _DateCompens.Year.ToString.Substring(2)

            If _DateSeance <> Nothing Then
                sDateSeance = _DateSeance.Day.ToString("00")
                sDateSeance += _DateSeance.Month.ToString("00")
                sDateSeance += _DateSeance.Year.ToString.Substring(2)
            Else
                sDateSeance = sDateCompens
            End If

        Catch ex As Exception
            MessageBox.Show("Format de date incorrecte" & vbNewLine & ex.Message, _
                        Application.ProductName, _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try

        '-----------------------------------------------------
        Dim sDebutFichier As String

        ' ---------------------------------------
        ' Enregistrement de Début de fichier
        ' ---------------------------------------
        Try

            sDebutFichier = "01" '------------------------------- Code de l’enregistrement
            sDebutFichier += nLigne.ToString.PadLeft(6, "0"c) '- Numéro de ligne
            sDebutFichier += IIf(bDiskPrelev, "80", "20") '----- Code type de remise
            sDebutFichier += IIf(bDiskPrelev, sDateSeance, sDateCompens) '- Date de traitement
            sDebutFichier += IIf(bDiskPrelev, Strings.StrDup(5, " "), "E0001")
            sDebutFichier += "30001" ' Compte à créditer (code Remettant)
            sDebutFichier += drEtab("EtabRib_Bdf_Guichet").ToString.PadLeft(5, "0").Substring(0, 5) ' Numéro de Guichet
            sDebutFichier += drEtab("EtabRib_Bdf_Remet").ToString.PadLeft(4, "0").Substring(0, 4) ' Numéro de compte Remettant (BDF)
            ' EtabRib_Num_Tresor must have at least 21 characters, since characters 16 to 21
            ' follow the "L". A shorter value throws and is reported by the Catch.
            sDebutFichier += "L" & drEtab("EtabRib_Num_Tresor").ToString.Substring(15, 6) ' Numéro de client Remettant (BDF)
            ' The trailing code after "BDF" reads characters 3 to 5 of the raw guichet rather than
            ' the padded one above, so a guichet under 5 characters throws here.
            sDebutFichier += drEtab("EtabRib_Nom_Remet").ToString.PadRight(13, " "c).Substring(0, 13) & Strings.StrDup(5, " ") & "BDF" & drEtab("EtabRib_Bdf_Guichet").ToString.Substring(2, 3).PadLeft(3, "0"c).Substring(0, 3) ' Nom logique de la remise
            ' The fields so far total 66 characters, and 174 blanks bring the record to 240.
            sDebutFichier += Strings.StrDup(174, " ") ' Zone de non-contrôle

            If sDebutFichier.Length <> 240 Then
                Throw New Exception("Taille des données: " & sDebutFichier.Length)
            End If

        Catch ex As Exception
            MessageBox.Show("Données incorrectes en début de fichier !" & vbNewLine & ex.Message, _
                    Application.ProductName, _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try


        ' ---------------------------------------
        ' Enregistrement du Détail par cheque
        ' ---------------------------------------
        Dim sFichierHote As String
        sFichierHote = ""
        Dim drHote As DataRow
        Dim Montant, Total As Integer

        drHote = Nothing

        For Each drHote In rowsHote
            nLigne += 1
            Try
                sFichierHote += "04" '----------------------------- Code de l’enregistrement
                sFichierHote += nLigne.ToString.PadLeft(6, "0"c) '-- Numéro de ligne
                sFichierHote += IIf(bDiskPrelev, "80", "20") '------ Code type de remise
                ' Details and trailer always carry the clearing date. Only the header switches to
                ' the session date for direct debits.
                sFichierHote += sDateCompens  '---------------------- Date de traitement
                sFichierHote += IIf(bDiskPrelev, Strings.StrDup(5, " "), "E0001")
                sFichierHote += "30001" ' Compte à créditer (code Remet fixe)
                sFichierHote += drEtab("EtabRib_Bdf_Guichet").ToString.PadLeft("5", "0").Substring(0, 5) ' Numéro de Guichet
                sFichierHote += drEtab("EtabRib_Bdf_Remet").ToString.PadLeft("4", "0").Substring(0, 4) ' Numéro de compte Remettant (BDF)
                sFichierHote += "L000000" ' Numéro de client Remettant (BDF)
                ' Characters 11 to 21 of the treasury number, followed by the name padded to 13.
                sFichierHote += drEtab("EtabRib_Num_Tresor").ToString.Substring(10, 11) & drEtab("EtabRib_Nom_Remet").ToString.PadRight(13, " "c).Substring(0, 13) ' Nom logique de la remise
                sFichierHote += IIf(bDiskPrelev, drEtab("EtabRib_Num_Nne").ToString.PadRight(6, " "c).Substring(0, 6), Strings.StrDup(6, " ")) ' BackOffice SAB (ou NNE)
                sFichierHote += Strings.StrDup(5, " ") ' Zone réservée au paiement partiel de prélèvement
                sFichierHote += drHote("HoteRib_Rib").ToString.Substring(0, 21) ' N° bancaire du tiré au format RIB
                sFichierHote += drHote("HoteRib_Titulaire").ToString.PadRight(24, " "c).Substring(0, 24) ' Nom du tiré
                sFichierHote += Strings.StrDup(6, " ") ' Zone de non-contrôle (Question 3)
                sFichierHote += drHote("EtabPayeur_Lib").ToString.PadRight(24, " "c).Substring(0, 24) ' Nom de l’établissement Payeur
                sFichierHote += " " & sMessageReleveBancaire.Trim.PadRight(62, " "c).Substring(0, 62) & " " ' Message Relevé de Compte
                sFichierHote += Strings.StrDup(10, " ") ' Zone de non-contrôle (Lettre de 50 à 59)
                sFichierHote += "54" ' Zone de non-contrôle (Question 3)
                ' This is inside the Try, so a cast failure or an overflow of Total is reported
                ' with the payee name and line number.
                Montant = CType(drHote("DiskTG_Mnt"), Integer)
                sFichierHote += Montant.ToString.PadLeft(12, "0"c).Substring(0, 12) ' Montant de la TG en euros
                Total += Montant

                If sFichierHote.Length Mod 240 <> 0 Then
                    ' The message shows the length beyond the last full 240 characters.
                    Throw New Exception("Taille des données: " & sFichierHote.Length Mod 240)
                End If

            Catch ex As Exception
                MessageBox.Show("Données incorrectes ! (" & drHote("HoteRib_Titulaire").ToString & " " & nLigne.ToString & ")" & vbNewLine & ex.Message, _
                        Application.ProductName, _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End Try
        Next

        ' ---------------------------------------
        ' Enregistrement de Fin de fichier
        ' ---------------------------------------
        nLigne += 1
        Dim sFinFichier As String
        Try
            sFinFichier = "09" '--------------------------------- Code de l’enregistrement
            sFinFichier += nLigne.ToString.PadLeft(6, "0"c) '---- Numéro de ligne
            sFinFichier += IIf(bDiskPrelev, "80", "20") '------- Code type de remise
            sFinFichier += sDateCompens '------------------------ Date de traitement
            sFinFichier += IIf(bDiskPrelev, Strings.StrDup(5, " "), "E0001")
            sFinFichier += "30001" ' Compte à créditer (code Remettant)
            sFinFichier += drEtab("EtabRib_Bdf_Guichet").ToString.PadLeft("5", "0").Substring(0, 5) ' Numéro de Guichet
            sFinFichier += drEtab("EtabRib_Bdf_Remet").ToString.PadLeft("4", "0").Substring(0, 4) ' Numéro de compte Remettant (BDF)
            sFinFichier += "L" & drEtab("EtabRib_Num_Tresor").ToString.Substring(15, 6) ' Numéro de client Remettant (BDF)
            sFinFichier += drEtab("EtabRib_Nom_Remet").ToString.PadRight(13, " "c).Substring(0, 13) & Strings.StrDup(5, " ") & "BDF" & drEtab("EtabRib_Bdf_Guichet").ToString.Substring(2, 3).PadLeft(3, "0"c).Substring(0, 3) ' Nom logique de la remise
            ' 66 characters of header fields plus 162 blanks leave exactly 12 for the total.
            sFinFichier += Strings.StrDup(162, " ") ' Zone de non-contrôle
            ' There is no Substring here. An Integer has at most ten digits, so a non-negative
            ' total always fits the 12 characters.
            sFinFichier += Total.ToString.PadLeft(12, "0"c) ' Somme de contrôle (total de la somme des montants des TG)

            If sFinFichier.Length <> 240 Then
                Throw New Exception("Taille des données: " & sFinFichier.Length)
            End If
        Catch ex As Exception
            MessageBox.Show("Données incorrectes en fin de fichier !" & vbNewLine & ex.Message, _
                    Application.ProductName, _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try

        sContenuFichier = sDebutFichier & sFichierHote & sFinFichier


        Return True
    End Function


    ''' <summary>
    ''' Builds the 160-character interbank file, and each record ends with vbCrLf, so every length
    ''' check uses 162. Records are a 03 header, one 06 per row plus an optional 07 for long
    ''' messages, and an 08 trailer with the total. Exceptions from short RIBs, short treasury
    ''' numbers or casts are not caught here.
    ''' </summary>
    Private Function Generer_CFONB160(ByVal drEtab As DataRow, _
                                      ByVal rowsHote As DataRow(), _
                                      ByVal sMessageReleveBancaire As String, _
                                      ByVal bDiskPrelev As Boolean, _
                                      ByRef sContenuFichier As String) As Boolean

        Dim drHote As DataRow
        Dim Montant, Total As Integer

        ' ---------------------------------------
        ' Initialisation des variables
        ' ---------------------------------------
        Dim sDateCompens As String = _DateCompens.Day.ToString("00")
        sDateCompens += _DateCompens.Month.ToString("00")
        ' Only the last digit of the year is kept, so the date is five characters, DDMMY. For
        ' example, 5 March 2024 gives "05034". The 162-character header length depends on this.
        sDateCompens += _DateCompens.Year.ToString.Substring(3)

        ' ---------------------------------------
        ' Enregistrement de Début de fichier
        ' ---------------------------------------
        Dim Debut As String

        Debut = "03" '-------------------------------------------- Type de l’enregistrement (03)
        Debut += IIf(bDiskPrelev, "08", "02") '---------------------- Code application (08:Prelevement/02)
        Debut += Strings.StrDup(8, " ") '------------------------------------ Code identification (Blanc)
        Debut += drEtab("EtabRib_Num_Nne").ToString.PadRight(6, " "c).Substring(0, 6)  '------------ Code établissement (NNE)
        Debut += Strings.StrDup(1, " ") '------------------------------------ Zone réservée (Blanc)
        Debut += Strings.StrDup(6, " ") '------------------------------------ Code guichet/centre (Blanc)
        Debut += sDateCompens '---------------------------------------- Date remise (ou Date de traitement)
        Debut += VELRELIA.Conversion.Convert.Format_FBF_88_327(drEtab("EtabRib_Nom_Remet").ToString).PadRight(24, " "c).Substring(0, 24)
        Debut += Strings.StrDup(7, " ") '------------------------------------ Zone réservée (Blanc)
        Debut += Strings.StrDup(17, " ") '----------------------------------- Zone réservée (Blanc) Référence client (facultatif)
        Debut += Strings.StrDup(2, " ") '------------------------------------ Zone réservée (Blanc)
        Debut += "E" '-------------------------------------------------- Monnaie du Fichier (E pour Euro, F pour FRF)
        Debut += Strings.StrDup(5, " ") '------------------------------------ Zone réservée (Blanc)
        ' Characters 6 to 10 here, 11 to 21 below and 1 to 5 further down come from the treasury
        ' number. It must be at least 21 characters or Substring throws.
        Debut += drEtab("EtabRib_Num_Tresor").ToString.Substring(5, 5).PadRight(5, " "c).Substring(0, 5) 'Numéro Client Banque de France (Code Agence et 5 chiffres du SCT)
        Debut += drEtab("EtabRib_Num_Tresor").ToString.Substring(10, 11).PadRight(11, " "c).Substring(0, 11) 'Numéro Client Banque de France
        Debut += Strings.StrDup(16, " ") '----------------------------------- Zone réservée (Blanc)
        Debut += Strings.StrDup(31, " ") ' Message Relevé (Montant Cumulé) - Message Relevé de Compte
        Debut += drEtab("EtabRib_Num_Tresor").ToString.Substring(0, 5).PadRight(5, " "c).Substring(0, 5) ' Code Agence (2 chiffres), Dernier chiffre groupe G, 2 derniers chiffres Direction Départementale
        Debut += Strings.StrDup(6, " ") ' 4bis Numéro de séquence ? Zone Réservée ?
        Debut += vbCrLf

        ' 160 characters plus the two of vbCrLf.
        If Debut.Length <> 162 Then
            MessageBox.Show("Données incorrectes en début de fichier !", _
                    Application.ProductName, _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        Dim sFichierHote As String = ""

        drHote = Nothing

        For Each drHote In rowsHote
            ' ---------------------------------------
            ' Enregistrements du Détail par cheque
            ' -------------------------------------------
            sFichierHote += "06" '-------------------------- Type de l’enregistrement
            sFichierHote += IIf(bDiskPrelev, "08", "02") '- Code application (08:Prelevement/02)
            sFichierHote += Strings.StrDup(8, " ") '------------ Code identification (Blanc)
            sFichierHote += drEtab("EtabRib_Num_Nne").ToString.PadRight(6, " "c).Substring(0, 6)  '- Code établissement (NNE)
            sFichierHote += Strings.StrDup(12, " ") '------------ Zone complémentaire (Promo/Reco) : Reference Client ou Remettant (Blanc)
            sFichierHote += VELRELIA.Conversion.Convert.Format_FBF_88_327(drHote("HoteRib_Titulaire").ToString).PadRight(24, " "c).Substring(0, 24) 'Nom du tiré
            sFichierHote += VELRELIA.Conversion.Convert.Format_FBF_88_327(drHote("EtabPayeur_Lib").ToString).PadRight(24, " "c).Substring(0, 24) ' Nom de l’établissement Payeur
            sFichierHote += Strings.StrDup(8, " ") '------------ Zone réservée (Blanc) Code Trsanit Promo-Reco
            ' RIB slices are characters 6 to 10 here, 11 to 21 below and 1 to 5 near the end of
            ' the record.
            sFichierHote += drHote("HoteRib_Rib").ToString().Substring(5, 5).PadRight(5, " "c).Substring(0, 5) 'Code Guichet Payeur
            sFichierHote += drHote("HoteRib_Rib").ToString().Substring(10, 11).PadRight(11, " "c).Substring(0, 11) 'Numéro de compte Payeur

            Montant = CType(drHote("DiskTG_Mnt"), Integer)
            sFichierHote += Montant.ToString.PadLeft(16, "0"c).Substring(0, 16) 'Montant de la TG en centimes d’euros

            sFichierHote += VELRELIA.Conversion.Convert.Format_FBF_88_327(sMessageReleveBancaire.Trim).PadRight(31, " "c).Substring(0, 31) 'Message Relevé (Montant Cumulé) - Message Relevé de Compte
            sFichierHote += drHote("HoteRib_Rib").ToString().Substring(0, 5).PadRight(5, " "c).Substring(0, 5) 'Clé de représentation France
            sFichierHote += Strings.StrDup(6, " ") '4bis Numéro de séquence ?  Zone Réservée ?
            sFichierHote += vbCrLf

            Total += Montant

            ' The running length must stay a multiple of 162, since 06 and 07 records are both 162
            ' characters.
            If sFichierHote.Length Mod 162 <> 0 Then
                MessageBox.Show("Données incorrectes ! (" & drHote("HoteRib_Titulaire").ToString & ")", _
                        Application.ProductName, _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            ' The length test uses the raw message, while the text written is trimmed. A message
            ' longer than 31 characters gets a second 07 record carrying its characters 32 to 62,
            ' and anything past 62 is dropped.
            If sMessageReleveBancaire.Length > 31 Then
                sFichierHote += "07" '------------------------------- Type de l’enregistrement 7
                sFichierHote += IIf(bDiskPrelev, "08", "02") '- Code application (08:Prelevement/02)
                sFichierHote += Strings.StrDup(8, " ") '-------------------------------------- Code identification (Blanc)
                sFichierHote += drEtab("EtabRib_Num_Nne").ToString.PadRight(6, " "c).Substring(0, 6)  '-- Code établissement (NNE)
                sFichierHote += Strings.StrDup(12, " ") '------------------------------------- Zone complémentaire (Promo/Reco) : Reference Client ou Remettant (Blanc)
                sFichierHote += VELRELIA.Conversion.Convert.Format_FBF_88_327(drHote("HoteRib_Titulaire").ToString).PadRight(24, " "c).Substring(0, 24) 'Nom du tiré
                sFichierHote += VELRELIA.Conversion.Convert.Format_FBF_88_327(drHote("EtabPayeur_Lib").ToString).PadRight(24, " "c).Substring(0, 24) ' Nom de l’établissement Payeur
                sFichierHote += Strings.StrDup(8, " ") '------------------------------------- Zone réservée (Blanc) Code Trsanit Promo-Reco
                sFichierHote += drHote("HoteRib_Rib").ToString().Substring(5, 5).PadRight(5, " "c).Substring(0, 5) 'Code Guichet Payeur
                sFichierHote += drHote("HoteRib_Rib").ToString().Substring(10, 11).PadRight(11, " "c).Substring(0, 11) 'Numéro de compte Payeur

                ' The 07 record carries a zero amount and is not added to Total, so the 08 trailer
                ' sums only the 06 amounts.
                sFichierHote += (0).ToString.PadLeft(16, "0"c).Substring(0, 16) 'Montant à zéro pour l'enregistrement complémentaire

                ' Pads to 62 and takes positions 32 to 62 of the formatted message. The 06 record
                ' above already took positions 1 to 31.
                sFichierHote += VELRELIA.Conversion.Convert.Format_FBF_88_327(sMessageReleveBancaire.Trim).PadRight(62, " "c).Substring(31, 31) 'Message Relevé (Montant Cumulé) - Message Relevé de Compte
                sFichierHote += drHote("HoteRib_Rib").ToString().Substring(0, 5).PadRight(5, " "c).Substring(0, 5) 'Clé de représentation France
                sFichierHote += Strings.StrDup(6, " ") '4bis Numéro de séquence ?  Zone Réservée ?
                sFichierHote += vbCrLf

                If sFichierHote.Length Mod 162 <> 0 Then
                    MessageBox.Show("Données incorrectes ! (" & drHote("HoteRib_Titulaire").ToString & ")", _
                            Application.ProductName, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            End If
        Next

        ' ---------------------------------------
        ' Enregistrement de Fin de fichier
        ' ---------------------------------------
        Dim sFinFichier As String
        sFinFichier = "08" '------------------------------- Type de l’enregistrement 08
        sFinFichier += IIf(bDiskPrelev, "08", "02") '- Code application (08:Prelevement/02)
        sFinFichier += Strings.StrDup(8, " ") '------------------------------------ Code identification (Blanc)
        sFinFichier += drEtab("EtabRib_Num_Nne").ToString.PadRight(6, " "c).Substring(0, 6)  '------------ Code établissement (NNE)
        sFinFichier += Strings.StrDup(12, " ") '---------------------------------- Zone complémentaire (Promo/Reco) : Reference Client ou Remettant (Blanc)
        sFinFichier += Strings.StrDup(24, " ") '---------------------------------- Zone réservée (suite Nom du payeur)
        sFinFichier += Strings.StrDup(24, " ") '---------------------------------- Zone Réservée Départemental
        sFinFichier += Strings.StrDup(8, " ") '------------------------------------ Zone réservée (Blanc)
        sFinFichier += Strings.StrDup(5, " ") '------------------------------------ Code Transit Promo/Reco
        sFinFichier += Strings.StrDup(11, " ") '----------------------------------- Numéro de compte du payeur

        ' The total counts only the 06 amounts, and 16 digits hold any Integer sum without
        ' truncation.
        sFinFichier += Total.ToString.PadLeft(16, "0"c) 'Montant Total des Montants de la TG en centimes d’euros

        sFinFichier += Strings.StrDup(31, " ") '----------------------------------- Message Relevé de Compte
        sFinFichier += Strings.StrDup(5, " ") '------------------------------------ Clé de représentation FR de TOTAL GENERAL
        sFinFichier += Strings.StrDup(6, " ") '------------------------------------ 4bis Numéro de séquence
        sFinFichier += vbCrLf

        If sFinFichier.Length <> 162 Then
            MessageBox.Show("Données incorrectes en fin de fichier !", _
                    Application.ProductName, _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        sContenuFichier = Debut & sFichierHote & sFinFichier

        Return True
    End Function


End Class
