' Popup for printing a canteen absence notice for one host, whose Hote_Id the caller sets before
' the form is shown. On load, SelectHote puts the host's name on the first option, the usage combo
' is filled and set to ENTRANT, and the printers are loaded. The option and the host-selection
' dialog set a count label, and that count enables or disables the print button. Printing fetches
' the absences for the chosen date and usage, filtered on _Hote_Id. It writes them as XML named
' after the edition number and hands the RTF template of that same number to the Crystal report
' form.
Imports VELRELIA.Conversion
Imports VELRELIA.Global

Public Class frmAvisAbsence
    Inherits VELRELIA.Forms.PopupTS

#Region " Variables locales "

    ''' <summary>
    ''' Read by SelectHote during Load and by EditionAvisAbsentsRepas, so it must be set before the
    ''' form loads.
    ''' </summary>
    Private _Hote_Id As Integer = -1
    ''' <summary>
    ''' Message texts are looked up by the form name plus a suffix, such as Me.Name +
    ''' ".MsgBoxPasAbsent".
    ''' </summary>
    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSResto", GetType(Ressources.Ressources).Assembly)
    Private rmMode As New Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(Ressources.Ressources).Assembly)
    Private rmUsage As New Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Comma-separated list returned by the selection dialog, or empty when the dialog is
    ''' cancelled.
    ''' </summary>
    Private sLstHote As String = ""

#End Region

#Region " Propriétés "

    <ComponentModel.Browsable(False)> _
    Public Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
        Set(ByVal Value As Integer)
            _Hote_Id = Value
        End Set
    End Property
#End Region

    Private Sub frmAvisAbsence_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.ecrire3.png")

        ' Selection du convive
        SelectHote()

        ' Rempli les combos
        Try
            ' Any failure while filling the combo is swallowed so the form still opens.
            [Global].Controls.RempliCombo([Global].Liste.ListeUsage([Global].Appli.Resto), Me.cboUsage)
            Me.cboUsage.Value = Usage.ENTRANT
        Catch
        End Try
        ' Chargement des imprimantes 
        Me.cboImprimante.Charger()
    End Sub

    Private Sub frmAvisAbsence_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

    Private Sub optSelectHote_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSelectHote.ValueChanged
        ' The "Selection" value enables the picker and resets the count to 0, which disables
        ' printing until hosts are picked; any other value gives a count of 1.
        Me.cmdSelectHote.Enabled = IIf("Selection".Equals(Me.optSelectHote.Value.ToString), True, False)
        Me.lblQuantiteHote.Text = IIf("Selection".Equals(Me.optSelectHote.Value.ToString), 0, 1)
        ' The label text is compared with a number through implicit conversion.
        Me.cmdImprimer.Enabled = Not Me.lblQuantiteHote.Text = 0
    End Sub

    Private Sub cmdEditerRTF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEditerRTF.Click
        Try
            Dim LcEditeurRTF As String
            ' Editor path comes from the sCheminLocal setting, with the shown folder as default.
            LcEditeurRTF = [Global].Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") + "\Bin\EditeurRTF.exe"
            ' Opens the same template file that cmdImprimer_Click reads, named after
            ' Resto.Avis_Absence.
            IO.File.OpenRTF(LcEditeurRTF, [Global].Variables.EditionDir + "\" + CStr(Resto.Avis_Absence) + ".rtf")
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmdSelectHote_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelectHote.Click
        Dim frmSelectHote As New VELRELIA.Forms.frmHoteSelect
        frmSelectHote.FiltreFicheBloque = False
        frmSelectHote.FiltreFicheCache = False
        frmSelectHote.FiltreFicheSupprime = False
        If frmSelectHote.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.sLstHote = frmSelectHote.Valeur
        Else
            Me.sLstHote = ""
        End If
        frmSelectHote.Dispose()
        frmSelectHote = Nothing
        If Not Me.sLstHote = "" Then
            ' The count is the number of comma-separated items, e.g. "12,15,20" gives 3.
            Me.lblQuantiteHote.Text = Me.sLstHote.Split(",").Length
        Else
            Me.lblQuantiteHote.Text = 0
        End If

        ' Printing is enabled only when at least one host is counted.
        If Me.lblQuantiteHote.Text > 0 Then Me.cmdImprimer.Enabled = True Else Me.cmdImprimer.Enabled = False
    End Sub

    Private Sub cmdImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        Dim rw As IO.FileRW
        Dim ds As DataSet = Nothing
        Dim aCryptage As Collections.Hashtable

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        Dim EditionDir As String
        EditionDir = [Global].Variables.EditionDir + "\"

        Dim Titre As String, SousTitre As String
        Dim NumeroEdition As Integer
        Dim aBinding As Collections.Hashtable

        Titre = String.Empty
        SousTitre = String.Empty
        aCryptage = Nothing

        ds = EditionAvisAbsentsRepas()
        NumeroEdition = Resto.Avis_Absence
        Titre = "AVIS D'ABSENCE AU SELF"

        rw = New IO.FileRW(EditionDir + "\" & NumeroEdition & ".rtf")

        aBinding = Nothing
        aBinding = New Collections.Hashtable
        ' The template text is passed to the report under the key "Content_Rtf".
        aBinding.Add("Content_Rtf", rw.ReadText)

        ' EditionDir now holds the XML path, e.g. edition number N gives N.xml in the edition
        ' folder.
        EditionDir = EditionDir + NumeroEdition.ToString + ".xml"

        ' No dataset or an empty first table shows an information message and prints nothing.
        If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetObject(Me.Name + ".MsgBoxPasAbsent"), _
                            Application.ProductName, _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Information)
        Else
            Try
                ' The previous file is removed before the new data and schema are written.
                If System.IO.File.Exists(EditionDir) Then System.IO.File.Delete(EditionDir)
                ds.WriteXml(EditionDir, XmlWriteMode.WriteSchema)


                ' The report form uses the printer chosen in cboImprimante and is prepared by
                ' PrintEtat before being shown modally.
                Dim frmCrystal As New Crystal.frmCrystal(cboImprimante.PrinterName)
                frmCrystal.PrintEtat(NumeroEdition, 1, Titre, aBinding)
                frmCrystal.ShowDialog()
                frmCrystal.Dispose()

            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        ' Restores the normal cursor after either branch.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Chargement des informations Hôte
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SelectHote()
        Dim ds As DataSet = Nothing
        Dim LcQuery As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        LcQuery = " SELECT Hote_Elenom, Hote_Elepre"
        ' Returns the surname and first name for the single Hote_Id.
        LcQuery += " FROM TSF_Hote WHERE Hote_Id = " & Me._Hote_Id

        ' When ExecuteSelect returns False, the database error message is shown and the label
        ' stays unchanged.
        If Not [Global].Variables.BDD.ExecuteSelect(LcQuery, "Hote", ds) Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf ds.Tables("Hote").Rows.Count > 0 Then
            ' The label is "surname first-name", with null columns passed through SiDbNull using
            ' RetourZero.
            optSelectHote.Items(0).DisplayText = Conversion.Convert.SiDbNull(ds.Tables("Hote").Rows(0).Item("Hote_Elenom"), Conversion.Convert.RetourDbNull.RetourZero) & " " _
                                                & Conversion.Convert.SiDbNull(ds.Tables("Hote").Rows(0).Item("Hote_Elepre"), Conversion.Convert.RetourDbNull.RetourZero)
        End If
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Rempli le DataSet pour l'edition d'un Avis d'absence
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function EditionAvisAbsentsRepas() As DataSet
        ' The filter fragment begins with AND because GetAbsentsRepas appends it to its own
        ' conditions.
        Dim WhereHote As String = " AND TSF_Hote.Hote_Id = " + Me._Hote_Id.ToString

        ' The same date is passed as start and end, so only that one day is covered, sorted by
        ' date ascending for the chosen usage.
        Return [Global].Resto.GetAbsentsRepas(Me.dtRepas.Value, Me.dtRepas.Value, [Global].Appli.Resto, cboUsage.Value, WhereHote, [Global].Tri.Date_, "ASC", False, True, False, 0, False)

    End Function
End Class
