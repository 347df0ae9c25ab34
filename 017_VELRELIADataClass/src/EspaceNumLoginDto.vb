''' <summary>
''' Carries a login, a password and an etabCode2p5 value in public fields. Each setter assigns one
''' field and returns the same instance, so calls chain, as in New
''' EspaceNumLoginDto().setEtabespacenumLogin(a).setEtabespacenumPwd(b).
''' </summary>
Public Class EspaceNumLoginDto
    Public etabespacenumLogin As String
    Public etabespacenumPwd As String
    Public etabCode2p5 As String


    Public Function setEtabespacenumLogin(etabespacenumLogin As String) As EspaceNumLoginDto
        Me.etabespacenumLogin = etabespacenumLogin
        Return Me
    End Function

    Public Function setEtabespacenumPwd(etabespacenumPwd As String) As EspaceNumLoginDto
        Me.etabespacenumPwd = etabespacenumPwd
        Return Me
    End Function

    Public Function setEtabCode2p5(etabCode2p5 As String) As EspaceNumLoginDto
        Me.etabCode2p5 = etabCode2p5
        Return Me
    End Function

End Class
