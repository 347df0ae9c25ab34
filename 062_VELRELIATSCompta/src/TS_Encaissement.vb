' Holds the state of a Windows Forms user control for entering a payment: a grid whose first row
' holds the account and credited amount, plus a detail panel for payment means, cheque number,
' drawer, paying bank and clearing place. Most properties read or write straight into that first
' grid row or into the detail controls, so they have effect only once the grid has rows.
' InfoEncaiss gathers the detail controls into one shared DetailEncaiss object. Setting Etab_Id
' reloads the account and payment-means lists. Style and Interval lay out the panels, and
' TypeEncaissement shows or hides the total.
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports VELRELIA.Config.Config
Imports VELRELIA.Ressources.Ressources
Imports System.Text
Imports VELRELIA.Database.Connexion
Imports VELRELIA.Global.Journal
Imports VELRELIA.TSCompta.TS_Message

Partial Public Class TS_Encaissement
    Inherits System.Windows.Forms.UserControl

#Region "variables de modules"

    ''' <summary>
    ''' Identifier fields start at -1 and keep it until their property setter assigns a value.
    ''' </summary>
    Private _CautionId As Integer = -1
    Private _CompteDebit_Id As Integer = -1
    Private _CompteId As Integer = -1
    Private _CptAffect_Application As [Global].CompteAffecte = [Global].CompteAffecte.Tous
    Private _Etab_Id As Integer = 0
    Private _HoteElecom As [Global].TypeHote = [Global].TypeHote.Aucun
    Private _HoteId As Integer = -1
    Private _HoteNomPrenom As String = String.Empty
    ''' <summary>
    ''' A single DetailEncaiss instance, filled again from the detail controls every time
    ''' InfoEncaiss is read.
    ''' </summary>
    Private _InfoEncaiss As New VELRELIA.Global.Journal.DetailEncaiss
    ''' <summary>
    ''' Gap in pixels between the grid panel and the detail panel, used by the Style setter for
    ''' either layout.
    ''' </summary>
    Private _Interval As Integer = 35
    Private _JetId As Integer = -1
    Private _JournalId As Integer = 0
    Private _JournalPiece As Integer = 0
    ''' <summary>
    ''' Default layout puts the detail panel to the right of the grid; it is applied only when the
    ''' Style or Interval setter runs.
    ''' </summary>
    Private _Style As Disposition = Disposition.Horizontal
    Private _TypeEncaissement As [Global].Journal.TypeEncaiss = [Global].Journal.TypeEncaiss.CreditTotal

    ''' <summary>
    ''' Resource lookups for the labels and messages of this module, read from the Ressources
    ''' assembly.
    ''' </summary>
    Private rmLibelle As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmMessage As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)

    Private ListCompte As New ValueList
    Private sFiltreCompte As String = String.Empty

    Private ListCreance As New ValueList
    Private bEncaissementPartage As Boolean = False
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Private sCodeBanque As String = ""

#End Region

#Region "propriétés"

#Region "grille"

    <Browsable(False)> _
    Public Property CautionId() As Integer
        Get
            Return _CautionId
        End Get
        Set(ByVal Value As Integer)
            _CautionId = Value
        End Set
    End Property
    <Browsable(False)> _
    Public ReadOnly Property CompteDebit_Id() As Integer
        Get
            ' Reads the payment-means combo rather than a stored field; an unselected combo whose
            ' Value is Nothing converts to 0.
            Return cboMoyPaiement.Value
        End Get
    End Property
    <Browsable(False)> _
    Public Property CompteId() As Integer
        Get
            Return _CompteId
        End Get
        Set(ByVal Value As Integer)
            ' The value goes into the first row's Compte_Id cell. If that cell then displays "0",
            ' the cell is cleared and _CompteId keeps its old value. For example, setting 0 leaves
            ' an empty cell and the previous id. With no rows, nothing is stored at all, not even
            ' the field.
            If Not grdSaisieEncaiss.Rows Is Nothing Then
                If grdSaisieEncaiss.Rows.Count > 0 Then
                    grdSaisieEncaiss.Rows(0).Cells("Compte_Id").Value = Value
                    If grdSaisieEncaiss.Rows(0).Cells("Compte_Id").Text = "0" Then
                        grdSaisieEncaiss.Rows(0).Cells("Compte_Id").Value = Nothing
                    Else
                        _CompteId = Value
                    End If
                End If
            End If
        End Set
    End Property
    <Browsable(False)> _
    Public Property CptAffect_Application() As [Global].CompteAffecte
        Get
            Return _CptAffect_Application
        End Get
        Set(ByVal value As [Global].CompteAffecte)
            _CptAffect_Application = value
        End Set
    End Property
    <Browsable(False)> _
    Public ReadOnly Property DateAction() As Date
        Get
            ' When the picked date is today, the current clock time is returned so the entry gets
            ' the real time of day. Any other date returns the picker's own value. For example,
            ' today gives Date.Now, yesterday gives yesterday's picker value.
            DateAction = Today
            Return IIf(DateAction.Equals(CDate(dtDateHeureAction.Value).Date), Date.Now, dtDateHeureAction.Value)
        End Get
    End Property
    <Browsable(False)> _
    Public Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
        Set(ByVal value As Integer)
            _Etab_Id = value

            ' Skipped in design mode so the designer does not run the list loading.
            If Not Me.DesignMode Then
                SelectListeCompte()
                SelectListeMoyPaiement()
            End If
        End Set
    End Property
    <Browsable(False)> _
    Public Property HoteElecom() As [Global].TypeHote
        Get
            Return _HoteElecom
        End Get
        Set(ByVal Value As [Global].TypeHote)
            _HoteElecom = Value
        End Set
    End Property
    <Browsable(False)> _
    Public Property HoteId() As Integer
        Get
            Return _HoteId
        End Get
        Set(ByVal Value As Integer)
            _HoteId = Value
        End Set
    End Property
    <Browsable(False)> _
    Public Property HoteNomPrenom() As String
        Get
            Return _HoteNomPrenom
        End Get
        Set(ByVal Value As String)
            _HoteNomPrenom = Value
        End Set
    End Property

    Public ReadOnly Property InfoEncaiss() As [Global].Journal.DetailEncaiss
        Get
            ' The date is computed at read time, so two reads a minute apart can carry different
            ' times.
            _InfoEncaiss.Date_Heure = Me.DateAction()
            _InfoEncaiss.Detail_Vente = txtDetail.Text
            _InfoEncaiss.Etab_Payeur = cboEtabPayeur.Text
            _InfoEncaiss.Lieu_Compens = cboLieuCompens.Text
            _InfoEncaiss.MoyPaiement_Lib = cboMoyPaiement.Text
            _InfoEncaiss.Num_Cheque = txtNumChq.Text
            _InfoEncaiss.Nom_Tireur = cboTireur.Text
            Return _InfoEncaiss
        End Get
    End Property
    <Description("Interval entre la grille et les détails de l'encaissement")> _
    Public Property Interval() As Integer
        Get
            Return _Interval
        End Get
        Set(ByVal value As Integer)
            _Interval = value

            ' Assigning Style to itself runs the layout again with the new gap.
            Style = _Style
        End Set
    End Property
    <Browsable(False)> _
    Public ReadOnly Property IsSaisieValide() As Boolean
        Get
            Return IsSaisieValideEncaiss()
        End Get
    End Property
    <Browsable(False)> _
    Public Property JetId() As Integer
        Get
            Return _JetId
        End Get
        Set(ByVal Value As Integer)
            _JetId = Value
        End Set
    End Property
    <Browsable(False)> _
    Public Property JournalId() As Integer
        Get
            Return _JournalId
        End Get
        Set(ByVal Value As Integer)
            _JournalId = Value
        End Set
    End Property
    <Browsable(False)> _
    Public Property JournalPiece() As Integer
        Get
            Return _JournalPiece
        End Get
        Set(ByVal Value As Integer)
            _JournalPiece = Value
        End Set
    End Property
    <Browsable(False)> _
    Public Property Mnt_Credit() As Integer
        Get
            ' An empty credit cell counts as 0. Otherwise its text goes through AmountToInteger,
            ' the inverse of the AmountToDecimal used by the setter. With no rows the result is 0.
            If grdSaisieEncaiss.Rows.Count > 0 Then
                Return IIf(grdSaisieEncaiss.Rows(0).Cells("Journal_Mnt_Credit").Text = String.Empty, _
                0, Conversion.Convert.AmountToInteger(grdSaisieEncaiss.Rows(0).Cells("Journal_Mnt_Credit").Text))
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Integer)

            If grdSaisieEncaiss.Rows.Count > 0 Then
                ' The same amount goes into the credit cell and the balance-after cell and is
                ' shown as the total. UpdateData then commits the grid edits. With no rows the
                ' value is dropped and the total text is left unchanged.
                grdSaisieEncaiss.Rows(0).Cells("Journal_Mnt_Credit").Value = _
                Conversion.Convert.AmountToDecimal(value)
                grdSaisieEncaiss.Rows(0).Cells("Journal_Solde_Apres").Value = _
                Conversion.Convert.AmountToDecimal(value)
                txtTotalEncaiss.Text = Conversion.Convert.AmountToDecimal(value)
                grdSaisieEncaiss.UpdateData()
            End If
        End Set
    End Property
    Public Property ModeEdit() As VELRELIA.ControlsLook.ModeEdit
        Get
            Return grdSaisieEncaiss.ModeEdit
        End Get
        Set(ByVal Value As VELRELIA.ControlsLook.ModeEdit)
            grdSaisieEncaiss.ModeEdit = Value
            ' The detail panel is disabled for ReadOnly mode and enabled for every other mode.
            pnlInfoEncaiss.Enabled = IIf(Value = VELRELIA.ControlsLook.ModeEdit.ReadOnly, False, True)
        End Set
    End Property
    <Description("Obtient ou définit si le bouton de remplissage de chèque doit être visible")> _
    Public Property RemplirChequeVisible() As Boolean
        Get
            ' The getter reports only the fill button, while the setter also toggles the LireChq
            ' button inside the cheque-number box.
            Return cmdRemplirChq.Visible
        End Get
        Set(ByVal value As Boolean)
            cmdRemplirChq.Visible = value
            txtNumChq.ButtonsRight("LireChq").Visible = value
        End Set
    End Property
    <Description("Définit ou obtient la position du détail de l'encaissement")> _
    Public Property Style() As Disposition
        Get
            Return _Style
        End Get
        Set(ByVal value As Disposition)
            _Style = value

            Select Case _Style
                Case Disposition.Vertical
                    ' Vertical: the detail panel sits under the grid panel, separated by Interval,
                    ' and the control grows to the detail panel's bottom. For example, a grid
                    ' panel 200 high with the default gap puts the details at y 235.
                    pnlEncaiss.Location = New Point(0, 0)
                    pnlInfoEncaiss.Location = New Point(0, pnlEncaiss.Height + _Interval)

                    Me.Height = pnlInfoEncaiss.Bottom

                Case Disposition.Horizontal

                    ' Horizontal: the detail panel starts at x = 430 + Interval, which is 465 by
                    ' default, and the control is only as tall as the grid panel.
                    pnlEncaiss.Location = New Point(0, 0)
                    pnlInfoEncaiss.Location = New Point(430 + _Interval, 0)

                    Me.Height = pnlEncaiss.Height

            End Select

            ' The last-payment panel always takes the detail panel's position, so the two overlap
            ' in both layouts.
            pnlLastEncaiss.Location = pnlInfoEncaiss.Location
        End Set
    End Property
    <Browsable(False), _
    Description("Type d'encaissement (Normal, CJ, Caution ou ELRETRA")> _
    Public Property TypeEncaissement() As [Global].Journal.TypeEncaiss
        Get
            Return _TypeEncaissement
        End Get
        Set(ByVal value As [Global].Journal.TypeEncaiss)
            _TypeEncaissement = value

            ' CreditTotal and CreditTotalTous both show the total box with a bordered grid, and
            ' only CreditTotalTous also shows the all-claims checkbox. Every other type hides the
            ' total and the checkbox and removes the grid border.
            Select Case value
                Case [Global].Journal.TypeEncaiss.CreditTotal

                    lblTitreTotalEncaiss.Visible = True
                    txtTotalEncaiss.Visible = True
                    grdSaisieEncaiss.BorderStyle = UIElementBorderStyle.Default
                    chkToutesLesCreances.Visible = False

                Case [Global].Journal.TypeEncaiss.CreditTotalTous

                    lblTitreTotalEncaiss.Visible = True
                    txtTotalEncaiss.Visible = True
                    grdSaisieEncaiss.BorderStyle = UIElementBorderStyle.Default
                    chkToutesLesCreances.Visible = True

                Case Else
                    lblTitreTotalEncaiss.Visible = False
                    txtTotalEncaiss.Visible = False
                    grdSaisieEncaiss.BorderStyle = UIElementBorderStyle.None
                    chkToutesLesCreances.Visible = False
            End Select

        End Set
    End Property

#End Region

#End Region

    Public Sub New()
        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()
    End Sub

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Controls created by InitializeComponent; WithEvents lets Handles clauses elsewhere in the
    ''' class attach to their events.
    ''' </summary>
    Friend WithEvents ToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents cmdLastEncaiss As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grdLastEncaiss As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents pnlLastEncaiss As System.Windows.Forms.Panel
    Friend WithEvents cmdAnnulerLastEncaiss As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreTotalArticleAVendre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtTotalArticleAVendre As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtTotalEncaiss As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreTotalEncaiss As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreDateHeureAction As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtDateHeureAction As Infragistics.Win.UltraWinSchedule.UltraCalendarCombo
    Friend WithEvents lblTitreDetail As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreMoyPaiement As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreEtabPayeur As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreNumChq As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreTireur As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreLieuCompens As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtDetail As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtNumChq As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cboEtabPayeur As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cboLieuCompens As Infragistics.Win.UltraWinEditors.UltraComboEditor

End Class
