' Stand-in for the vendor's update service, for the EmailTags add-in's "Check for Updates" (not the real service).
' Usage: mono UpdateServer.exe <port> <latest version X.Y.Z> <download address> <message>
' Listens on http://127.0.0.1:<port>/ only and answers GET /services/uploadversion.asp?program=NAME&version=X.Y.Z
' with the latest version it was started with, in the tags clsAutoUpdate.XmlDataGet reads (FREEVERSION writes "a"
' between the numbers); the add-in compares the versions itself. Any other path gets 404. Runs until stopped.
Module UpdateServer

    Sub Main(ByVal args() As String)
        Dim listener As New System.Net.HttpListener
        Dim strXml As String

        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        listener.Start()
        Console.WriteLine("Listening on http://127.0.0.1:" & args(0) & "/")

        Do
            Dim ctx As System.Net.HttpListenerContext = listener.GetContext()
            If ctx.Request.Url.AbsolutePath = "/services/uploadversion.asp" Then
                strXml = "<SOFTWARELIST><SOFTWARE><PROGRAM>" & ctx.Request.QueryString("program") & "</PROGRAM>" & _
                    "<FREEVERSION>" & Replace(args(1), ".", "a") & "</FREEVERSION>" & _
                    "<FREEDOWNLOAD>" & args(2) & "</FREEDOWNLOAD><MSG>" & args(3) & "</MSG></SOFTWARE></SOFTWARELIST>"
                Dim bytes() As Byte = System.Text.Encoding.UTF8.GetBytes(strXml)
                ctx.Response.ContentType = "text/xml; charset=utf-8"
                ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
            Else
                ctx.Response.StatusCode = 404
            End If
            ctx.Response.Close()
        Loop
    End Sub
End Module
