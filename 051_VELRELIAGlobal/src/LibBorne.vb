Public Class LibBorne

    Private htBorne As Hashtable

    Public Sub New()

        MyBase.New()

        'Récupere la liste des bornes pour le Hashtable
        SelectListBorne()

    End Sub

    Public Enum TypeAffichage
        BorneCrLfLib = 0
        LibSeul = 1
        BorneSeul = 2
        BorneLib = 3
        ' Noms employés par les autres parties (autre version de l'énumération)
        Canonical = 4
        NomBorne = LibSeul
        Famille = LibSeul
        Tcl = 5
    End Enum

    ''' <summary>
    ''' Retourne la liste des Bornes pour l'application demandée
    ''' </summary>
    ''' <param name="Appli">Application demandée</param>
    ''' <returns>Liste de Borne</returns>
    Public Function GetBornes(ByVal Appli As Appli) As Dictionary(Of Integer, String)

        'Initialise le List à retourner
        Dim Bornes As New Dictionary(Of Integer, String)

        'Parcours les Bornes
        Dim AppliID As Integer
        Dim BorneNum As Integer
        Dim Key As String
        For Each Key In htBorne.Keys

            'Récupère l'ID de l'appli et le numéro de terminal dans la clé
            Try
                BorneNum = CInt(Key.Split(","c)(0))
                AppliID = CInt(Key.Split(","c)(1))

                'Controle si c'est l'appli demandée
                If AppliID = Appli AndAlso Not Bornes.ContainsKey(BorneNum) Then
                    'Ajoute le terminal
                    Bornes.Add(BorneNum, CStr(htBorne.Item(Key)))
                End If
            Catch ex As Exception
            End Try

        Next

        Return Bornes

    End Function

    Public Function GetLibBorne(ByVal Appli As Appli, ByVal NumBorne As Integer) As String
        Return Me.GetLibBorne(Appli, NumBorne, TypeAffichage.BorneCrLfLib)
    End Function

    Public Function GetLibBorne(ByVal Appli As Appli, ByVal NumBorne As Integer, ByVal Affichage As LibBorne.TypeAffichage) As String

        Dim LibBorne As String = "Borne " & NumBorne.ToString
        'Aucune ligne ou aucun num de borne, on retourne vide
        If NumBorne <= 0 Then
            Return ""
        End If

        If htBorne IsNot Nothing Then

            If htBorne.Contains(NumBorne.ToString & "," & CInt(Appli).ToString) Then

                Select Case Affichage
                    Case TypeAffichage.BorneSeul
                        LibBorne = "Borne " & NumBorne.ToString
                    Case TypeAffichage.BorneCrLfLib
                        LibBorne = "Borne " & NumBorne.ToString & ControlChars.CrLf & _
                                   htBorne(NumBorne.ToString & "," & CInt(Appli).ToString)
                    Case TypeAffichage.BorneLib
                        LibBorne = "Borne " & NumBorne.ToString & " - " & _
                                   htBorne(NumBorne.ToString & "," & CInt(Appli).ToString)
                    Case TypeAffichage.LibSeul
                        LibBorne = CStr(htBorne(NumBorne.ToString & "," & CInt(Appli).ToString))
                End Select

                Return LibBorne

            End If

        End If

        Return "Borne " & NumBorne.ToString

    End Function

    Private Sub SelectListBorne()

        ' Déclaration des objets qui vont recevoir les données de la grille
        Dim dsBorne As New DataSet
        'Crée un objet Hashtable
        htBorne = New Hashtable

        ' ***********************************************************************
        ' *** Charge les données dans le DataSet                              ***
        ' ***********************************************************************

        ' Rempli le DataSet pour les Bornes
        Dim strSQL As String = "SELECT Borne_Lib, Borne_Num, Appli_Id"
        strSQL &= " FROM TSF_Borne WHERE Borne_Lib <> ''"
        strSQL &= " ORDER BY Appli_Id, Borne_Num"

        If Not Variables.BDD.ExecuteSelect(strSQL, "Borne", dsBorne) Then Exit Sub

        ' ***********************************************************************
        ' ***  Traitement des données                                         ***
        ' ***********************************************************************

        Dim drRow As DataRow, strKey As String
        For Each drRow In dsBorne.Tables(0).Rows

            'Contruit la clé
            strKey = drRow("Borne_Num").ToString & "," & drRow("Appli_Id").ToString
            'Insère la ligne à dans la Hashtable
            htBorne.Add(strKey, drRow("Borne_Lib"))

        Next

    End Sub

End Class
