''' <summary>
''' Keeps one shared string, empty at start, that any code reads or replaces through GlobalVar.
''' </summary>
Public Class global_var

    Private Shared _globalVar As String = ""

    Public Shared Property GlobalVar() As String
        Get
            Return _globalVar
        End Get
        Set(ByVal value As String)
            _globalVar = value
        End Set
    End Property
End Class
