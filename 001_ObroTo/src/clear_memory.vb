Namespace clear_memory
    ''' <summary>
    ''' Created and dropped when a screen or window closes: the constructor collects the memory
    ''' that the closed screen leaves behind.
    ''' </summary>
    Public Class clsMemory
        Public Sub New()
            GC.Collect()
            GC.WaitForPendingFinalizers()
            GC.Collect()
        End Sub
    End Class
End Namespace
