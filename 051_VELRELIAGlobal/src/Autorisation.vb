' Decides what the signed-in user may do and applies those decisions to WinForms and Infragistics
' UI elements. Every check first lets user ids -99 and 1 through unconditionally. Otherwise it
' reads Variables.ListDroits, keyed by Droit, so that dictionary must be filled before any call.
' The UI helpers enable, grey out or mask a control, toolbar tool or tab page, and can show the
' shared access-denied message. Other helpers return comma-separated lists of establishments and
' record kinds, and two of them query Variables.BDD directly, showing its error message on
' failure.
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl

Public Class Autorisation

    ''' <summary>Classe des comptes proposés par défaut (4 : comptes client, du donateur).</summary>
    Public Enum Filtre
        Donat = 4
    End Enum

    ''' <summary>
    ''' Shared by every method that reports a refusal; only the key "Droit.MsgBoxAcces" is read
    ''' here.
    ''' </summary>
    Private Shared rmMessage As System.Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Message_Global", GetType(Ressources.Ressources).Assembly)

#Region "Public Shared Function"

#Region "TypeAcces"

    Public Shared Function TypeAcces(ByVal Droit As [Global].Droit) As TypeAcces

        Return TypeAcces(Droit, False)

    End Function

    Public Shared Function TypeAcces(ByVal Droit As [Global].Droit, ByVal ShowMessage As Boolean) As TypeAcces

        ' A Droit that is missing from ListDroits is handled the same way as one stored with
        ' AucunAcces.
        If Variables.User_Id = -99 OrElse Variables.User_Id = 1 Then
            Return [Global].TypeAcces.AccesTotal
        End If

        ' Check if the user have a correct access
        If Variables.ListDroits.ContainsKey(Droit) = False _
                OrElse Variables.ListDroits.Item(Droit).TypeAcces = [Global].TypeAcces.AucunAcces Then

            If ShowMessage = True Then
                MessageBox.Show(rmMessage.GetString("Droit.MsgBoxAcces"), Application.ProductName, MessageBoxButtons.OK)
            End If
            Return [Global].TypeAcces.AucunAcces
        End If

        ' The stored access level is returned unchanged, so callers can tell read-only access
        ' apart from Modif access.
        Return CType(Variables.ListDroits(Droit).TypeAcces, TypeAcces)

    End Function

    Public Shared Function AccesControl(ByVal Droit As [Global].Droit, ByRef ctrl As Object) As Boolean

        Return AccesControl(Droit, ctrl, False)

    End Function

    ''' <summary>
    ''' Stricter than TypeAcces: only the Modif level enables the control, so a read-only right
    ''' disables it. ctrl is late-bound, so any object exposing Enabled is accepted.
    ''' </summary>
    Public Shared Function AccesControl(ByVal Droit As [Global].Droit, ByRef ctrl As Object, ByVal ShowMessage As Boolean) As Boolean

        If Variables.User_Id = -99 OrElse Variables.User_Id = 1 Then

            ctrl.Enabled = True
            Return True

        Else

            If Variables.ListDroits.ContainsKey(Droit) = True AndAlso _
                Variables.ListDroits.Item(Droit).TypeAcces = [Global].TypeAcces.Modif Then

                ctrl.Enabled = True

                Return True

            Else

                ctrl.Enabled = False

                If ShowMessage = True Then
                    MessageBox.Show(rmMessage.GetString("Droit.MsgBoxAcces"), Application.ProductName, MessageBoxButtons.OK)
                End If
                Return False

            End If

        End If

    End Function

    ''' <summary>
    ''' A refused tool is not disabled. It stays clickable but is greyed and shows lock images, so
    ''' the click handler must still test the Boolean result. The message is shown by default,
    ''' unlike the other helpers.
    ''' </summary>
    Public Shared Function AccesMenu(ByVal Droit As [Global].Droit, ByRef Menu As ToolBase, Optional ByVal ShowMessage As Boolean = True) As Boolean

        Dim HasAcces As Boolean

        ' Never assigned, so it keeps the default Color value; writing it back clears the gray set
        ' by the refused branch.
        Dim HasEnableColor As Color

        If Variables.User_Id = -99 OrElse Variables.User_Id = 1 Then
            Menu.SharedProps.Enabled = True
            CType(Menu.SharedProps, ToolPropsBase).AppearancesLarge.Appearance.ForeColor = HasEnableColor
            CType(Menu.SharedProps, ToolPropsBase).AppearancesSmall.Appearance.ForeColor = HasEnableColor
            CType(Menu.SharedProps, ToolPropsBase).AppearancesSmall.AppearanceOnMenu.Image = Nothing
            CType(Menu.SharedProps, ToolPropsBase).AppearancesLarge.AppearanceOnToolbar.Image = Nothing
            Return True
        End If


        ' A sub-right such as Self_Edition counts only if its parent module right (Self here) is
        ' also present in ListDroits. Only the key's presence is checked for the parent, not its
        ' level.
        HasAcces = Variables.ListDroits.ContainsKey(Droit)

        Select Case Droit

            Case Droit.Self_Historique, Droit.Self_Edition, Droit.Self_Configuration
                HasAcces = If(Variables.ListDroits.ContainsKey([Global].Droit.Self) AndAlso HasAcces, True, False)

            Case Droit.Aide_Historique, Droit.Aide_Edition, Droit.Aide_Configuration
                HasAcces = If(Variables.ListDroits.ContainsKey([Global].Droit.Aide) AndAlso HasAcces, True, False)

            Case [Global].Droit.Cafeteria_Historique, Droit.Cafeteria_Edition, Droit.Cafeteria_Configuration
                HasAcces = If(Variables.ListDroits.ContainsKey([Global].Droit.Cafeteria) AndAlso HasAcces, True, False)

            Case Droit.Reservation_Historique, Droit.Reservation_Edition, Droit.Reservation_Configuration
                HasAcces = If(Variables.ListDroits.ContainsKey([Global].Droit.Reservation) AndAlso HasAcces, True, False)

            Case Droit.Retard_Historique, Droit.Retard_Edition, Droit.Retard_Configuration
                HasAcces = If(Variables.ListDroits.ContainsKey([Global].Droit.Retard) AndAlso HasAcces, True, False)

            Case Droit.Acces_Historique, Droit.Acces_Edition, Droit.Acces_Configuration
                HasAcces = If(Variables.ListDroits.ContainsKey([Global].Droit.Acces) AndAlso HasAcces, True, False)

            Case Droit.GestClef_Edition, Droit.GestClef_Historique, Droit.GestClef_Configuration
                HasAcces = If(Variables.ListDroits.ContainsKey([Global].Droit.GestClef) AndAlso HasAcces, True, False)

            Case Droit.Photocopie_Historique, Droit.Photocopie_Edition, Droit.Photocopie_Configuration
                HasAcces = If(Variables.ListDroits.ContainsKey([Global].Droit.Photocopie) AndAlso HasAcces, True, False)

            Case Droit.Sondage_Historique, Droit.Sondage_Edition, Droit.Sondage_Configuration
                HasAcces = If(Variables.ListDroits.ContainsKey([Global].Droit.Sondage) AndAlso HasAcces, True, False)

        End Select

        ' Item(Droit) cannot fail here because HasAcces is only True when the key exists; AndAlso
        ' skips the lookup otherwise.
        If HasAcces = True AndAlso Variables.ListDroits.Item(Droit).TypeAcces <> [Global].TypeAcces.AucunAcces Then

            Menu.SharedProps.Enabled = True
            CType(Menu.SharedProps, ToolPropsBase).AppearancesLarge.Appearance.ForeColor = HasEnableColor
            CType(Menu.SharedProps, ToolPropsBase).AppearancesSmall.Appearance.ForeColor = HasEnableColor
            CType(Menu.SharedProps, ToolPropsBase).AppearancesSmall.AppearanceOnMenu.Image = Nothing
            CType(Menu.SharedProps, ToolPropsBase).AppearancesLarge.AppearanceOnToolbar.Image = Nothing
            Return True

        Else

            Menu.SharedProps.Enabled = True
            CType(Menu.SharedProps, ToolPropsBase).AppearancesLarge.Appearance.ForeColor = Color.Gray
            CType(Menu.SharedProps, ToolPropsBase).AppearancesSmall.Appearance.ForeColor = Color.Gray
            CType(Menu.SharedProps, ToolPropsBase).AppearancesSmall.AppearanceOnMenu.Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.lock_ctrl.png")
            CType(Menu.SharedProps, ToolPropsBase).AppearancesLarge.AppearanceOnToolbar.Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.locked3.png")
            If ShowMessage = True Then
                MessageBox.Show(rmMessage.GetString("Droit.MsgBoxAcces"), Application.ProductName, MessageBoxButtons.OK)
            End If
            Return False

        End If

    End Function

    ''' <summary>
    ''' Lays a full-page red label over the tab page when access is refused, instead of disabling
    ''' the tab. The label is found by name so repeated calls reuse it rather than stacking new
    ''' ones.
    ''' </summary>
    Public Shared Function AccesTab(ByVal Droit As [Global].Droit, ByRef Tab As UltraTab) As Boolean

        Dim LblInterdit As Label = Nothing
        ' The search covers only direct children of the tab page, which matches where the label is
        ' added below.
        Dim ArrCtrl As Control() = Tab.TabPage.Controls.Find("lblInterdit", False)

        If ArrCtrl.Length = 0 Then

            LblInterdit = New Label
            Tab.TabPage.Controls.Add(LblInterdit)
            LblInterdit.Name = "lblInterdit"
            LblInterdit.ForeColor = Color.Red
            LblInterdit.TextAlign = ContentAlignment.MiddleCenter
            LblInterdit.Text = "Vous n'avez pas accès à cette fonction"

        Else

            LblInterdit = CType(ArrCtrl(0), Label)

        End If

        ' Size and front order are reapplied on every call so the overlay still covers the page if
        ' the page was resized or controls were added since the last call.
        LblInterdit.AutoSize = False
        LblInterdit.Size = Tab.TabPage.Size
        LblInterdit.Location = New Point(0, 0)
        LblInterdit.BringToFront()

        If Variables.User_Id = -99 OrElse Variables.User_Id = 1 OrElse _
            (Variables.ListDroits.ContainsKey(Droit) AndAlso Variables.ListDroits.Item(Droit).TypeAcces <> [Global].TypeAcces.AucunAcces) Then
            LblInterdit.Visible = False
            Return True
        Else

            LblInterdit.Visible = True
            Return False
        End If

    End Function

#End Region

    ''' <summary>
    ''' For the bypass users, every key of ListEtabConfig is joined, e.g. keys 1, 3, 5 give "1,3,5",
    ''' and no keys give "". Other users get the string stored in the Particularite of the
    ''' Etablissements_Autorises_Affichage right.
    ''' </summary>
    Public Shared Function GetListEtab() As String

        If Variables.User_Id = -99 OrElse Variables.User_Id = 1 Then

            Dim s As String = ""
            Dim Etab_Id As Integer

            For Each Etab_Id In Variables.ListEtabConfig.Keys

                If s <> "" Then s &= ","
                s &= Etab_Id.ToString

            Next

            Return s

        Else

            Return Variables.ListDroits.Item(Droit.Etablissements_Autorises_Affichage).Particularite

        End If

    End Function

    ''' <summary>
    ''' Builds two comma lists of Eleve_Commensal values, one for permitted kinds and one for
    ''' refused kinds, and returns the refused list when AucunAcces is True. Example: Fiches_Eleves
    ''' granted, Fiches_Commensaux refused, UseStagiaire false gives permitted "Eleve" and refused
    ''' "Stagiaire,Commensal" (as the ToString of each value).
    ''' </summary>
    Public Shared Function GetListElecom(Optional ByVal AucunAcces As Boolean = False) As String

        Dim AccesListElecom As String = ""
        Dim AucunAccesListElecom As String = ""

        If Variables.User_Id = -99 OrElse Variables.User_Id = 1 Then

            AccesListElecom = Eleve_Commensal.Eleve.ToString & "," & _
                            Eleve_Commensal.Commensal.ToString

            ' The UseStagiaire parameter decides whether Stagiaire counts as permitted or refused,
            ' even for the bypass users.
            If CType(Variables.ListParametre("UseStagiaire").Parametre_Valeur, Boolean) = True Then

                AccesListElecom &= IIf(AccesListElecom = "", "", ",")
                AccesListElecom &= Eleve_Commensal.Stagiaire.ToString

            Else

                AucunAccesListElecom &= IIf(AucunAccesListElecom = "", "", ",")
                AucunAccesListElecom &= Eleve_Commensal.Stagiaire.ToString

            End If

        Else

            If Autorisation.TypeAcces(Droit.Fiches_Eleves) <> [Global].TypeAcces.AucunAcces Then

                AccesListElecom = Eleve_Commensal.Eleve.ToString

                If CType(Variables.ListParametre("UseStagiaire").Parametre_Valeur, Boolean) = True Then

                    AccesListElecom &= IIf(AccesListElecom = "", "", ",")
                    AccesListElecom &= Eleve_Commensal.Stagiaire.ToString

                Else

                    AucunAccesListElecom &= IIf(AucunAccesListElecom = "", "", ",")
                    AucunAccesListElecom &= Eleve_Commensal.Stagiaire.ToString

                End If

            Else

                ' Without Fiches_Eleves, Stagiaire is refused too, whatever UseStagiaire says.
                AucunAccesListElecom = Eleve_Commensal.Eleve.ToString
                AucunAccesListElecom &= "," & Eleve_Commensal.Stagiaire.ToString

            End If

            If Autorisation.TypeAcces(Droit.Fiches_Commensaux) <> [Global].TypeAcces.AucunAcces Then

                AccesListElecom &= IIf(AccesListElecom = "", "", ",")
                AccesListElecom &= Eleve_Commensal.Commensal.ToString

            Else

                AucunAccesListElecom &= IIf(AucunAccesListElecom = "", "", ",")
                AucunAccesListElecom &= Eleve_Commensal.Commensal.ToString

            End If

            ' If both rights are refused, the permitted list falls back to every kind rather than
            ' staying empty, while the refused list keeps all of them as well.
            If AccesListElecom = "" Then

                AccesListElecom = Eleve_Commensal.Eleve.ToString & "," & _
                                Eleve_Commensal.Commensal.ToString

                If CType(Variables.ListParametre("UseStagiaire").Parametre_Valeur, Boolean) = True Then

                    AccesListElecom &= IIf(AccesListElecom = "", "", ",")
                    AccesListElecom &= Eleve_Commensal.Stagiaire.ToString

                End If

            End If

        End If

        If AucunAcces = True Then

            Return AucunAccesListElecom

        End If

        Return AccesListElecom

    End Function

    ''' <summary>
    ''' Compares the number of rows in TSF_Etab with the number of configured establishments; equal
    ''' counts mean the user sees them all. A failed query shows the database error and answers
    ''' False.
    ''' </summary>
    Public Shared Function HasAccessAllEtab() As Boolean

        ' If user_id = superviseur
        If Variables.User_Id = -99 OrElse Variables.User_Id = 1 Then
            Return True
        End If

        ' Init
        Dim dsNbEtab As New DataSet

        ' Determine the number of establishments
        If Variables.BDD.ExecuteSelect("SELECT COUNT(Etab_Id) AS iNbEtab " & _
                                       "FROM TSF_Etab", "NbEtab", dsNbEtab) = False Then

            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False

        End If

        ' The count comes back as an Object and is compared late-bound with an Integer, so a zero
        ' count matches an empty ListEtabConfig.
        Return dsNbEtab.Tables("NbEtab").Rows.Count > 0 AndAlso dsNbEtab.Tables("NbEtab").Rows(0).Item("iNbEtab") = Variables.ListEtabConfig.Keys.Count

    End Function

    ' Paramètre Etab_Id
    ' Retourne true si en droit validé
    Public Shared Function IsEtabAutorised(ByVal Etab_Id As Integer) As Boolean

        Dim ListEtab As String = Autorisation.GetListEtab()

        ' Le test ajout une "," a la fin pour avoir un séparateur équivalent pour le dernier éléménmte
        Return ((ListEtab & ",").IndexOf(Etab_Id.ToString & ",") <> -1)

    End Function

    ''' <summary>
    ''' Membership in the Administrateurs group is read from TSF_UsersInGroupe on each call, not
    ''' from ListDroits. A failed query shows the error and answers False.
    ''' </summary>
    Public Shared Function IsInGroupeUserAdmin() As Boolean

        ' If user_id = superviseur
        If Variables.User_Id = -99 OrElse Variables.User_Id = 1 Then
            Return True
        End If

        Dim req As String = ""
        Dim ds As New DataSet

        req = " SELECT GroupeUser_Id "
        req &= " FROM TSF_UsersInGroupe "
        ' Both values are concatenated into the SQL text; the user id and the group value are
        ' numeric, so no quoting is used.
        req &= " WHERE User_Id = " & Variables.User_Id
        req &= "   AND GroupeUser_Id = " & [Global].GroupeUser.Administrateurs

        If Variables.BDD.ExecuteSelect(req, "GroupeUserAdmin", ds) = False Then

            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False

        End If

        Return (ds.Tables("GroupeUserAdmin").Rows.Count > 0)

    End Function

#End Region

End Class
