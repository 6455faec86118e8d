' Stand-in for Outlook's windows (part of the stand-in Outlook, for the EmailTags add-in and its host): what the host
' calls to show plain WinForms windows for the stand-in's explorers and inspectors. Nothing is shown until Enable is
' called, so the object model works without any window (the tests never call it).
Imports System.Xml.Linq
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports Core = Microsoft.Office.Core

Namespace OutlookStandIn

    Public NotInheritable Class StandInWindows
        Private Shared mApp As Outlook.Application
        Private Shared mAddIn As Object
        Private Shared mOpen As Integer
        ' Per ribbon ID: the add-in's customUI XML and the IRibbonUI handed to its onLoad (Nothing: no ribbon).
        Private Shared ReadOnly mRibbons As New Dictionary(Of String, Tuple(Of String, Core.RibbonUI))

        Private Sub New()
        End Sub

        ' Opens a window for each explorer and inspector of App and for each one added later. The ribbons come from the
        ' add-in that AddIn exposes (COMAddIn.Object, set in OnConnection). When the last
        ' explorer window closes, the message loop ends (Application.ExitThread).
        Public Shared Sub Enable(App As Outlook.Application, AddIn As Core.COMAddIn)
            mApp = App
            mAddIn = AddIn?.Object
            AddHandler App.Explorers.NewExplorer, AddressOf ShowExplorer
            AddHandler App.Inspectors.NewInspector, AddressOf ShowInspector
            For i As Integer = 1 To App.Explorers.Count
                ShowExplorer(App.Explorers(i))
            Next
            For i As Integer = 1 To App.Inspectors.Count
                ShowInspector(App.Inspectors(i))
            Next
        End Sub

        Private Shared Sub ShowExplorer(e As Outlook.Explorer)
            Dim w As New ExplorerWindow(mApp, e)
            mOpen += 1
            AddHandler w.FormClosed, Sub()
                                         mOpen -= 1
                                         If mOpen = 0 Then Application.ExitThread()
                                     End Sub
            w.Show()
        End Sub

        Private Shared Sub ShowInspector(i As Outlook.Inspector)
            If Not TypeOf i.CurrentItem Is Outlook.MailItem Then Return
            Dim w As New InspectorWindow(mApp, i)
            w.Show()
        End Sub

        ' Outlook asks GetCustomUI once per ribbon ID, then the onLoad callback the XML names.
        Friend Shared Function Ribbon(RibbonID As String) As Tuple(Of String, Core.RibbonUI)
            Dim r As Tuple(Of String, Core.RibbonUI) = Nothing
            If mRibbons.TryGetValue(RibbonID, r) Then Return r
            Dim ext As Core.IRibbonExtensibility = TryCast(mAddIn, Core.IRibbonExtensibility)
            Dim xml As String = If(ext Is Nothing, "", ext.GetCustomUI(RibbonID))
            If xml <> "" Then
                r = Tuple.Create(xml, New Core.RibbonUI)
                Dim onLoad As String = XElement.Parse(xml).@onLoad
                If onLoad IsNot Nothing Then CallBack(onLoad, r.Item2)
            End If
            mRibbons(RibbonID) = r
            Return r
        End Function

        ' Calls the add-in's callback Name; like Outlook, it shows no error from it (it goes to stderr).
        Friend Shared Function CallBack(Name As String, Arg As Object) As Object
            Try
                Return CallByName(mAddIn, Name, CallType.Method, Arg)
            Catch ex As Exception
                Console.Error.WriteLine(Name & ": " & ex.GetBaseException().Message)
                Return Nothing
            End Try
        End Function
    End Class

End Namespace
