' Stand-in for Microsoft.Office.Interop.Excel (enumerations): the sheet visibility and the
' fixed-format export settings that the print screens pass, with Excel's own values.

Namespace Global.Microsoft.Office.Interop.Excel

    Public Enum XlSheetVisibility
        xlSheetVisible = -1
        xlSheetHidden = 0
        xlSheetVeryHidden = 2
    End Enum

    Public Enum XlFixedFormatType
        xlTypePDF = 0
        xlTypeXPS = 1
    End Enum

    Public Enum XlFixedFormatQuality
        xlQualityStandard = 0
        xlQualityMinimum = 1
    End Enum

End Namespace
