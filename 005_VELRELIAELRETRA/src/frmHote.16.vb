' Implements the host record form's actions for printing the current record, reloading divisions,
' initialising receivables and switching tab pages. Printing writes the EditionHote dataset to an
' XML file with its schema and opens a Crystal report viewer on it. Receivable initialisation is
' refused for commensal and trainee hosts. When the dialog returns OK, the host and its tabs are
' reloaded, a recalculation may run, and the form reloads again on the last record if it did.
Option Explicit On 
Option Strict On

Imports VELRELIA.Global
Imports VELRELIA.Crystal
Imports System.IO
Imports Infragistics.Win.UltraWinMaskedEdit
Imports VELRELIA.ControlsLook
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win
Imports System.Drawing
Imports VELRELIA.Edition
Imports VELRELIA.Environnement
Imports VELRELIA.Affichage
Imports System.Resources
Imports VELRELIA.Forms
Imports VELRELIA.Conversion
Imports VELRELIA.DateTimeTS
Imports VELRELIA.TSGlobal

Partial Public Class frmHote
    Inherits FormTS

#Region "Variables privées"

    ''' <summary>
    ''' Pairs a tab key with a colour.
    ''' </summary>
    Private Structure TabFlash
        Public Key As String
        Public Color As System.Drawing.Color
    End Structure

#End Region

#Region "Les méthodes"

    '*********************************************
    '* Méthode qui lance l'édition de la fiche
    '* Paramètre : Aucun
    '* Retour : Aucun
    '*********************************************
    Public Sub ImprimerFicheEnCours()

        ' Sets the hourglass while the dataset is built and the report runs. The default cursor
        ' comes back at the end on the empty-data path and the caught-error path alike.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        Dim DataSetEdition As System.Data.DataSet
        Dim Crystal As frmCrystal
        Dim FichierXML As String = VELRELIA.Global.Variables.EditionDir & "\"
        Dim ReportID As Int32
        Dim sTitre As String

        DataSetEdition = EditionHote()
        ReportID = 5000
        ' The report id also names the file, so an EditionDir of C:\Ed gives C:\Ed\5000.xml.
        FichierXML += ReportID.ToString & ".xml"

        ' OrElse keeps Tables(0) from being read when the dataset is Nothing. Only the first
        ' table's row count decides whether anything is printed.
        If (DataSetEdition Is Nothing) OrElse (DataSetEdition.Tables(0).Rows.Count = 0) Then
            msgBox.Show(rmMessageGlobal.GetString(Me.Name + ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Try
                ' Suppression du fichier XML éventuellement présent
                If File.Exists(FichierXML) Then
                    File.Delete(FichierXML)
                End If

                ' Enregistrement du DataSet Hote dans un fichier XML - Le paramètre XmlWriteMode.WriteSchema permet d'enregistrer le schema dans le fichier XML
                DataSetEdition.WriteXml(FichierXML, XmlWriteMode.WriteSchema)


                ' Initialisation du formulaire d'édition
                Crystal = New frmCrystal()
                ' The title depends on the host type. An Eleve host gives "FICHE  ÉLÈVE", with two
                ' spaces because both pieces carry one. Any other value keeps just "FICHE ".
                sTitre = "FICHE "
                Select Case Me._Hote_EleCom
                    Case TypeHote.Eleve
                        sTitre += " ÉLÈVE"
                    Case TypeHote.Commensal
                        sTitre += " COMMENSAL"
                    Case TypeHote.Stagiaire
                        sTitre += " STAGIAIRE"
                End Select
                ' Passes the report id, the selected establishment and the title. ShowDialog
                ' blocks until the viewer closes, and only then is it disposed.
                Crystal.PrintEtat(ReportID, CInt(cboEtab.Value), sTitre)
                Crystal.ShowDialog()
                Crystal.Dispose()
            Catch ex As Exception
                ' Any failure while deleting or writing the file, or showing the report, ends up
                ' here as an error box.
                msgBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub


    '*********************************************
    '* Méthode d'initialisation de la division
    '* en fonction de l'établissement sélectionné
    '*********************************************
    Public Sub InitDivision()
        ' Without a selected row there is no establishment value to convert, so the division list
        ' is left as it is.
        If cboEtab.SelectedRow IsNot Nothing Then
            cboDivision.Init(CInt(cboEtab.Value))
        End If
    End Sub

    '************************************************
    '* Méthode d'initialisation des droits constatés
    '* Paramètre : Aucun
    '* Retour : Aucun
    '************************************************
    Public Sub InitialiserCreance()

        ' Ouverture du formulaire
        Dim frmInitHoteCreances As frmInitHoteCreance

        ' Stays empty for a pupil, which lets initialisation go ahead. Commensal and trainee hosts
        ' get their label from resources, which triggers the refusal below.
        Dim sTypeHote As String = ""

        If Me._Hote_EleCom = TypeHote.Commensal Then
            sTypeHote = CType(rmTypeHote.GetObject(CStr(TypeHote.Commensal)), String)
        ElseIf Me._Hote_EleCom = TypeHote.Stagiaire Then
            sTypeHote = CType(rmTypeHote.GetObject(CStr(TypeHote.Stagiaire)), String)
        End If

        If sTypeHote.Length > 0 Then
            System.Windows.Forms.MessageBox.Show("ATTENTION !!!" & vbNewLine & vbNewLine _
                & "Vous demandez à initialiser une fiche Droits Constatés pour un " & sTypeHote.ToUpper() & "." & vbNewLine _
                & "Cette opération est interdite.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If


        frmInitHoteCreances = New frmInitHoteCreance

        ' The dialog is fed the host identity and the current period, establishment, mode, regime,
        ' division, level and category taken from this form's controls.
        frmInitHoteCreances.TitreHote = txtEleNom.Text & " " & txtElePre.Text
        frmInitHoteCreances.Hote_Id = _Hote_Id
        frmInitHoteCreances.Hote_EleCom = _Hote_EleCom
        frmInitHoteCreances.Periode_Id = CInt(cboFiltrePeriode.Value)
        frmInitHoteCreances.Periode_Lib = cboFiltrePeriode.Texte
        frmInitHoteCreances.Etab_Id = CInt(cboEtab.Value)
        frmInitHoteCreances.Hote_Mode = CType(cboMode.Value, Mode)
        frmInitHoteCreances.Regime_Id = CInt(cboRegime.Value)

        frmInitHoteCreances.Division_Divcod = cboDivision.Text
        frmInitHoteCreances.Niveau_Id = CInt(cboNiveau.Value)
        frmInitHoteCreances.Categorie_Id = txtCategorieId.Text

        ' Only on OK are the tabs reset, the host reloaded and its tabs refilled, in that order.
        If frmInitHoteCreances.ShowDialog() = DialogResult.OK Then
            ResetTab()

            SelectHote()

            ChargeTabHote()

            Dim bAutoCalculer As Boolean = False

            ' AndAlso binds tighter than OrElse. A full recalculation therefore runs when the
            ' scale-based flat rate is on with matching sub-receivables, or when variable
            ' subsidies are still unassigned. Otherwise only the variable subsidy amounts are
            ' recalculated, if there are any.
            If VELRELIA.Global.ELRETRA.Config_bUseForfaitBareme AndAlso VELRELIA.Global.ELRETRA.GetNbSousCreanceAvecForfaitBaseSurBareme(Creance.Creance_Id) <> 0 _
            OrElse Creance.GetIdsSubventionVarNonAttribuees().Length > 0 Then
                If RecalculerTouteLaCreance() Then
                    bAutoCalculer = True
                End If
            ElseIf Creance.HasSubventionVar(True) AndAlso RecalculerMontantSubventionVar(True) Then
                bAutoCalculer = True
            End If

            ' After a successful recalculation the host is reloaded on its last record, so the
            ' tabs show the new amounts.
            If bAutoCalculer Then
                SelectHote()
                SelectDerniereFiche()
                ChargeTabHote()
            End If

        End If

    End Sub

    '************************************************
    '* Méthode de positionnement sur l'interface CREANCE / IDENTITE
    '* Paramètre : Aucun
    '* Retour : Aucun
    '************************************************
    Public Sub AfficheIdentite()

        ' The outer Identite tab must be selected for the inner General page to be visible.
        tabHote.Tabs("Identite").Selected = True
        tabGeneral.Tabs("General").Selected = True

    End Sub

    '************************************************
    '* Méhode de chargement de l'interface CREANCE / ELRETRA
    '* Paramètre : Aucun
    '* Retour : Aucun
    '************************************************
    Public Sub AfficheELRETRA()

        ' Uses the same outer tab as AfficheIdentite but opens the ELRETRA inner page.
        tabHote.Tabs("Identite").Selected = True
        tabGeneral.Tabs("ELRETRA").Selected = True

    End Sub

#End Region

End Class
