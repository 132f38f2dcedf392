''' <summary>
''' Carries data about one file as independent get/set properties: name strings, two checksum-named
''' strings and a Long size. Nothing here computes or checks any value. The strings stay Nothing and
''' the size stays zero until a caller sets them, and a negative size is accepted as given.
''' </summary>
Public Class MyFileDefinition

    Private _filename As String
    Public Property FileName() As String
        Get
            Return _filename
        End Get
        Set(ByVal Value As String)
            _filename = Value
        End Set
    End Property

    Private _dirname As String
    Public Property DirName() As String
        Get
            Return _dirname
        End Get
        Set(ByVal Value As String)
            _dirname = Value
        End Set
    End Property

    Private _sha1value As String
    Public Property CRCValueSha1() As String
        Get
            Return _sha1value
        End Get
        Set(ByVal Value As String)
            _sha1value = Value
        End Set
    End Property

    Private _md5value As String
    Public Property CRCValueMd5() As String
        Get
            Return _md5value
        End Get
        Set(ByVal Value As String)
            _md5value = Value
        End Set
    End Property

    Private _filesize As Long
    Public Property FileSize() As Long
        Get
            Return _filesize
        End Get
        Set(ByVal Value As Long)
            _filesize = Value
        End Set
    End Property

End Class
