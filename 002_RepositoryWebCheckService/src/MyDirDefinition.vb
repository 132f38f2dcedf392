''' <summary>
''' Holds a directory's name and its path as two plain string properties; neither setter checks its
''' input or keeps the two values consistent.
''' </summary>
Public Class MyDirDefinition

    Private _dirname As String
    Public Property DirName() As String
        Get
            Return _dirname
        End Get
        Set(ByVal Value As String)
            _dirname = Value
        End Set
    End Property

    Private _dpath As String
    Public Property DirPath() As String
        Get
            Return _dpath
        End Get
        Set(ByVal Value As String)
            _dpath = Value
        End Set
    End Property

End Class
