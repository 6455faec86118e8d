Option Compare Text
Option Explicit On

''' <summary>
''' Browser, help file and link-look helpers.
''' </summary>
Module basHelp

    ''' <summary>
    ''' Opens the address with the system's opener (the browser). Errors are swallowed.
    ''' </summary>
    Public Sub OpenURL(ByVal strURL As String)
        Try
            Process.Start(strURL)
        Catch ex As Exception
            Try
                ' Mono finds no opener for a plain address or file; xdg-open is the system's one.
                Process.Start("xdg-open", """" & strURL & """")
            Catch ex2 As Exception
                logLineAdd("basHelp.OpenURL: " & ex2.Message, 10000)
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Opens gHELPFILE, kept beside the add-in assembly, with the system's opener; on Windows at
    ''' strTopic (a path inside the help file, such as "Getting%20Started/Introduction.htm").
    ''' objParent is the caller's window or button. Errors are swallowed.
    ''' </summary>
    Public Sub ShowHelp(ByVal objParent As Object, Optional ByVal strTopic As String = "")
        Dim strFile As String

        Try
            strFile = IO.Path.Combine(IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location), gHELPFILE)
            If strTopic <> "" And Environment.OSVersion.Platform <> PlatformID.Unix Then
                Process.Start("hh.exe", """ms-its:" & strFile & "::/" & strTopic & """")
            Else
                OpenURL(strFile)
            End If
        Catch ex As Exception
            logLineAdd("basHelp.ShowHelp: " & ex.Message, 10000)
        End Try
    End Sub

    ''' <summary>
    ''' Hover look of a link: hand cursor and underlined text.
    ''' </summary>
    Public Sub Hyperlink_MouseOver(ByVal ctl As Control)
        ctl.Cursor = Cursors.Hand
        ctl.Font = New Font(ctl.Font, ctl.Font.Style Or FontStyle.Underline)
    End Sub

    Public Sub Hyperlink_MouseOut(ByVal ctl As Control)
        ctl.Cursor = Cursors.Default
        ctl.Font = New Font(ctl.Font, ctl.Font.Style And Not FontStyle.Underline)
    End Sub

End Module
