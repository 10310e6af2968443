Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports DevExpress.Xpf.Core
Imports DevExpress.Xpf.Grid
''' <summary>
''' A new record typed into lookup_ashkhas or lookup_vahed (name), and the rows of ProductList.
''' </summary>
Public Class Product
    Public Property ID() As Integer
    Public Property name() As String
    Public Property نام() As String
End Class
Public Class ProductList
    Inherits ObservableCollection(Of Product)
End Class
