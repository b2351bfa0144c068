' Stand-in for the Excel type library: the Office names the Excel part compiles against,
' with Microsoft's documented values, and only the members the code uses.
Namespace Microsoft.Office.Interop.Excel

    Public Enum XlThemeColor
        xlThemeColorDark1 = 1
        xlThemeColorAccent1 = 5
    End Enum

    Public Enum XlLineStyle
        xlContinuous = 1
    End Enum

    Public Enum XlBorderWeight
        xlThin = 2
        xlMedium = -4138
        xlThick = 4
    End Enum

    Public Enum XlBordersIndex
        xlEdgeTop = 8
        xlEdgeBottom = 9
    End Enum

    Public Enum XlAutoFillType
        xlFillDefault = 0
    End Enum

    ' The icon set types ProvedLekci7 declares variables of.
    Partial Public Class IconSet
        Public Property ID As Integer
    End Class

    Partial Public Class IconSetCondition
        Public Property IconSet As IconSet
    End Class

End Namespace
