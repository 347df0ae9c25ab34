Public Class frmMessageBoxValidationParMot

    ' Variables privées de la classe
    Private _sTitre As String
    Private _sMessage As String
    Private _sMotValidation As String

    ''' <summary>
    ''' Keeps the title, message and expected word until Load copies them onto the controls; nothing
    ''' is validated here.
    ''' </summary>
    Public Sub New(ByVal sTitre As String, ByVal sMessage As String, ByVal sMotValidation As String)
        ' L'appel est requis par le concepteur Windows Form.
        InitializeComponent()

        ' On se contente de conserver les paramètres dans
        ' des variables privées pour usage ultérieur.
        _sTitre = sTitre
        _sMessage = sMessage
        _sMotValidation = sMotValidation
    End Sub

    Private Sub frmMessageBoxValidationParMot_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Récupération des paramètres
        Text = _sTitre
        ' The blank lines lengthen the auto-sized label, so the auto-sized form grows and leaves
        ' room under the text for the bottom-anchored input and buttons.
        lblMessage.Text = _sMessage + vbCrLf + vbCrLf + vbCrLf + vbCrLf + vbCrLf + vbCrLf + vbCrLf
    End Sub


    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' Accepts only an exact, case-sensitive match; on mismatch the dialog stays open for
        ' another try.
        If (txtValidation.Text.CompareTo(_sMotValidation) <> 0) Then
            System.Windows.Forms.MessageBox.Show("Vous n'avez pas saisi le texte attendu.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Lets ShowDialog return OK to the caller.
            DialogResult = System.Windows.Forms.DialogResult.OK
            Close()
        End If
    End Sub

    Private Sub cmdAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

End Class
