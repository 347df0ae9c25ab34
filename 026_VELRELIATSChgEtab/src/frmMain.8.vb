' Moves a person's balance from one establishment to another as journal entries, prints the list
' of people matched between two establishments, and starts the application. TransfererSolde uses
' the sign of the balance to decide which side is debited. It draws a single piece number from the
' database and writes four entries under that number. Imprimer filters a copy of the grid data,
' writes it to an XML file and opens the report form on it. Main identifies the user and checks
' the establishment-change right. It then loads establishment and global data and runs frmMain,
' which it also stores in Variables.fMain. SaveDb saves the database at most once after a success.
Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsActif
Imports VELRELIA.Passe

Imports Infragistics.Win.UltraWinGrid
Imports Microsoft.Win32  'pour gestion CTRL + ALT + DEL
Imports System.IO
Imports VELRELIA.Config

Partial Public Class frmMain
    Inherits PopupTS

#Region "Delegates"
    Delegate Sub AfficherErreurCallBack(ByVal sMsg As String)
    Delegate Sub GererCocheFiltreCallBack()
#End Region
#Region "Déco fichier"

    Public Sub SetStatusMessage(ByVal Message As String)
        StatusBarTexte = Message
    End Sub
#End Region
#Region "Transfert de solde"
    ''' <summary>
    ''' A zero balance writes nothing and returns True. For a positive balance the source is the
    ''' debit side and the destination the credit side. For example, iSolde_Source = -150 swaps
    ''' them: the destination is debited and the source credited, each for Math.Abs = 150. Returns
    ''' False at the first failed step.
    ''' </summary>
    Private Function TransfererSolde(ByVal Hote_Source As Integer, ByVal HoteMode_Source As Integer, ByVal Cpt_Source As Integer, ByVal iSolde_Source As Integer, ByVal Hote_Dest As Integer, ByVal HoteMode_Dest As Integer, ByVal Cpt_Dest As Integer) As Boolean

        Dim Desc As String = "Virement dû à un changement d'établissement"
        Dim DteOpe As Date = Now

        Dim iCptNum As Integer = 0

        If iSolde_Source <> 0 Then
            Dim Hote_Debit As Integer
            Dim HoteMode_Debit As Integer
            Dim Cpt_Debit As Integer

            Dim Hote_Credit As Integer
            Dim HoteMode_Credit As Integer
            Dim Cpt_Credit As Integer

            If iSolde_Source > 0 Then
                Hote_Debit = Hote_Source
                HoteMode_Debit = HoteMode_Source
                Cpt_Debit = Cpt_Source

                Hote_Credit = Hote_Dest
                HoteMode_Credit = HoteMode_Dest
                Cpt_Credit = Cpt_Dest
            Else
                Hote_Debit = Hote_Dest
                HoteMode_Debit = HoteMode_Dest
                Cpt_Debit = Cpt_Dest

                Hote_Credit = Hote_Source
                HoteMode_Credit = HoteMode_Source
                Cpt_Credit = Cpt_Source
            End If

            Dim Ds As New DataSet


            ' One sequence value numbers the whole transfer, so all four entries share the same
            ' piece number. If this query fails, no entry is written.
            If Not BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", Ds, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' Reads the first column of the first row returned. Each insert below returns a count,
            ' and anything under 1 is treated as failure. The debit side gets a debit on Cpt_Debit
            ' and a matching credit with account 0. The credit side gets a debit with account 0
            ' and a credit on Cpt_Credit.
            iCptNum = CInt(Ds.Tables(0).Rows(0).Item(0))

            'Debit de X
            If Journal.InsertDebitJournal(Hote_Debit, iCptNum, Math.Abs(iSolde_Source), HoteMode_Debit, Acte.OD, Desc, DteOpe, Cpt_Debit, 31683, 0) < 1 Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            'Credit de Compte divers
            If Journal.InsertCreditJournal(Hote_Debit, iCptNum, Math.Abs(iSolde_Source), HoteMode_Debit, Acte.OD, Desc, DteOpe, 0, 31683, 0) < 1 Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            'Debit Compte Divers
            If Journal.InsertDebitJournal(Hote_Credit, iCptNum, Math.Abs(iSolde_Source), HoteMode_Credit, Acte.OD, Desc, DteOpe, 0, 31683, 0) < 1 Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            'Credit Y
            If Journal.InsertCreditJournal(Hote_Credit, iCptNum, Math.Abs(iSolde_Source), HoteMode_Credit, Acte.OD, Desc, DteOpe, Cpt_Credit, 31683, 0) < 1 Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End If

        Return True
    End Function
#End Region
#Region "Impression"
    ''' <summary>
    ''' With no condition field every grid row is printed. Otherwise only rows whose field equals
    ''' sValeurCondition are kept.
    ''' </summary>
    Private Sub Imprimer(ByVal sComplementTitre As String, Optional ByVal sChampCondition As String = "", Optional ByVal sValeurCondition As Object = Nothing)
        ' Works on a copy so that removing rows for the report leaves the grid's data source
        ' intact.
        Dim Ds As DataSet = CType(grdHote.DataSource, DataSet).Copy
        Dim iCodeEtat As Integer
        Dim sFichierXSD As String

        Dim sTitre As String = String.Empty

        iCodeEtat = 5500
        sFichierXSD = Variables.EditionDir & "\" & iCodeEtat.ToString & ".xml"


        sTitre = "Liste des personnes identifiées entre deux établissements distincts" & vbCrLf & sComplementTitre

        If sChampCondition.Length > 0 Then
            ' Iterates backwards so that RemoveAt does not shift rows that are still to be
            ' checked.
            For i As Integer = Ds.Tables(0).Rows.Count - 1 To 0 Step -1
                If Ds.Tables(0).Rows(i).Item(sChampCondition) <> sValeurCondition Then
                    Ds.Tables(0).Rows.RemoveAt(i)
                End If
            Next
        End If

        Try
            If File.Exists(sFichierXSD) Then File.Delete(sFichierXSD)
            ' Writes the schema together with the data into the file named after report code 5500
            ' in the edition directory.
            Ds.WriteXml(sFichierXSD, XmlWriteMode.WriteSchema)

            Dim Param As New Hashtable
            Param.Add("sEtabSource", cboEtabSource.Texte)
            Param.Add("sEtabDest", cboEtabDest.Texte)

            Dim frm As New VELRELIA.Crystal.frmCrystal
            ' The source establishment id, the title and the filter text go to the report; the two
            ' establishment names travel as parameters.
            frm.PrintEtat(iCodeEtat, CInt(cboEtabSource.Value), sTitre, filterHote.WhereValueToText, Param)
            frm.ShowDialog()

        Catch myerror As Exception
            MessageBox.Show(myerror.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub
#End Region
End Class

Module modMain

#Region "Declarations variables"
    ''' <summary>
    ''' Global message strings, loaded from the assembly that contains the Ressources type.
    ''' </summary>
    Private rmMessageGlobal As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSGlobal", System.Reflection.Assembly.GetAssembly(GetType(VELRELIA.Ressources.Ressources)))
    ''' <summary>
    ''' Set only after a successful save, so a failed save can be retried by a later call.
    ''' </summary>
    Private bSaveDBOk As Boolean = False
#End Region

#Region "Main"

    <STAThread()> Public Sub Main()
        InitGlobalConfigBasic()
        Variables.Trace = New VELRELIA.IO.FileRW(Application.StartupPath & "\LogChgEtab.txt")

        Application.EnableVisualStyles()

        'Pour gestion CTRL + ALT + DEL
        Dim args As String()
        args = Environment.GetCommandLineArgs()

        ' args(0) is the program path. args(1) is taken as the user id only if it is numeric, and
        ' args(2), when present, as the user name.
        If args.Length > 1 Then
            If IsNumeric(args(1)) = True Then
                Variables.User_Id = CInt(args(1))
                If args.Length > 2 Then Variables.User_Nom = args(2)
            End If
        End If


        ' No id from the command line falls back to GetUser; a result of 0 still ends the program.
        If Variables.User_Id = 0 Then
            Variables.User_Id = GetUser(Variables.ConfigTS)
            If Variables.User_Id = 0 Then
                Application.Exit()
                Exit Sub
            End If
        End If

        InitGlobalDroit()
        ' Any access level other than full access to the establishment-change right ends the
        ' program.
        If Autorisation.TypeAcces(Droit.ChangementEtab, False) <> TypeAcces.Acces_Total Then
            MessageBox.Show(rmMessageGlobal.GetString("Droit.MsgBoxAcces"), Application.ProductName, MessageBoxButtons.OK)
            Application.Exit()
            Exit Sub
        End If

        InitEtab(True)

        If Not InitGlobalData("TSChgEtab") Then
            Application.Exit()
            Exit Sub
        End If

        Application.EnableVisualStyles()
        Application.DoEvents()

        Dim fMain As New frmMain
        ' Stored before Application.Run so the form is reachable through Variables while the
        ' message loop runs.
        Variables.fMain = fMain
        Application.Run(fMain)

    End Sub

#End Region

    Public Sub SaveDb()
        If bSaveDBOk Then Exit Sub

        Try
            Application.DoEvents()
            [Global].DataBase.SaveBDDDansTemp(Nothing)
            bSaveDBOk = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
End Module
