Namespace My.Resources

    ''' <summary>
    ''' Images de la fenêtre (absentes du dépôt) : des images vides, sauf les voyants, une pastille
    ''' de leur couleur.
    ''' </summary>
    Friend Module Resources

        Private Function Image(Optional ByVal Couleur As Color = Nothing) As Bitmap
            Dim b As New Bitmap(16, 16)
            If Not Couleur.IsEmpty Then
                Using g As Graphics = Graphics.FromImage(b)
                    g.FillEllipse(New SolidBrush(Couleur), 2, 2, 12, 12)
                End Using
            End If
            Return b
        End Function

        Friend ReadOnly Property pointGreen() As Bitmap
            Get
                Return Image(Color.LimeGreen)
            End Get
        End Property
        Friend ReadOnly Property pointRed() As Bitmap
            Get
                Return Image(Color.Red)
            End Get
        End Property
        Friend ReadOnly Property greenLight() As Bitmap
            Get
                Return Image(Color.LimeGreen)
            End Get
        End Property
        Friend ReadOnly Property PdaOK() As Bitmap
            Get
                Return Image(Color.LimeGreen)
            End Get
        End Property
        Friend ReadOnly Property PdaKO() As Bitmap
            Get
                Return Image(Color.Red)
            End Get
        End Property
        Friend ReadOnly Property contactOn() As Bitmap
            Get
                Return Image(Color.LimeGreen)
            End Get
        End Property
        Friend ReadOnly Property contactOff() As Bitmap
            Get
                Return Image(Color.Red)
            End Get
        End Property
        Friend ReadOnly Property onsortie() As Bitmap
            Get
                Return Image(Color.LimeGreen)
            End Get
        End Property
        Friend ReadOnly Property offsortie() As Bitmap
            Get
                Return Image(Color.Red)
            End Get
        End Property
        Friend ReadOnly Property alumage() As Bitmap
            Get
                Return Image()
            End Get
        End Property
        Friend ReadOnly Property extinction() As Bitmap
            Get
                Return Image()
            End Get
        End Property
        Friend ReadOnly Property remote_green_pause() As Bitmap
            Get
                Return Image()
            End Get
        End Property
        Friend ReadOnly Property RR6_HD() As Bitmap
            Get
                Return Image()
            End Get
        End Property
        Friend ReadOnly Property guardian() As Bitmap
            Get
                Return Image()
            End Get
        End Property
        Friend ReadOnly Property nriC2() As Bitmap
            Get
                Return Image()
            End Get
        End Property

    End Module

End Namespace
