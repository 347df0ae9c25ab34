' Compares an establishment's stored direction, management and other staff entries with new values
' and logs an event for each entry that differs. One query reads the three old values, each check
' compares old and new after normalising them, and every difference goes to Evenement.SetEvenSoft
' as the old value, a localized label and the new value, followed by the establishment name.
Imports System.Resources
Imports VELRELIA.Ressources

Public Class Etab

    ''' <summary>
    ''' Etab_Id valant « tous les établissements » (SetCompteVisibleParEtab).
    ''' </summary>
    Public Const Tout As Integer = -1

    ''' <summary>
    ''' Shared across calls; supplies the localized label placed between the old and new values.
    ''' </summary>
    Private Shared rmMessageGlobal As ResourceManager = New ResourceManager("VELRELIA.Ressources.Message_TSGlobal", GetType(VELRELIA.Ressources.Ressources).Assembly)

    Public Shared Sub SetEvenementModifiPersonnelEtablissement(ByVal EtabId As Integer,
                                                               ByVal sEtabNom As String,
                                                               ByVal sDirection As String, ByVal sGestion As String, ByVal sAutre As String)
        Dim sLabelNewValue As String = rmMessageGlobal.GetString("frmHote.even_new_value")
        ' Padding the label with spaces gives event text like 'old' label 'new' (Name).
        sLabelNewValue = " " & rmMessageGlobal.GetString("frmHote.even_new_value") & " "
        Dim sOldPersonnelDirection As String = ""
        Dim sOldPersonnelGestion As String = ""
        Dim sOldPersonnelAutre As String = ""

        Dim dtData As New DataSet

        ' A non-blank name becomes a " (Name)" suffix on every event text; a blank name adds
        ' nothing.
        If sEtabNom.Trim().Length > 0 Then sEtabNom = " (" & sEtabNom.Trim() & ")"

        ' Each column joins function and name with a space, maps nulls to empty strings and trims,
        ' so a missing part leaves no stray space.
        Dim sSQL As String = "  SELECT TRIM(COALESCE(EtabInfos_Fct_Direction,'') || ' ' || COALESCE(EtabInfos_Nom_Direction,'')) AS OldDirection, "
        sSQL += "        TRIM(COALESCE(EtabInfos_Fct_Gestion,'')   || ' ' || COALESCE(EtabInfos_Nom_Gestion,''))   AS OldGestion, "
        sSQL += "        TRIM(COALESCE(EtabInfos_Fct_Autre,'')     || ' ' || COALESCE(EtabInfos_Nom_Autre,''))     AS OldAutre "
        sSQL += " FROM TSF_EtabInfos "
        sSQL += "   INNER JOIN TSF_Etab USING (EtabInfos_Id) "
        sSQL += " WHERE Etab_Id = " & CStr(EtabId)

        ' A failed query throws with the BDD message; Rows(0) is then read directly, so EtabId
        ' must match a row.
        If Not BDD.ExecuteSelect(sSQL, "Personnel", dtData, False) Then Throw New Exception(BDD.ErrorMessage)
        sOldPersonnelDirection = CStr(dtData.Tables("Personnel").Rows(0).Item("OldDirection"))
        sOldPersonnelGestion = CStr(dtData.Tables("Personnel").Rows(0).Item("OldGestion"))
        sOldPersonnelAutre = CStr(dtData.Tables("Personnel").Rows(0).Item("OldAutre"))

        ' Both sides are lowercased and passed through SansAccent before comparing, so a change in
        ' letter case alone logs nothing.
        If Not VELRELIA.Conversion.Convert.SansAccent(sOldPersonnelDirection.ToLower()).Equals(VELRELIA.Conversion.Convert.SansAccent(sDirection.ToLower())) Then
            Call Evenement.SetEvenSoft(Acte.Modif_Etab_Fonctions_Direction,
                                       "'" & sOldPersonnelDirection & "'" & sLabelNewValue &
                                       "'" & sDirection & "'" & sEtabNom)
        End If

        ' Same check for the management entry, logged under its own Acte code.
        If Not VELRELIA.Conversion.Convert.SansAccent(sOldPersonnelGestion.ToLower()).Equals(VELRELIA.Conversion.Convert.SansAccent(sGestion.ToLower())) Then
            Call Evenement.SetEvenSoft(Acte.Modif_Etab_Fonctions_Gestion,
                                       "'" & sOldPersonnelGestion & "'" & sLabelNewValue &
                                       "'" & sGestion & "'" & sEtabNom)
        End If

        If Not VELRELIA.Conversion.Convert.SansAccent(sOldPersonnelAutre.ToLower()).Equals(VELRELIA.Conversion.Convert.SansAccent(sAutre.ToLower())) Then
            Call Evenement.SetEvenSoft(Acte.Modif_Etab_Fonctions_Autre,
                                       "'" & sOldPersonnelAutre & "'" & sLabelNewValue &
                                       "'" & sAutre & "'" & sEtabNom)
        End If

    End Sub
End Class
