' Lets the user view and edit the five text fields of a KioskLibUsage record in a dialog. The
' caller sets LibUsage before showing the form. Load copies the record's fields into the text
' boxes, and Save writes them back and returns OK, after which the caller reads LibUsage.
Imports Ressources
Public Class frmKioskLibUsage

    Private _LibUsage As frmMain.KioskLibUsage
    Public Property LibUsage() As frmMain.KioskLibUsage
        Get
            Return _LibUsage
        End Get
        Set(ByVal value As frmMain.KioskLibUsage)
            _LibUsage = value
        End Set
    End Property

    Private Sub frmKioskLibUsage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        txtPdj.Text = _LibUsage.Pdj
        txtColl.Text = _LibUsage.Coll
        txtDej.Text = _LibUsage.Dej
        txtGout.Text = _LibUsage.Gout
        txtDin.Text = _LibUsage.Din

    End Sub

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click

        Me.Close()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        _LibUsage.Pdj = txtPdj.Text
        _LibUsage.Coll = txtColl.Text
        _LibUsage.Dej = txtDej.Text
        _LibUsage.Gout = txtGout.Text
        _LibUsage.Din = txtDin.Text

        ' Setting DialogResult closes a modal dialog, so only Save writes back edits and Fermer
        ' leaves the record untouched.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

End Class
