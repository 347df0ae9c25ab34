' Membres que le code livré des Droits Constatés appelle et ne tient pas, dont rien (appelants, noms,
' fichiers voisins, schéma) ne dit assez le contenu pour les écrire : fichiers de la Trésorerie
' (ROLMRE, GFC), réaffectations d'avances, vérification d'un calcul, éditions de la gestion financière,
' des rappels, des aides départementales, le paiement séparé. Chacun le dit à l'utilisateur et rend
' l'échec que son appelant attend, qui prend alors son chemin d'erreur.

Module PiecesManquantes
    Friend Sub PieceManquante(ByVal Nom As String)
        msgBox.Show("« " & Nom & " » n'est pas dans le code livré des Droits Constatés.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub
End Module

Partial Module modFonctions
    Public Function CreationFichierROLMRE(ByVal Periode_Id As Integer, ByVal Etab_Id As Integer, ByVal Constat_Num As String, ByVal ds As DataSet, ByVal bConstat As Boolean) As Boolean
        PieceManquante("CreationFichierROLMRE")
        Return False
    End Function

    Public Function CreationFichierGFC(ByVal Periode_Id As Integer, ByVal Etab_Id As Integer, ByVal Num_Etab As String, ByVal Constat_Num As String, ByVal ds As DataSet) As Boolean
        PieceManquante("CreationFichierGFC")
        Return False
    End Function

    Public Function VerifierCreance(ByVal Periode_Id As Integer, ByVal Hote_Id As Integer) As Boolean
        PieceManquante("VerifierCreance")
        Return False
    End Function

    Public Function SauveReaffect(ByVal Hote_Id_Donat As Integer, ByVal Hote_Mode_Donat As Object, ByVal Hote_Id_Benef As Integer, ByVal Hote_Mode_Benef As Object, _
                                  ByVal Creance_Id_Donat As Integer, ByVal Id_Benef As Integer, ByVal Id_Benef2 As Integer, ByVal Avances As Object) As Integer
        PieceManquante("SauveReaffect")
        Return -1
    End Function

    Public Function SelectListeReaffectation(ByVal bBenefCreance As Boolean, ByVal bBenefCompte As Boolean, ByVal sFilterDonat As String, ByVal sFilterBenef As String, _
                                             ByVal DateDeb As Date, ByVal DateFin As Date, ByVal Etab_Id_Donat As Integer, ByVal Etab_Id_Benef As Integer, _
                                             ByVal Compte_Id_Benef As Integer, ByVal lstTypeAvance As String) As DataSet
        PieceManquante("SelectListeReaffectation")
        Return Nothing
    End Function
End Module

Partial Public Class frmELRETRA
    Private Function Edition_RappelsAttribues(ByRef sTitreEdition As String) As DataSet
        PieceManquante("Edition_RappelsAttribues")
        Return Nothing
    End Function

    Private Function StatistiquesBoursesSubventionsParPaiementSepare(ByVal bBourse As Boolean) As String
        PieceManquante("StatistiquesBoursesSubventionsParPaiementSepare")
        TraitementAnnule = True
        Return ""
    End Function

    Private Function GetTotalMontantSubventionTaux(ByVal Periode_Id As Integer, ByVal Etab_Id As Integer, ByVal Id As Integer) As Integer
        PieceManquante("GetTotalMontantSubventionTaux")
        Return -1
    End Function

    Private Function GetTotalMontantRP(ByVal Periode_Id As Integer, ByVal Etab_Id As Integer, ByVal Id As Integer) As Integer
        PieceManquante("GetTotalMontantRP")
        Return -1
    End Function

    Private Sub ChargeTabPageEditionGestionFinance()
        PieceManquante("ChargeTabPageEditionGestionFinance")
    End Sub

    Private Function EditionGestionFinance(ByVal iNum_Edition As Integer, ByVal iNum_Quotient As Integer, ByVal iNum_Periode As Integer, ByRef sTitre As String, _
                                           ByVal filterGlobal As Object, ByVal triGlobal As Object, ByVal htParamsCrystal As Object) As DataSet
        PieceManquante("EditionGestionFinance")
        Return Nothing
    End Function
End Class

Partial Public Class frmSubventionVar
    Private Function EditionDocumentOfficielCG92() As DataSet
        PieceManquante("EditionDocumentOfficielCG92")
        Return Nothing
    End Function

    Private Function EditionDocumentOfficielNordep() As DataSet
        PieceManquante("EditionDocumentOfficielNordep")
        Return Nothing
    End Function
End Class

Partial Public Class frmPaiementSepare
    Private Sub ChargeTabPageHistorique()
        PieceManquante("ChargeTabPageHistorique")
    End Sub

    Private Sub ChargeTabPageDiskTG()
        PieceManquante("ChargeTabPageDiskTG")
    End Sub

    Private Sub ChargeTabPageTropPayeSeparement()
        PieceManquante("ChargeTabPageTropPayeSeparement")
    End Sub

    Private Sub InitGridTropPayeSeparement(ByVal bVider As Boolean)
        PieceManquante("InitGridTropPayeSeparement")
    End Sub

    Private Sub CorrigerTropPayeSeparement()
        PieceManquante("CorrigerTropPayeSeparement")
    End Sub

    Private Function RequeteListePaiementSepare(ByVal ListePieces As String, ByVal lstSource As String, ByVal lstMoyPaiement As String, ByVal Etab_Id As Integer, ByVal Date_Debut As Date, ByVal Date_Fin As Date) As String
        PieceManquante("RequeteListePaiementSepare")
        Return ""
    End Function

    Private Sub EditionPaiementSepareHisto(ByVal ds As DataSet, ByVal sTitre As String)
        PieceManquante("EditionPaiementSepareHisto")
    End Sub
End Class
