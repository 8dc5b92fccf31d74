' Maps shell special-folder identifiers to file-system paths through Win32 calls. The shared
' Folder property first asks shell32 for an item-ID list and turns it into a path in a
' MAX_PATH-sized buffer. If that call fails, it loads shfolder.dll and asks SHGetFolderPath
' instead. Either way it returns the text before the first null character, or an empty string.
#Region " V5.0 "

Imports System
Imports System.Runtime.InteropServices

Public Class SpecialFolders

    ' CSIDL values of the shell special folders
    Public Enum ShellSpecialFolder
        Desktop = &H0
        Programs = &H2
        Personal = &H5
        Favorites = &H6
        Startup = &H7
        Recent = &H8
        SendTo = &H9
        StartMenu = &HB
        MyMusic = &HD
        DesktopDirectory = &H10
        NetHood = &H13
        Fonts = &H14
        Templates = &H15
        CommonStartMenu = &H16
        CommonPrograms = &H17
        CommonStartup = &H18
        CommonDesktopDirectory = &H19
        AppData = &H1A
        PrintHood = &H1B
        LocalAppData = &H1C
        AltStartup = &H1D
        CommonAltStartup = &H1E
        CommonFavorites = &H1F
        InternetCache = &H20
        Cookies = &H21
        History = &H22
        CommonAppData = &H23
        Windows = &H24
        System = &H25
        ProgramFiles = &H26
        MyPictures = &H27
        Profile = &H28
        CommonProgramFiles = &H2B
        CommonTemplates = &H2D
        CommonDocuments = &H2E
        CommonAdminTools = &H2F
        AdminTools = &H30
        CommonMusic = &H35
        CommonPictures = &H36
        CommonVideo = &H37
        Resources = &H38
        ResourcesLocalized = &H39
        CDBurnArea = &H3B
    End Enum
    ''' <summary>
    ''' Shared and stateless: each read makes fresh API calls.
    ''' </summary>
    Public Shared ReadOnly Property Folder(ByVal Folder_ As ShellSpecialFolder, Optional ByVal ForceCreate As Boolean = False) As String
        Get
            ' The API writes the path into this preallocated buffer and ends it with a null
            ' character.
            Dim sPath As String = New String(" "c, MAX_PATH), ITidl As IntPtr
            ' Adding the create flag asks the shell to create a missing folder; AppData &H1A
            ' becomes &H801A.
            If ForceCreate Then : Folder_ = Folder_ Or CType(CSIDL_FLAG_CREATE, ShellSpecialFolder) : End If
            ' The combined value, create flag included, is passed to both lookups.
            If (SHGetSpecialFolderLocation(0, CInt(Folder_), ITidl) = S_OK) Then
                ' The shell allocated the item list, so it is freed before the path is returned.
                Dim Found As Integer = SHGetPathFromIDList(ITidl, sPath)
                Marshal.FreeCoTaskMem(ITidl)
                ' A non-zero result means a path was written; the text is cut at its terminating
                ' null.
                If Found <> 0 Then Return sPath.Substring(0, sPath.IndexOf(ChrW(0)))
            Else
                ' Checks that shfolder.dll can be loaded before calling SHGetFolderPath, which is
                ' declared from it; the handle is released right after the call.
                Dim FileLibrary As String = "shfolder.dll"
                Dim hFileLibHandle As IntPtr = LoadLibrary(FileLibrary)
                If Not hFileLibHandle.Equals(IntPtr.Zero) Then
                    ' A zero token and zero flags ask for the current user's current folder path.
                    Dim RetVal As Integer = SHGetFolderPath(IntPtr.Zero, Folder_, IntPtr.Zero, 0, sPath)
                    FreeLibrary(hFileLibHandle)
                    If RetVal = S_OK Then
                        Dim TruncPos As Integer = sPath.IndexOf(ChrW(0))
                        ' If no null is found, the whole buffer is returned as it stands.
                        If TruncPos > -1 Then Return sPath.Substring(0, TruncPos)
                        Return sPath
                    End If
                End If
            End If
            ' If neither call succeeds, there is no folder to give.
            Return String.Empty : End Get
    End Property
    ''' <summary>
    ''' Auto lets the runtime choose the ANSI or Unicode entry point and marshal the strings to
    ''' match.
    ''' </summary>
    Private Declare Auto Function SHGetFolderPath Lib "shfolder.dll" Alias "SHGetFolderPath" (ByVal hwndOwner As IntPtr, ByVal nFolder As Integer, ByVal hToken As IntPtr, ByVal dwFlags As Integer, ByVal pszPath As String) As Integer
    Private Declare Auto Function SHGetSpecialFolderLocation Lib "shell32.dll" Alias "SHGetSpecialFolderLocation" (ByVal hwndOwner As Integer, ByVal nFolder As Integer, ByRef ppidl As IntPtr) As Integer
    Private Declare Auto Function SHGetPathFromIDList Lib "shell32.dll" Alias "SHGetPathFromIDList" (ByVal pidList As IntPtr, ByVal lpBuffer As String) As Integer
    Private Declare Auto Function LoadLibrary Lib "kernel32.dll" Alias "LoadLibrary" (ByVal lpLibFileName As String) As IntPtr
    Private Declare Auto Function FreeLibrary Lib "kernel32.dll" Alias "FreeLibrary" (ByVal hLibModule As IntPtr) As Integer
    ''' <summary>
    ''' S_OK is the success result of the shell calls, MAX_PATH sizes the path buffer, and
    ''' CSIDL_FLAG_CREATE is the bit OR-ed in for ForceCreate.
    ''' </summary>
    Private Const S_OK As Integer = 0, MAX_PATH As Integer = 260, CSIDL_FLAG_CREATE As Integer = &H8000
    Private Structure ITEMIDLIST : Dim mkid As SHITEMID : End Structure
    Private Structure SHITEMID : Dim cb As Integer : Dim abID As Byte : End Structure
End Class

#End Region
