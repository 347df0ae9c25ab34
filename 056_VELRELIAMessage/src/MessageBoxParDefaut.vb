Namespace Global

    ''' <summary>
    ''' Les appels MessageBox.Show(...) écrits avec le nom de la classe, dans les fichiers qui
    ''' importent VELRELIA.Message, visent la boîte de message de la suite, dont Show est une
    ''' méthode d'instance. Dans une expression, ce nom trouve d'abord ce membre, qui donne une
    ''' nouvelle boîte (réglages par défaut) ; comme type (New MessageBox, As MessageBox), le nom
    ''' reste la classe VELRELIA.Message.MessageBox.
    ''' </summary>
    <HideModuleName()> _
    Public Module MessageBoxParDefaut

        Public ReadOnly Property MessageBox() As VELRELIA.Message.MessageBox
            Get
                Return New VELRELIA.Message.MessageBox
            End Get
        End Property

    End Module

End Namespace
