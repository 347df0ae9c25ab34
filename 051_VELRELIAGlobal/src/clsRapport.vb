''' <summary>
''' Classe représentant un rapport.
''' </summary>
''' <remarks>
''' Hérite de la classe ArrayList
''' </remarks>
Public Class clsRapport
    Inherits System.Collections.ArrayList

    Private rtfBox As New System.Windows.Forms.RichTextBox
    Private _Erreur As Boolean = False


    Public Property Erreur() As Boolean
        Get
            Return _Erreur
        End Get
        Set(ByVal value As Boolean)
            _Erreur = value
        End Set
    End Property

    ''' <summary>
    ''' Get le contenu du rapport.
    ''' </summary>
    ''' <value>le contenu du rapport</value>
    ''' <returns>le contenu du rapport</returns>
    Public ReadOnly Property Text() As String
        Get
            Dim i, j As Integer
            Dim strRtn As String = String.Empty
            Dim strLine As String

            strLine = String.Empty
            i = 0
            j = 0

            For i = 0 To Me.Count - 1
                strLine = CStr(Me.Item(i))


                ' Lines of two characters or fewer, including empty ones, are dropped from Text
                ' only. They stay in the list and in the rich text.
                If strLine.Length > 2 Then

                    'J'affiche pas le contenu a droite du pipe
                    j = strLine.IndexOf("|")
                    ' Text hides everything from the first pipe onward, so "Total 12|detail" shows
                    ' as "Total 12". The length check runs before this cut, so "ab|c" still shows
                    ' as "ab".
                    If j <> -1 Then
                        strLine = strLine.Substring(0, j)
                    End If

                    strRtn += strLine + vbCrLf
                End If
            Next

            Return strRtn
        End Get
    End Property

    ''' <summary>
    ''' Get le contenu (Rtf) du rapport.
    ''' </summary>
    ''' <returns>le contenu Rtf du rapport</returns>
    Public ReadOnly Property Rtf() As String
        Get
            ' Comparing the product name to "self" ignores case. For that application a fixed
            ' placeholder is returned instead of the RTF.
            If IsRtfUtilePourApplicationCourante() Then
                Return rtfBoxGet()
            Else
                Return "Non utilisé par le Self"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Constructeur
    ''' </summary>
    Public Sub New()
        If IsRtfUtilePourApplicationCourante() Then
            ' The rich text box is created for every application, but it is only formatted and
            ' filled when RTF is used.
            rtfBoxSelectionFont(New Drawing.Font(New Drawing.FontFamily("Arial"), 10))
        End If
    End Sub

    Private Function IsRtfUtilePourApplicationCourante() As Boolean
        If Application.ProductName.ToLower.Equals("self") Then
            Return False
        Else
            Return True
        End If
    End Function

#Region "Gestion de la GUI du RichTextBox"

    Private Delegate Sub rtfBoxSelectionColorDelegate(ByVal FontColor As Drawing.Color)
    Private Sub rtfBoxSelectionColor(ByVal FontColor As Drawing.Color)
        ' When called off the control's owning thread, the call is marshalled back to it. The same
        ' pattern is used by every helper in this region.
        If Me.rtfBox.InvokeRequired Then
            Me.rtfBox.Invoke(New rtfBoxSelectionColorDelegate(AddressOf rtfBoxSelectionColor), New Object() {FontColor})
        Else
            Me.rtfBox.SelectionColor = FontColor
        End If
    End Sub

    Private Delegate Sub rtfBoxSelectionFontDelegate(ByVal TextFont As Drawing.Font)
    Private Sub rtfBoxSelectionFont(ByVal TextFont As Drawing.Font)
        If Me.rtfBox.InvokeRequired Then
            Me.rtfBox.Invoke(New rtfBoxSelectionFontDelegate(AddressOf rtfBoxSelectionFont), New Object() {TextFont})
        Else
            Me.rtfBox.SelectionFont = TextFont
        End If
    End Sub

    Private Delegate Sub rtfBoxAppendTextDelegate(ByVal Text As String)
    Private Sub rtfBoxAppendText(ByVal Text As String)
        If Me.rtfBox.InvokeRequired Then
            Me.rtfBox.Invoke(New rtfBoxAppendTextDelegate(AddressOf rtfBoxAppendText), New Object() {Text})
        Else
            Me.rtfBox.AppendText(Text)
        End If
    End Sub

    Private Delegate Sub rtfBoxClearDelegate()
    Private Sub rtfBoxClear()
        If Me.rtfBox.InvokeRequired Then
            Me.rtfBox.Invoke(New rtfBoxClearDelegate(AddressOf rtfBoxClear))
        Else
            Me.rtfBox.Clear()
        End If
    End Sub

    Private Delegate Function rtfBoxGetDelegate() As String
    Private Function rtfBoxGet() As String
        If Me.rtfBox.InvokeRequired Then
            ' Invoke returns Object, so the RTF string has to be converted back.
            Return CStr(Me.rtfBox.Invoke(New rtfBoxGetDelegate(AddressOf rtfBoxGet)))
        Else
            Return Me.rtfBox.Rtf
        End If
    End Function

#End Region

    ''' <summary>
    ''' Ajout de ligne dans le rapport.
    ''' </summary>
    ''' <param name="value">le contenu à ajouter</param>
    ''' <returns>index du contenu ajouter</returns>
    Public Overrides Function Add(ByVal value As Object) As Integer


        'Ajout avec les valeurs par defauts.
        Me.Add(CStr(value), Drawing.Color.Black, Drawing.FontStyle.Regular)

        ' The overload always appends at the end, so this is the index of the new line.
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Ajout de ligne dans le rapport.
    ''' </summary>
    ''' <param name="Line">le contenu à ajouter</param>
    ''' <param name="FontColor">Couleur du texte</param>
    Public Overloads Sub Add(ByVal Line As String, ByVal FontColor As Drawing.Color)
        'Ajout avec les valeurs par defauts.
        Me.Add(Line, FontColor, Drawing.FontStyle.Regular)
    End Sub

    ''' <summary>
    ''' Surdéfinition de la fonction Add
    ''' </summary>
    ''' <param name="Line">la ligne à Add</param>
    ''' <param name="FontColor">la couleur de la ligne à Add</param>
    ''' <param name="fontStyle">le style de la ligne à Add</param>
    Public Overloads Sub Add(ByVal Line As String, ByVal FontColor As Drawing.Color, ByVal fontStyle As Drawing.FontStyle)
        ' The line is stored in the list before any rich text work. A failure in the RTF part is
        ' swallowed and leaves the list entry in place.
        MyBase.Add(Line)

        Try
            'Si on est dans le client lourd.
            If IsRtfUtilePourApplicationCourante() Then
                ' Colour and font are set on the selection first so the appended text takes them.
                Me.rtfBoxSelectionColor(FontColor)
                Me.rtfBoxSelectionFont(New Drawing.Font(rtfBox.Font, fontStyle))

                Me.rtfBoxAppendText(Line + vbCrLf)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Vide le contenu du rapport.
    ''' </summary>
    Public Overrides Sub Clear()
        ' The list is emptied even if clearing the rich text fails.
        MyBase.Clear()
        Try

            'Si on est dans le client lourd.
            If IsRtfUtilePourApplicationCourante() Then
                Me.rtfBoxClear()
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
