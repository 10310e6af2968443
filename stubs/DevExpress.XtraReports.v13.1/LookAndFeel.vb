' Stand-in for DevExpress 13.1 (DevExpress.LookAndFeel): UserLookAndFeel, the look a preview window is handed.

Namespace DevExpress.LookAndFeel

    Public Class UserLookAndFeel

        Public Shared ReadOnly Property [Default] As New UserLookAndFeel
    End Class

End Namespace
