' Moves one division record to another establishment. The caller sets Division_Id before showing
' the dialog, and loading fills the establishment combo and passes the OK button to the
' write-right check. OK then runs one UPDATE on TSF_Division that sets Etab_Id to the chosen combo
' value for that id. The dialog closes with DialogResult.OK whatever the outcome; a failure is
' only reported in a message box.
Option Explicit On 

Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.ControlsLook

Public Class frmDivisionChanger
    '********************************************************************************
    '*  Formulaire de déplacement d'un divison d'un établissement vers un autre
    '********************************************************************************

    '--------------------------------------------------------------------------------
    '   Appel du fomulaire
    '--------------------------------------------------------------------------------
#Region "Propriétés locales pour les paramètres"
    Private _Division_Id As Integer
    ''' <summary>
    ''' Must be set before OK is clicked; left at its default of 0, the UPDATE targets Division_Id =
    ''' 0.
    ''' </summary>
    Public Property Division_Id() As Integer
        Get
            Return (_Division_Id)
        End Get
        Set(ByVal Value As Integer)
            _Division_Id = Value
        End Set
    End Property
#End Region

#Region "Chargement du formulaire"
    Private Sub frmDivisionChanger_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.cboEtab.Init()

        VELRELIA.Global.Autorisation.AccesControl(CInt(Droit.Ecriture), Me.cmdOk)
    End Sub
#End Region

#Region "Validation de la fiche"
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Me.UpdateDivision()

        ' UpdateDivision returns no status, so OK is reported to the caller even after a database
        ' error.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
#End Region

#Region "Mise à jour de la table TSF_Division"
    Private Sub UpdateDivision()
        Dim MsgErr As String
        Dim strSQL As String

        ' The hourglass is reset to the normal cursor at the end of both paths.
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)

        strSQL = "UPDATE TSF_Division "
        strSQL = strSQL & "SET "

        ' Example: with establishment 3 and Division_Id 12, the text becomes "UPDATE TSF_Division
        ' SET Etab_Id = 3 WHERE Division_Id = 12 ".
        strSQL = strSQL & "Etab_Id = " & Me.cboEtab.Value & " "

        strSQL = strSQL & "WHERE Division_Id = " & Me._Division_Id & " "

        If Not Variables.BDD.ExecuteUpdate(strSQL) Then
            MsgErr = Variables.BDD.ErrorMessage
            MessageBox.Show(MsgErr, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Normal)
    End Sub
#End Region

End Class
