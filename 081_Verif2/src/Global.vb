Namespace [Global]

    ''' <summary>
    ''' Modèles de monnayeurs que le banc de test sait piloter.
    ''' </summary>
    Public Enum TypeMonnayeur
        CoincoGuardian6000 = 0
        ComesteroRR6 = 1
        NriC2 = 2
    End Enum

    ''' <summary>
    ''' Types de paiement d'une transaction du monnayeur.
    ''' </summary>
    Public Enum TypePaiement
        Fixe = 0
        Libre = 1
        LibreSansRendu = 2
        FondCaisse = 3
    End Enum

    ''' <summary>
    ''' Fichier de version de Verif2 (VersionVerif2.txt) : le numéro de version sur la première
    ''' ligne, le dossier de cette version sur la seconde.
    ''' </summary>
    Public Class FileConfig
        Private _Fichier As String
        Public Version As Integer
        Public Path As String = ""

        Public Sub New(ByVal Fichier As String)
            _Fichier = Fichier
        End Sub

        Public Function Read() As Boolean
            Try
                Dim Lignes() As String = System.IO.File.ReadAllLines(_Fichier)
                Version = CInt(Lignes(0).Trim)
                If Lignes.Length > 1 Then Path = Lignes(1).Trim
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
    End Class

End Namespace
