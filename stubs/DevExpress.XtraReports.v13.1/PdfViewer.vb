' Stand-in for DevExpress 13.1 (DevExpress.XtraPdfViewer): the WinForms PDF viewer of the help window.
' It holds the document path and zoom; it draws no pages.

Imports System.IO

Namespace DevExpress.XtraPdfViewer

    Public Enum PdfZoomMode
        Custom
        ActualSize
        PageLevel
        FitToWidth
        FitToVisible
    End Enum

    Public Class PdfViewer
        Inherits System.Windows.Forms.Control

        Private _documentFilePath As String = ""

        Public Property ZoomMode As PdfZoomMode = PdfZoomMode.Custom

        ''' <summary>The open PDF file. Setting a path loads that file, which must exist.</summary>
        Public Property DocumentFilePath As String
            Get
                Return _documentFilePath
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) Then
                    CloseDocument()
                Else
                    LoadDocument(value)
                End If
            End Set
        End Property

        Public Sub LoadDocument(path As String)
            If Not File.Exists(path) Then Throw New FileNotFoundException("The PDF file was not found.", path)
            _documentFilePath = path
            RaiseEvent DocumentChanged(Me, EventArgs.Empty)
            Invalidate()
        End Sub

        Public Sub CloseDocument()
            If _documentFilePath = "" Then Return
            _documentFilePath = ""
            RaiseEvent DocumentChanged(Me, EventArgs.Empty)
            Invalidate()
        End Sub

        Public Event DocumentChanged As EventHandler
    End Class

End Namespace
