' A filter toggle: a checkbox turns filtering on or off and a button opens frmBorneSelect to edit
' the selection. Both the checked state and the selection are kept in the XML file named by
' Fichier. Setting Fichier restores the checked state from that file. Checking the box or
' accepting the dialog rebuilds the summary text from the file and shows it as the button's
' tooltip. SelectChanged is raised after each toggle and after each accepted dialog.
Imports VELRELIA.Forms

Public Class TS_FiltreBorne
    Dim fBorneSelect As frmBorneSelect

    ''' <summary>
    ''' Supplies the localized "no filter" text used whenever no filter applies.
    ''' </summary>
    Dim rmTexte As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_ControlsActif", GetType(VELRELIA.Ressources.Ressources).Assembly)


#Region " Proprietes "
    Dim _Fichier As String = String.Empty
    Property Fichier() As String
        Get
            Return _Fichier
        End Get
        Set(ByVal Value As String)
            _Fichier = Value
            ' When the stored FilterChecked value differs from the current state, CheckedChanged
            ' runs, writes the value back to the file and raises SelectChanged.
            InitChecked()
        End Set
    End Property

    Dim _WhereValueToText As String

    ReadOnly Property WhereValueToText() As String
        Get
            ' While the box is unchecked, the no-filter text is returned whatever the field holds.
            If chkFiltrer.Checked Then
                Return _WhereValueToText
            Else
                Return rmTexte.GetString("TS_Filtrer.aucun_filtre")
            End If

        End Get
    End Property

#End Region

#Region " Evènements "
    Public Event SelectChanged()

    Private Sub chkFiltrer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFiltrer.CheckedChanged
        cmdEditerFiltre.Enabled = chkFiltrer.Checked
        tipFiltre.Enabled = chkFiltrer.Checked

        If chkFiltrer.Checked Then
            ConstruireWhereToText()
            chkFiltrer.ForeColor = Color.Firebrick
            chkFiltrer.Font = New Font(chkFiltrer.Font, FontStyle.Bold)
        Else
            _WhereValueToText = rmTexte.GetString("TS_Filtrer.aucun_filtre")
            chkFiltrer.ForeColor = Color.Black
            chkFiltrer.Font = New Font(chkFiltrer.Font, FontStyle.Regular)
        End If

        'sauvegarder l'etat du control
        If _Fichier <> "" Then
            Dim Xml As New Edition.XMLEdit(_Fichier)
            Xml.SetValue("FilterChecked", chkFiltrer.Checked)
        End If
        RaiseEvent SelectChanged()
    End Sub

    Private Sub cmdEditerFiltre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerFiltre.Click
        fBorneSelect = New frmBorneSelect
        fBorneSelect.FichierSelection = _Fichier
        ' The dialog receives the file so it can load the current selection. On OK, the selection
        ' is saved and the summary reread before listeners are told.
        If fBorneSelect.ShowDialog = DialogResult.OK Then
            If _Fichier IsNot String.Empty Then
                fBorneSelect.SaveSelectionToXml(_Fichier)
                ConstruireWhereToText()
            End If
            RaiseEvent SelectChanged()
        End If
        ' A new dialog is created on each click and released here.
        fBorneSelect.Dispose()
    End Sub

#End Region

#Region " Methodes "

    Private Sub ConstruireWhereToText()
        ' With no file or no active filter, the summary falls back to the no-filter text.
        If _Fichier = "" Or Not chkFiltrer.Checked Then

            _WhereValueToText = rmTexte.GetObject("TS_Filtrer.aucun_filtre")
            SetToolTip()
            Exit Sub
        End If

        Dim Xml As New Edition.XMLEdit(_Fichier)
        ' Reads the summary saved by the dialog and uses the no-filter text when the key is
        ' absent.
        _WhereValueToText = Xml.GetValeurXML("FiltreBorneTexte", rmTexte.GetObject("TS_Filtrer.aucun_filtre"))
        SetToolTip()
    End Sub
    Private Sub InitChecked()
        If _Fichier = "" Then
            chkFiltrer.Checked = False
        Else
            Dim Xml As New Edition.XMLEdit(_Fichier)
            chkFiltrer.Checked = Xml.GetValeurXML("FilterChecked", False)
        End If
    End Sub
    Private Sub SetToolTip()
        Dim ut As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
        ut.ToolTipText = _WhereValueToText
        tipFiltre.SetUltraToolTip(cmdEditerFiltre, ut)
    End Sub
#End Region


End Class
