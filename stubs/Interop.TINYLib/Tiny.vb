' Stand-in for TINYLib (Interop.TINYLib, the COM object Tiny): the USB licence dongle. No dongle
' is reached from here, so Initialize always ends with TinyErrCode set to ErrTinyNotFound and the
' values read from the dongle stay empty: the licence check that reads them never passes.
Imports System.Runtime.InteropServices

Namespace Global.TINYLib

    <Guid("0CA5A93D-F6BD-4398-809A-9F767276EF77")>
    <ComVisible(True)>
    Public Class Tiny

        ''' <summary>The error code that Initialize leaves when no dongle is found.</summary>
        Public Const ErrTinyNotFound As Short = 1

        Private _initialized As Boolean
        Private _errCode As Short = ErrTinyNotFound
        Private _dataPartition As String = ""

        ''' <summary>
        ''' Setting True looks for the dongle and sets TinyErrCode (0 only when one answers);
        ''' setting False releases it. No dongle answers here, so it stays uninitialized.
        ''' </summary>
        Public Property Initialize As Boolean
            Get
                Return _initialized
            End Get
            Set(ByVal value As Boolean)
                _initialized = False
                _errCode = ErrTinyNotFound
                _dataPartition = ""
            End Set
        End Property

        ''' <summary>0 when the dongle was initialized, otherwise the error code.</summary>
        Public ReadOnly Property TinyErrCode As Short
            Get
                Return _errCode
            End Get
        End Property

        Public Property ShowTinyInfo As Boolean

        ''' <summary>The dongle's serial number: empty, since no dongle is initialized.</summary>
        Public ReadOnly Property SerialNumber As String
            Get
                Return ""
            End Get
        End Property

        ''' <summary>The dongle's special id: empty, since no dongle is initialized.</summary>
        Public ReadOnly Property SpecialID As String
            Get
                Return ""
            End Get
        End Property

        ''' <summary>
        ''' The dongle's data partition. A value is written only to an initialized dongle, so with
        ''' none here it stays empty.
        ''' </summary>
        Public Property DataPartition As String
            Get
                Return _dataPartition
            End Get
            Set(ByVal value As String)
                If _initialized Then _dataPartition = If(value, "")
            End Set
        End Property

    End Class

End Namespace
