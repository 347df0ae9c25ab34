' Starts the Windows Forms application, resets the coin changer and validator globals, and checks
' a network share for a newer build of the program. Updating takes two stages. First,
' IsNewValidVersion compares a version number read from a local file with one read from the share,
' and if the user agrees, GetNewVerif writes a batch file that copies only the executable and
' restarts it with --silence. In that silent run IsNewValidVersion returns the build folder
' instead of asking. MiseAJour then writes and launches a second batch that copies the libraries,
' the version file and any missing data files, and restarts normally.
Option Strict Off
Option Explicit On
Imports System.Windows.Forms
Imports System.IO


Module modMain


    Public Const FILE_BIOM As String = "incbnoms.gf"
    Public Const FILE_LOG_DAP As String = "LogDAP.txt"

    Public Const FILE_CONFIG As String = "Verif2.cfg"

    ''' <summary>
    ''' Root of the update share. Each build path is formed by appending the folder read from the
    ''' share's version file directly to this string.
    ''' </summary>
    Private Const REPERTOIRE_RESEAU As String = "\\192.168.0.8\partage\Echanges\SAV_V3_DERNIERE_VERSION"

    ''' <summary>
    ''' Holds six entries. InitialiseMonnayeur replaces them according to TypeDevice, and restores
    ''' these same values for every device type except the two special-cased ones.
    ''' </summary>
    Public PIECES_FANTOMES() As Integer = {5, 7, 5, 5, 5, 5}
    Public PIECE_ACCEPTE() As Integer = {5, 10, 20, 50, 100, 200}

    ''' <summary>
    ''' InitialiseMonnayeur reads this value, so it must be set before that call.
    ''' </summary>
    Public TypeDevice As TypeMonnayeur = TypeMonnayeur.CoincoGuardian6000

    Public listMessages As Queue(Of String) = New Queue(Of String)

    Public Sub Main()
        ' Visual styles must be enabled before any form is created. Run then blocks until the main
        ' form closes.
        System.Windows.Forms.Application.EnableVisualStyles()
        System.Windows.Forms.Application.Run(frmMain)
    End Sub

    Public Sub InitialiseMonnayeur()

        ' Global Changer Variables
        CoinCredit = 0#
        BillCredit = 0#
        EscrowCredit = 0#
        PayoutCoin = 0#
        CoinCreditInt = 0
        BillCreditInt = 0
        EscrowCreditInt = 0
        PayoutCoinInt = 0
        CoinTypeCount = 0
        NoteTypeCount = 0
        CashBoxInt = 0
        ChangerError = False
        DeviceEnabled = False

        PayoutComplet = False
        ChangerBusyValue = False
        ChangerPayoutBusyValue = False
        ChangerInhibitedValue = False
        ProcessingCallBack = False
        Scrolling = False
        ApplicationClosing = False
        ChangerClosing = False
        EscrowPressed = False
        ManualFill = False

        ' Global Validator Variables
        ValidatorClosing = False
        StackerFull = False
        ValidatorBusyValue = False
        ValidatorInhibitedValue = False
        ValidatorEnabled = False
        Stacking = False

        ' Zero handles mean no device connection is open yet.
        ChangerHandle = 0
        ValHandle = 0

        ' Two device types get 3 in every slot, and all others get the default values. Calling
        ' this again after switching TypeDevice therefore also undoes an earlier change.
        Select Case TypeDevice
            Case TypeMonnayeur.ComesteroRR6, TypeMonnayeur.NriC2
                PIECES_FANTOMES = New Integer() {3, 3, 3, 3, 3, 3}
            Case Else
                PIECES_FANTOMES = New Integer() {5, 7, 5, 5, 5, 5}
        End Select
    End Sub

    ''' <summary>
    ''' Pins the object just long enough to read its address as a 32-bit integer. Pinning throws
    ''' ArgumentException for objects with non-blittable content. That exception is swallowed, and
    ''' the function returns 0, its default value.
    ''' </summary>
    Public Function VarPtr(ByVal e As Object) As Integer
        Dim gc As System.Runtime.InteropServices.GCHandle
        Dim addr As System.IntPtr
        Try
            gc = System.Runtime.InteropServices.GCHandle.Alloc(e, System.Runtime.InteropServices.GCHandleType.Pinned)
            addr = gc.AddrOfPinnedObject()
            gc.Free()
            VarPtr = addr.ToInt32()
        Catch ex As ArgumentException
        End Try
    End Function

    ''' <summary>
    ''' Unlike VarPtr, allocates a normal unpinned handle and returns the handle's own value rather
    ''' than the object's address. An ArgumentException here also yields 0.
    ''' </summary>
    Public Function VarPtr2(ByVal e As Object) As Integer
        Try
            Dim gc As System.Runtime.InteropServices.GCHandle
            Dim handleIntPtr As System.IntPtr
            gc = System.Runtime.InteropServices.GCHandle.Alloc(e)
            handleIntPtr = System.Runtime.InteropServices.GCHandle.ToIntPtr(gc)
            gc.Free()
            VarPtr2 = handleIntPtr.ToInt32()
        Catch ex As ArgumentException
        End Try
    End Function

    ''' <summary>
    ''' Returns "maj" when the user accepted an update and the application is exiting. Returns the
    ''' build folder when a newer version exists and the command line contains --silence, and an
    ''' empty string otherwise. A file that fails to read leaves its version at 0: local 3 and share
    ''' 5 triggers an update, while an unreadable share file gives 0 and never does.
    ''' </summary>
    Private Function IsNewValidVersion() As String
        Dim lCurrent As Integer = 0
        Dim lDispo As Integer = 0
        Dim sDir As String = ""

        Dim fDispo As FileConfig = New FileConfig(System.Environment.CurrentDirectory + "\VersionVerif2.txt")
        If fDispo.Read() Then
            lCurrent = fDispo.Version
        End If

        Dim fReseau As FileConfig = New FileConfig(REPERTOIRE_RESEAU + "\VersionVerif2.txt")
        If fReseau.Read() Then
            lDispo = fReseau.Version
            sDir = fReseau.Path
        End If
        If lCurrent < lDispo Then
            ' IndexOf searches the whole command-line text, so --silence is detected anywhere,
            ' even inside a longer argument.
            If System.Environment.CommandLine.IndexOf("--silence") = -1 Then
                If MessageBox.Show("Une nouvelle version de Verif2 est disponible." + vbCrLf + vbCrLf + "Voulez-vous l'installer maintenant ?", System.Windows.Forms.Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ' The batch launched here replaces only the executable. Because the version
                    ' file isn't copied, the restarted program still sees an older version and
                    ' takes the silent branch.
                    GetNewVerif(sDir)
                    System.Windows.Forms.Application.Exit()
                    Return "maj"
                Else
                    Return ""
                End If
            Else
                Return sDir
            End If
        End If

        Return ""
    End Function

    ''' <summary>
    ''' Returns True when an install batch was started or the user accepted the first stage. Returns
    ''' False for a missing or empty share, no newer version, a declined prompt, or any exception,
    ''' which the empty Catch swallows.
    ''' </summary>
    Private Function MiseAJour() As Boolean
        Try
            If System.IO.Directory.Exists(REPERTOIRE_RESEAU) Then
                If System.IO.Directory.GetDirectories(REPERTOIRE_RESEAU).Length = 0 Then
                    Return False
                Else
                    Dim sNew As String = IsNewValidVersion()
                    If sNew = "maj" Then
                        Return True
                    End If

                    If sNew <> "" Then
                        ' sNew is appended without a separator, so the folder named in the share
                        ' file must begin with a backslash.
                        Dim sRep As String = REPERTOIRE_RESEAU + sNew

                        If IO.File.Exists(Environment.CurrentDirectory + "\Install.bat") Then
                            IO.File.Delete(Environment.CurrentDirectory + "\Install.bat")
                        End If
                        Dim sWriter As New StreamWriter(Environment.CurrentDirectory + "\Install.bat")

                        Dim source As String = "XCOPY """ + sRep
                        ' /Y skips overwrite prompts, /R overwrites read-only files and /H
                        ' includes hidden and system files.
                        Dim dest As String = " """ + Environment.CurrentDirectory & """ /Y /R /H"

                        sWriter.WriteLine("echo off")
                        sWriter.WriteLine("echo Installation de la derniere version")

                        sWriter.WriteLine(source & "\Affichage.dll""" & dest)
                        sWriter.WriteLine(source & "\CAD30.dll""" & dest)
                        sWriter.WriteLine(source & "\cai_mdb_w32.dll""" & dest)
                        sWriter.WriteLine(source & "\Config.dll""" & dest)
                        sWriter.WriteLine(source & "\Conversion.dll""" & dest)
                        sWriter.WriteLine(source & "\DataBase.dll""" & dest)
                        sWriter.WriteLine(source & "\DateTime.dll""" & dest)
                        sWriter.WriteLine(source & "\DesktopInstaller.dat""" & dest)
                        sWriter.WriteLine(source & "\DriverPIC.dll""" & dest)
                        sWriter.WriteLine(source & "\Environnement.dll""" & dest)
                        sWriter.WriteLine(source & "\Global.dll""" & dest)
                        sWriter.WriteLine(source & "\GridPIC.dll""" & dest)
                        sWriter.WriteLine(source & "\ICSharpCode.SharpZipLib.dll""" & dest)
                        sWriter.WriteLine(source & "\Infragistics2.Shared.v7.1.dll""" & dest)
                        sWriter.WriteLine(source & "\Infragistics2.Win.UltraWinGrid.v7.1.dll""" & dest)
                        sWriter.WriteLine(source & "\Infragistics2.Win.v7.1.dll""" & dest)
                        sWriter.WriteLine(source & "\IO.dll""" & dest)
                        sWriter.WriteLine(source & "\LecteurPortable.dll""" & dest)
                        sWriter.WriteLine(source & "\Mono.Security.dll""" & dest)
                        sWriter.WriteLine(source & "\Npgsql.dll""" & dest)
                        sWriter.WriteLine(source & "\OpenNETCF.Desktop.Communication.dll""" & dest)
                        sWriter.WriteLine(source & "\Passe.dll""" & dest)
                        sWriter.WriteLine(source & "\PDA.dll""" & dest)
                        sWriter.WriteLine(source & "\Port.dll""" & dest)
                        sWriter.WriteLine(source & "\Ressources.dll""" & dest)

                        sWriter.WriteLine("XCOPY ""\\192.168.0.8\partage\Echanges\SAV_V3_DERNIERE_VERSION\VersionVerif2.txt""" & dest)
                        sWriter.WriteLine("XCOPY ""\\192.168.0.8\partage\Echanges\SAV_V3_DERNIERE_VERSION\rapi.dll""" & dest)
                        sWriter.WriteLine("XCOPY ""\\192.168.0.8\partage\Echanges\SAV_V3_DERNIERE_VERSION\ceutil.dll""" & dest)
                        Dim info As DirectoryInfo
                        Dim name As String

                        ' The installer copy is named after the parent of the build folder. For
                        ' example, "\V5\bin" gives parent "V5" and the file InstallPda_V5.exe.
                        info = System.IO.Directory.GetParent(sNew)
                        name = info.Name

                        sWriter.WriteLine("COPY """ & sRep + "\InstallPda.exe"" """ & Environment.CurrentDirectory + "\InstallPda_" + name + ".exe""")

                        sWriter.WriteLine(source & "\Verif2.exe""" & dest)
                        ' These files are copied only when absent locally, so existing
                        ' configuration and data files survive an update.
                        If Not File.Exists(Environment.CurrentDirectory + "\Verif2.cfg") Then
                            sWriter.WriteLine("XCOPY ""\\192.168.0.8\partage\Echanges\SAV_V3_DERNIERE_VERSION\Verif2.cfg""" & dest)
                        End If

                        If Not File.Exists(Environment.CurrentDirectory + "\TSPda.xml") Then
                            sWriter.WriteLine("XCOPY ""\\192.168.0.8\partage\Echanges\SAV_V3_DERNIERE_VERSION\TSPda.xml""" & dest)
                        End If
                        If Not File.Exists(Environment.CurrentDirectory + "\incbnoms.gf") Then
                            sWriter.WriteLine("XCOPY ""\\192.168.0.8\partage\Echanges\SAV_V3_DERNIERE_VERSION\incbnoms.gf""" & dest)
                        End If

                        If Not File.Exists(Environment.CurrentDirectory + "\bdd_ts_pda.xml") Then
                            sWriter.WriteLine("XCOPY ""\\192.168.0.8\partage\Echanges\SAV_V3_DERNIERE_VERSION\bdd_ts_pda.xml""" & dest)
                        End If

                        sWriter.WriteLine("echo Installation terminee.")
                        sWriter.WriteLine("echo Redemarrage de Verif2")

                        ' This restart has no --silence. Since the version file was just copied,
                        ' local and share numbers now match and no further prompt appears.
                        sWriter.WriteLine("start " + Environment.CurrentDirectory + "\" + My.Application.Info.AssemblyName + ".exe")
                        sWriter.Flush()

                        sWriter.Close()

                        Dim sh = CreateObject("WScript.Shell")
                        System.Threading.Thread.Sleep(200)
                        ' The shell object runs the batch in its own process without waiting, so
                        ' this method returns while the copy continues.
                        sh.Run(Environment.CurrentDirectory + "\Install.bat")
                        sh = Nothing

                        Return True
                    End If
                End If

            End If
        Catch

        End Try
        Return False
    End Function

    ''' <summary>
    ''' sDir is the build folder read from the share's version file. Nothing is written if the share
    ''' is missing or has no subfolders.
    ''' </summary>
    Private Sub GetNewVerif(ByVal sDir As String)
        If System.IO.Directory.Exists(REPERTOIRE_RESEAU) Then
            If System.IO.Directory.GetDirectories(REPERTOIRE_RESEAU).Length = 0 Then
                Return
            End If

            Dim sRep As String = REPERTOIRE_RESEAU + sDir

            If IO.File.Exists(Environment.CurrentDirectory + "\Install.bat") Then
                IO.File.Delete(Environment.CurrentDirectory + "\Install.bat")
            End If
            Dim sWriter As New StreamWriter(Environment.CurrentDirectory + "\Install.bat")

            Dim source As String = "XCOPY """ + sRep
            Dim dest As String = " """ + Environment.CurrentDirectory & """ /Y /R /H"

            sWriter.WriteLine(source & "\Verif2.exe""" & dest)

            sWriter.WriteLine("start " + Environment.CurrentDirectory + "\" + My.Application.Info.AssemblyName + ".exe --silence")

            sWriter.Flush()
            sWriter.Close()

            Dim sh = CreateObject("WScript.Shell")
            System.Threading.Thread.Sleep(200)
            sh.Run(Environment.CurrentDirectory + "\Install.bat")
            sh = Nothing
        End If
    End Sub
End Module
