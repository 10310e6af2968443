' Stand-in for DevExpress 13.1 (DevExpress.Data, DevExpress.XtraEditors.DXErrorProvider): enums the grid screens use.

Namespace DevExpress.Data
    Public Enum ColumnSortOrder
        None
        Ascending
        Descending
    End Enum

    Public Enum SummaryItemType
        Sum
        Min
        Max
        Count
        Average
        Custom
        None
    End Enum
End Namespace

Namespace DevExpress.XtraEditors.DXErrorProvider
    Public Enum ErrorType
        None
        [Default]
        Information
        Warning
        Critical
        User1
        User2
        User3
        User4
        User5
        User6
        User7
        User8
        User9
    End Enum
End Namespace
