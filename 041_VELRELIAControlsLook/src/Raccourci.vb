Imports System.ComponentModel

Public Class RaccourciConverter
    Inherits TypeConverter

    ''' <summary>
    ''' Lists the instance's own properties, filtered by the given attributes, so the grid can
    ''' expand it.
    ''' </summary>
    Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal filter() As Attribute) As PropertyDescriptorCollection
        Return TypeDescriptor.GetProperties(value, filter)
    End Function

    Public Overrides Function GetPropertiesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

End Class
Public Class RaccourciConvertere
    Inherits ExpandableObjectConverter

    ' Reimplement the following functions of the ExpandableObjectConverter
    ' to tell the PropertyGrid how to convert an instance of the
    ' Raccourci object.

    ' Overloads the CanConvertFrom() function to check if the type 
    ' to convert is a string.
    Public Overloads Overrides Function CanConvertFrom(ByVal context As _
        ITypeDescriptorContext, ByVal t As Type) As Boolean
        If t Is GetType(String) Then
            Return True
        End If
        Return MyBase.CanConvertFrom(context, t)
    End Function

    ' Overloads the ConvertFrom() function of the type converter from a string
    ' to a new Raccourci object.
    Public Overloads Overrides Function ConvertFrom(ByVal context As _
        ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, _
        ByVal value As Object) As Object
        Dim MyCustomClassObject As Color

        If value.GetType Is GetType(String) Then
            Dim ar() As String
            Dim s As String = CStr(value)
            s = s.ToString.Replace(" ", "")
            ' Splits on the first character of the current culture's decimal separator, the
            ' same separator ConvertTo places after the text. Spaces are removed first, so in
            ' en-US "Copy, Red" becomes "Copy,Red" and splits into {"Copy", "Red"}.
            ar = (s).Split(System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator.Chars(0))
            ' Exactly two parts are accepted. An empty string gives one part, and text
            ' containing the separator gives more, so both throw.
            If ar.Length <> 2 Then
                Throw New Exception("Nombre d'arguments incorects")
            End If

            MyCustomClassObject = Drawing.Color.FromName(ar(1))
            Return New Raccourci()
        End If

        Return MyBase.ConvertFrom(context, culture, value)
    End Function

    ' Overloads the CanConvertTo() function to check if the type 
    ' to convert to is an InstanceDescriptor.
    Public Overloads Overrides Function CanConvertTo(ByVal context As _
        ITypeDescriptorContext, ByVal destinationType As Type) As Boolean
        If destinationType Is GetType(System.ComponentModel.Design.Serialization.InstanceDescriptor) Then
            Return True
        End If
        'C'est pour la propertyGrid
        Return MyBase.CanConvertTo(context, destinationType)
    End Function

    ' Overloads the ConvertTo() function to convert the object to a 
    ' string or an InstanceDescriptor.
    Public Overloads Overrides Function ConvertTo(ByVal context As _
        ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, _
        ByVal value As Object, ByVal destinationType As Type) As Object
        If destinationType Is Nothing Then
            Throw New ArgumentNullException()
        End If
        ' Only the exact type Raccourci is handled here; subclasses fall through to the base
        ' converter.
        If destinationType Is GetType(String) And value.GetType Is GetType(Raccourci) Then
            Dim MyCustomClassObject As Raccourci = CType(value, Raccourci)
            Dim ColorConverter As New ColorConverter
            ' Writes the text, the separator, a space, then the colour name. For example, Text
            ' "Copy" with ForeColor Red under en-US gives "Copy, Red". It uses the thread
            ' culture, not the culture argument, so the string only reads back under the same
            ' thread culture.
            Return String.Format("{0}{2} {1}", MyCustomClassObject.Text, ColorConverter.ConvertToString(MyCustomClassObject.ForeColor), Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator)
        End If
        If destinationType Is GetType(System.ComponentModel.Design.Serialization.InstanceDescriptor) And value.GetType Is GetType(Raccourci) Then
            Dim MyCustomClassObject As Raccourci = CType(value, Raccourci)
            ' The designer emits New Raccourci(text, color) from this, so a constructor taking
            ' (String, Color) must exist.
            Dim MyInstanceDescriptor As New System.ComponentModel.Design.Serialization.InstanceDescriptor(GetType(Raccourci).GetConstructor(New Type() {GetType(String), GetType(Drawing.Color)}), New Object() {MyCustomClassObject.Text, MyCustomClassObject.ForeColor})
            Return MyInstanceDescriptor
        End If
        Return MyBase.ConvertTo(context, culture, value, destinationType)
    End Function

    ' Overloads the GetPropertiesSupported() function to tell a TypeDescriptor
    ' object to call the GetProperties() function to enumerate the object
    ' properties.
    Public Overloads Overrides Function GetPropertiesSupported(ByVal context _
        As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    ' Overloads the GetProperties() function to return the 
    ' Raccourci properties using the TypeDescriptor class.
    Public Overloads Overrides Function GetProperties(ByVal context As _
        ITypeDescriptorContext, ByVal value As Object, ByVal attributes() _
        As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
        Dim MyCustomClassProperties As PropertyDescriptorCollection = Nothing
        ' Properties come from the type rather than the instance, so every value shows the
        ' same list.
        MyCustomClassProperties = TypeDescriptor.GetProperties(GetType(Raccourci), attributes)
        Dim acol As String() = {"Text", "ForeColor"}
        ' Lists Text, then ForeColor, first in the grid; any other properties follow
        ' alphabetically.
        MyCustomClassProperties.Sort(acol)
        Return MyCustomClassProperties
    End Function
End Class
