' Assigns passwords to host records and prints them, for one of two targets picked by radio
' buttons: kiosk access or the internet payment space. Executing asks for confirmation, then runs
' the generation as a job in the FormTS processing window (fTS). The kiosk path counts and then
' updates TSF_Hote with the same conditions, built from the host filter or the user's
' establishments; the other path hands the filter to EspaceNum.Traitement. Printing is also an fTS
' job: kiosk letters or a password list are queried, saved with their schema to an XML file named
' after the report number, and shown in a Crystal report form. Job methods report through the
' private MsgBox overload, which moves the call onto the form's thread when needed.
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsActif
Imports VELRELIA.IO
Imports VELRELIA.Crystal
Imports VELRELIA.Global
Imports VELRELIA.Database
Imports VELRELIA.Ressources
Imports VELRELIA.Forms
Imports VELRELIA.DataClasses
Imports VELRELIA.Conversion
Imports VELRELIA.Config
Imports VELRELIA.Passe


Public Class frmMain
    Inherits PopupTS

#Region "Enumeration"

    ''' <summary>
    ''' Target chosen by the two option buttons; read and set through the Appli property.
    ''' </summary>
    Public Enum AppliTS
        Kiosk
        PaiementInternet
    End Enum
#End Region

#Region "Delegate"

    ''' <summary>
    ''' Has the same signature as the private MsgBox overload, so that method can call itself again
    ''' through Invoke on the form's thread.
    ''' </summary>
    Public Delegate Sub MsgBoxHandler(ByVal sMsg As String, ByVal ic As MessageBoxIcon)

#End Region

#Region "Variable"

    ''' <summary>
    ''' -1 means "not set". EditionKiosk uses the first of Hote_Id, Carte and ListCarte that is set,
    ''' and uses none of them when the filter applies.
    ''' </summary>
    Private _Hote_Id As Integer = -1
    Private _Carte As Integer = -1
    ''' <summary>
    ''' Comma-separated card numbers. EditionKiosk drops entries that do not parse as integers
    ''' before it puts them in an IN list.
    ''' </summary>
    Private _ListCarte As String = ""
    ''' <summary>
    ''' Gestion des messages d'information
    ''' </summary>
    ''' <remarks></remarks>
    Private rmMessageGlobal As New Resources.ResourceManager("VELRELIA.Ressources.Message_Global", _
                                                           GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Gives the display labels for host modes, keyed by the numeric mode value.
    ''' EditionListeMdpKiosk writes them into its SQL as quoted literals.
    ''' </summary>
    Private rmMode As New Resources.ResourceManager("VELRELIA.Ressources.Mode", _
                                                           GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Created in frmMain_Load. The generation and printing methods call StopTraitement on every
    ''' exit path, and call StopAnnulation just before the update or the report output.
    ''' </summary>
    Private WithEvents fTS As FormTS = Nothing
#End Region

#Region "Constructeur"

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#End Region

#Region "Property"

    ''' <summary>
    ''' Derived only from optEspaceNum: any other state reads as Kiosk. Setting any value other than
    ''' PaiementInternet checks the kiosk option.
    ''' </summary>
    Public Property Appli() As AppliTS
        Get
            If optEspaceNum.Checked Then
                Appli = AppliTS.PaiementInternet
            Else
                Appli = AppliTS.Kiosk
            End If
        End Get
        Set(ByVal Value As AppliTS)
            Select Case Value
                Case AppliTS.PaiementInternet
                    optEspaceNum.Checked = True
                Case Else
                    optKiosk.Checked = True
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Renseigne l'identifiant d'un hôte
    ''' </summary>
    Public Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
        Set(ByVal Value As Integer)
            _Hote_Id = Value
        End Set
    End Property

    ''' <summary>
    ''' Carte identifiant de l'hote a traité
    ''' </summary>
    Public Property Carte() As Integer
        Get
            Return _Carte
        End Get
        Set(ByVal Value As Integer)
            _Carte = Value
        End Set
    End Property

    ''' <summary>
    ''' Listes des cartes liste d'hote à traité
    ''' </summary>
    Public Property ListCarte() As String
        Get
            Return _ListCarte
        End Get
        Set(ByVal Value As String)
            _ListCarte = Value
        End Set
    End Property

#End Region

#Region "Traitement"

    ''' <summary>
    ''' Attribution d'un Login et d'un PWD pour l'espace numérique
    ''' </summary>
    Private Sub GenererLoginPwdPaiementInternet()

        ' The host filter is passed as-is. Only TraitementException is caught here, so any other
        ' error goes back to the fTS job that called this.
        With New VELRELIA.EspaceNum.Traitement
            .FiltreHote = filterHote.WhereValue
            Try
                .GenererLoginPwd(fTS)
            Catch ex As VELRELIA.EspaceNum.TraitementException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, ex.MsgBoxIcon)
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Génére les PWD pour l'acces au Kiosk
    ''' </summary>
    Private Sub GenererPwdKiosk()
        ' NbHote holds the count taken before the update. The final message uses it as the number
        ' of persons changed.
        Dim NbHote As Integer
        Dim sSql As String
        Dim DataSet As New DataSet
        'Vérifier que le Groupe utilisateur admin
        If Not Autorisation.IsInGroupeUserAdmin Then
            fTS.StopTraitement()
            MsgBox("Vos droits ne vous permettent pas de consulter les mots de passe.", MessageBoxIcon.Error)
            Exit Sub
        End If

        'Requete pour récupérer le nombre de personne qui sera modifié
        sSql = " SELECT COUNT(Hote_Id) FROM TSF_Hote "
        ' "WHERE true" lets every added condition begin with AND. The filter text is appended raw,
        ' so it must itself start with a conjunction.
        sSql += " WHERE true "
        If filterHote.WhereValue.Length <> 0 Then
            sSql &= filterHote.WhereValue
        Else
            ' Without a filter, the query is limited to the establishments the user is allowed to
            ' see.
            sSql &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        ' Unless overwriting is checked, only hosts with a null or empty password are counted and
        ' updated.
        If Not chkEcraserPwd.Checked Then
            sSql &= " AND (Hote_Pwd Is Null OR Hote_Pwd = '')"
        End If
        If Not BDD.ExecuteSelect(sSql, "NbHote", DataSet) Then
            fTS.StopTraitement()
            MsgBox(BDD.ErrorMessage, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' The count comes from the first cell of the single-row result.
        NbHote = Convert.ToInt(DataSet.Tables(0).Rows(0).Item(0))
        'Requete UPdate pour générer les PWD 
        sSql = "UPDATE TSF_Hote"
        ' The password is made in the database by GetValidePwd, then lowercased and cut to its
        ' first 5 characters.
        sSql += " SET Hote_Pwd = SubStr(Lower(GetValidePwd()), 1, 5)"
        sSql += " WHERE True "
        If filterHote.WhereValue.Length <> 0 Then
            sSql &= filterHote.WhereValue
        Else
            sSql &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        If Not chkEcraserPwd.Checked Then
            sSql &= " AND (Hote_Pwd Is Null OR Hote_Pwd = '')"
        End If
        'Exécuter la requete update
        fTS.StopAnnulation()
        If Not BDD.ExecuteUpdate(sSql) Then
            fTS.StopTraitement()
            MsgBox("Aucun mot de passe n'a pu être généré." & ControlChars.CrLf & BDD.ErrorMessage, MessageBoxIcon.Error)
            Exit Sub
        End If

        fTS.StopTraitement()

        Dim sMsg As String = "Opération terminée." & ControlChars.CrLf
        ' Example: a count of 0 gives "Aucune modification apportée.", 1 gives "1 personne
        ' modifiée.", and 37 gives "37 personnes modifiées." (read again from the dataset cell).
        Select Case NbHote
            Case 0
                sMsg &= "Aucune modification apportée."
            Case 1
                sMsg &= "1 personne modifiée."
            Case Else
                sMsg &= DataSet.Tables(0).Rows(0).Item(0) & " personnes modifiées."
        End Select
        MsgBox(sMsg, MessageBoxIcon.Asterisk)

    End Sub

#End Region

#Region "Global Method"

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Chargement des variables Globales
        If Not InitGlobal() Then
            System.Windows.Forms.Application.Exit()
            End
        End If

        Dim FilterDir As String = Variables.FilterDir & "\"
        ' The host filter control loads its definition from the filter directory, using the host
        ' filter's file name.
        filterHote.Fichier = FilterDir & CorrespondanceFiltre.Hote

        InitTriEdition()
        cboImprimante.Charger()

        ' fTS is created last. All buttons that start work depend on it.
        fTS = New FormTS
    End Sub

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        System.Windows.Forms.Application.Exit()
        End
    End Sub

    ''' <summary>
    ''' Confirmation and the start of the job happen inside PwdKiosk or PwdPaiementInternet.
    ''' </summary>
    Private Sub cmdExecuter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExecuter.Click
        If optKiosk.Checked Then
            PwdKiosk()
        Else
            PwdPaiementInternet()
        End If
    End Sub

    ''' <summary>
    ''' Opens, in the RTF editor, the letter template for the chosen target. The kiosk template is
    ''' the same file that ImpressionEdition reads as Content_Rtf.
    ''' </summary>
    Private Sub cmdEditerRTF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerRTF.Click
        Try
            ' "C:\VELRELIA" is the value used when sCheminLocal gives none.
            Dim RTf_Exe_File As String = Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\Bin\EditeurRTF.exe"
            Dim RTF_File As String
            If optKiosk.Checked Then
                RTF_File = Variables.EditionDir & "\" & CorrespondanceEtat.Kiosk_Pwd & ".rtf"
            Else
                RTF_File = Variables.EditionDir & "\" & CorrespondanceEtat.MotsDePasse_Courrier & ".rtf"
            End If
            File.OpenRTF(RTf_Exe_File, RTF_File)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmdImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        ' Printing runs as a job in the processing window. The method itself chooses the report
        ' from the option buttons.
        fTS.StartTraitement(AddressOf ImpressionEdition, Nothing)
    End Sub

    ''' <summary>
    ''' Shared by both option buttons. The title comes from the late-bound Text of the button that
    ''' changed.
    ''' </summary>
    Private Sub optKioskWeb_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optKiosk.CheckedChanged, optEspaceNum.CheckedChanged
        cmdExecuter.Enabled = True

        lblTitreForm.Text = sender.Text
        lblInfo.Visible = optEspaceNum.Checked
        ' Sort order and edition type apply only to the kiosk reports. The email and
        ' private-password options apply only to the internet payment space.
        triGenererPasse.Visible = optKiosk.Checked
        panTypeEdition.Visible = optKiosk.Checked
        If optKiosk.Checked Then
            chkOptEmail.Enabled = False
            chkExclureMotPassePrive.Enabled = False
        ElseIf optEspaceNum.Checked Then
            chkOptEmail.Enabled = True
            chkExclureMotPassePrive.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Letter data: one row per host that has a non-empty password, with guardian and establishment
    ''' contact details. Division and regime are left-joined, so hosts without them are kept.
    ''' </summary>
    Private Function EditionKiosk() As Object
        Dim dsEdition As New DataSet
        Dim sSql As String

        sSql = "SELECT "
        sSql &= " H1.Hote_Id, Hote_Elenom, Hote_Elepre, Division_Divcod, Regime_Lib, Hote_Elecom, Hote_Pwd, "
        sSql &= " HoteInfos_Erenom, HoteInfos_Erepre,"
        sSql &= " HoteInfos_EreAdr1 , HoteInfos_EreAdr2, HoteInfos_ErelCom, HoteInfos_Erecld,"
        sSql &= " HoteInfos_Erenom_Bis, HoteInfos_Erepre_Bis,"
        sSql &= " HoteInfos_EreAdr1_Bis, HoteInfos_EreAdr2_Bis, HoteInfos_ErelCom_Bis, HoteInfos_Erecld_Bis,"
        sSql &= " Etab_Nom, EtabInfos_Adr1, EtabInfos_Adr2, EtabInfos_Cp, EtabInfos_Ville, EtabInfos_Tel"
        sSql &= " FROM TSF_Hote As H1"
        sSql &= "   LEFT JOIN TSF_Division ON H1.Division_Id = TSF_Division.Division_Id"
        sSql &= "   INNER JOIN TSF_HoteInfos ON  H1.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id"
        sSql &= "   INNER JOIN TSF_Etab ON H1.Etab_Id = TSF_Etab.Etab_Id"
        sSql &= "   INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id"
        sSql &= "   LEFT JOIN TSF_Regime ON H1.Regime_Id = TSF_Regime.Regime_Id "
        sSql &= " WHERE (Hote_Pwd Is Not Null AND Hote_Pwd <> '')"

        ' The filter is used only while the form is visible and a filter is set. Otherwise the
        ' explicit selection properties, or the default active-host rules, are used.
        If Visible AndAlso filterHote.WhereValue.Length <> 0 Then
            ' The filter's condition text, from a fixed offset on, becomes an EXISTS subquery. The
            ' inserted condition ties its TSF_Hote rows to the outer H1 row.
            sSql = sSql & " AND Exists (" & filterHote.WhereValue.Substring(26)
            sSql = sSql.Insert(sSql.Length - 2, " AND H1.Hote_Id = TSF_Hote.Hote_Id")
        Else
            If _Hote_Id <> -1 Then
                sSql = sSql & " AND H1.Hote_Id = " & _Hote_Id
            ElseIf _Carte <> -1 Then
                sSql = sSql & " AND H1.Hote_Carte = " & _Carte
            ElseIf _ListCarte <> "" Then
                Dim lstCartes As New List(Of String)
                For Each sCarte As String In _ListCarte.Split(","c)
                    Dim iCarte As Integer
                    ' Example: ListCarte "12, x ,7" gives the condition "H1.Hote_Carte In (12,7)".
                    If Integer.TryParse(sCarte.Trim(), iCarte) Then lstCartes.Add(iCarte.ToString())
                Next
                sSql = sSql & " AND H1.Hote_Carte In (" & String.Join(",", lstCartes) & ")"
            Else
                ' By default: not deleted, not hidden, not blocked, no trainees unless the
                ' UseStagiaire parameter is on, and either no division or a division that is not
                ' outgoing.
                sSql &= " AND H1.Hote_Supprime = False"
                sSql &= " AND H1.Hote_Cache = False"
                sSql &= " AND H1.Hote_Fiche_Bloque = False"
                If Not CBool(ListParametre.Item("UseStagiaire").Parametre_Valeur) Then
                    sSql = sSql & " AND H1.Hote_Elecom <> " & HoteTypeETAB.Stagiaire
                End If
                sSql &= " AND ((H1.Division_Id IS NOT Null "
                sSql &= "	AND TSF_Division.Division_Sortante = False) "
                sSql &= "	OR H1.Division_Id IS Null) "
            End If
            ' The establishment limit applies to every branch that does not use the filter,
            ' including an explicit host or card.
            sSql &= " AND H1.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If

        Dim sSQL_Tri As String
        ' The direction from triGenererPasse.Ordre applies only to the first sort key. The blank
        ' entry (-1) falls to Case Else and sorts by name.
        Select Case triGenererPasse.DataValue
            Case Tri.Div_Hote
                sSQL_Tri = "ORDER BY TSF_Division.Division_Divcod " & triGenererPasse.Ordre.ToString() & ", "
                sSQL_Tri = sSQL_Tri & "H1.Hote_EleNom, H1.Hote_ElePre "
            Case Else 'Tri.Hote
                sSQL_Tri = "ORDER BY H1.Hote_EleNom " & triGenererPasse.Ordre.ToString() & ", "
                sSQL_Tri = sSQL_Tri & "H1.Hote_ElePre "
        End Select

        sSql = sSql & sSQL_Tri

        'Exécter la requete sSQL
        If Not BDD.ExecuteSelect(sSql, "Hote", dsEdition) Then
            fTS.StopTraitement()
            MsgBox(BDD.ErrorMessage, MessageBoxIcon.Error)
            Return Nothing
        End If

        Return dsEdition
    End Function

    ''' <summary>
    ''' Password list: unlike the letters, hosts without a password are included, with a readable
    ''' label for their mode. Any mode outside the three handled gives an empty label.
    ''' </summary>
    Private Function EditionListeMdpKiosk() As Object
        Dim dsEdition As New DataSet
        Dim sSql As String

        sSql = "SELECT Hote_Id, Hote_Elenom, Hote_Elepre, Hote_Elecom, Hote_Mode, Hote_Carte, "
        sSql &= " CASE Hote_Mode "
        sSql &= "   WHEN " & Mode.Standard & " THEN '" & rmMode.GetString(CStr(Mode.Standard)) & "' "
        sSql &= "   WHEN " & Mode.EnAttente & " THEN '" & rmMode.GetString(CStr(Mode.EnAttente)) & "' "
        sSql &= "   WHEN " & Mode.Excluant & " THEN '" & rmMode.GetString(CStr(Mode.Excluant)) & "' "
        sSql &= "   ELSE ''"
        sSql &= " END AS Hote_Mode_Lib, "
        sSql &= " Regime_Lib, Division_Divcod,"
        sSql &= " Hote_Pwd "
        sSql &= " FROM TSF_Hote"
        sSql &= "   INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id"
        sSql &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_ID = TSF_Division.Division_ID "
        sSql &= "   LEFT JOIN TSF_Regime ON TSF_Hote.Regime_ID = TSF_Regime.Regime_ID "
        sSql &= " WHERE "
        sSql &= " Hote_Supprime = False "
        sSql &= " AND Hote_Cache = False "
        sSql &= " AND Hote_Fiche_Bloque = False "
        If Not CBool(ListParametre.Item("UseStagiaire").Parametre_Valeur) Then
            sSql = sSql & " AND Hote_Elecom <> " & HoteTypeETAB.Stagiaire
        End If
        ' Outgoing divisions are hidden unless the bVisuDivisionSortante setting is on. Hosts with
        ' no division are always kept.
        If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
            sSql &= "	AND (TSF_Division.Division_Sortante = False "
            sSql &= "		OR TSF_Hote.Division_Id IS Null) "
        End If

        ' The filter and the establishment limit are mutually exclusive here, as in
        ' GenererPwdKiosk.
        If filterHote.WhereValue.Length = 0 Then
            sSql = sSql & " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        Else
            sSql = sSql & filterHote.WhereValue
        End If


        Dim sSQL_Tri As String
        Select Case triGenererPasse.DataValue
            Case Tri.Div_Hote
                sSQL_Tri = " ORDER BY TSF_Division.Division_Divcod " & triGenererPasse.Ordre.ToString() & ", Hote_EleNom, Hote_ElePre "
            Case Else 'Tri.Hote
                sSQL_Tri = " ORDER BY Hote_Elenom " & triGenererPasse.Ordre.ToString() & ", Hote_Elepre"
        End Select

        sSql = sSql & sSQL_Tri
        'Exécter la requete sSQL
        If Not BDD.ExecuteSelect(sSql, "Pwd", dsEdition) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        Return dsEdition
    End Function

    ''' <summary>
    ''' The warning text depends on whether a filter is set and whether existing passwords will be
    ''' overwritten. Only a Yes answer starts the job.
    ''' </summary>
    Private Sub PwdKiosk()
        Dim sMsg As String = ""
        If filterHote.WhereValue.Length = 0 Then
            sMsg = "Attribuer un mot de passe à toutes les personnes de votre établissement." & ControlChars.CrLf
        Else
            sMsg = "Attribuer un mot de passe à toutes les personnes de votre sélection." & ControlChars.CrLf
        End If
        If chkEcraserPwd.Checked Then
            sMsg &= "TOUS LES MOTS DE PASSE déjà attribués SERONT ÉCRASÉS."
        Else
            sMsg &= "Seul, les personnes qui ne possèdent pas de mot de passe seront traitées."
        End If
        sMsg &= ControlChars.CrLf & ControlChars.CrLf
        sMsg &= "Etes-vous sûr de vouloir continuer ?"

        If MessageBox.Show(sMsg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
            fTS.StartTraitement(AddressOf GenererPwdKiosk, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' The rule quoted in the warning is not applied here. Which hosts are processed is decided by
    ''' EspaceNum.Traitement.
    ''' </summary>
    Private Sub PwdPaiementInternet()
        Dim sMsg As String = ""
        If filterHote.WhereValue.Length = 0 Then
            sMsg = "Attribuer un mot de passe à toutes les personnes de votre établissement." & ControlChars.CrLf
        Else
            sMsg = "Attribuer un mot de passe à toutes les personnes de votre sélection." & ControlChars.CrLf
        End If
        sMsg &= "Seul, les personnes qui ne possèdent pas de mots de passe et ont au moins 1 adresse E-mail de responsable, seront traitées."
        sMsg &= ControlChars.CrLf & ControlChars.CrLf
        sMsg &= "Etes-vous sûr de vouloir continuer ?"

        If MessageBox.Show(sMsg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
            fTS.StartTraitement(AddressOf GenererLoginPwdPaiementInternet, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Hides the VB MsgBox function inside this form. When called from another thread it calls
    ''' itself synchronously on the form's thread with the same arguments.
    ''' </summary>
    Private Sub MsgBox(ByVal sMsg As String, ByVal ic As MessageBoxIcon)
        If InvokeRequired Then
            Invoke(New MsgBoxHandler(AddressOf MsgBox), New Object() {sMsg, ic})
        Else
            MessageBox.Show(sMsg, Application.ProductName, MessageBoxButtons.OK, ic)
        End If
    End Sub

    ''' <summary>
    ''' Impression des courriers ou de la liste des mots de passe
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ImpressionEdition()
        Dim sEditionPath As String = Variables.EditionDir & "\"
        Dim EditDataSet As New DataSet
        Dim EditNumber As Integer
        Dim EditTitle As String = String.Empty
        Dim EditParams As New Hashtable
        Dim EditFiltre As String = ""
        Dim FiltreLog As Boolean = False
        If optKiosk.Checked Then
            ' optCourrier chooses between the letters and the password list.
            If optCourrier.Checked Then
                EditDataSet = EditionKiosk()
                EditNumber = CorrespondanceEtat.Kiosk_Pwd
                EditTitle = "Mot de passe attribué pour l'accès au Kiosk"
                ' The letter report gets its body from the RTF file named after the report number,
                ' the one cmdEditerRTF_Click opens.
                Dim ftRtfReader As New FileRW(sEditionPath & EditNumber & ".rtf")
                EditParams.Add("Content_Rtf", ftRtfReader.ReadText)
            Else
                EditDataSet = EditionListeMdpKiosk()
                EditNumber = CorrespondanceEtat.Kiosk_ListePwd
                EditTitle = "LISTE DES MOTS DE PASSE" & ControlChars.CrLf & "ATTRIBUÉS AU KIOSK"
                ' The list report also gets the readable filter text. FiltreLog chooses the
                ' PrintEtat overload that takes it.
                EditFiltre = filterHote.WhereValueToText
                FiltreLog = True
                EditParams.Add("bUseStagiaire", CBool(ListParametre.Item("UseStagiaire").Parametre_Valeur))
            End If

            If fTS IsNot Nothing Then fTS.StopAnnulation()

            ' The data file is EditionDir\<report number>.xml. It is deleted and rewritten with
            ' its schema on each print.
            sEditionPath &= EditNumber.ToString & ".xml"

            ' A failed query (Nothing) and an empty result both end here: the processing window is
            ' stopped and the "no data" message is shown.
            If EditDataSet Is Nothing OrElse EditDataSet.Tables(0).Rows.Count = 0 Then
                If fTS IsNot Nothing Then fTS.StopTraitement()
                MsgBox(rmMessageGlobal.GetString("MsgBoxAucuneDonnee"), MessageBoxIcon.Information)
                Exit Sub
            Else
                Try
                    ' Rights are checked inside the Try, so this exception goes through the same
                    ' Catch: it stops fTS and shows the message.
                    If Not Autorisation.IsInGroupeUserAdmin() Then
                        Throw New Exception("Vos droits ne vous permettent pas de consulter les mots de passe.")
                    End If

                    If System.IO.File.Exists(sEditionPath) Then System.IO.File.Delete(sEditionPath)
                    EditDataSet.WriteXml(sEditionPath, XmlWriteMode.WriteSchema)

                    Dim frmCrystal = New frmCrystal
                    If FiltreLog Then
                        frmCrystal.PrintEtat(EditNumber, 1, EditTitle, EditFiltre, EditParams)
                    Else
                        frmCrystal.PrintEtat(EditNumber, 1, EditTitle, EditParams)
                    End If

                    ' The processing window is stopped before the modal preview opens, so it does
                    ' not stay up behind the report.
                    If fTS IsNot Nothing Then fTS.StopTraitement()

                    frmCrystal.ShowDialog()
                    frmCrystal.Dispose()
                Catch ex As Exception
                    If fTS IsNot Nothing Then fTS.StopTraitement()
                    MsgBox(ex.Message, MessageBoxIcon.Error)
                End Try
            End If
        Else 'optEspaceNum
            ' For the internet payment space, the selected Hote_Id, the filter and the two
            ' check-box options go to EspaceNum.Traitement, which does its own query and output.
            Try
                With New VELRELIA.EspaceNum.Traitement
                    .Hote_Id = _Hote_Id
                    .FiltreHote = filterHote.WhereValue
                    .EditionAvisLoginMdp(fTS, chkOptEmail.Checked, chkExclureMotPassePrive.Checked)
                End With
            Catch ex As VELRELIA.EspaceNum.TraitementException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, ex.MsgBoxIcon)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Order matters: basic config, then data for "GenerePasse", then the user, then rights, then
    ''' the access check. Any False return makes frmMain_Load exit the application.
    ''' </summary>
    Public Function InitGlobal() As Boolean
        'Charger tout ce qui concerne les variables Globales
        GlobalInit.InitGlobalConfigBasic()
        If Not GlobalInit.InitGlobalData("GenerePasse") Then Return False

        ' A user id of 0 means no one is identified yet. Passe.GetUser is asked, and a result that
        ' is still 0 fails the start-up.
        If Variables.User_Id = 0 Then
            Variables.User_Id = Passe.GetUser(Variables.ConfigTS)
            If Variables.User_Id = 0 Then Return False
        End If

        GlobalInit.InitGlobalDroit()

        ' Only Total access to the TS_Edition right lets the form open.
        If Not Autorisation.TypeAcces(Droit.TS_Edition, False) = TypeAcces.Total Then
            MessageBox.Show(rmMessageGlobal.GetString("Droit.MsgBoxAcces"), Application.ProductName, MessageBoxButtons.OK)
            Application.Exit()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' The blank first entry (-1) lets no sort be chosen. EditionKiosk and EditionListeMdpKiosk
    ''' then sort by name. Labels are read from the Tri resources, keyed by enum value.
    ''' </summary>
    Private Sub InitTriEdition()
        Dim rm As New Resources.ResourceManager("VELRELIA.Ressources.Tri", GetType(VELRELIA.Ressources.Ressources).Assembly)
        Dim cboTriHote As New Infragistics.Win.ValueList
        cboTriHote.ValueListItems.Add(-1, " ")
        cboTriHote.ValueListItems.Add(Tri.Hote, rm.GetString(CStr(Tri.Hote)))
        cboTriHote.ValueListItems.Add(Tri.Div_Hote, rm.GetString(CStr(Tri.Div_Hote)))

        triGenererPasse.ValueList = cboTriHote
    End Sub
#End Region

End Class
