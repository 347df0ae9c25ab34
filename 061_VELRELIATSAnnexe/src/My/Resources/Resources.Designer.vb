' Les images du module lues par frmPronote (info, connexion, remove). Les images d'origine
' manquent : chacune est une image vide.

Namespace My.Resources

    Friend Module Resources

        ''' <summary>Image d'information des encadrés.</summary>
        Friend ReadOnly Property info() As System.Drawing.Bitmap
            Get
                Return ImageVide()
            End Get
        End Property

        ''' <summary>Image des boutons de connexion (transferts).</summary>
        Friend ReadOnly Property connexion() As System.Drawing.Bitmap
            Get
                Return ImageVide()
            End Get
        End Property

        ''' <summary>Image du bouton de suppression d'une ligne.</summary>
        Friend ReadOnly Property remove() As System.Drawing.Bitmap
            Get
                Return ImageVide()
            End Get
        End Property

        Private Function ImageVide() As System.Drawing.Bitmap
            Return New System.Drawing.Bitmap(16, 16)
        End Function

    End Module

End Namespace
