' Shows one note's sender and text, then lets the user either acknowledge it or give it a reminder
' date, and writes that choice back to TSF_Note. Note_Id must be set before the form loads,
' because the load handler reads the note by _Note_Id. The option control decides both whether the
' date picker is enabled and which update runs on OK. A failed query shows the database error
' message and skips the rest of that method.
Imports VELRELIA.Global.Variables
Imports VELRELIA.Global

Public Class frmRappel

#Region "Private Declaration"

    ''' <summary>
    ''' Note key used by the select and by both updates; the value -1 changes what each update
    ''' writes.
    ''' </summary>
    Private _Note_Id As Integer

#End Region


#Region "Public Property"

    Public WriteOnly Property Note_Id() As Integer
        Set(ByVal Value As Integer)
            _Note_Id = Value
        End Set
    End Property

#End Region

#Region "Form Event"

    Private Sub frmRappel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SelectNote()
        ' User -99, or a blank or absent setting (no group of the user holds the right), gives
        ' tomorrow. Otherwise the setting must be numeric for CInt to work.
        If User_Id = -99 OrElse Not ListDroits.ContainsKey(Droit.AlerteNote) OrElse ListDroits(Droit.AlerteNote).Particularite = "" Then
            dtRappel.Value = Now.AddDays(1)
        Else
            dtRappel.Value = GetNextJourEcole(CInt(ListDroits(Droit.AlerteNote).Particularite), Now, AujourdhuiDemain.Demain)
        End If
    End Sub

    Private Sub frmRappel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

    Private Sub optNote_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optNote.ValueChanged
        ' Option 0 means acknowledge, so no date is needed; any other value leaves the picker as
        ' it is.
        If optNote.Value = 0 Then
            dtRappel.Enabled = False
        ElseIf optNote.Value = 1 Then
            dtRappel.Enabled = True
        End If
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If optNote.Value = 0 Then
            AcquitteNote()
        ElseIf optNote.Value = 1 Then
            RappelNote()
        End If
        ' The form closes even after a failed update, since the update methods only show the
        ' message and return.
        Me.Close()
    End Sub

    Private Sub cmdAnnuler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click
        Me.Close()
    End Sub

#End Region

#Region "Private Function"

#Region "Data Sélect"

    Private Sub SelectNote()
        Dim req As String
        req = "SELECT * "
        req &= "FROM TSF_Note "
        req &= "INNER JOIN TSF_User ON TSF_Note.User_Id_Cree = TSF_User.User_Id "
        req &= "WHERE Note_Id = " & _Note_Id & " "

        Dim ds As New DataSet
        If Not BDD.ExecuteSelect(req, "Note", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Requires at least one row, that is, an existing note whose creator is in TSF_User;
        ' otherwise Rows(0) is out of range.
        lblExpediteur.Text = CStr(ds.Tables(0).Rows(0)("User_Nom"))
        lblTexte.Text = CStr(ds.Tables(0).Rows(0)("Note_Texte"))
    End Sub

#End Region

#Region "Data Update"

    Private Sub AcquitteNote()
        'requete
        Dim req As String
        req = "  UPDATE TSF_Note "
        req &= " SET "
        ' For id -1, acknowledging instead sets the reminder to three months from today, e.g. 10
        ' Jan gives 10 Apr.
        If _Note_Id = -1 Then
            req &= " Note_Rappel = " & Conversion.Convert.ToDateBDD(CStr(Now.Date.AddMonths(3)))
        Else
            req &= " Note_Acquitte = True "
        End If
        req &= " WHERE Note_Id = " & _Note_Id & " "

        'execute
        If Not BDD.ExecuteUpdate(req) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
    End Sub

    Private Sub RappelNote()
        'requete
        Dim req As String
        req = "  UPDATE TSF_Note "
        req &= " SET "
        If _Note_Id = -1 Then
            ' For id -1 the reminder is capped at three months ahead: with today 10 Jan, picking 1
            ' Jun stores 10 Apr, while picking 1 Feb stores 1 Feb.
            req &= " Note_Rappel = " & Conversion.Convert.ToDateBDD(CStr(IIf(Now.Date.AddMonths(3) < dtRappel.Value.Date, Now.Date.AddMonths(3), dtRappel.Value.Date)))
        Else
            req &= " Note_Rappel = " & Conversion.Convert.ToDateBDD(CStr(dtRappel.Value.Date))
        End If
        req &= " WHERE Note_Id = " & _Note_Id & " "

        'execute
        If Not BDD.ExecuteUpdate(req) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
    End Sub

#End Region

#End Region

End Class
