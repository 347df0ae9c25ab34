''' <summary>
''' Saisie multiple de remises d'ordre (frmSaisieMultiple). Absent du code livré : seuls les membres
''' que frmSaisieMultiple lit sont écrits ; la saisie elle-même n'est pas faite, aucune créance n'est modifiée.
''' </summary>
Public Class frmMultiRO
    Inherits VELRELIA.Forms.PopupTS

    Public lstCreance As String = ""
    Public Periode_Id As Integer = -1
    Public lstCreanceModifiee As String = ""
    Friend WithEvents lblPeriode As New System.Windows.Forms.Label With {.Text = "Période : ", .AutoSize = True}

    Public Sub New()
        MyBase.New()
        Me.Text = "Saisie multiple de remises d'ordre"
        Me.Controls.Add(lblPeriode)
    End Sub
End Class
