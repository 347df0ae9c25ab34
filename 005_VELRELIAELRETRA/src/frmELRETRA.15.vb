' Builds the dataset for the Avis-tab edition picked on the form and reports the choice back to
' the caller. It saves the tab's selections to an XML edit file, then matches the selected option
' to one builder: detailed notice, reminder level 1, 2 or 3, or invoice. The edition number,
' establishment, period, title, filter and sort go back through ByRef parameters. The shared
' hashtable carries RTF text blocks and display values for the report.
Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsActif
Imports VELRELIA.Database
Imports VELRELIA.DataClass
Imports VELRELIA.Passe
Imports VELRELIA.Edition
Imports VELRELIA.Etiquette

Partial Public Class frmELRETRA
    Inherits VELRELIA.Forms.FormTS

#Region " Windows Form Designer generated code "

#End Region

#Region "Editions ELRETRA"

#Region "Avis"
    ''' <summary>
    ''' htab must not already hold any key added here, because Hashtable.Add throws on a duplicate
    ''' key, so each call needs a fresh table.
    ''' </summary>
    Private Function EditionAvis(ByRef iNumEdition As Integer, ByRef iIdEtab As Integer, ByRef iIdPeriode As Integer, ByRef sTitreEdition As String, ByRef filterEdition As TS_Filtrer, ByRef triEdition As TS_ComboTri, ByRef lstCreance_Id As String, ByRef htab As Hashtable) As DataSet
        Dim dtsEdition As DataSet = Nothing
        Dim dtsEditionSousEtat As DataSet = Nothing
        Dim xmlEdition As Edition.XMLEdit
        Dim sTypeAvis As String = ""

        xmlEdition = New Edition.XMLEdit(EditionDir & "\" & CStr(1120))
        xmlEdition.WriteSelect(tabPageEditionAvis, True)

        ' With no option chosen, nothing is built, Nothing is returned and the ByRef outputs keep
        ' the values they came in with.
        If optEditionAvis.Value <> Nothing Then
            ' IIf evaluates both branches; it yields 0 when no establishment is selected.
            iIdEtab = IIf(cboEditionAvisEtab.Value Is Nothing, 0, cboEditionAvisEtab.Value)
            iIdPeriode = cboEditionAvisPeriode.Value

            ' All four RTF keys start out empty so later cases can set them through Item, and any
            ' block a case leaves alone reaches the report as "".
            htab.Add("Haut_Rtf", "")
            htab.Add("Bas_Rtf", "")
            htab.Add("Talon_Rtf", "")
            htab.Add("Content_Rtf", "")

            fMain.ProgressBar.Visible = True
            ' Both sides are lower-cased, so the match ignores case; an option that matches no
            ' Case leaves the result Nothing.
            Select Case optEditionAvis.Value.ToString.ToLower
                Case VELRELIA.Edition.ELRETRA.AVIS_DETAILLE.ToString.ToLower
                    iNumEdition = VELRELIA.Edition.ELRETRA.AVIS_DETAILLE
                    sTitreEdition = VELRELIA.Global.ELRETRA.GetEditionELRETRA_Titre(iNumEdition)

                    filterEdition = filterAvisDetaille
                    triEdition = triEditionAvisDetaille
                    htab.Add("sPeriode", cboEditionAvisPeriode.Texte)

                    dtsEdition = Edition_AvisDetaille(sTitreEdition, lstCreance_Id, htab)
                    ' The checkbox turns the detailed notice into the family notice with a fixed
                    ' title; if adapting the data fails, the dataset is dropped so the caller gets
                    ' Nothing.
                    If chkAvisDetailleGARSALIX.Checked Then
                        iNumEdition = VELRELIA.Edition.ELRETRA.AVIS_FAMILLE
                        sTitreEdition = "Avis aux familles"
                        If dtsEdition IsNot Nothing Then
                            If Not Edition_AvisDetaille_AdapterPourGARSALIX(dtsEdition) Then
                                dtsEdition = Nothing
                            End If
                        End If
                        ' dtDate is added only on this path, so other editions must not expect it
                        ' in htab.
                        htab.Add("dtDate", dtDate.Value)
                    End If

                Case VELRELIA.Edition.ELRETRA.RELANCE1.ToString.ToLower
                    iNumEdition = VELRELIA.Edition.ELRETRA.RELANCE1
                    sTitreEdition = VELRELIA.Global.ELRETRA.GetEditionELRETRA_Titre(iNumEdition)

                    triEdition = triEditionRelance1
                    htab.Add("sPeriode", cboEditionAvisPeriode.Texte)

                    ' Reminder cases pass their own filter straight to the builder and leave
                    ' filterEdition as the caller passed it; footer and stub RTF are set after the
                    ' data is built.
                    dtsEdition = Edition_Relance(sTitreEdition, filterRelance1, lstCreance_Id, htab)
                    htab.Item("Bas_Rtf") = VELRELIA.Global.ELRETRA.GetEditionELRETRA_RTF(cboEditionRelance1Bas.Value)
                    htab.Item("Talon_Rtf") = VELRELIA.Global.ELRETRA.GetEditionELRETRA_RTF(cboEditionRelance1Talon.Value)
                Case VELRELIA.Edition.ELRETRA.RELANCE2.ToString.ToLower
                    iNumEdition = VELRELIA.Edition.ELRETRA.RELANCE2
                    sTitreEdition = VELRELIA.Global.ELRETRA.GetEditionELRETRA_Titre(iNumEdition)

                    triEdition = triEditionRelance2
                    htab.Add("sPeriode", cboEditionAvisPeriode.Texte)

                    dtsEdition = Edition_Relance(sTitreEdition, filterRelance2, lstCreance_Id, htab)
                    htab.Item("Bas_Rtf") = VELRELIA.Global.ELRETRA.GetEditionELRETRA_RTF(cboEditionRelance2Bas.Value)
                    htab.Item("Talon_Rtf") = VELRELIA.Global.ELRETRA.GetEditionELRETRA_RTF(cboEditionRelance2Talon.Value)
                Case VELRELIA.Edition.ELRETRA.RELANCE3.ToString.ToLower
                    iNumEdition = VELRELIA.Edition.ELRETRA.RELANCE3
                    sTitreEdition = VELRELIA.Global.ELRETRA.GetEditionELRETRA_Titre(iNumEdition)

                    triEdition = triEditionRelance3
                    htab.Add("sPeriode", cboEditionAvisPeriode.Texte)

                    dtsEdition = Edition_Relance(sTitreEdition, filterRelance3, lstCreance_Id, htab)
                    htab.Item("Bas_Rtf") = VELRELIA.Global.ELRETRA.GetEditionELRETRA_RTF(cboEditionRelance3Bas.Value)
                    htab.Item("Talon_Rtf") = VELRELIA.Global.ELRETRA.GetEditionELRETRA_RTF(cboEditionRelance3Talon.Value)
                Case VELRELIA.Edition.ELRETRA.FACTURE.ToString.ToLower
                    iNumEdition = VELRELIA.Edition.ELRETRA.FACTURE
                    sTitreEdition = VELRELIA.Global.ELRETRA.GetEditionELRETRA_Titre(iNumEdition)

                    filterEdition = filterFacture
                    triEdition = triEditionFacture

                    ' The invoice adds no sPeriode key and sets only the footer RTF.
                    dtsEdition = Edition_Facture(sTitreEdition)
                    htab.Item("Bas_Rtf") = VELRELIA.Global.ELRETRA.GetEditionELRETRA_RTF(cboEditionFacture.Value)
            End Select
            fMain.ProgressBar.Visible = False
        End If

        ' Nothing here means either no option, no matching case, or a builder or adaptation that
        ' produced no data.
        Return dtsEdition

    End Function
#End Region

#End Region

End Class
