Imports System.ComponentModel
Imports System.Runtime.CompilerServices

Public Module EnumExtensions
    ''' <summary>The value's Description attribute, or its name when it has none.</summary>
    <Extension()>
    Public Function GetDescription(ByVal value As [Enum]) As String
        Dim field = value.GetType().GetField(value.ToString())
        Dim attribute = If(field Is Nothing, Nothing, CType(System.Attribute.GetCustomAttribute(field, GetType(DescriptionAttribute)), DescriptionAttribute))
        Return If(attribute Is Nothing, value.ToString(), attribute.Description)
    End Function
End Module
