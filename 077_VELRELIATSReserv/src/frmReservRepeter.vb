' Popup dialog that collects how a reservation repeats: how many reservations, an optional end
' date, and the weekdays to book. The caller sets Jour, Etab_Id and NbReservations before showing
' it. Load reads them to prepare the controls. Validating writes NbReservations, DateFin and
' JoursAReserver back for the caller to read after the dialog closes.
Imports VELRELIA.Conversion
Imports VELRELIA.[Global]
Imports VELRELIA.Forms
Imports VELRELIA.Graphisme
Imports VELRELIA.Ressources

Public Class frmReservRepeter
    Inherits PopupTS

    Private _DateFin As Date
    ''' <summary>
    ''' Weekday bitmask with Sunday=1 up to Saturday=64, or -1 when no repetition was asked for.
    ''' </summary>
    Private _JoursAReserver As Integer

    Public Property Jour As Date

    Public ReadOnly Property DateFin As Date
        Get
            Return _DateFin
        End Get
    End Property

    Public ReadOnly Property JoursAReserver As Integer
        Get
            Return _JoursAReserver
        End Get
    End Property

    Public Property NbReservations As Integer
    Public Property Hote_Id As Integer
    Public Property Etab_Id As Integer
    Public Property Appli_Id As Appli = CType(1, Appli)

    Private Sub frmReservRepeter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Image = VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.exec2.png")
        ' The end date defaults to one month from now.
        dtDateFin.Value = Now.AddMonths(1)
        ' The earliest allowed end date is the earlier of Jour and now. So a past Jour can still
        ' be chosen as the end date.
        If Now > _Jour Then
            dtDateFin.MinDate = _Jour
        Else
            dtDateFin.MinDate = Now
        End If
        Me.Text &= " du " & _Jour.ToShortDateString
        ' A weekday box is usable only if that day's bit is set in the establishment's open days.
        ' It tests positions 1 to 7 in the same Sunday-first order as the mask built on
        ' validation.
        chkDim.Enabled = Convert.IsBitTrue(Variables.ListEtabConfig(_Etab_Id).EtabConfig_J_Ouvres, 1)
        chkLun.Enabled = Convert.IsBitTrue(Variables.ListEtabConfig(_Etab_Id).EtabConfig_J_Ouvres, 2)
        chkMar.Enabled = Convert.IsBitTrue(Variables.ListEtabConfig(_Etab_Id).EtabConfig_J_Ouvres, 3)
        chkMer.Enabled = Convert.IsBitTrue(Variables.ListEtabConfig(_Etab_Id).EtabConfig_J_Ouvres, 4)
        chkJeu.Enabled = Convert.IsBitTrue(Variables.ListEtabConfig(_Etab_Id).EtabConfig_J_Ouvres, 5)
        chkVen.Enabled = Convert.IsBitTrue(Variables.ListEtabConfig(_Etab_Id).EtabConfig_J_Ouvres, 6)
        chkSam.Enabled = Convert.IsBitTrue(Variables.ListEtabConfig(_Etab_Id).EtabConfig_J_Ouvres, 7)
        updNbReservation.Value = _NbReservations
        cmdValider.AccesBoutons(CType(61, Droit))
    End Sub

    Private Sub cmdValider_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdValider.Click
        _NbReservations = updNbReservation.Value
        If chkRepeterJusquAu.Checked Then
            _DateFin = dtDateFin.Value
            ' Ticking only Monday and Wednesday gives 2 + 8 = 10.
            _JoursAReserver = IIf(chkDim.Checked, 1, 0)
            _JoursAReserver += IIf(chkLun.Checked, 2, 0)
            _JoursAReserver += IIf(chkMar.Checked, 4, 0)
            _JoursAReserver += IIf(chkMer.Checked, 8, 0)
            _JoursAReserver += IIf(chkJeu.Checked, 16, 0)
            _JoursAReserver += IIf(chkVen.Checked, 32, 0)
            _JoursAReserver += IIf(chkSam.Checked, 64, 0)
        Else
            ' Nothing sets the Date to Date.MinValue, which the caller gets along with the -1
            ' mask.
            _DateFin = Nothing
            _JoursAReserver = -1
        End If
    End Sub

    Private Sub chkRepeterJusquAu_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRepeterJusquAu.CheckedChanged
        ' Keeps the weekday group and end date editable only while repetition is ticked.
        grpJusquAu.Enabled = chkRepeterJusquAu.Checked
        dtDateFin.Enabled = chkRepeterJusquAu.Checked
    End Sub
End Class
