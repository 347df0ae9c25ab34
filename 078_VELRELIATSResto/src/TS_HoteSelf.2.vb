' Exposes the settings of the TS_HoteSelf user control as read-write properties over private
' fields, so a hosting form can configure it. Most setters only store the value. Hote_Mode also
' changes which parts of the control the user can see or use, so its child controls must already
' be created before that property is set.
Imports VELRELIA.Global
Imports VELRELIA.Config
Imports VELRELIA.TSAcces

Partial Public Class TS_HoteSelf
    Inherits System.Windows.Forms.UserControl

#Region " Designer Win Form "

#End Region

#Region " Propriétés "

#Region " Propriètés Public "

    ''' <summary>
    ''' Plain stored flag with no side effect on the display when changed.
    ''' </summary>
    Public Property Carte_Pass() As Boolean
        Get
            Return _Carte_Pass
        End Get
        Set(ByVal Value As Boolean)
            _Carte_Pass = Value
        End Set
    End Property

    Public Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
        Set(ByVal Value As Integer)
            _Etab_Id = Value
        End Set
    End Property

    Public Property Hote_EleCom() As TypeHote
        Get
            Return _Hote_EleCom
        End Get
        Set(ByVal Value As TypeHote)
            _Hote_EleCom = Value
        End Set
    End Property

    Public Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
        Set(ByVal Value As Integer)
            _Hote_Id = Value
        End Set
    End Property

    Public Property Hote_Regime() As Integer
        Get
            Return _Hote_Regime
        End Get
        Set(ByVal Value As Integer)
            _Hote_Regime = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter stores the mode first, then applies a visibility and enabled state per mode. The
    ''' getter only returns the stored value, so the widgets reflect the last value assigned through
    ''' this setter.
    ''' </summary>
    Public Property Hote_Mode() As Mode
        Get
            Return _Hote_Mode
        End Get
        Set(ByVal Value As Mode)
            _Hote_Mode = Value
            Select Case Value
                ' Establishment mode hides the module package group and locks aid attribution, aid
                ' propagation and household info.
                Case Mode.Etablissement
                    Me.grpForfaitModule.Visible = False
                    Me.pnlAttribAide.Enabled = False
                    Me.lnkPropagerAide.Enabled = False
                    'ajout du mode département
                    Me.cmdInfosFoyer.Enabled = False
                ' Department mode is the only case that shows the module package group, and it
                ' also unlocks all three aid and household controls.
                Case Mode.Departement
                    Me.grpForfaitModule.Visible = True
                    Me.pnlAttribAide.Enabled = True
                    Me.lnkPropagerAide.Enabled = True
                    Me.cmdInfosFoyer.Enabled = True
                ' Any other mode unlocks the aid and household controls like Department, but keeps
                ' the module package group hidden like Establishment.
                Case Else
                    Me.grpForfaitModule.Visible = False
                    Me.pnlAttribAide.Enabled = True
                    Me.lnkPropagerAide.Enabled = True
                    'ajout du mode département
                    Me.cmdInfosFoyer.Enabled = True
            End Select
        End Set
    End Property

    Public Property Hote_Fiche_Bloque() As Boolean
        Get
            Return _Hote_Fiche_Bloque
        End Get
        Set(ByVal Value As Boolean)
            _Hote_Fiche_Bloque = Value
        End Set
    End Property

    Public Property DivisionSortante() As Boolean
        Get
            Return _DivisionSortante
        End Get
        Set(ByVal Value As Boolean)
            _DivisionSortante = Value
        End Set
    End Property

    ''' <summary>
    ''' Start and end dates are stored independently, so nothing here checks that the start date
    ''' comes before the end date.
    ''' </summary>
    Public Property DateDebutAnneeSco() As Date
        Get
            Return _DateDebutAnneeSco
        End Get
        Set(ByVal Value As Date)
            _DateDebutAnneeSco = Value
        End Set
    End Property

    Public Property DateFinAnneeSco() As Date
        Get
            Return _DateFinAnneeSco
        End Get
        Set(ByVal Value As Date)
            _DateFinAnneeSco = Value
        End Set
    End Property

#End Region

#End Region

#Region " Evènements "

#End Region

End Class
