' Shows a single guest's record and the time slots they may use at one terminal for the current
' meal usage, filling the form's read-only controls from database queries. Charger is the entry
' point and must be called after the form exists. It runs the identity, profile and time-slot
' loads in turn, then builds the hour labels and the valid zone of the grid. Each query goes
' through BDD.ExecuteSelect and shows BDD.ErrorMessage in a message box on failure. Both grid
' steps read the globals UsageActuel and ConfigGeneral and write only row 0 of the Grille control.
Imports VELRELIA.Global
Imports VELRELIA.Conversion
Imports VELRELIA.Audio
Imports VELRELIA.Affichage
Imports VELRELIA.Graphisme
Imports System.Resources

Public Class frmConvive

    ''' <summary>
    ''' Set from the guest row by SelectIdentite; stays at its previous value (0 initially) when the
    ''' query fails or returns no row.
    ''' </summary>
    Private Etab_Id As Integer

    ''' <summary>
    ''' Only sets the header image; the data shown comes from Charger, which the caller invokes
    ''' separately.
    ''' </summary>
    Private Sub frmConvive_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        imgForm.Image = Image.GetFromRessource("VELRELIA.Ressources.info3.png")
    End Sub

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The three loads are independent queries; the grid content (Valeur) and its valid zone
    ''' (ZoneValide) are filled by separate steps that both depend on UsageActuel, so changing the
    ''' usage requires calling Charger again.
    ''' </summary>
    Public Sub Charger(ByVal Hote_Id As Integer, ByVal NumBorne As Integer)
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)

        SelectIdentite(Hote_Id)
        SelectProfil(Hote_Id)
        SelectPlageHoraire(Hote_Id, NumBorne)

        InitLabelHeure()

        ' NumBorne is converted implicitly to text for the label.
        lblNumBorne.Text = NumBorne
        lblUsageActuel.Text = UsageActuel.ToString()

        ' Runs even when SelectPlageHoraire exits early on a query error, because that method
        ' returns to here and does not stop Charger.
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
    End Sub

    Private Sub SelectIdentite(ByVal Hote_Id As Integer)
        ' Turns the stored Hote_Mode value into display text by using it as a resource name in the
        ' Mode resource set.
        Dim rmMode As New ResourceManager("VELRELIA.Ressources.Mode", GetType(VELRELIA.Ressources.Ressources).Assembly)
        Dim SQL As String
        Dim ds As System.Data.DataSet
        Dim dr As System.Data.DataRow

        ' The LEFT JOINs keep the guest when no division or regime is linked, with those columns
        ' null. The INNER JOIN on TSF_HoteMemo means a guest without a memo row returns nothing at
        ' all.
        SQL = "SELECT TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, "
        SQL &= vbTab & "TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib, "
        SQL &= vbTab & "TSF_Hote.Hote_Mode, "
        SQL &= vbTab & "TSF_HoteMemo.HoteMemo_Memo1, TSF_HoteMemo.HoteMemo_Memo2, "
        SQL &= vbTab & "TSF_Hote.Etab_Id "
        SQL &= "FROM TSF_Hote "
        SQL &= vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        SQL &= vbTab & "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        SQL &= vbTab & "INNER JOIN TSF_HoteMemo ON TSF_Hote.Hote_Id = TSF_HoteMemo.Hote_Id "

        SQL &= "WHERE TSF_Hote.Hote_Id = " & Hote_Id & " "

        ds = New System.Data.DataSet
        If BDD.ExecuteSelect(SQL, "Liste", ds) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' With no row, every text box keeps its previous contents and Etab_Id is not updated.
            If ds.Tables(0).Rows.Count > 0 Then
                dr = ds.Tables(0).Rows(0)
                txtEleNom.Text = Convert.SiDbNull(dr("Hote_EleNom"), Convert.RetourDbNull.Vide)
                txtElePre.Text = Convert.SiDbNull(dr("Hote_ElePre"), Convert.RetourDbNull.Vide)
                txtDivision.Text = Convert.SiDbNull(dr("Division_Divcod"), Convert.RetourDbNull.Vide)
                txtRegimeLib.Text = Convert.SiDbNull(dr("Regime_Lib"), Convert.RetourDbNull.Vide)
                ' ResourceManager.GetString needs a string key, and it returns Nothing when no
                ' resource of that name exists, so an unknown mode leaves the box empty.
                txtMode.Text = rmMode.GetString(Convert.SiDbNull(dr("Hote_Mode"), Convert.RetourDbNull.Vide))
                txtMemo1.Text = Convert.SiDbNull(dr("HoteMemo_Memo1"), Convert.RetourDbNull.Vide)
                txtMemo2.Text = Convert.SiDbNull(dr("HoteMemo_Memo2"), Convert.RetourDbNull.Vide)

                ' The integer 2 is converted to the resource name "2". The decision is made on the
                ' displayed mode text, so two modes whose resources share the same text would both
                ' show the group.
                If txtMode.Text = rmMode.GetString(2) Then
                    grpForfaitModule.Visible = True
                Else
                    grpForfaitModule.Visible = False
                End If

                Etab_Id = dr("Etab_Id")
            End If
        End If

    End Sub

    Private Sub SelectProfil(ByVal Hote_Id As Integer)
        Dim SQL As String
        Dim ds As System.Data.DataSet
        Dim dr As System.Data.DataRow

        ' Only the first returned row is used if several profiles exist for the guest.
        SQL = "SELECT HoteProfil_Id, HoteProfil_Self, HoteProfil_Forfait_Module "
        SQL &= "FROM TSF_HoteProfil "

        SQL &= "WHERE Hote_Id = " & Hote_Id & " "

        ds = New System.Data.DataSet
        If BDD.ExecuteSelect(SQL, "Liste", ds) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Clearing every box here and in the null branches below ensures nothing from a
            ' previous Charger call stays visible.
            If ds.Tables(0).Rows.Count = 0 Then

                chkHoteProfilSelf1.Checked = False
                chkHoteProfilSelf2.Checked = False
                chkHoteProfilSelf3.Checked = False
                chkHoteProfilSelf4.Checked = False
                chkHoteProfilSelf5.Checked = False
                chkForfaitModuleDimanche.Checked = False
                chkForfaitModuleLundi.Checked = False
                chkForfaitModuleMardi.Checked = False
                chkForfaitModuleMercredi.Checked = False
                chkForfaitModuleJeudi.Checked = False
                chkForfaitModuleVendredi.Checked = False

                chkForfaitModuleSamedi.Checked = False
            Else
                dr = ds.Tables(0).Rows(0)
                If IsDBNull(dr("HoteProfil_Self")) Then
                    chkHoteProfilSelf1.Checked = False
                    chkHoteProfilSelf2.Checked = False
                    chkHoteProfilSelf3.Checked = False
                    chkHoteProfilSelf4.Checked = False
                    chkHoteProfilSelf5.Checked = False
                Else
                    ' HoteProfil_Self is read as a bit field, with positions 1 to 5 driving the
                    ' five self check boxes in order.
                    chkHoteProfilSelf1.Checked = Convert.IsBitTrue(dr("HoteProfil_Self"), 1)
                    chkHoteProfilSelf2.Checked = Convert.IsBitTrue(dr("HoteProfil_Self"), 2)
                    chkHoteProfilSelf3.Checked = Convert.IsBitTrue(dr("HoteProfil_Self"), 3)
                    chkHoteProfilSelf4.Checked = Convert.IsBitTrue(dr("HoteProfil_Self"), 4)
                    chkHoteProfilSelf5.Checked = Convert.IsBitTrue(dr("HoteProfil_Self"), 5)
                End If
                If IsDBNull(dr("HoteProfil_Forfait_Module")) Then
                    chkForfaitModuleDimanche.Checked = False
                    chkForfaitModuleLundi.Checked = False
                    chkForfaitModuleMardi.Checked = False
                    chkForfaitModuleMercredi.Checked = False
                    chkForfaitModuleJeudi.Checked = False
                    chkForfaitModuleVendredi.Checked = False
                    chkForfaitModuleSamedi.Checked = False
                Else
                    ' Positions 1 to 7 of the package bit field map to Sunday through Saturday, in
                    ' that order.
                    chkForfaitModuleDimanche.Checked = Convert.IsBitTrue(dr("HoteProfil_Forfait_Module"), 1)
                    chkForfaitModuleLundi.Checked = Convert.IsBitTrue(dr("HoteProfil_Forfait_Module"), 2)
                    chkForfaitModuleMardi.Checked = Convert.IsBitTrue(dr("HoteProfil_Forfait_Module"), 3)
                    chkForfaitModuleMercredi.Checked = Convert.IsBitTrue(dr("HoteProfil_Forfait_Module"), 4)
                    chkForfaitModuleJeudi.Checked = Convert.IsBitTrue(dr("HoteProfil_Forfait_Module"), 5)
                    chkForfaitModuleVendredi.Checked = Convert.IsBitTrue(dr("HoteProfil_Forfait_Module"), 6)
                    chkForfaitModuleSamedi.Checked = Convert.IsBitTrue(dr("HoteProfil_Forfait_Module"), 7)
                End If
            End If
        End If
    End Sub

    Private Sub SelectPlageHoraire(ByVal Hote_Id As Integer, ByVal NumBorne As Integer)
        Dim Liste_SQL As String
        Dim DroitRestoGrille_Jour_Name As String
        Dim Dnow As DateTime
        Dim ds As System.Data.DataSet
        Dim dr As System.Data.DataRow
        Dim Matin_Str As String
        Dim PlageHoraire As String
        Dim I As Integer
        Dim UnTypeEnT As String
        Dim UnTypeEnU As String
        Dim MaBorne As Integer

        ' Turns the terminal number into a single-bit mask. For example, NumBorne 1 gives 1 and
        ' NumBorne 3 gives 2^2 = 4. Math.Pow returns a Double that is converted into the Integer.
        MaBorne = Math.Pow(2, NumBorne - 1) ' Recuperation de la valeur binaire de la borne machine

        ' Dans le cas d'un profil dedie
        Liste_SQL = "SELECT TSF_DroitRestoGrille.* "
        ' The first query looks for rights assigned directly to the guest. It keeps only rights
        ' that are in service, match the current usage and configured week, and whose terminal
        ' mask contains this terminal's bit.
        Liste_SQL &= "FROM TSF_HoteDroitResto "
        Liste_SQL &= vbTab & "INNER JOIN TSF_DroitResto ON TSF_HoteDroitResto.DroitResto_Id = TSF_DroitResto.DroitResto_Id "
        Liste_SQL &= vbTab & "INNER JOIN TSF_DroitRestoGrille ON TSF_DroitResto.DroitResto_Id = TSF_DroitRestoGrille.DroitResto_Id "
        Liste_SQL &= "WHERE TSF_DroitResto.DroitResto_En_Service "
        Liste_SQL &= vbTab & "AND TSF_HoteDroitResto.Hote_Id = " & Hote_Id & " "
        Liste_SQL &= vbTab & "AND TSF_DroitRestoGrille.DroitRestoGrille_Usage = " & UsageActuel & " "
        ' Il faut que le bit de la borne soit present dans une des plages horaire definit par le usage
        Liste_SQL &= vbTab & "AND (TSF_DroitResto.DroitResto_Borne & " & MaBorne & " = " & MaBorne & ") "
        Liste_SQL &= vbTab & "AND TSF_DroitRestoGrille.DroitRestoGrille_Semaine = " & ConfigGeneral.Config_Semaine_Actuel & " "

        ds = New System.Data.DataSet
        If BDD.ExecuteSelect(Liste_SQL, "Liste", ds) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' On error the grid keeps its previous value and the cursor is reset before returning
            ' to Charger.
            Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
            Exit Sub
        End If

        ' The regime-based rights are queried only when the guest has no dedicated rows, so
        ' dedicated rights fully replace the regime's rights rather than adding to them.
        If ds.Tables(0).Rows.Count = 0 Then
            ' Dans le cas d'un profil standard
            Liste_SQL = "SELECT TSF_DroitRestoGrille.* "
            Liste_SQL &= "FROM TSF_Hote "
            Liste_SQL &= vbTab & "INNER JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
            Liste_SQL &= vbTab & "INNER JOIN TSF_RegimeDroitResto ON TSF_Regime.Regime_Id = TSF_RegimeDroitResto.Regime_Id "
            Liste_SQL &= vbTab & "INNER JOIN TSF_DroitResto ON TSF_RegimeDroitResto.DroitResto_Id = TSF_DroitResto.DroitResto_Id "
            Liste_SQL &= vbTab & "INNER JOIN TSF_DroitRestoGrille ON TSF_DroitResto.DroitResto_Id = TSF_DroitRestoGrille.DroitResto_Id "
            Liste_SQL &= "WHERE TSF_DroitResto.DroitResto_En_Service "
            Liste_SQL &= vbTab & "AND TSF_Hote.Hote_Id = " & Hote_Id & " "
            Liste_SQL &= vbTab & "AND TSF_DroitRestoGrille.DroitRestoGrille_Usage = " & UsageActuel & " "
            ' Il faut que le bit de la borne soit present dans une des plages horaire definit par le usage
            Liste_SQL &= vbTab & "AND (TSF_DroitResto.DroitResto_Borne & " & MaBorne & " = " & MaBorne & ") "
            Liste_SQL &= vbTab & "AND TSF_DroitRestoGrille.DroitRestoGrille_Semaine = " & ConfigGeneral.Config_Semaine_Actuel & " "
            ds = New System.Data.DataSet
            If BDD.ExecuteSelect(Liste_SQL, "Liste", ds) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
                Exit Sub
            End If
        End If

        DroitRestoGrille_Jour_Name = "" ' Pour calculer quelle est la plage horaire de la borne en point d'acces du jour actuel

        ' Now is read once, so all rows use the same weekday column.
        Dnow = Now
        ' Selects which grid column holds today's slots. Every DayOfWeek value is covered, so the
        ' column name is always set.
        Select Case Dnow.DayOfWeek

            Case DayOfWeek.Monday
                DroitRestoGrille_Jour_Name = "DroitRestoGrille_Lun"

            Case DayOfWeek.Tuesday
                DroitRestoGrille_Jour_Name = "DroitRestoGrille_Mar"

            Case DayOfWeek.Wednesday
                DroitRestoGrille_Jour_Name = "DroitRestoGrille_Mer"

            Case DayOfWeek.Thursday
                DroitRestoGrille_Jour_Name = "DroitRestoGrille_Jeu"

            Case DayOfWeek.Friday
                DroitRestoGrille_Jour_Name = "DroitRestoGrille_Ven"

            Case DayOfWeek.Saturday
                DroitRestoGrille_Jour_Name = "DroitRestoGrille_Sam"

            Case DayOfWeek.Sunday
                DroitRestoGrille_Jour_Name = "DroitRestoGrille_Dim"

        End Select


        ' Pour chaque plages  : condition OU pour la borne machine et Hote
        PlageHoraire = ""
        ' Merges all matching rows with a position-wise OR over 72 positions, giving a string of
        ' "0" and "1" characters. For example, one row allowing position 3 and another allowing
        ' position 5 yields a string with both positions at "1". If no rows match, the loop never
        ' runs and the grid receives an empty string.
        For Each dr In ds.Tables(0).Rows
            UnTypeEnT = dr(DroitRestoGrille_Jour_Name)
            UnTypeEnU = PlageHoraire
            PlageHoraire = ""
            For I = 1 To 72
                Matin_Str = IIf(Convert.IsBitTrue(UnTypeEnU, I) = True OrElse _
                                Convert.IsBitTrue(UnTypeEnT, I) = True, "1", "0")
                PlageHoraire &= Matin_Str
            Next
        Next

        ' Convive
        Grille.Valeur(0) = PlageHoraire
    End Sub


    ' Initialise les libelle des heures de la grille usage
    Private Sub InitLabelHeure()
        ' Labels the grid for the current usage and marks which sections fall inside the
        ' configured service window. The fixed display window per usage sets where the labels
        ' start, and the ConfigGeneral times set the "1" zone.
        Dim H_Deb As DateTime
        Dim H_Fin As DateTime
        Dim H_PlageDebut As DateTime
        Dim H_PlageFin As DateTime
        Dim H_Label As DateTime
        Dim Index_Deb As Integer
        Dim Index_Fin As Integer
        Dim ctrl As Control

        ' For Usage.Visible or any other value, every time stays at the default midnight value.
        ' The labels then start at 00h00, both indexes stay 0, and the whole grid is marked valid.
        Select Case UsageActuel
            Case Usage.Petit_dej
                H_Deb = #5:00:00 AM#
                H_Fin = #9:59:00 AM#

                H_PlageDebut = ConfigGeneral.Config_Pdj_Debut
                H_PlageFin = ConfigGeneral.Config_Pdj_Fin

            Case Usage.Collation
                H_Deb = #9:00:00 AM#
                H_Fin = #10:59:00 AM#

                H_PlageDebut = ConfigGeneral.Config_Coll_Debut
                H_PlageFin = ConfigGeneral.Config_Coll_Fin

            Case Usage.Dejeuner
                H_Deb = #10:00:00 AM#
                H_Fin = #3:59:00 PM#

                H_PlageDebut = ConfigGeneral.Config_Dej_Debut
                H_PlageFin = ConfigGeneral.Config_Dej_Fin

            Case Usage.Gouter
                H_Deb = #3:00:00 PM#
                H_Fin = #5:59:00 PM#

                H_PlageDebut = ConfigGeneral.Config_Gout_Debut
                H_PlageFin = ConfigGeneral.Config_Gout_Fin

            Case Usage.Diner
                H_Deb = #5:00:00 PM#
                H_Fin = #10:59:00 PM#

                H_PlageDebut = ConfigGeneral.Config_Din_Debut
                H_PlageFin = ConfigGeneral.Config_Din_Fin

            Case Usage.Visible
        End Select

        H_Label = H_Deb
        ' Labels are assigned in the order of pnlGrille.Controls, not by name suffix, with each
        ' lblHeure control getting the next half hour. For Dejeuner that gives 10h00, 10h30, 11h00
        ' and so on.
        For Each ctrl In pnlGrille.Controls

            If ctrl.Name.StartsWith("lblHeure") Then
                ctrl.Text = Format(H_Label, "HH'h'mm")
                H_Label = H_Label.AddMinutes(30)
            End If
        Next

        If H_PlageDebut > H_Deb Then
            ' Gives the number of 5-minute sections before service starts. For example, a lunch
            ' start of 11:30 against the 10:00 window start gives 90 / 5 = 18 leading zeros. When
            ' service starts at or before the window start, this stays 0.
            Index_Deb = DateDiff(DateInterval.Minute, H_Deb, H_PlageDebut) \ 5
            Index_Deb = IIf(Index_Deb < 0, 0, Index_Deb)
        End If
        If H_PlageFin < H_Fin Then
            ' Counts the sections from service end to the grid's computed end, H_Deb plus
            ' NbSections × NbMinuteSection. For example, a 360-minute grid ends at 16:00 for
            ' lunch, so a 14:00 end gives 120 / 5 = 24 trailing zeros. The divisor is always 5,
            ' whatever NbMinuteSection is.
            Index_Fin = DateDiff(DateInterval.Minute, H_PlageFin, H_Deb.AddMinutes(Grille.NbSections * Grille.NbMinuteSection)) \ 5
            Index_Fin = IIf(Index_Fin < 0, 0, Index_Fin)
        End If

        ' The zone string has NbSections characters only when Index_Deb + Index_Fin ≤ NbSections.
        ' A larger sum gives a negative count, and New String throws ArgumentOutOfRangeException.
        Dim UneChaine As String = New String("0", Index_Deb)
        UneChaine &= New String("1", Grille.NbSections - Index_Deb - Index_Fin)
        UneChaine &= New String("0", Index_Fin)

        ' Row 0 matches the single row written to Grille.Valeur in SelectPlageHoraire.
        Grille.ZoneValide(0) = UneChaine

    End Sub

End Class
