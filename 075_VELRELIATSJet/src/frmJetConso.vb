' Confirmation dialog for consuming a card: the caller sets Etab_Id and NumCarte before showing
' it, Load bounds the date picker, and afterwards the caller reads DialogResult (Yes or No) and
' DateConsommation.
Imports VELRELIA.[Global].Data

Public Class frmJetConso
    Private _Etab_Id As Integer

    Public ReadOnly Property DateConsommation() As Date
        Get
            Dim d1, d2 As Date
            d1 = Today
            d2 = dtDateConso.Value
            ' If the picked day is today, this returns the current date and time instead of the
            ' picker's value, so a same-day entry keeps the real clock time; any other day returns
            ' the picker value as is.
            Return IIf(d1.Equals(d2.Date), Now, dtDateConso.Value)
        End Get
    End Property

    Public WriteOnly Property Etab_Id() As Integer
        Set(ByVal value As Integer)
            _Etab_Id = value
        End Set
    End Property

    Public WriteOnly Property NumCarte() As String
        Set(ByVal value As String)
            Me.lblNumCarte.Text = "Consommer la carte " & value.Trim & " ?"
        End Set
    End Property

    Private Sub frmJetConso_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Etab_Id must be set before the form loads, because it is read here.
        Dim dt1 As Date = GetLastDateBFM(_Etab_Id)
        Try
            If dt1 <> Nothing Then
                Me.dtDateConso.CalendarInfo.MinDate = dt1.AddDays(1)
            End If
            dtDateConso.Value = Now
            Dim dt As Date = New Date(Now.Year, Now.Month, Now.Day, 23, 59, 59)
            Me.dtDateConso.CalendarInfo.MaxDate = dt
        Catch
        End Try
    End Sub

    Private Sub cmdOui_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOui.Click
        Me.DialogResult = Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub cmdNon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNon.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
        Me.Close()
    End Sub
End Class
