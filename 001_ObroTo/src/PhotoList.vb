' Two observable collections with matching code, PhotoList holding Photo items and photouid
' holding uid items, each item wrapping one string. Both collections keep a string nam_pic and a
' DirectoryInfo; the constructors that take a path or directory, and every assignment to Path or
' Directory, call Update, which appends one item built from nam_pic. Because ObservableCollection
' raises a change notification on each Add, bound lists show every new entry as it is added. Items
' are only added here, never removed or replaced.
Imports System
Imports System.Collections.ObjectModel
Imports System.IO

Public Class Photo
    Private ReadOnly _source As String
    ''' <summary>
    ''' The string is kept as given and cannot change after construction.
    ''' </summary>
    Public Sub New(ByVal path As [String])
        _source = path
    End Sub
    Public Overrides Function ToString() As String
        Return Source
    End Function

    Public ReadOnly Property Source() As String
        Get
            Return _source
        End Get
    End Property

End Class
Public Class PhotoList
    Inherits ObservableCollection(Of Photo)

    Private nam_pic As String
    Private _directory As DirectoryInfo
    Public Sub New()

    End Sub
    Public Sub New(ByVal path As String)
        Me.New(New DirectoryInfo(path))
    End Sub

    ''' <summary>
    ''' nam_pic is still Nothing here, so Update appends a Photo whose Source is Nothing.
    ''' </summary>
    Public Sub New(ByVal directory As DirectoryInfo)
        _directory = directory
        Update()
    End Sub

    Public Property Path() As String
        Get
            ' After the parameterless constructor, with no Directory or Path assigned, _directory
            ' is Nothing and this throws.
            Return _directory.FullName
        End Get

        Set(ByVal value As String)
            ' The assigned string feeds only the next item; the directory becomes a fixed root, so
            ' after Path = "a.jpg" the getter returns that root's full name and the list gains
            ' Photo("a.jpg").
            nam_pic = value
            _directory = New DirectoryInfo("c:\")
            Update()
        End Set
    End Property

    Public Property Directory() As DirectoryInfo
        Get
            Return _directory
        End Get

        Set(ByVal value As DirectoryInfo)
            _directory = value
            Update()
        End Set
    End Property

    Private Sub Update()
        ' Each call appends one more item: assigning the same Path twice leaves two equal entries.
        Me.Add(New Photo(nam_pic))
    End Sub
End Class
#Region "uid Start"
Public Class uid
    Private ReadOnly _source As String
    Public Sub New(ByVal path As [String])
        _source = path
    End Sub
    Public Overrides Function ToString() As String
        Return Source
    End Function

    Public ReadOnly Property Source() As String
        Get
            Return _source
        End Get
    End Property
End Class
#End Region
Public Class photouid
    Inherits ObservableCollection(Of uid)
    Private nam_pic As String
    Private _directory As DirectoryInfo
    Public Sub New()

    End Sub
    Public Sub New(ByVal path As String)
        Me.New(New DirectoryInfo(path))
    End Sub

    Public Sub New(ByVal directory As DirectoryInfo)
        _directory = directory
        Update()
    End Sub

    Public Property Path() As String
        Get
            Return _directory.FullName
        End Get

        Set(ByVal value As String)
            nam_pic = value
            _directory = New DirectoryInfo("c:\")
            Update()
        End Set
    End Property

    Public Property Directory() As DirectoryInfo
        Get
            Return _directory
        End Get

        Set(ByVal value As DirectoryInfo)
            _directory = value
            Update()
        End Set
    End Property


    Private Sub Update()
        ' If nam_pic is Nothing, nam_pic.ToString throws; the error is skipped and no item is
        ' added, unlike PhotoList, which adds an item with a Nothing source.
        On Error Resume Next
        Me.Add(New uid(nam_pic.ToString))

    End Sub
End Class
