Imports VELRELIA.Global.Variables
Partial Class ImportDataSiecle

    Private Sub UpdateTSF_HoteProfil(ByRef drImport As DataRow)
        Dim sRequete As String = ""
        Dim oDs As DataSet
        Dim iForfaitModule As Integer

        oDs = New DataSet

        sRequete = "  SELECT * "
        sRequete += " FROM TSF_HoteProfil "
        sRequete += " WHERE Hote_Id = " & drImport("Hote_Id")

        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(sRequete, "HoteProfil", oDs, False) Then
            Throw New Exception(VELRELIA.Global.Variables.BDD.ErrorMessage)
        End If

        If oDs Is Nothing OrElse oDs.Tables Is Nothing OrElse oDs.Tables.Count = 0 OrElse oDs.Tables("HoteProfil").Rows.Count <> 1 Then
            Throw New Exception("Pas de TSF_HoteProfil pour cet hôte")
        End If

        ' recuperer: HoteProfil_Forfait_Module de la table: TSF_HoteProfil
        iForfaitModule = CInt(oDs.Tables("HoteProfil").Rows(0)("HoteProfil_Forfait_Module"))


        ' -------------- DEBUT --------------
        'Dimanche_Dejeuner
        If Not drImport.Table.Columns.Contains("Dimanche_Dejeuner") Then
            'on ne met pas à jour la paret midi de HoteProfil_Forfait_Module 
            iForfaitModule = CInt(Conversion.Convert.SetBit(iForfaitModule, 1, False))
        Else
            If IsDBNull(drImport("Dimanche_Dejeuner")) Then
                'on ne met pas à jour la paret midi de Forfait_Module 
                iForfaitModule = CInt(Conversion.Convert.SetBit(iForfaitModule, 1, True))
            Else
                'Le bit 1 de Forfait_Module est à True (donc Dejeuner=False) s'il y a marqué 0 dans StructureExDimDejeuner  (ou bien 8 en binaire)
                'ainsi, si StructureExDimDejeuner==0, alors il ne veut pas manger midi, donc on met le bit 1 à 1
                iForfaitModule = CInt(Conversion.Convert.SetBit(iForfaitModule, 1, Not drImport("Dimanche_Dejeuner")))
            End If
        End If

        'Idem: Lundi_Dejeuner 
        If Not drImport.Table.Columns.Contains("Lundi_Dejeuner") Then
            'on ne met pas à jour la paret midi de HoteProfil_Forfait_Module 
            iForfaitModule = CInt(Conversion.Convert.SetBit(iForfaitModule, 2, False))
        Else
            If IsDBNull(drImport("Lundi_Dejeuner")) Then
                'on ne met pas à jour la paret midi de Forfait_Module 
                iForfaitModule = CInt(Conversion.Convert.SetBit(iForfaitModule, 2, True))
            Else
                'Le bit 1 de Forfait_Module est à True (donc Dejeuner=False) s'il y a marqué 0 dans StructureExDimDejeuner  (ou bien 8 en binaire)
                'ainsi, si StructureExDimDejeuner==0, alors il ne veut pas manger midi, donc on met le bit 1 à 1
                iForfaitModule = CInt(Conversion.Convert.SetBit(iForfaitModule, 2, Not drImport("Lundi_Dejeuner")))
            End If
        End If

        'Idem: Mardi_Dejeuner 
        If Not drImport.Table.Columns.Contains("Mardi_Dejeuner") Then
            'on ne met pas à jour la paret midi de HoteProfil_Forfait_Module 
            iForfaitModule = CInt(Conversion.Convert.SetBit(iForfaitModule, 3, False))
        Else
            If IsDBNull(drImport("Mardi_Dejeuner")) Then
                'on ne met pas à jour la paret midi de Forfait_Module 
                iForfaitModule = CInt(Conversion.Convert.SetBit(iForfaitModule, 3, True))
            Else
                'Le bit 1 de Forfait_Module est à True (donc Dejeuner=False) s'il y a marqué 0 dans StructureExDimDejeuner  (ou bien 8 en binaire)
                'ainsi, si StructureExDimDejeuner==0, alors il ne veut pas manger midi, donc on met le bit 1 à 1
                iForfaitModule = CInt(Conversion.Convert.SetBit(iForfaitModule, 3, Not drImport("Mardi_Dejeuner")))
            End If
        End If

        'Idem: Mercredi_Dejeuner 
        If Not drImport.Table.Columns.Contains("Mercredi_Dejeuner") Then
            'on ne met pas à jour la paret midi de HoteProfil_Forfait_Module 
            iForfaitModule = CInt(Conversion.Convert.SetBit(iForfaitModule, 4, drImport("Regime_Lib").ToString.Contains("4")))
        Else
            If IsDBNull(drImport("Mercredi_Dejeuner")) Then
                'on ne met pas à jour la paret midi de Forfait_Module 
                iForfaitModule = CInt(Conversion.Convert.SetBit(iForfaitModule, 4, True))
            Else
                'Le bit 1 de Forfait_Module est à True (donc Dejeuner=False) s'il y a marqué 0 dans StructureExDimDejeuner  (ou bien 8 en binaire)
                'ainsi, si StructureExDimDejeuner==0, alors il ne veut pas manger midi, donc on met le bit 1 à 1
                iForfaitModule = CInt(Conversion.Convert.SetBit(iForfaitModule, 4, Not drImport("Mercredi_Dejeuner")))
            End If
        End If

        'Idem: Jeudi_Dejeuner 
        If Not drImport.Table.Columns.Contains("Jeudi_Dejeuner") Then
            'on ne met pas à jour la paret midi de HoteProfil_Forfait_Module 
            iForfaitModule = CInt(Conversion.Convert.SetBit(iForfaitModule, 5, False))
        Else
            If IsDBNull(drImport("Jeudi_Dejeuner")) Then
                'on ne met pas à jour la paret midi de Forfait_Module 
                iForfaitModule = CInt(Conversion.Convert.SetBit(iForfaitModule, 5, True))
            Else
                'Le bit 1 de Forfait_Module est à True (donc Dejeuner=False) s'il y a marqué 0 dans StructureExDimDejeuner  (ou bien 8 en binaire)
                'ainsi, si StructureExDimDejeuner==0, alors il ne veut pas manger midi, donc on met le bit 1 à 1
                iForfaitModule = CInt(Conversion.Convert.SetBit(iForfaitModule, 5, Not drImport("Jeudi_Dejeuner")))
            End If
        End If

        'Idem: Vendredi_Dejeuner 
        If Not drImport.Table.Columns.Contains("Vendredi_Dejeuner") Then
            'on ne met pas à jour la paret midi de HoteProfil_Forfait_Module 
            iForfaitModule = CInt(Conversion.Convert.SetBit(iForfaitModule, 6, False))
        Else
            If IsDBNull(drImport("Vendredi_Dejeuner")) Then
                'on ne met pas à jour la paret midi de Forfait_Module 
                iForfaitModule = CInt(Conversion.Convert.SetBit(iForfaitModule, 6, True))
            Else
                'Le bit 1 de Forfait_Module est à True (donc Dejeuner=False) s'il y a marqué 0 dans StructureExDimDejeuner  (ou bien 8 en binaire)
                'ainsi, si StructureExDimDejeuner==0, alors il ne veut pas manger midi, donc on met le bit 1 à 1
                iForfaitModule = CInt(Conversion.Convert.SetBit(iForfaitModule, 6, Not drImport("Vendredi_Dejeuner")))
            End If
        End If

        'Idem: Samedi_Dejeuner 
        If Not drImport.Table.Columns.Contains("Samedi_Dejeuner") Then
            'on ne met pas à jour la paret midi de HoteProfil_Forfait_Module 
            iForfaitModule = CInt(Conversion.Convert.SetBit(iForfaitModule, 7, False))
        Else
            If IsDBNull(drImport("Samedi_Dejeuner")) Then
                'on ne met pas à jour la paret midi de Forfait_Module 
                iForfaitModule = CInt(Conversion.Convert.SetBit(iForfaitModule, 7, True))
            Else
                'Le bit 1 de Forfait_Module est à True (donc Dejeuner=False) s'il y a marqué 0 dans StructureExDimDejeuner  (ou bien 8 en binaire)
                'ainsi, si StructureExDimDejeuner==0, alors il ne veut pas manger midi, donc on met le bit 1 à 1
                iForfaitModule = CInt(Conversion.Convert.SetBit(iForfaitModule, 7, Not drImport("Samedi_Dejeuner")))
            End If
        End If
        '------------------- FIN --------

        sRequete = "  UPDATE TSF_HoteProfil "
        sRequete += " SET "
        sRequete += "   HoteProfil_Forfait_Module = " & CStr(iForfaitModule)
        sRequete += " WHERE Hote_Id = " & drImport("Hote_Id")


        If Not VELRELIA.Global.Variables.BDD.ExecuteUpdate(sRequete, False) Then
            Throw New Exception("Pas de TSF_HoteProfil pour cet hôte")
        End If
    End Sub

    ''' <summary>
    ''' Vérifie que les champs uniques le sont toujours après l'import (on ne peut les vérifier lors de l'import car il
    ''' est impossible de désactiver l'indexation unique le temps de l'import dans la table)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub VerifierUnicitesApresImport()
        Const INE_DEFAULT As String = "00000000000"

        If Not IsChampUniqueApresImport("I.N.E.", "HoteInfos_Ine", INE_DEFAULT, True) Then
            Rapport.Add("Problème de non unicité pour le champ I.N.E. détecté après importation. Importation annulée", Color.Red)
            Throw New Exception("Problème de non unicité pour le champ I.N.E. détecté après importation. Importation annulée.")
        End If
    End Sub

    Private Enum ResultatModification As Integer
        Erreur = -1
        NonModifie = 0
        Modifie = 1
    End Enum

End Class
