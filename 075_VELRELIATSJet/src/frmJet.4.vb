Partial Public Class frmJet
    Inherits VELRELIA.Forms.FormTS

#Region "PROPERTIES"

    ''' <summary>
    ''' Jet_Id is read-only from outside the class; only code in frmJet can change _Jet_Id.
    ''' </summary>
    Public ReadOnly Property Jet_Id() As Integer
        Get
            Return _Jet_Id
        End Get
    End Property

    ''' <summary>
    ''' The state properties below share one rule: they reflect whatever the controls currently
    ''' show, so they change whenever those controls are reloaded or cleared.
    ''' </summary>
    Private ReadOnly Property IsBrulee() As Boolean
        Get
            ' IsBrulee is read from the displayed text, not a stored flag. Text made only of
            ' spaces counts as empty, so any visible character gives True.
            Return Me.txtBrule.Text.Trim <> ""
        End Get
    End Property

    Private ReadOnly Property IsVendue() As Boolean
        Get
            ' Same rule as IsBrulee: txtVendu holding anything but spaces gives True, so clearing
            ' the field is what makes IsVendue False.
            Return Me.txtVendu.Text.Trim <> ""
        End Get
    End Property

    Private ReadOnly Property IsConsomme() As Boolean
        Get
            ' IsConsomme is True as soon as grdConsommation holds any row. An unfilled grid reads
            ' as not consumed, so the grid must be loaded before this is checked.
            Return Me.grdConsommation.Rows.Count > 0
        End Get
    End Property


    Private ReadOnly Property IsPurgee() As Boolean
        Get
            ' Same rule for IsPurgee: only a blank or space-only txtPurge gives False.
            Return Me.txtPurge.Text.Trim <> ""
        End Get
    End Property

    ''' <summary>
    ''' Every read calls IsCJAVendreExist again. Nothing is cached, so repeated reads repeat that
    ''' call.
    ''' </summary>
    Private ReadOnly Property IsCJVendableExist() As Boolean
        Get
            Return IsCJAVendreExist()
        End Get
    End Property

#End Region

End Class
