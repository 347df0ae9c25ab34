' Shows a read-only grid of the hosts of one establishment and one Hote_Elecom value, in one of
' two modes. AfficheNonReconnu lists hosts whose ids are not in ListeHoteReconnu, and
' AfficheDoublon lists hosts whose ids are in ListeHoteDoublon. The caller sets Etab_Id,
' Hote_Elecom and the relevant list before calling one of them, because the form's Load builds the
' query from those values. SelectListeHote runs the query and binds the result, then
' ModifGridListeHote sets captions, title, striping and selection. The mode flag drives both the
' id filter and the grid title.
Imports VELRELIA.Global.Variables
Imports VELRELIA.Affichage
Imports VELRELIA.Global
Imports VELRELIA.Ressources

Public Class frmAfficheHoteTS
    ''' <summary>
    ''' Used as a Boolean: True means the non-recognised mode and False means the duplicates mode.
    ''' It is set by the two public display methods before ShowDialog, so the Load handler sees it.
    ''' </summary>
    Private bNonReconnuOuDoublon As Object = True

#Region "VARIABLES PUBLIQUES"
    ''' <summary>
    ''' Comma-separated host ids; only the items that parse as integers reach the SQL.
    ''' </summary>
    Private _ListeHoteReconnu As String = String.Empty
    Public Property ListeHoteReconnu() As String
        Get
            Return _ListeHoteReconnu
        End Get
        Set(ByVal Value As String)
            _ListeHoteReconnu = Value
        End Set
    End Property

    Private _ListeHoteDoublon As String = String.Empty
    Public Property ListeHoteDoublon() As String
        Get
            Return _ListeHoteDoublon
        End Get
        Set(ByVal Value As String)
            _ListeHoteDoublon = Value
        End Set
    End Property

    Private _Etab_Id As Integer
    Public Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
        Set(ByVal Value As Integer)
            _Etab_Id = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts as -1 cast to the enum, so the query filters on -1 unless the caller sets a real
    ''' value.
    ''' </summary>
    Private _Hote_Elecom As TypeHote = CType(-1, TypeHote)
    Public Property Hote_Elecom() As TypeHote
        Get
            Return _Hote_Elecom
        End Get
        Set(ByVal Value As TypeHote)
            _Hote_Elecom = Value
        End Set
    End Property
#End Region

#Region "FORM"

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

    Private Sub cmdImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        ' Passes the grid caption, which ModifGridListeHote sets according to the mode.
        grdListeHote.PrintPreview(grdListeHote.Text)
    End Sub

    Private Sub frmAfficheHoteTS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        SelectListeHote()
    End Sub

    Private Sub grdListeHote_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdListeHote.BeforeCellActivate
        ' Cancelling every activation keeps the cells from being entered, so the grid stays
        ' read-only.
        e.Cancel = True
    End Sub

#End Region

#Region "METHODS"
    ''' <summary>
    ''' Builds the SQL by concatenation, runs it through BDD and binds the DataSet to the grid.
    ''' </summary>
    Private Sub SelectListeHote()
        Dim dsListeHote As DataSet = Nothing
        Dim sRequete As String = String.Empty
        Dim HoteMode As New System.Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(VELRELIA.Ressources.Ressources).Assembly)

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Patientez)

        ' Etab_Nom is aliased as Etab_Id, so the column that ModifGridListeHote later hides by key
        ' Etab_Id holds the establishment name.
        sRequete = "SELECT	Etab_Nom As Etab_Id,"
        sRequete &= vbTab & vbTab & "Hote_Elenom,"
        sRequete &= vbTab & vbTab & "Hote_Elepre,"
        sRequete &= vbTab & vbTab & "Hote_Carte,"
        sRequete &= vbTab & vbTab & "Division_Divcod,"
        sRequete &= vbTab & vbTab & "Regime_Lib,"
        sRequete &= " CASE TSF_Hote.Hote_Mode"
        ' Mode codes 0 to 2 are turned into text from the Mode resources and embedded as quoted
        ' literals; any other code yields NULL.
        sRequete &= vbTab & "WHEN " & CStr(0) & " THEN '" & HoteMode.GetObject(CStr(0)) & "'"
        sRequete &= vbTab & "WHEN " & CStr(1) & " THEN '" & HoteMode.GetObject(CStr(1)) & "'"
        sRequete &= vbTab & "WHEN " & CStr(2) & " THEN '" & HoteMode.GetObject(CStr(2)) & "'"
        sRequete &= " END AS Hote_Mode"

        sRequete &= " FROM	TSF_Hote"
        sRequete &= vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        sRequete &= vbTab & "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id"
        sRequete &= vbTab & "LEFT JOIN TSF_Etab ON TSF_Hote.Etab_Id = TSF_Etab.Etab_Id"

        sRequete &= " WHERE TSF_Hote.Etab_Id = " & _Etab_Id

        sRequete &= vbTab & "AND TSF_Hote.Hote_Elecom = " & _Hote_Elecom

        ' An empty list falls back to Hote_Id = -1 instead of an empty IN (), which is not valid
        ' SQL.
        If bNonReconnuOuDoublon Then
            If _ListeHoteReconnu.Equals(String.Empty) Then
                sRequete &= " AND Hote_Id = -1"
            Else
                ' For example, a list of "4, x ,9" becomes NOT IN (4,9).
                sRequete &= " AND Hote_Id NOT IN (" & ListeIdsSure(_ListeHoteReconnu) & ")"
            End If
        Else
            If _ListeHoteDoublon.Equals(String.Empty) Then
                sRequete &= " AND Hote_Id = -1"
            Else
                sRequete &= " AND Hote_Id IN (" & ListeIdsSure(_ListeHoteDoublon) & ")"
            End If
        End If

        sRequete &= " ORDER BY Etab_Nom, Hote_Elenom, Hote_Elepre"

        ' The grid is bound and the cursor restored only on success; on failure the database's
        ' message is shown instead.
        If Not BDD.ExecuteSelect(sRequete, "ListeHote", dsListeHote) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            grdListeHote.DataSource = dsListeHote
            ModifGridListeHote()
            Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Normal)
        End If
    End Sub

    ' Ne garde que les identifiants numériques de la liste
    Private Function ListeIdsSure(ByVal sListe As String) As String
        ' Each id is written back from its parsed value, so " 007" becomes "7".
        Dim lIds As New List(Of String)
        Dim iId As Integer
        For Each sId As String In sListe.Split(","c)
            If Integer.TryParse(sId.Trim(), iId) Then
                lIds.Add(CStr(iId))
            End If
        Next
        ' If nothing parses, "-1" keeps the IN clause syntactically valid.
        If lIds.Count = 0 Then
            Return "-1"
        End If
        Return String.Join(",", lIds.ToArray())
    End Function

    Private Sub ModifGridListeHote()
        ' Only the first band is configured, since the query returns a single flat table.
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = grdListeHote.Bands(0)
        Dim iCnt As Integer = 0
        Dim rm As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_Import", GetType(VELRELIA.Ressources.Ressources).Assembly)

        'RowSelector qui ne sert à rien pour notre filtre par ligne
        band.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False

        'gestion libellés colonnes, du fichier ressources
        For iCnt = 0 To grdListeHote.Bands(0).Columns.Count - 1
            ' Captions come from Libelle_Import under "frmMain." plus the lowercased column key,
            ' for example "frmMain.hote_elenom".
            band.Columns(iCnt).Header.Caption = rm.GetObject("frmMain." & band.Columns(iCnt).Key.ToLower)

        Next iCnt

        'On affecte l'entete de la colonne QF en fonctionde la variable globale
        'si la variable est false alors on affuche QF
        'si elle est true alors on laisse l'entête du fichier ressource
        'On n'affichera que la donnée Revenu Fiscal
        If band.Columns.Exists("HoteInfos_Revenu_Fiscal") Then
            ' When the parameter is False, the fiscal-income column is labelled as a family
            ' quotient.
            If Not ListParametre.Item("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur Then
                band.Columns("HoteInfos_Revenu_Fiscal").Header.Caption = "Quotient familial"
            End If
        End If

        ' Libellé de la Grid
        If bNonReconnuOuDoublon Then
            ' This title also serves as the print-preview title.
            grdListeHote.Text = rm.GetObject(Me.Name & ".nonreconnu")
            ' Grille pyjama
            grdListeHote.Pyjama()
        Else
            grdListeHote.Text = rm.GetObject(Me.Name & ".doublon")
            ' Grille pyjama
            grdListeHote.Pyjama(band, "Hote_Elenom")
        End If
        ' Cacher la colonne etab
        band.Columns("Etab_Id").Hidden = True

        ' Selection de cellules
        band.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        ' Single-row selection is allowed while column selection is off, matching the cancelled
        ' cell activation.
        band.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single

        band.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.None
        band.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid
    End Sub

    ''' <summary>
    ''' Properties must be set before this call, because ShowDialog triggers Load, which runs the
    ''' query.
    ''' </summary>
    Public Sub AfficheNonReconnu()
        bNonReconnuOuDoublon = True
        ShowDialog()
    End Sub

    ''' <summary>
    ''' Needs ListeHoteDoublon filled; otherwise the -1 filter is used.
    ''' </summary>
    Public Sub AfficheDoublon()
        bNonReconnuOuDoublon = False
        ShowDialog()
    End Sub
#End Region

End Class
