' Loads the meal absences grid and switches the cafeteria tab control to its named pages.
' SelectListeAbsences reads the period, usage, inclusion, filter and sort controls, passes them to
' Resto.GetAbsentsRepas, and binds the DataSet it returns. ModifGridAbsences then sets captions
' and column visibility before the grid redraws. ChargeFeuille keeps the form hidden while it
' selects the Historique tab, loads the cafeteria page and resets the tabs.
#Region " Imports "


Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.DateTimeManager
Imports VELRELIA.ControlsActif
Imports VELRELIA.ControlsLook
Imports System.Data.OleDb
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinGrid


#End Region

Partial Public Class frmCafet
    Inherits Forms.FormTS

#Region " Structures "

    ''' <summary>
    ''' Value type, so assigning it copies every field, and changing a copy leaves the original
    ''' untouched.
    ''' </summary>
    Structure DebitManuelMultiple
        Dim Values() As String
        Dim Date_Action As Date
        Dim Usage As Usage
        Dim Borne As Integer
        Dim Nombre As Integer
        Dim Detail As String
        Dim Succes As Boolean
        Dim Montant As Integer
        Dim PltStd As Boolean
        Dim Aide As Boolean
        Dim ListeArticlesCafet As DataTable
    End Structure

#End Region

#Region " Onglet Absences "

    'RESSOURCES

    Private Sub ModifGridAbsences()

        ' Nothing to shape until SelectListeAbsences has bound a DataSet.
        If grdAbsences.DataSource Is Nothing Then Exit Sub

        rmLibelle.IgnoreCase = True

        'on cache certaines colonnes
        Dim col As UltraGridColumn
        Dim ce As ColumnEnumerator = grdAbsences.Bands(0).Columns.GetEnumerator
        While ce.MoveNext
            col = ce.Current
            ' The caption resource key is the form name plus the column key, for example
            ' frmCafet.hote_elenom when Name is frmCafet.
            col.Header.Caption = rmLibelle.GetString(Name & "." & col.Key)
            ' Keys are compared in lowercase, so any key added to the list below must be
            ' lowercase.
            Select Case col.Key.ToLower
                Case "hote_elenom", "hote_elepre", "division_divcod", "hote_mode", "regime_lib", "droitpassage", "hote_carte"    'ces colonnes sont ttjrs visibles
                    col.Hidden = False
                Case Else   'les autres sont masquées
                    col.Hidden = True
            End Select
        End While

        'si le filtre 'usage' est vide on affiche la colonne usage
        If String.IsNullOrEmpty(chkAbsencesUsage.Valeur) Then
            grdAbsences.Bands(0).Columns("usage").Hidden = False
            'si on a plus d'un usage dans la liste, on affiche la colonne usage
        ElseIf chkAbsencesUsage.Valeur.Contains(",") Then
            grdAbsences.Bands(0).Columns("usage").Hidden = False
        End If
        grdAbsences.Bands(0).Columns("usage").Header.VisiblePosition = 4
        'on affiche la colonne jour si la date de fin <> date debut
        grdAbsences.Bands(0).Columns("jour").Hidden = dtAbsencesPeriode.DateDebut.Equals(dtAbsencesPeriode.DateFin)
        grdAbsences.Bands(0).Columns("jour").Header.VisiblePosition = 0
        grdAbsences.AutoFitStyle = AutoFitStyle.ExtendLastColumn

    End Sub

    Private Sub SelectListeAbsences()

        Dim dtsListeAbsences As New DataSet

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        ' Checked means absences from all applications, otherwise the cafeteria only.
        Dim inclusion As Appli = IIf(chkAbsencesInclureAbsentSelf.Checked, Appli.tous_app, Appli.cafet)     '0: ttes applis, 3: cafet seule

        Dim usages As String = chkAbsencesUsage.Valeur
        ' An empty selection is widened to every usage value rather than sent empty.
        usages = IIf(String.IsNullOrEmpty(usages), chkAbsencesUsage.AllValeurs, usages)

        'recupere les informations necessaires pour la grille
        dtsListeAbsences = Resto.GetAbsentsRepas(dtAbsencesPeriode.DateDebut, dtAbsencesPeriode.DateFin, inclusion, usages, Me.filterAbsences.WhereValue, triAbsences.DataValue, triAbsences.Ordre.ToString, Not chkAbsencesInclureOpp.Checked, chkAbsencesOnlyPlateau.Checked, False, 0, False)

        grdAbsences.BeginUpdate()
        grdAbsences.DataSource = dtsListeAbsences
        grdAbsences.DataBind()
        ' Runs before EndUpdate so the rebinding and the column changes are painted once.
        ModifGridAbsences()
        grdAbsences.EndUpdate()

        ' Printing needs at least one row in the first table.
        cmdAbsencesImprimer.Enabled = (Not dtsListeAbsences Is Nothing AndAlso dtsListeAbsences.Tables.Count > 0 AndAlso dtsListeAbsences.Tables(0).Rows.Count > 0)

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

    End Sub

#End Region

#Region " Config "

    Public Sub AfficheConfig()

        tabCafeteria.SelectedTab = tabCafeteria.Tabs.Item("Configuration")

    End Sub

#End Region

#Region " Editions "

    Public Sub AfficheEdit()

        tabCafeteria.SelectedTab = tabCafeteria.Tabs.Item("Editions")

    End Sub

#End Region

#Region " Historique "

    Public Sub AfficheHisto()
        AfficheHisto(False)
    End Sub


    Public Sub AfficheHisto(ByVal DebitManuelMultiple As Boolean)

        ' When the tab is already selected, the history page is reloaded directly. Otherwise only
        ' the selection changes.
        If tabCafeteria.SelectedTab Is tabCafeteria.Tabs.Item("Historique") Then
            ChargeTabPageHistorique()
        Else
            tabCafeteria.SelectedTab = tabCafeteria.Tabs.Item("Historique")
        End If

        ' The click is simulated after the tab switch, so the multiple debit runs on the history
        ' page.
        If DebitManuelMultiple Then
            cmdDebitManuelMultiple.PerformClick()
        End If

    End Sub

#End Region

#Region " Charge Feuille "

    Public Overrides Sub ChargeFeuille()

        ' The form stays invisible until the tabs are loaded and reset, and it is shown and
        ' focused afterwards.
        Me.Visible = False

        tabCafeteria.Tabs.Item("Historique").Tag = True

        tabCafeteria.Tabs.Item("Historique").Selected = True
        'on charge la premiere page de la sous cafétéria
        ChargeTabCafeteria()

        ResetTab()

        Me.Visible = True
        Me.Focus()

    End Sub

#End Region

End Class
