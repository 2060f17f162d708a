Imports System.ComponentModel

''' <summary>
''' Enumerations shared with the program. Each value's Description is the text sent for it.
''' </summary>
Public Class cls_Enums
    Public Enum OperatingSystem
        <Description("Android")> Android
    End Enum
End Class
