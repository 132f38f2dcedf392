#Region "Imports"
Imports System.Windows.Forms
#End Region

''' <summary>
''' Shows a FolderBrowserDialog set up from the public fields and keeps the chosen path for the
''' caller.
''' </summary>
Public Class FolderDialog
    Inherits Design.FolderNameEditor
#Region "FolderBrowserFolder enumeration"
    ''' <summary>
    ''' Wraps System.Environment.SpecialFolder
    ''' </summary>
    Public Enum FolderBrowserFolder
        ''' <summary>
        ''' The file system directory used to physically store file objects on the desktop
        ''' </summary>
        Desktop = Environment.SpecialFolder.Desktop
        ''' <summary>
        ''' The user's Favorites folder
        ''' </summary>
        Favorites = Environment.SpecialFolder.Favorites
        ''' <summary>
        ''' The My Computer folder
        ''' </summary>
        MyComputer = Environment.SpecialFolder.MyComputer
        ''' <summary>
        ''' The user's My Documents folder
        ''' </summary>
        MyDocuments = Environment.SpecialFolder.MyDocuments
        ''' <summary>
        ''' The file system directory that serves as a common repository for images and
        ''' videos
        ''' </summary>
        MyPictures = Environment.SpecialFolder.MyPictures
        ''' <summary>
        ''' The file system directory that serves as a common repository for dial-up and 
        ''' virtual private network connections
        ''' </summary>
        NetAndDialUpConnections = 49
        ''' <summary>
        ''' A virtual folder that contains the objects shallowly contained in Network 
        ''' Neighborhood.
        ''' </summary>
        NetworkNeighborhood = 18
        ''' <summary>
        ''' A virtual folder that contains installed printers
        ''' </summary>
        Printers = 4
        ''' <summary>
        ''' The file system directory that serves as a common repository for the user's 
        ''' recently used documents
        ''' </summary>
        Recent = Environment.SpecialFolder.Recent
        ''' <summary>
        ''' The file system directory that contains the link objects that may exist in the 
        ''' user's SendTo folder
        ''' </summary>
        SendTo = Environment.SpecialFolder.SendTo
        ''' <summary>
        ''' The file system directory that contains the Start menu items
        ''' </summary>
        StartMenu = Environment.SpecialFolder.StartMenu
        ''' <summary>
        ''' The file system directory that serves as a common repository for document
        ''' templates
        ''' </summary>
        Templates = Environment.SpecialFolder.Templates
    End Enum
#End Region

#Region "FolderBrowserStyles enumeration"
    ''' <summary>
    ''' The FolderBrowserStyles enumeration provides additional options within the folder
    ''' browser
    ''' </summary>
    Public Enum FolderBrowserStyles
        ''' <summary>
        ''' A browse for computer dialog that displays the OK button
        ''' </summary>
        BrowseForComputer = &H1000
        ''' <summary>
        ''' A browse for any type of item within the system dialog that displays the OK 
        ''' button
        ''' </summary>
        BrowseForEverything = &H4000
        ''' <summary>
        ''' A browse for printer dialog that displays the OK button
        ''' </summary>
        BrowseForPrinter = &H2000
        ''' <summary>
        ''' The folder browser will not allow the user to navigation below the root of a
        ''' domain
        ''' </summary>
        RestrictToDomain = &H2
        ''' <summary>
        ''' The folder browser will only allow the user to select objects that are members
        ''' of the file system
        ''' </summary>
        RestrictToFilesystem = &H1
        ''' <summary>
        ''' The folder browser will not allow the user to navigation below the root of a 
        ''' subfolder
        ''' </summary>
        RestrictToSubfolders = &H8
        ''' <summary>
        ''' The folder browser will display a text box in which the user can type a folder
        ''' name
        ''' </summary>
        ShowTextBox = &H10
    End Enum
#End Region
    ''' <summary>
    ''' This is Nothing until ShowDialog has run once. After that it holds the last
    ''' SelectedPath.
    ''' </summary>
    Dim mstrDirectoryPath As String
    Private mfb As New FolderBrowserDialog()

#Region "Boiler plate code"
    ''' <summary>
    ''' These public fields are read only when ShowDialog runs. Set them before calling it.
    ''' </summary>
    Public Description As String
    Public StartLocation As FolderBrowserFolder
    Public startdir As String
    Public Style As FolderBrowserStyles
    Public ReadOnly Property DirectoryPath() As String
        Get
            Return mstrDirectoryPath
        End Get
    End Property

    ''' <summary>
    ''' This blocks until the user closes the browser, then returns its result unchanged.
    ''' </summary>
    Public Function ShowDialog() As DialogResult
        ' The same dialog is reused on every call. The fields are applied again each time, so
        ' changes made between calls take effect.
        InitializeDialog(mfb)
        Dim dr As DialogResult = mfb.ShowDialog()
        ' The path is copied whatever the result, so after Cancel DirectoryPath keeps the path
        ' the dialog held rather than a new choice. Callers should check the returned
        ' DialogResult before using it.
        mstrDirectoryPath = mfb.SelectedPath
        Return dr
    End Function

    Protected Sub InitializeDialog(ByVal fb As FolderBrowserDialog)
        ' The cast keeps the number as it is, so each FolderBrowserFolder member must carry
        ' the numeric value of the matching SpecialFolder. An unset StartLocation is 0, which
        ' is Desktop. Printers, NetworkNeighborhood and NetAndDialUpConnections have no
        ' SpecialFolder; they open at the Desktop, which holds them.
        If [Enum].IsDefined(GetType(Environment.SpecialFolder), CInt(StartLocation)) Then
            fb.RootFolder = CType(StartLocation, Environment.SpecialFolder)
        Else
            fb.RootFolder = Environment.SpecialFolder.Desktop
        End If
        ' The dialog opens with this path preselected. It has to lie under RootFolder to be
        ' shown as selected.
        fb.SelectedPath = startdir
        fb.Description = Description
    End Sub

#End Region
End Class
