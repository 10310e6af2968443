''' <summary>
''' Its only content is checbax1, and this class attaches no handlers to it.
''' </summary>
Public Class klid
    Public Sub New()

        ' This call is required by the designer.

        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class
