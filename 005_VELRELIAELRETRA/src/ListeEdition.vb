' Builds Infragistics drop-down value lists of numeric choices for an ELRETRA edition: one list
' for a position setting and one for a condition setting. Each function picks the allowed codes
' from the edition, takes each item's display text from a resource set keyed by the code written
' as a string, then sorts the items by value. An edition matched by no case still returns a new,
' configured list, only with no items.
Imports Infragistics.Win

Public Class ListeEdition

    Public Shared Function ListeEditionELRETRA_Position(ByVal Edition_Num As VELRELIA.Edition.ELRETRA) As ValueList

        ' Labels come from the position resource set in the assembly that holds
        ' Ressources.Ressources; a key absent from it gives the item Nothing as text.
        Dim Choix As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.EditionELRETRA_Position", GetType(Ressources.Ressources).Assembly)
        ListeEditionELRETRA_Position = New ValueList

        ' Item values are Decimal (D suffix), so a selected value reads back as Decimal; for
        ' example, the two rice editions offer only codes 0 and 4.
        Select Case Edition_Num
            Case Edition.ELRETRA.Liste_RereelsAC, Edition.ELRETRA.Liste_RereelsEC
                ListeEditionELRETRA_Position.ValueListItems.Add(0D, Choix.GetString("0"))
                ListeEditionELRETRA_Position.ValueListItems.Add(1D, Choix.GetString("1"))
                ListeEditionELRETRA_Position.ValueListItems.Add(2D, Choix.GetString("2"))

            Case Edition.ELRETRA.Fiche_ArticleParIntermediaire, Edition.ELRETRA.Fiche_MarchandiseParIntermdiaire, _
                    Edition.ELRETRA.Liste_PanneauArticleClient, Edition.ELRETRA.Fiche_ClientParIntermediaire
                ListeEditionELRETRA_Position.ValueListItems.Add(1D, Choix.GetString("1"))
                ListeEditionELRETRA_Position.ValueListItems.Add(2D, Choix.GetString("2"))

            Case Edition.ELRETRA.Liste_EXPORTSTOCK
                ListeEditionELRETRA_Position.ValueListItems.Add(0D, Choix.GetString("0"))
                ListeEditionELRETRA_Position.ValueListItems.Add(1D, Choix.GetString("1"))


            Case Edition.ELRETRA.Liste_EVAL_NIV_STOCK_LOT_MARCHANDISE
                ListeEditionELRETRA_Position.ValueListItems.Add(3D, Choix.GetString("3"))

            Case Edition.ELRETRA.Liste_EVAL_NIV_STOCK_LOT_ARTICLE
                ListeEditionELRETRA_Position.ValueListItems.Add(3D, Choix.GetString("3"))

            Case Edition.ELRETRA.Achat_Riz, Edition.ELRETRA.Proforma_Riz
                ListeEditionELRETRA_Position.ValueListItems.Add(0D, Choix.GetString("0"))
                ListeEditionELRETRA_Position.ValueListItems.Add(4D, Choix.GetString("4"))

        End Select

        ' Sorting by value makes display order independent of the order items were added.
        ListeEditionELRETRA_Position.SortStyle = ValueListSortStyle.AscendingByValue
        ' The cap of 30 rows exceeds the four items at most added here, so every list opens fully.
        ListeEditionELRETRA_Position.MaxDropDownItems = 30

    End Function

    Public Shared Function ListeEditionELRETRA_Condition(ByVal Edition_Num As VELRELIA.Edition.ELRETRA) As ValueList

        Dim Choix As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.EditionELRETRA_Condition", GetType(Ressources.Ressources).Assembly)
        ListeEditionELRETRA_Condition = New ValueList

        ' Only Facture_Reexpedition gets choices; any other edition returns an empty list.
        Select Case Edition_Num


            Case Edition.ELRETRA.Facture_Reexpedition

                ' Added as 1, 0, 2, 3; the ascending sort below shows them as 0, 1, 2, 3.
                ListeEditionELRETRA_Condition.ValueListItems.Add(1D, Choix.GetString("1"))
                ListeEditionELRETRA_Condition.ValueListItems.Add(0D, Choix.GetString("0"))
                ListeEditionELRETRA_Condition.ValueListItems.Add(2D, Choix.GetString("2"))
                ListeEditionELRETRA_Condition.ValueListItems.Add(3D, Choix.GetString("3"))

        End Select

        ListeEditionELRETRA_Condition.SortStyle = ValueListSortStyle.AscendingByValue
        ListeEditionELRETRA_Condition.MaxDropDownItems = 30

    End Function

  
End Class
