' Finds the drive root of the Windows folder by asking the shell's SHGetFolderPath for the current
' Windows directory and keeping its first three characters. GetWINDOWSFolderPath returns an empty
' string for any result other than S_OK, and falls back to Environment.GetFolderPath when the
' shell DLL or entry point cannot be loaded. GETPrimaryDriveLetter turns an empty result into
' "C:\".
Option Compare Text

Imports System.Runtime.InteropServices
Imports VB = Microsoft.VisualBasic

Module basHardDriveInfo
    <DllImport("shell32.dll", EntryPoint:="SHGetFolderPath")> _
    Private Function SHGetFolderPath( _
       ByVal hwndOwner As IntPtr, _
       ByVal nFolder As Integer, _
       ByVal hToken As IntPtr, _
       ByVal dwFlags As Integer, _
       ByVal pszPath As System.Text.StringBuilder) As Integer
    End Function

    Private Const MAX_PATH As Integer = 260
    Private Const CSIDL_FLAG_MASK As Integer = &HFF00
    Private Const SHGFP_TYPE_CURRENT As Long = 0
    Private Const SHGFP_TYPE_DEFAULT As Integer = 1

    ' Create the constant for the S_OK value
    Private Const S_OK As Integer = 0
    Private Const S_FALSE As Integer = 1
    Private Const E_INVALIDARG As Integer = -2147024809

    Private Const CSIDL_SYSTEM As Long = &H25
    Private Const CSIDL_WINDOWS As Long = &H24

    Public Const CSIDL_MYDOCUMENTS As Integer = 5

    Private Function GetWINDOWSFolderPath() As String
        Dim lResult As Long
        Dim CSIDLNumber As Long = CSIDL_WINDOWS

        ' The buffer capacity is MAX_PATH so the native call has room to write a full-length path.
        Dim mStr As New System.Text.StringBuilder(MAX_PATH)

        Try
            lResult = SHGetFolderPath(IntPtr.Zero, CSIDL_WINDOWS, _
                IntPtr.Zero, SHGFP_TYPE_CURRENT, mStr)
        Catch ex As Exception When TypeOf ex Is DllNotFoundException Or TypeOf ex Is EntryPointNotFoundException
            ' Only a missing DLL or entry point is caught here; any other exception passes to the
            ' caller.
            Return Environment.GetFolderPath(Environment.SpecialFolder.Windows)
        End Try

        Select Case lResult
            Case S_OK
                GetWINDOWSFolderPath = mStr.ToString()
            Case S_FALSE
                GetWINDOWSFolderPath = ""
            Case E_INVALIDARG
                GetWINDOWSFolderPath = ""
            Case Else
                GetWINDOWSFolderPath = ""
        End Select
    End Function

    Public Function GETPrimaryDriveLetter() As String
        Dim lstrWinDir As String
        lstrWinDir = GetWINDOWSFolderPath()
        If lstrWinDir <> "" Then
            ' Example: "C:\Windows" gives "C:\", which keeps the trailing backslash, the same form
            ' as the fallback value.
            GETPrimaryDriveLetter = Left(lstrWinDir, 3)
        Else
            GETPrimaryDriveLetter = "C:\"
        End If
    End Function
End Module
