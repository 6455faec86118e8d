' Wraps one Outlook inspector window and its mail item under an integer key. Assigning Inspector
' or MailItem attaches the event handlers below. Activate asks both ribbons to requery their
' button states. Close calls KillInsp with the key once and then drops every reference. Reply and
' ReplyAll stamp each new reply with a user property that points back to the original mail's
' EntryID and store ID.
Option Compare Text

Imports Outlook = Microsoft.Office.Interop.Outlook

Class clsInspWrap
    Public HTML As Boolean
    Public PT As Boolean
    Public RTF As Boolean
    ''' <summary>
    ''' WithEvents means assigning these fields hooks the Activate, Close, Reply and ReplyAll
    ''' handlers, and setting them to Nothing unhooks them.
    ''' </summary>
    Private WithEvents m_objInsp As Outlook.Inspector
    Private WithEvents m_objMail As Outlook.MailItem
    Private m_blnWord As Boolean = False
    Private m_ID As Integer
    Private m_blnKilled As Boolean
    Private m_Startup As Boolean
    Private m_pop As Microsoft.Office.Core.CommandBarPopup
    Private m_blnFireOnce As Boolean = True


    Public Property MailItem() As Outlook.MailItem
        Get
            Return m_objMail
        End Get
        Set(ByVal objMail As Outlook.MailItem)
            m_objMail = objMail
        End Set
    End Property
    Public Property Inspector() As Outlook.Inspector
        Get
            Return m_objInsp
        End Get
        Set(ByVal objInsp As Outlook.Inspector)
            m_objInsp = objInsp
            m_Startup = True
        End Set
    End Property

    ''' <summary>
    ''' Key is the value handed to KillInsp when the window closes.
    ''' </summary>
    Public Property Key() As Integer
        Get
            Return m_ID
        End Get
        Set(ByVal ID As Integer)

            m_ID = ID
        End Set
    End Property


    Private Sub m_objInsp_Activate() Handles m_objInsp.Activate
        'Recall the ribbon button states
        logLineAdd("m_objInsp_Activate", 0)
        Try
            ' Each ribbon is checked on its own, so a missing one does not stop the other from
            ' refreshing. A failure is logged, not raised.
            If Not m_Ribbon Is Nothing Then m_Ribbon.Invalidate()
            If Not m_ERibbon Is Nothing Then m_ERibbon.Invalidate()
        Catch ex As Exception
            logLineAdd("m_objInsp_Activate " & ex.Message, 10000)
        End Try

    End Sub

    Private Sub m_objInsp_Close() Handles m_objInsp.Close
        logLineAdd("m_objInsp_Close", 0)
        Try
            ' m_blnKilled is set before any cleanup, so a repeated Close event cannot call
            ' KillInsp a second time.
            If Not m_blnKilled Then

                m_blnKilled = True
                KillInsp(m_ID)
                
                'Clear all object references
                If m_objMail Is Nothing = False Then
                    m_objMail = Nothing

                End If
                If m_objInsp Is Nothing = False Then
                    m_objInsp = Nothing

                End If
                ClearObjects()

            End If
        Catch ex As Exception
            logLineAdd("m_objInsp_Close", 10000)
        End Try

    End Sub

    ''' <summary>
    ''' Resets every reference and the Word flag. On Error Resume Next lets the remaining lines run
    ''' even if one assignment fails, and the method can also be called from outside the Close
    ''' handler.
    ''' </summary>
    Public Sub ClearObjects()

        'Clears ALL object references

        On Error Resume Next

        m_objInsp = Nothing
        m_objMail = Nothing
        m_pop = Nothing

        m_blnWord = False


    End Sub
    ''' <summary>
    ''' Lets other code force the same ribbon refresh that a real Activate event would trigger. Any
    ''' error is discarded.
    ''' </summary>
    Public Sub FireActivate()

        Try

            m_objInsp_Activate()

        Catch
            Err.Clear()
        End Try
    End Sub
    Private Sub m_objMail_Reply(ByVal Response As Object, ByRef Cancel As Boolean) Handles m_objMail.Reply
        Try
            ' When LicenseCheck fails, the reply goes ahead without the back-reference.
            If LicenseCheck() = False Then Exit Sub
            
            Dim objMail As Outlook.MailItem

            ' Response arrives as Object, so this assignment converts it. A response that is not a
            ' mail item throws here and ends in the message box.
            objMail = Response
            ' The stored value has the form "O_ID:=<EntryID>;O_STORE:=<StoreID>", with the store
            ' ID taken from the original mail's parent folder.
            SetUserProperty(objMail, "ETFileOriginalReplies", "O_ID:=" & m_objMail.EntryID & ";O_STORE:=" & m_objMail.Parent.StoreID, False)

            Response = objMail


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, g_AppTitle)
        End Try
    End Sub

    ''' <summary>
    ''' Does the same as the Reply handler for Reply All responses.
    ''' </summary>
    Private Sub m_objMail_ReplyAll(ByVal Response As Object, ByRef Cancel As Boolean) Handles m_objMail.ReplyAll
        
        Try
            If LicenseCheck() = False Then Exit Sub
            

            Dim objMail As Outlook.MailItem

            objMail = Response
            SetUserProperty(objMail, "ETFileOriginalReplies", "O_ID:=" & m_objMail.EntryID & ";O_STORE:=" & m_objMail.Parent.StoreID, False)

            Response = objMail

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, g_AppTitle)
        End Try
    End Sub

End Class
