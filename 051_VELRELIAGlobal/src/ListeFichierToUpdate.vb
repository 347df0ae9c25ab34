Public Class ListeFichierToUpdate
    Inherits ArrayList

    ''' <summary>
    ''' Each pattern is a folder under the install root plus a file wildcard.
    ''' </summary>
    Public Sub New()
        Add("\BIN\*.dll")
        Add("\BIN\*.exe")
        Add("\BIN\*.scr")
        Add("\BIN\*.dat")
        Add("\Editions\*.rpt")
        Add("\Doc\*.pdf")
        Add("\Doc\*.chm")
        Add("\Doc\*.rtf")
        'Ajout de *.rtf si sommaire en RTF
    End Sub

End Class
