Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports VELRELIA.Affichage 
Imports VELRELIA.Crystal 
Imports VELRELIA.Conversion
Imports VELRELIA.Graphisme 
Imports VELRELIA.Database
Imports VELRELIA.TSCompta
Imports VELRELIA.Config

Imports VELRELIA.TSReserv
Imports VELRELIA.TSResto
Imports System.ComponentModel
Imports System.Resources
Imports System.Windows.Forms


Partial Public Class TS_HoteIdentite
    Inherits System.Windows.Forms.UserControl

#Region " Propriétés"

    ''' <summary>
    ''' Gets or sets the Hote_Id property.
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
    ''' Gets or sets the HoteInfos_Id property.
    ''' </summary>
    Public Property HoteInfos_Id() As Integer
        Get
            Return _HoteInfos_Id
        End Get
        Set(ByVal Value As Integer)
            _HoteInfos_Id = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the HoteMemo_Id property.
    ''' </summary>
    Public Property HoteMemo_Id() As Integer
        Get
            Return _HoteMemo_Id
        End Get
        Set(ByVal Value As Integer)
            _HoteMemo_Id = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the Hote_EleCom property.
    ''' </summary>
    Public Property Hote_EleCom() As VELRELIA.Global.TypeHote
        Get
            Return _Hote_EleCom
        End Get
        Set(ByVal Value As VELRELIA.Global.TypeHote)
            _Hote_EleCom = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets the HoteInfos_Mail1 property.
    ''' </summary>
    Public ReadOnly Property HoteInfos_Mail1() As String
        Get
            Return _HoteInfos_Mail1
        End Get
    End Property

    ''' <summary>
    ''' Gets the HoteInfos_Mail2 property.
    ''' </summary>
    Public ReadOnly Property HoteInfos_Mail2() As String
        Get
            Return _HoteInfos_Mail2
        End Get
    End Property

    ''' <summary>
    ''' Gets the HoteInfos_Mail2_Bis property.
    ''' </summary>
    Public ReadOnly Property HoteInfos_Mail2_Bis() As String
        Get
            Return _HoteInfos_Mail2_Bis
        End Get
    End Property

    ''' <summary>Gets or sets the Carte pass checkbox.</summary>
    Public Property CartePassChecked() As Boolean
        Get
            ' Reads and writes the checkbox directly; no field keeps a separate copy.
            Return (chkCartePass.Checked)
        End Get
        Set(ByVal Value As Boolean)
            chkCartePass.Checked = Value
        End Set
    End Property

    ''' <summary>Gets the specific case of the Hote.</summary>
    Public ReadOnly Property CasParticulier() As String
        Get
            ' CStr on a Boolean gives "True" or "False", so callers get that text rather than a
            ' flag.
            Return CStr(chkCasParticulier.Checked)
        End Get
    End Property

    ''' <summary>Gets the Serial Number of the Carte Pass.</summary>
    Public ReadOnly Property GetTxtCarte2() As String
        Get
            Return txtCarte2.Text
        End Get
    End Property

    ''' <summary>Gets the mention of the photo.</summary>
    Public ReadOnly Property GetTxtPhoto() As String
        Get
            Return txtPhoto.Text
        End Get
    End Property

    ''' <summary>Gets the DateSortie regarding the situation of the Hote.</summary>
    Public ReadOnly Property DateSortie() As Object
        Get
            ' Returned as Object with the editor's raw value, so callers must cast it themselves.
            Return (dtDateSortie.Value)
        End Get
    End Property

    ''' <summary>Gets the Password.</summary>
    Public ReadOnly Property GetTxtPwd() As String
        Get
            Return txtPwd.Text
        End Get
    End Property

#End Region
   
#Region " Evènements "

    ' Event to get the Hote picture.

    ' Event fired to initialize the CartePass and CarteIdentity

    ' Event fired to check the CartePass and CarteIdentity

#End Region

#Region " Event Handlers"

    ''' <summary>
    ''' Traitement sur la réduction du cadre.
    ''' </summary>
    Private Sub xgrpIdentifiant_ExpandedStateChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ConfigTS.SetValue("bIdentifiantExpanded", xgrpInfoAnnexe.Expanded)
    End Sub

    ''' <summary>
    ''' Traitement sur la réduction du cadre.
    ''' </summary>
    Private Sub xgrpInfoAnnexe_ExpandedStateChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ConfigTS.SetValue("bInfoAnnexeExpanded", xgrpInfoAnnexe.Expanded)
    End Sub

    ''' <summary>
    ''' Traitement sur la réduction du cadre.
    ''' </summary>
    Private Sub xgrpResponsable_ExpandedStateChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Each group keeps its expanded state in ConfigTS under its own key.
        ConfigTS.SetValue("bResponsableExpanded", xgrpResponsable.Expanded)
    End Sub

    ''' <summary>
    ''' Traitement sur la réduction du cadre.
    ''' </summary>
    Private Sub xgrpMemento_ExpandedStateChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ConfigTS.SetValue("bMementoExpanded", xgrpMemento.Expanded)
    End Sub

    ''' <summary>
    ''' Traitement sur la réduction du cadre.
    ''' </summary>
    Private Sub xgrpCorrespondant_ExpandedStateChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ConfigTS.SetValue("bCorrespondantExpanded", xgrpCorrespondant.Expanded)
    End Sub


    ''' <summary>
    ''' Traitement sur les clics du Tab.
    ''' Regle au problème de la création de nouvelles pages à l'aide des doubles clics.
    ''' </summary>
    Private Sub tabTuteur_PerformingAction(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.PerformingActionEventArgs) Handles tabTuteur.PerformingAction
        ' Only the four next/previous activation actions are cancelled; every other tab action
        ' still goes through.
        If e.Action = Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivateNextTabOrGroup _
        Or e.Action = Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivatePrevTabOrGroup _
        Or e.Action = Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivateNextTab _
        Or e.Action = Infragistics.Win.UltraWinTabControl.UltraTabControlAction.ActivatePreviousTab _
        Then
            ' This code will enable tab-cycling when using the [Tab] key.
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Traitement sur le click dupliquer la famille.
    ''' </summary>
    Private Sub lnkImportResponsable_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkImportResponsable.LinkClicked
        Dim frmRechercheHote As Forms.frmHoteRecherche

        frmRechercheHote = New Forms.frmHoteRecherche

        ' Get the concerned TypeHote.
        frmRechercheHote.Hote_EleCom = _Hote_EleCom
        ' The search dialog gets this panel's TypeHote and is asked to answer with the guardian
        ' band.
        frmRechercheHote.SelectBand = HoteRechercheReponse.Responsable

        ' Any result other than OK leaves the panel as it is.
        If frmRechercheHote.ShowDialog = DialogResult.OK Then
            ' Change the mouse cursor icon in 'Wait' type
            Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)

            Dim rwExp As DataRow
            Dim Ds As DataSet
            Dim strSQL As String

            strSQL = String.Empty
            strSQL = "  SELECT		* "
            strSQL &= " FROM			TSF_Hote"
            strSQL &= " INNER JOIN	TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id"
            strSQL &= " WHERE			TSF_Hote.Hote_Id = " & frmRechercheHote.Hote_Id

            Ds = New DataSet()

            ' On execute la requete.
            If Not Variables.BDD.ExecuteSelect(strSQL, "Liste", Ds) Then
                ' When the query fails, the database error is shown and nothing is copied.
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' The inner join returns the selected resident only if a matching TSF_HoteInfos
                ' row exists. The filter is on a single Hote_Id, so the first row is the one used.
                rwExp = Ds.Tables(0).Rows(0)

                ' The question names the source resident by first and last name from the fetched
                ' row. Answering No leaves every guardian field unchanged.
                If MessageBox.Show(rmMessage.GetString("frmHote.MsgBoxImportTuteur") & " " & rwExp("Hote_ElePre") & " " & rwExp("Hote_EleNom") & " ?", Application.ProductName, _
                MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                    Exit Sub
                End If

                ' Kept ahead of the assignments below so it sees the guardian controls as they
                ' were before the import, and only after the user has said Yes.
                MemoValueControlIdentite(True)

                ' SiDbNull turns NULL columns into empty strings, so a blank value in the source
                ' record clears the box here instead of keeping the current text.
                txtEreNom.Text = SiDbNull(rwExp("HoteInfos_EreNom"), RetourDbNull.ChaineVide)
                txtErePre.Text = SiDbNull(rwExp("HoteInfos_ErePre"), RetourDbNull.ChaineVide)
                txtEreAdr1.Text = SiDbNull(rwExp("HoteInfos_EreAdr1"), RetourDbNull.ChaineVide)
                txtEreAdr2.Text = SiDbNull(rwExp("HoteInfos_EreAdr2"), RetourDbNull.ChaineVide)
                txtErelCom.Text = SiDbNull(rwExp("HoteInfos_Erelcom"), RetourDbNull.ChaineVide)
                ' Trimmed, unlike the other fields, so spaces stored around the value are dropped
                ' before it reaches the text box.
                txtEreCld.Text = SiDbNull(rwExp("HoteInfos_Erecld"), RetourDbNull.ChaineVide).Trim
                txtTelBur.Text = SiDbNull(rwExp("HoteInfos_Tel_Bur"), RetourDbNull.ChaineVide)
                txtTelDom.Text = SiDbNull(rwExp("HoteInfos_Tel_Dom"), RetourDbNull.ChaineVide)
                txtGsmTuteur.Text = SiDbNull(rwExp("HoteInfos_Gsm_Tuteur"), RetourDbNull.ChaineVide)
                txtMail2.Text = SiDbNull(rwExp("HoteInfos_Mail2"), RetourDbNull.ChaineVide)

                ' The second guardian set (the _Bis columns) is copied the same way, with the same
                ' empty-string rule and the same trim on the Cld field.
                txtEreNomBis.Text = SiDbNull(rwExp("HoteInfos_EreNom_Bis"), RetourDbNull.ChaineVide)
                txtErePreBis.Text = SiDbNull(rwExp("HoteInfos_ErePre_Bis"), RetourDbNull.ChaineVide)
                txtEreAdr1Bis.Text = SiDbNull(rwExp("HoteInfos_EreAdr1_Bis"), RetourDbNull.ChaineVide)
                txtEreAdr2Bis.Text = SiDbNull(rwExp("HoteInfos_EreAdr2_Bis"), RetourDbNull.ChaineVide)
                txtErelComBis.Text = SiDbNull(rwExp("HoteInfos_Erelcom_Bis"), RetourDbNull.ChaineVide)
                txtEreCldBis.Text = SiDbNull(rwExp("HoteInfos_Erecld_Bis"), RetourDbNull.ChaineVide).Trim
                txtTelBurBis.Text = SiDbNull(rwExp("HoteInfos_Tel_Bur_Bis"), RetourDbNull.ChaineVide)
                txtTelDomBis.Text = SiDbNull(rwExp("HoteInfos_Tel_Dom_Bis"), RetourDbNull.ChaineVide)
                txtGsmTuteurBis.Text = SiDbNull(rwExp("HoteInfos_Gsm_Tuteur_Bis"), RetourDbNull.ChaineVide)
                txtMail2Bis.Text = SiDbNull(rwExp("HoteInfos_Mail2_Bis"), RetourDbNull.ChaineVide)

                ' UPDATE HoteInfos_Id cause record already exists.
                If _Hote_Id > 0 Then
                    UpdateHoteInfos(False)
                    WriteEventIdentite()
                End If

            End If
        End If

        ' Returns to "normal" mouse cursor icon.
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Standard)

    End Sub

#End Region

End Class
