Module modWebTalk
    'Open the Internet connection
    <System.Runtime.InteropServices.DllImport("wininet.dll", EntryPoint:="InternetOpen")> _
    Public Function InternetOpen(ByVal sAgent As String, _
            ByVal lAccessType As Integer, _
            ByVal sProxyName As String, _
            ByVal sProxyBypass As String, _
            ByVal lFlags As Integer) As IntPtr
    End Function

    'Declare an Access Constant. Used for InternetOpen()
    Private Const INTERNET_OPEN_TYPE_PRECONFIG = 0 'Use registry settings

    ' ==== Better to use INTERNET_OPEN_TYPE_DIRECT to avoid a timeout from Microsoft.
    Private Const INTERNET_OPEN_TYPE_DIRECT = 1
    Private Const INTERNET_OPEN_TYPE_PROXY = 3     'Use in intranet

    Private Const scUserAgent = "VB Project"

    'Constant. Used for InternetOpenUrl()
    Private Const INTERNET_FLAG_RELOAD = &H80000000

    ' Open the URL
    Private Declare Function InternetOpenUrl Lib "wininet" Alias "InternetOpenUrlA" (ByVal hOpen As IntPtr, _
            ByVal sUrl As String, _
            ByVal sHeaders As String, _
            ByVal lLength As Integer, _
            ByVal lFlags As Integer, _
            ByVal lContext As Integer) As IntPtr

    ' Read the URL
    Private Declare Function InternetReadFile Lib "wininet.dll" (ByVal hFile As IntPtr, _
            ByVal sBuffer As String, _
            ByVal lNumBytesToRead As Integer, _
            ByRef lNumberOfBytesRead As Integer) As Integer

    ' Close the URL
    Private Declare Function InternetCloseHandle Lib "wininet.dll" (ByVal hInet As IntPtr) As Integer

    ''' <summary>
    ''' Reads the page in chunks of up to 2048 characters and joins them. Returns an empty string if
    ''' nothing is read.
    ''' </summary>
    Public Function zOpenURL(ByVal sUrl As String) As String
        Dim sBuffer As String
        Dim lRetval As Integer
        Dim lNumberOfBytesRead As Integer
        Dim bDoLoop As Boolean
        Dim bRet As Boolean
        Dim hOpen As IntPtr
        Dim hUrl As IntPtr

        sBuffer = New String(Chr(32), 2048)

        ' DoEvents lets pending window messages, and so other event handlers, run between the
        ' blocking network calls.
        System.Windows.Forms.Application.DoEvents()

        ' Here Open the Internet connection
        Try
            hOpen = InternetOpen(scUserAgent, INTERNET_OPEN_TYPE_PRECONFIG, Nothing, Nothing, 0)
        Catch ex As Exception When TypeOf ex Is DllNotFoundException Or TypeOf ex Is EntryPointNotFoundException
            ' No wininet (not Windows): the framework fetches the same page; unreachable gives "".
            Try
                Return New System.Net.WebClient().DownloadString(sUrl)
            Catch exWeb As System.Net.WebException
                Return ""
            End Try
        End Try
        System.Windows.Forms.Application.DoEvents()

        'Open the URL and get a handle
        hUrl = InternetOpenUrl(hOpen, sUrl, vbNullString, 0, INTERNET_FLAG_RELOAD, 0)

        bDoLoop = True
        System.Windows.Forms.Application.DoEvents()
        zOpenURL = ""

        'Now loop and read the file
        While bDoLoop = True
            System.Windows.Forms.Application.DoEvents()
            sBuffer = Space(2048)
            lRetval = InternetReadFile(hUrl, sBuffer, Len(sBuffer), lNumberOfBytesRead)

            bRet = CBool(lRetval)
            ' Left keeps only the characters actually read. The rest of the buffer is padding
            ' spaces.
            zOpenURL = zOpenURL & Left(sBuffer, lNumberOfBytesRead)

            'We are done
            If lNumberOfBytesRead = 0 Then bDoLoop = False 'lNumberOfBytesRead is 0
        End While

        'Now close the Internet connection
        If hUrl <> IntPtr.Zero Then InternetCloseHandle(hUrl)
        If hOpen <> IntPtr.Zero Then InternetCloseHandle(hOpen)

        Return zOpenURL
    End Function
End Module
