' Stand-in for DevExpress 13.1 (DevExpress.LookAndFeel): UserLookAndFeel, the skin a preview window takes.

Namespace DevExpress.LookAndFeel

    Public Class UserLookAndFeel

        Private _skinName As String = "DevExpress Style"

        Public Shared ReadOnly Property [Default] As New UserLookAndFeel

        Public Property SkinName As String
            Get
                Return _skinName
            End Get
            Set(value As String)
                If value <> _skinName Then
                    _skinName = value
                    RaiseEvent StyleChanged(Me, EventArgs.Empty)
                End If
            End Set
        End Property

        Public Event StyleChanged As EventHandler
    End Class

End Namespace
