' Simulates how a student's remaining balance is built from a flat fee, with each aid a percentage
' of what is still owed after the earlier deductions. Every Actualiser_ handler recomputes one
' amount from the current field values and then calls the next handler, so any change ripples down
' the chain to Actualiser_ResteDu. The order runs through aid Z, aid A, aid B, RP, aid C and aid
' D. The next step can also run through the ValueChanged event on the amount just written. This
' gives the same result, because each step recomputes from scratch.
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Environnement
Imports VELRELIA.Forms
Imports Infragistics.Win.UltraWinToolTip

Public Class frmFormuleCalcul
    Inherits FormTS

    ''' <summary>
    ''' Builds the explanatory tooltips for two labels, inserting the currency symbol returned by
    ''' GetCurrencySymbol into each text.
    ''' </summary>
    Private Sub frmFormuleCalcul_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim defaultToolTipInfo As New UltraToolTipInfo
        ' The total is the sum of the amounts for each boarding status over the period, e.g. 120 +
        ' 65 = 185.
        defaultToolTipInfo.ToolTipText = "Exemple : Si l'élève a été DP pour 120 " & GetCurrencySymbol() & " puis INTERNE pour 65 " & GetCurrencySymbol() & " pendant cette période, ce total doit être égal à 185 " & GetCurrencySymbol()
        ToolTip.SetUltraToolTip(UltraLabel3, defaultToolTipInfo)

        defaultToolTipInfo = New UltraToolTipInfo
        ' A fee recall is entered as a negative value, so recalls of 20 and an order refund recall
        ' of 15 give -20 + 15 = -5.
        defaultToolTipInfo.ToolTipText = "Le rappel de forfait est ici négatif. Exemple : si un élève en a pour 20 " & GetCurrencySymbol() & " de rappels de forfait et 15 " & GetCurrencySymbol() & " de rappel de Remise d'Ordre, alors son total de rappel sera de -20 + 15 = -5"
        ToolTip.SetUltraToolTip(UltraLabel13, defaultToolTipInfo)
    End Sub

    ''' <summary>
    ''' Reveals the simulation panel and hides its button; nothing here reverses this.
    ''' </summary>
    Private Sub cmdSimulation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSimulation.Click
        pnlSimulation.Visible = True
        cmdSimulation.Visible = False
    End Sub

#Region " Actualisation des montants avec les Taux "

    ''' <summary>
    ''' First aid in the chain: a percentage of fee minus order refund, rounded to 2 decimals. With
    ''' a fee of 300, a refund of 50 and a rate of 40, the result is 250 * 40 / 100 = 100.
    ''' </summary>
    Private Sub Actualiser_AideZ(Optional ByVal sender As System.Object = Nothing, Optional ByVal e As System.EventArgs = Nothing) Handles mntRO.ValueChanged, mntForfait.ValueChanged, tauxAideZ.ValueChanged
        Dim restDuAvantAide As Double = mntForfait.Value - mntRO.Value
        Dim toolTipTaux As New UltraToolTipInfo

        ' When earlier deductions already cover the fee, the aid is forced to 0 so no aid becomes
        ' negative.
        If restDuAvantAide > 0 Then
            toolTipTaux.ToolTipText = "Taux appliqué sur les " & restDuAvantAide & " " & GetCurrencySymbol() & " restants"
            mntAideZ.Value = Arrondi(tauxAideZ.Value * restDuAvantAide / 100, 2)
        Else
            toolTipTaux.ToolTipText = "Reste dû nul avant application du taux"
            mntAideZ.Value = 0
        End If

        ' The rate field's tooltip shows the base the percentage was applied to.
        ToolTip.SetUltraToolTip(tauxAideZ, toolTipTaux)

        ' Passes the updated base on to the next aid in the sequence.
        Actualiser_AideA()
    End Sub

    ''' <summary>
    ''' Also deducts aid Z and the scholarship before applying the rate. Continuing the example with
    ''' a scholarship of 30 and a rate of 50: 300 - 50 - 100 - 30 = 120, giving an aid of 60.
    ''' </summary>
    Private Sub Actualiser_AideA(Optional ByVal sender As System.Object = Nothing, Optional ByVal e As System.EventArgs = Nothing) Handles mntBourse.ValueChanged, tauxAideA.ValueChanged, mntAideZ.ValueChanged
        Dim restDuAvantAide As Double = mntForfait.Value - mntRO.Value - mntAideZ.Value - mntBourse.Value
        Dim toolTipTaux As New UltraToolTipInfo

        If restDuAvantAide > 0 Then
            toolTipTaux.ToolTipText = "Taux appliqué sur les " & restDuAvantAide & " " & GetCurrencySymbol() & " restants"
            mntAideA.Value = Arrondi(tauxAideA.Value * restDuAvantAide / 100, 2)
        Else
            toolTipTaux.ToolTipText = "Reste dû nul avant application du taux"
            mntAideA.Value = 0
        End If

        ToolTip.SetUltraToolTip(tauxAideA, toolTipTaux)

        Actualiser_AideB()
    End Sub

    ''' <summary>
    ''' Adds aid A and the user-entered mntAidesAvantRP to the deductions; the latter is an input,
    ''' not computed.
    ''' </summary>
    Private Sub Actualiser_AideB(Optional ByVal sender As System.Object = Nothing, Optional ByVal e As System.EventArgs = Nothing) Handles mntAidesAvantRP.ValueChanged, mntAideA.ValueChanged, tauxAideB.ValueChanged
        Dim restDuAvantAide As Double = mntForfait.Value - mntRO.Value - mntAideZ.Value - mntBourse.Value - mntAideA.Value - mntAidesAvantRP.Value
        Dim toolTipTaux As New UltraToolTipInfo

        If restDuAvantAide > 0 Then
            toolTipTaux.ToolTipText = "Taux appliqué sur les " & restDuAvantAide & " " & GetCurrencySymbol() & " restants"
            mntAideB.Value = Arrondi(tauxAideB.Value * restDuAvantAide / 100, 2)
        Else
            toolTipTaux.ToolTipText = "Reste dû nul avant application du taux"
            mntAideB.Value = 0
        End If

        ToolTip.SetUltraToolTip(tauxAideB, toolTipTaux)

        Actualiser_RP()
    End Sub

    ''' <summary>
    ''' RP is a percentage of the balance left after aid B.
    ''' </summary>
    Private Sub Actualiser_RP(Optional ByVal sender As System.Object = Nothing, Optional ByVal e As System.EventArgs = Nothing) Handles mntAideB.ValueChanged, tauxRP.ValueChanged
        Dim restDuAvantAide As Double = mntForfait.Value - mntRO.Value - mntAideZ.Value - mntBourse.Value - mntAideA.Value - mntAidesAvantRP.Value - mntAideB.Value
        Dim toolTipTaux As New UltraToolTipInfo

        If restDuAvantAide > 0 Then
            toolTipTaux.ToolTipText = "Taux appliqué sur les " & restDuAvantAide & " " & GetCurrencySymbol() & " restants"
            mntRP.Value = Arrondi(tauxRP.Value * restDuAvantAide / 100, 2)
        Else
            toolTipTaux.ToolTipText = "Reste dû nul avant application du taux"
            mntRP.Value = 0
        End If

        ToolTip.SetUltraToolTip(tauxRP, toolTipTaux)

        Actualiser_AideC()
    End Sub

    ''' <summary>
    ''' Aid C is applied to what remains once RP is deducted.
    ''' </summary>
    Private Sub Actualiser_AideC(Optional ByVal sender As System.Object = Nothing, Optional ByVal e As System.EventArgs = Nothing) Handles mntRP.ValueChanged, tauxAideC.ValueChanged
        Dim restDuAvantAide As Double = mntForfait.Value - mntRO.Value - mntAideZ.Value - mntBourse.Value - mntAideA.Value - mntAidesAvantRP.Value - mntAideB.Value - mntRP.Value
        Dim toolTipTaux As New UltraToolTipInfo

        If restDuAvantAide > 0 Then
            toolTipTaux.ToolTipText = "Taux appliqué sur les " & restDuAvantAide & " " & GetCurrencySymbol() & " restants"
            mntAideC.Value = Arrondi(tauxAideC.Value * restDuAvantAide / 100, 2)
        Else
            toolTipTaux.ToolTipText = "Reste dû nul avant application du taux"
            mntAideC.Value = 0
        End If

        ToolTip.SetUltraToolTip(tauxAideC, toolTipTaux)

        Actualiser_AideD()
    End Sub

    ''' <summary>
    ''' Also deducts the user-entered mntAidesApresRP, then computes aid D on what is left.
    ''' </summary>
    Private Sub Actualiser_AideD(Optional ByVal sender As System.Object = Nothing, Optional ByVal e As System.EventArgs = Nothing) Handles tauxAideD.ValueChanged, mntAidesApresRP.ValueChanged, mntAideC.ValueChanged
        Dim restDuAvantAide As Double = mntForfait.Value - mntRO.Value - mntAideZ.Value - mntBourse.Value - mntAideA.Value - mntAidesAvantRP.Value - mntAideB.Value - mntRP.Value - mntAideC.Value - mntAidesApresRP.Value
        Dim toolTipTaux As New UltraToolTipInfo

        If restDuAvantAide > 0 Then
            toolTipTaux.ToolTipText = "Taux appliqué sur les " & restDuAvantAide & " " & GetCurrencySymbol() & " restants"
            mntAideD.Value = Arrondi(tauxAideD.Value * restDuAvantAide / 100, 2)
        Else
            toolTipTaux.ToolTipText = "Reste dû nul avant application du taux"
            mntAideD.Value = 0
        End If

        ToolTip.SetUltraToolTip(tauxAideD, toolTipTaux)

        Actualiser_ResteDu()
    End Sub

    ''' <summary>
    ''' Final balance: every deduction above plus recalls, receipts, direct debits, reallocations
    ''' and transfers is subtracted, and refunds are added back. Unlike the aid steps, there is no
    ''' floor at zero, so overpayment yields a negative balance. A negative recall of -5 raises the
    ''' balance by 5.
    ''' </summary>
    Private Sub Actualiser_ResteDu(Optional ByVal sender As System.Object = Nothing, Optional ByVal e As System.EventArgs = Nothing) Handles mntRemboursements.ValueChanged, mntTransferts.ValueChanged, mntReaffectations.ValueChanged, mntPrelevements.ValueChanged, mntEncaissements.ValueChanged, mntRappels.ValueChanged, mntAideD.ValueChanged
        mntResteDu.Value = mntForfait.Value
        mntResteDu.Value -= mntRO.Value
        mntResteDu.Value -= mntAideZ.Value
        mntResteDu.Value -= mntBourse.Value
        mntResteDu.Value -= mntAideA.Value
        mntResteDu.Value -= mntAidesAvantRP.Value
        mntResteDu.Value -= mntAideB.Value
        mntResteDu.Value -= mntRP.Value
        mntResteDu.Value -= mntAideC.Value
        mntResteDu.Value -= mntAidesApresRP.Value
        mntResteDu.Value -= mntAideD.Value
        mntResteDu.Value -= mntRappels.Value
        mntResteDu.Value -= mntEncaissements.Value
        mntResteDu.Value -= mntPrelevements.Value
        mntResteDu.Value -= mntReaffectations.Value
        mntResteDu.Value -= mntTransferts.Value
        mntResteDu.Value += mntRemboursements.Value
    End Sub

#End Region

    ''' <summary>
    ''' Toggling Visible off then on redisplays the form before giving it focus.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        Visible = False
        Visible = True
        Focus()
    End Sub

End Class
