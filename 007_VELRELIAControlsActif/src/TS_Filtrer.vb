''' <summary>
''' Filter over hosts of the edition and list screens: "Filtrer" turns it on, its button opens the
''' host selection (Forms.frmHoteSelect) and, with FiltreBorne, the terminal selection
''' (frmBorneSelect). The choices stay in the screen's filter file (Fichier), as TS_FiltreBorne does.
''' WhereValue is the condition to append to a query on TSF_Hote:
''' " AND TSF_Hote.Hote_Id IN (SELECT TSF_Hote.Hote_Id FROM TSF_Hote WHERE TSF_Hote.Hote_Id IS NOT Null ...)",
''' empty while the filter is off. SelectChanged is raised when the filter changes.
''' </summary>
Public Class TS_Filtrer
    Inherits System.Windows.Forms.UserControl

    Public Enum Disposition
        Horizontal = 0
        Vertical = 1
        ' Noms que les écrans emploient (autres versions de l'énumération)
        Horizontale = Horizontal
        Normal = Horizontal
        Standard = Horizontal
        Simple = Horizontal
        Compacte = Horizontal
        Automatique = Horizontal
        Checked = Horizontal
        NonDetaille = Horizontal
        Droite = Horizontal
        Right = Horizontal
        Verticale = Vertical
        DoubleLigneTrim = Vertical
    End Enum

    Public Event SelectChanged()

    Private WithEvents chkFiltrer As System.Windows.Forms.CheckBox
    Private WithEvents cmdEditerFiltre As System.Windows.Forms.Button
    Private WithEvents cmdBorne As System.Windows.Forms.Button
    Private tipFiltre As System.Windows.Forms.ToolTip
    Private rmTexte As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_ControlsActif", GetType(VELRELIA.Ressources.Ressources).Assembly)

    Private _Fichier As String = String.Empty
    Private _Style As Disposition = Disposition.Horizontal
    Private _FiltreBorne As Boolean
    Private _Chargement As Boolean

#Region " Proprietes "
    ' Réglages que les écrans donnent au filtre et qu'il passe à la sélection des hôtes.
    Public Property Appli As VELRELIA.[Global].Appli
    Public Property Etab_Id As Integer
    Public Property DateDebut As Date
    Public Property DateFin As Date
    Public Property Detail As Boolean
    Public Property FiltreHistorique As Boolean
    Public Property FicheBloque As Boolean
    Public Property FicheCache As Boolean
    Public Property FicheSupprime As Boolean
    Public Property FiltreFicheBloque As Boolean
    Public Property FiltreFicheCache As Boolean
    Public Property FiltreFicheSupprime As Boolean

    ''' <summary>The screen's filter file; setting it restores the saved state.</summary>
    Public Property Fichier() As String
        Get
            Return _Fichier
        End Get
        Set(ByVal Value As String)
            _Fichier = If(Value, String.Empty)
            _Chargement = True
            chkFiltrer.Checked = (_Fichier <> "" AndAlso XML.GetValeurXML("FilterChecked", False))
            _Chargement = False
            MajAffichage()
        End Set
    End Property

    Public Property Checked() As Boolean
        Get
            Return chkFiltrer.Checked
        End Get
        Set(ByVal Value As Boolean)
            chkFiltrer.Checked = Value
        End Set
    End Property

    Public Property FiltreBorne() As Boolean
        Get
            Return _FiltreBorne
        End Get
        Set(ByVal Value As Boolean)
            _FiltreBorne = Value
            Disposer()
        End Set
    End Property

    Public Property Style() As Disposition
        Get
            Return _Style
        End Get
        Set(ByVal Value As Disposition)
            _Style = Value
            Disposer()
        End Set
    End Property

    ''' <summary>The hosts chosen, as ids separated by ','; empty while the filter is off.</summary>
    Private ReadOnly Property ListeHote() As String
        Get
            If Not chkFiltrer.Checked OrElse _Fichier = "" Then Return ""
            Return XML.GetValeurXML("FiltreHote", "")
        End Get
    End Property

    ''' <summary>The designers give it an empty value; it is built from the filter's choices.</summary>
    Public Property WhereValue() As String
        Get
            Dim Liste As String = ListeHote
            If Liste = "" Then Return ""
            Return " AND TSF_Hote.Hote_Id IN (SELECT TSF_Hote.Hote_Id FROM TSF_Hote WHERE TSF_Hote.Hote_Id IS NOT Null AND TSF_Hote.Hote_Id IN (" & Liste & "))"
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    ''' <summary>The terminal numbers chosen, separated by ','; empty while the filter is off.</summary>
    Public ReadOnly Property WhereValueByBorneNum() As String
        Get
            If Not chkFiltrer.Checked OrElse Not _FiltreBorne OrElse _Fichier = "" Then Return ""
            Return XML.GetValeurXML("FiltreBorne", "")
        End Get
    End Property

    Public ReadOnly Property WhereValueToText() As String
        Get
            If ListeHote = "" Then Return rmTexte.GetString("TS_Filtrer.aucun_filtre")
            Return XML.GetValeurXML("FiltreHoteTexte", "")
        End Get
    End Property

    Public ReadOnly Property WhereValueToTextBorne() As String
        Get
            If WhereValueByBorneNum = "" Then Return ""
            Return XML.GetValeurXML("FiltreBorneTexte", "")
        End Get
    End Property

    Private ReadOnly Property XML() As Edition.XMLEdit
        Get
            Return New Edition.XMLEdit(_Fichier)
        End Get
    End Property
#End Region

    Public Sub New()
        chkFiltrer = New System.Windows.Forms.CheckBox With {.Text = "Filtrer", .AutoSize = True}
        cmdEditerFiltre = New System.Windows.Forms.Button With {.Text = "Hôtes", .Enabled = False, .Size = New System.Drawing.Size(66, 24)}
        cmdBorne = New System.Windows.Forms.Button With {.Text = "Bornes", .Enabled = False, .Visible = False, .Size = New System.Drawing.Size(66, 24)}
        tipFiltre = New System.Windows.Forms.ToolTip With {.ToolTipTitle = "Filtre"}
        Me.Controls.AddRange(New System.Windows.Forms.Control() {chkFiltrer, cmdEditerFiltre, cmdBorne})
        Me.Size = New System.Drawing.Size(153, 25)
        Disposer()
    End Sub

#Region " Methodes "

    ''' <summary>
    ''' Completes the joins of a query on the history before its WHERE. The filter's condition
    ''' bears on TSF_Hote.Hote_Id alone, which these queries already join, so nothing is added.
    ''' </summary>
    Public Sub CompleteJointureHisto(ByRef SQL As String)
    End Sub

    Private Sub Disposer()
        chkFiltrer.Location = New System.Drawing.Point(0, 3)
        cmdBorne.Visible = _FiltreBorne
        If _Style = Disposition.Vertical Then
            cmdEditerFiltre.Location = New System.Drawing.Point(0, 26)
            cmdBorne.Location = New System.Drawing.Point(70, 26)
        Else
            cmdEditerFiltre.Location = New System.Drawing.Point(72, 0)
            cmdBorne.Location = New System.Drawing.Point(142, 0)
        End If
    End Sub

    Private Sub MajAffichage()
        cmdEditerFiltre.Enabled = chkFiltrer.Checked
        cmdBorne.Enabled = chkFiltrer.Checked
        chkFiltrer.ForeColor = If(chkFiltrer.Checked, Color.Firebrick, Color.Black)
        chkFiltrer.Font = New Font(chkFiltrer.Font, If(chkFiltrer.Checked, FontStyle.Bold, FontStyle.Regular))
        tipFiltre.SetToolTip(cmdEditerFiltre, WhereValueToText & If(WhereValueToTextBorne = "", "", vbCrLf & WhereValueToTextBorne))
    End Sub

#End Region

#Region " Evènements "

    Private Sub chkFiltrer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFiltrer.CheckedChanged
        If _Chargement Then Exit Sub
        If _Fichier <> "" Then XML.SetValue("FilterChecked", chkFiltrer.Checked)
        MajAffichage()
        RaiseEvent SelectChanged()
    End Sub

    Private Sub cmdEditerFiltre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerFiltre.Click
        Dim fHoteSelect As New Forms.frmHoteSelect
        fHoteSelect.FiltreFicheBloque = Me.FiltreFicheBloque
        fHoteSelect.FiltreFicheCache = Me.FiltreFicheCache
        fHoteSelect.FiltreFicheSupprime = Me.FiltreFicheSupprime
        fHoteSelect.Etab_Id = Me.Etab_Id
        ' Cancelling leaves the filter as it was and raises nothing.
        If fHoteSelect.ShowDialog() = DialogResult.OK Then
            If _Fichier <> "" Then
                Dim Liste As String = fHoteSelect.Valeur
                Dim Xml As Edition.XMLEdit = Me.XML
                Xml.SetValue("FiltreHote", Liste)
                Xml.SetValue("FiltreHoteTexte", If(Liste = "", "", Liste.Split(","c).Length & " hôte(s) sélectionné(s)"))
            End If
            MajAffichage()
            RaiseEvent SelectChanged()
        End If
        fHoteSelect.Dispose()
    End Sub

    Private Sub cmdBorne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBorne.Click
        Dim fBorneSelect As New frmBorneSelect
        fBorneSelect.FichierSelection = _Fichier
        If fBorneSelect.ShowDialog() = DialogResult.OK Then
            If _Fichier <> "" Then fBorneSelect.SaveSelectionToXml(_Fichier)
            MajAffichage()
            RaiseEvent SelectChanged()
        End If
        fBorneSelect.Dispose()
    End Sub

#End Region

End Class
