''' <summary>
''' Form that checks the receivables of a chosen period, for users with write access to the
''' VERIF_CALC right. On OK it locks the period's receivables and runs VerifierPeriode through
''' StartTraitement unless the period is closed. It then unlocks the receivables, and VerifOK
''' carries the verification outcome.
''' </summary>
Public Class frmVerifCalculPeriode

#Region " Déclarations des variables " 'DECLARATIONS
    Private _VerifOK As Boolean = False
    Public ReadOnly Property VerifOK() As Boolean
        Get
            Return _VerifOK
        End Get
    End Property
#End Region 'FIN DECLARATIONS

#Region "Initialisation de la fenêtre" 'INITIALISATION FENETRE

    Private Sub frmVerifCalculPeriode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If [Global].Autorisation.TypeAcces([Global].Droit.VERIF_CALC, True) <> [Global].TypeAcces.Ecriture Then
            Me.Close()
        End If

        cboPeriode.Init([Global].Appli.ELRETRA)
    End Sub

#End Region 'FIN INITIALISATION FENETRE

#Region "Evènements" 'EVENEMENTS

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' The flag is reset first, so a closed period or an early return leaves VerifOK False.
        _VerifOK = False

        Dim iCodeBlocage As Integer = [Global].ELRETRA.GererBlocageCreances(CInt(cboPeriode.Value), 0, "Vérification des créances d'une période", True)
        ' A -1 code ends the handler before any verification or unlock, and the form stays open.
        If iCodeBlocage = -1 Then Return

        If [Global].ELRETRA.IsPeriodeCloturee(0, CInt(cboPeriode.Value)) Then
            msgBox.Show("Cette période est cloturée. Impossible de vérifier les créances", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Else
            StartTraitement(New Threading.ThreadStart(AddressOf VerifierPeriode), [Global].Variables.fMain.ProgressBar)
        End If

        ' If unlocking fails, the handler returns and the form stays open instead of closing.
        If Not [Global].ELRETRA.DebloquerCreance(iCodeBlocage, True) Then Return

        Me.Close()
    End Sub

    Private Sub VerifierPeriode()
        StopAnnulation()
        ' The boolean returned by VerifierCreance for the selected period becomes the VerifOK
        ' value.
        _VerifOK = modFonctions.VerifierCreance(CInt(cboPeriode.Value), 0)
        StopTraitement()
    End Sub

#End Region 'FIN EVENEMENTS
End Class
