Option Compare Text

''' <summary>
''' Windows releases, in release order (OSGetDetails compares them with &gt;=).
''' </summary>
Public Enum WindowsVersion
    unknown = 0
    winVer95
    winVer98
    winVerME
    winVerNT351
    winVerNT4
    winVer2000
    winVerXP
    winVerVista
    winVer7
    winVer8
End Enum

''' <summary>
''' The running Windows release and service pack, from Environment.OSVersion.
''' </summary>
Module basWindowsVersion

    ''' <summary>
    ''' The running release as a WindowsVersion value; unknown on any other system. Releases after
    ''' Windows 8 also report winVer8.
    ''' </summary>
    Public Function getVersion() As Integer
        Dim osv As OperatingSystem = Environment.OSVersion

        Select Case osv.Platform
            Case PlatformID.Win32Windows
                If osv.Version.Minor >= 90 Then Return WindowsVersion.winVerME
                If osv.Version.Minor >= 10 Then Return WindowsVersion.winVer98
                Return WindowsVersion.winVer95
            Case PlatformID.Win32NT
                Select Case osv.Version.Major * 100 + osv.Version.Minor
                    Case Is < 400
                        Return WindowsVersion.winVerNT351
                    Case Is < 500
                        Return WindowsVersion.winVerNT4
                    Case 500
                        Return WindowsVersion.winVer2000
                    Case Is < 600
                        Return WindowsVersion.winVerXP
                    Case 600
                        Return WindowsVersion.winVerVista
                    Case 601
                        Return WindowsVersion.winVer7
                    Case Else
                        Return WindowsVersion.winVer8
                End Select
        End Select
        Return WindowsVersion.unknown
    End Function

    ''' <summary>
    ''' The service pack text, e.g. "Service Pack 1", or "" when none is installed.
    ''' </summary>
    Public Function getServicePack() As String
        Return Environment.OSVersion.ServicePack
    End Function

End Module
