' Stand-in for the ribbon and command bars of Outlook's windows (part of the stand-in Outlook, for the EmailTags
' add-in): plain tool strips rendered from the add-in's customUI XML, whose callbacks are asked by name on the add-in,
' and from the CommandBars the add-in builds (Outlook 12).
Imports System.Xml.Linq
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports Core = Microsoft.Office.Core

Namespace OutlookStandIn

    ' A page per tab of the XML, a tool strip per page with its groups; a contextual tab (inside a tabSet) shows only
    ' while ShowContextual is on. Each control asks its callbacks when built and again on Invalidate/InvalidateControl.
    Friend Class RibbonView
        Inherits TabControl
        Private ReadOnly mUI As Core.RibbonUI
        Private ReadOnly mContext As Object
        Private ReadOnly mItems As New List(Of Tuple(Of ToolStripItem, XElement))
        Private ReadOnly mContextual As New List(Of TabPage)

        ' Nothing when the add-in has no ribbon for RibbonID. Context is the window's Explorer or Inspector.
        Friend Shared Function Create(RibbonID As String, Context As Object) As RibbonView
            Dim r As Tuple(Of String, Core.RibbonUI) = StandInWindows.Ribbon(RibbonID)
            Return If(r Is Nothing, Nothing, New RibbonView(r.Item1, r.Item2, Context))
        End Function

        Private Sub New(xml As String, ui As Core.RibbonUI, context As Object)
            mUI = ui
            mContext = context
            Dock = DockStyle.Top
            Height = 60
            For Each tab As XElement In XElement.Parse(xml).Descendants().Where(Function(x) x.Name.LocalName = "tab")
                Dim strip As New ToolStrip With {.Dock = DockStyle.Fill, .GripStyle = ToolStripGripStyle.Hidden}
                For Each grp As XElement In tab.Elements().Where(Function(x) x.Name.LocalName = "group")
                    If strip.Items.Count > 0 Then strip.Items.Add(New ToolStripSeparator)
                    strip.Items.Add(New ToolStripLabel(If(grp.@label, grp.@id) & ":"))
                    Fill(strip.Items, grp, True, mItems)
                Next
                Dim page As New TabPage(TabLabel(tab))
                page.Controls.Add(strip)
                If tab.Parent.Name.LocalName = "tabSet" Then mContextual.Add(page) Else TabPages.Add(page)
            Next
            AddHandler mUI.Invalidated, AddressOf RibbonInvalidated
        End Sub

        Private Shared Function TabLabel(tab As XElement) As String
            Select Case tab.@idMso
                Case "TabMail" : Return "Home"
                Case "TabSearchQuery" : Return "Search"
                Case "TabReadMessage", "TabNewMailMessage" : Return "Message"
            End Select
            Return If(tab.@label, If(tab.@idMso, tab.@id))
        End Function

        ' The explorer shows the contextual (search) tab while it shows search results.
        Friend Sub ShowContextual(show As Boolean)
            For Each page As TabPage In mContextual
                If show AndAlso Not TabPages.Contains(page) Then
                    TabPages.Insert(0, page)
                    SelectedTab = page
                ElseIf Not show Then
                    TabPages.Remove(page)
                End If
            Next
        End Sub

        Private Sub Fill(items As ToolStripItemCollection, parent As XElement, top As Boolean, track As List(Of Tuple(Of ToolStripItem, XElement)))
            For Each e As XElement In parent.Elements()
                items.Add(Render(e, top, track))
            Next
        End Sub

        ' button, splitButton, menu, dynamicMenu, menuSeparator, dialogBoxLauncher; top: directly in a group.
        Private Function Render(e As XElement, top As Boolean, track As List(Of Tuple(Of ToolStripItem, XElement))) As ToolStripItem
            Dim item As ToolStripItem
            Dim asked As XElement = e
            Select Case e.Name.LocalName
                Case "menuSeparator"
                    Return New ToolStripSeparator
                Case "splitButton"
                    Dim split As New ToolStripSplitButton
                    AddHandler split.ButtonClick, Sub() Act(Part(e, "button"))
                    Fill(split.DropDownItems, Part(e, "menu"), False, track)
                    item = split
                Case "menu", "dynamicMenu"
                    Dim menu As ToolStripDropDownItem = If(top, CType(New ToolStripDropDownButton, ToolStripDropDownItem), New ToolStripMenuItem)
                    If e.Name.LocalName = "menu" Then
                        Fill(menu.DropDownItems, e, False, track)
                    Else
                        ' getContent is asked each time the menu opens; the empty item lets it open.
                        menu.DropDownItems.Add("")
                        AddHandler menu.DropDownOpening, Sub() LoadContent(menu, e)
                    End If
                    item = menu
                Case "dialogBoxLauncher"
                    asked = Part(e, "button")
                    item = New ToolStripButton("...")
                    AddHandler item.Click, Sub() Act(asked)
                Case Else
                    item = If(top, CType(New ToolStripButton, ToolStripItem), New ToolStripMenuItem)
                    AddHandler item.Click, Sub() Act(e)
            End Select
            If asked.@label Is Nothing AndAlso item.Text = "" Then item.Text = asked.@id
            item.AutoToolTip = False
            Apply(item, asked)
            track.Add(Tuple.Create(item, asked))
            Return item
        End Function

        Private Shared Function Part(e As XElement, name As String) As XElement
            Return e.Elements().First(Function(x) x.Name.LocalName = name)
        End Function

        ' Label, tips, image, enabled and visible (a split button shows its button's label, tips and image).
        Private Sub Apply(item As ToolStripItem, e As XElement)
            Dim face As XElement = If(e.Name.LocalName = "splitButton", Part(e, "button"), e)
            Dim label As Object = Ask(face, "label")
            If label IsNot Nothing Then item.Text = CStr(label)
            item.ToolTipText = Trim(CStr(Ask(face, "screentip")) & " " & CStr(Ask(face, "supertip")))
            Dim pic As Object = Ask(face, "image")
            If pic IsNot Nothing Then item.Image = PictureHost.ToImage(pic)
            item.Enabled = CBool(If(Ask(e, "enabled"), True))
            item.Visible = CBool(If(Ask(e, "visible"), True))
        End Sub

        ' What the callback get<Name> named by e answers, else the attribute Name; Nothing when e has neither.
        Private Function Ask(e As XElement, name As String) As Object
            Dim getter As XAttribute = e.Attribute("get" & UCase(name(0)) & name.Substring(1))
            If getter IsNot Nothing Then Return StandInWindows.CallBack(getter.Value, Control(e))
            Return e.Attribute(name)?.Value
        End Function

        Private Function Control(e As XElement) As Core.IRibbonControl
            Return New Core.RibbonControl(e.@id, If(e.@tag, ""), mContext)
        End Function

        ' As in Outlook, a click in a mail window's ribbon first makes that window's inspector the active one.
        Private Sub Act(e As XElement)
            TryCast(mContext, Outlook.Inspector)?.ActivateInspector()
            If e.@onAction IsNot Nothing Then StandInWindows.CallBack(e.@onAction, Control(e))
        End Sub

        Private Sub LoadContent(menu As ToolStripDropDownItem, e As XElement)
            menu.DropDownItems.Clear()
            Dim xml As String = CStr(Ask(e, "content"))
            If xml <> "" Then Fill(menu.DropDownItems, XElement.Parse(xml), False, New List(Of Tuple(Of ToolStripItem, XElement)))
        End Sub

        ' ControlID Nothing: every control.
        Private Sub RibbonInvalidated(ControlID As String)
            For Each t As Tuple(Of ToolStripItem, XElement) In mItems
                If ControlID Is Nothing OrElse t.Item2.@id = ControlID Then Apply(t.Item1, t.Item2)
            Next
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            RemoveHandler mUI.Invalidated, AddressOf RibbonInvalidated
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ' The controls of a CommandBar as tool strip items: a button's click calls Execute, a popup shows its controls (read
    ' again each time it opens). Done runs after a click, as the add-in may have changed its bars.
    Friend Module BarItems
        Friend Sub Fill(items As ToolStripItemCollection, bar As Core.CommandBar, top As Boolean, done As Action)
            For Each c As Core.CommandBarControl In bar.Controls.List.Where(Function(x) x.Visible)
                If c.BeginGroup AndAlso items.Count > 0 Then items.Add(New ToolStripSeparator)
                Dim item As ToolStripItem
                Dim popup As Core.CommandBarPopup = TryCast(c, Core.CommandBarPopup)
                If popup IsNot Nothing Then
                    Dim menu As ToolStripDropDownItem = If(top, CType(New ToolStripDropDownButton, ToolStripDropDownItem), New ToolStripMenuItem)
                    Fill(menu.DropDownItems, popup.CommandBar, False, done)
                    AddHandler menu.DropDownOpening, Sub()
                                                         menu.DropDownItems.Clear()
                                                         Fill(menu.DropDownItems, popup.CommandBar, False, done)
                                                     End Sub
                    item = menu
                Else
                    Dim button As Core.CommandBarButton = TryCast(c, Core.CommandBarButton)
                    item = If(top, CType(New ToolStripButton, ToolStripItem), New ToolStripMenuItem)
                    AddHandler item.Click, Sub()
                                               If button IsNot Nothing Then button.Execute()
                                               If done IsNot Nothing Then done()
                                           End Sub
                End If
                item.Text = c.Caption
                item.ToolTipText = c.TooltipText
                item.Enabled = c.Enabled
                items.Add(item)
            Next
        End Sub
    End Module

    ' A ribbon image (IPictureDisp) as an Image; Nothing where there is none (Mono has no OLE pictures).
    Friend Class PictureHost
        Inherits AxHost

        Private Sub New()
            MyBase.New("00000000-0000-0000-0000-000000000000")
        End Sub

        Friend Shared Function ToImage(pic As Object) As Image
            Try
                Return GetPictureFromIPicture(pic)
            Catch ex As Exception
                Return Nothing
            End Try
        End Function
    End Class

End Namespace
