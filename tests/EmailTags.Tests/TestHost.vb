Imports Outlook = Microsoft.Office.Interop.Outlook
Imports Office = Microsoft.Office.Core

''' <summary>
''' Joins the add-in to a fresh stand-in Outlook the way Outlook does: OnConnection with the
''' Application and a COMAddIn, the trial screen answered with Try.
''' </summary>
Public Module TestHost
    ''' <summary>
    ''' Set by Start and used by the other helpers; StopAddin sets Addin back to Nothing.
    ''' </summary>
    Public App As Outlook.Application
    Public Addin As EmailTags.Connect

    Public Sub ResetSettings()
        Try
            ' DeleteSetting throws ArgumentException when the section does not exist yet, so the
            ' error is ignored and the first run still works.
            DeleteSetting("zenrono")
        Catch ex As ArgumentException
        End Try
        CYLALIAEmailTags.CopyProtect.ResetTrialForTests()
        ' The tour test relies on this value being True before it runs, so it can check that
        ' Finish turns it False.
        SaveSetting("zenrono", "0x541932171", "StartUpDoNotShow", "True")
        SaveSetting("zenrono", "0x541932171", "LastCheckUpdateDate", "DoNotCheck")
    End Sub

    ''' <summary>
    ''' Passing reset as False keeps the settings saved by an earlier Start.
    ''' </summary>
    Public Function Start(Optional ByVal version As String = "14.0.0.7015", Optional ByVal reset As Boolean = True) As EmailTags.Connect
        If reset Then ResetSettings()
        App = New Outlook.Application(version)
        Addin = New EmailTags.Connect
        ' Queued before OnConnection because connecting shows the trial dialog modally; clicking
        ' Try lets the connection finish.
        Ui.Answer(Of EmailTags.frmEvalVersion)(Sub(f) f.cmdTry.PerformClick())
        Addin.OnConnection(App, Extensibility.ext_ConnectMode.ext_cm_Startup, New Office.COMAddIn("EmailTags.Connect"), Nothing)
        Return Addin
    End Function

    Public Function Receive(ByVal subject As String, ByVal fromAddress As String) As Outlook.MailItem
        ' The new mail has an empty body.
        Return App.NewMail(subject, "", fromAddress)
    End Function

    ''' <summary>A folder under the default store's root, saved as a bucket.</summary>
    Public Function AddBucket(ByVal strName As String, Optional ByVal intDefaultFor As Integer = 0) As Outlook.MAPIFolder
        ' Creates the folder under the first store's root, then saves a bucket row holding its
        ' IDs, name and path.
        Dim objFolder As Outlook.MAPIFolder = App.Session.Folders.Item(1).Folders.Add(strName)
        With EmailTags.g_clsArchiveFolders
            .Add()
            .FolderID = objFolder.EntryID
            .StoreID = objFolder.StoreID
            .Name = strName
            .Path = objFolder.FolderPath
            .DefaultFolderFor = intDefaultFor
            .Upate()
        End With
        Return objFolder
    End Function

    Public Function Control(ByVal id As String, Optional ByVal tag As String = "", Optional ByVal context As Object = Nothing) As Office.IRibbonControl
        ' With no context given, the control's context is the active explorer, as for a button on
        ' the main window's ribbon.
        Return New Office.RibbonControl(id, tag, If(context, App.ActiveExplorer()))
    End Function

    Public Sub StopAddin()
        ' Disconnects with the host-shutdown mode, then closes every open form and disposes each
        ' dialog Ui has seen.
        If Addin IsNot Nothing Then Addin.OnDisconnection(Extensibility.ext_DisconnectMode.ext_dm_HostShutdown, Nothing)
        ' ToList copies the list first, because closing a form removes it from OpenForms during
        ' the loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Close()
        Next
        For Each f As Form In Ui.Shown
            f.Dispose()
        Next
        Ui.Shown.Clear()
        Addin = Nothing
    End Sub
End Module
