' Three plain data classes: an event argument that carries one fixed progress number, a category
' with a name and picture bytes that sorts by name, and a product that refers to its category and
' has a price.
Namespace GridDemo
Public Class GenerateOrderDataProgressEventArgs
    Inherits EventArgs

    Public Sub New(ByVal progress As Double)
        progress_Renamed = progress
    End Sub
    Private ReadOnly progress_Renamed As Double

    Public ReadOnly Property Progress() As Double
        Get
            Return progress_Renamed
        End Get
    End Property
End Class
Public Class CategoryData
    Implements IComparable, IComparable(Of CategoryData)

    Public Property Name() As String

    Public Property Picture() As Byte()

    ''' <summary>
    ''' Returning Name means a list or combo box that shows the object without a template displays
    ''' the category's name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Name
    End Function

    #Region "IComparable Members"

    ''' <summary>
    ''' Anything that is not a CategoryData, Nothing included, gives -1, so this object always sorts
    ''' before it.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        If TypeOf obj Is CategoryData Then
            Return CompareTo(DirectCast(obj, CategoryData))
        End If
        Return -1
    End Function

    #End Region

    #Region "IComparable<CategoryData> Members"

    Public Function CompareTo(ByVal other As CategoryData) As Integer Implements IComparable(Of CategoryData).CompareTo
        ' Uses the current culture's order, where a Nothing name sorts before any text; a Nothing
        ' other throws when other.Name is read.
        Return StringComparer.CurrentCulture.Compare(Name, other.Name)
    End Function

    #End Region
End Class
Public Class ProductData
    Public Property Name() As String

    Public Property Category() As CategoryData

    Public Property Price() As Decimal
    ''' <summary>
    ''' The same as CategoryData.ToString: the product shows by its name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class
End Namespace
