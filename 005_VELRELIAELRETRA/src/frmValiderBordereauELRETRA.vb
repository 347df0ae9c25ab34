''' <summary>
''' Dialog that collects two independent choices, generating the receivables transfer file and
''' validating the bordereau, and exposes them through read-only properties. Load only changes the
''' transfer checkbox caption. The OK handler copies both checkboxes into the backing fields and
''' asks for confirmation when exactly one is ticked. It then sets DialogResult to OK and closes, so
''' a caller reads the two properties after an OK result.
''' </summary>
Public Class frmValiderBordereauELRETRA


    Private _bTransfererCreances As Boolean = False
    Public ReadOnly Property bTransfererCreances As Boolean
        Get
            Return _bTransfererCreances
        End Get
    End Property
    Private _bCreerConstatation As Boolean = False
    Public ReadOnly Property bCreerConstatation As Boolean
        Get
            Return _bCreerConstatation
        End Get
    End Property


    Private Sub frmValiderBordereauELRETRA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only the caption follows the bRolmre setting; both wordings feed the same checkbox and
        ' the same bTransfererCreances value.
        If ConfigTS.Value("bRolmre", False) Then
            chkTransfertCreances.Text = "Générer le fichier de transfert des créances (ROLMRE)"
        Else
            chkTransfertCreances.Text = "Générer le fichier de transfert des créances vers GFC"
        End If
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' The fields are written before the confirmation prompt. After a Cancel they already hold
        ' the current ticks, while the dialog stays open.
        _bTransfererCreances = chkTransfertCreances.Checked
        _bCreerConstatation = chkCreationConstatation.Checked
        Dim sMessage As String = ""
        ' A prompt appears only when exactly one box is ticked. With both or neither ticked, the
        ' dialog goes straight to OK without asking.
        If _bTransfererCreances Then
            If Not _bCreerConstatation Then
                sMessage = "Vous avez demandé à générer le fichier de transfert des créances sans valider le bordereau." & vbNewLine & "Etes-vous sûr ?"
                If msgBox.Show(sMessage, Application.ProductName, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then
                    Return
                End If
            End If
        Else
            If _bCreerConstatation Then
                sMessage = "Vous avez demandé à valider le bordereau sans générer le fichier de transfert des créances." & vbNewLine & "Etes-vous sûr ?"
                If msgBox.Show(sMessage, Application.ProductName, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then
                    Return
                End If
            End If
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
