' Holds one table-of-contents entry (chapter number and name, nesting level, an identifier and a
' file link), each exposed as a plain get/set property over a private field.
Imports System.Xml.Serialization

Public Class TOCItem
    Private _chapnum As String
    Private _chapname As String
    Private _level As Integer
    Private _tocid As String
    Private _filelink As String

    Public Property Chapternumber() As String
        Get
            Return _chapnum
        End Get
        Set(ByVal value As String)
            _chapnum = value
        End Set
    End Property

    Public Property Chaptername() As String
        Get
            Return _chapname
        End Get
        Set(ByVal value As String)
            _chapname = value
        End Set
    End Property

    ''' <summary>
    ''' Level is stored exactly as given; no range is enforced, so zero or negative values pass
    ''' through unchanged.
    ''' </summary>
    Public Property Level() As Integer
        Get
            Return _level
        End Get
        Set(ByVal value As Integer)
            _level = value
        End Set
    End Property

    Public Property TOCid() As String
        Get
            Return _tocid
        End Get
        Set(ByVal value As String)
            _tocid = value
        End Set
    End Property

    ''' <summary>
    ''' No check is made that the link names an existing file; any string, including Nothing, is
    ''' kept as set.
    ''' </summary>
    Public Property FileLink() As String
        Get
            Return _filelink
        End Get
        Set(ByVal value As String)
            _filelink = value
        End Set
    End Property
End Class
