Option Compare Text
Option Explicit On 

Imports System.Windows.Forms
Imports System


''' <summary>
''' Caches the auto-update settings as strings and mirrors them in the Visual Basic program-settings
''' store through GetSetting and SaveSetting. Every property setter and set* method updates both the
''' field and the store, so the two stay in step.
''' </summary>
Public Class clsAutoUpdate
    ''' <summary>
    ''' A value of "1" turns on the periodic check in AutomaticUpdate. The constructor resets any
    ''' stored value other than "1" or "0" to "1".
    ''' </summary>
    Private strAutomaticUpdate As String
    ''' <summary>
    ''' Holds the check interval in days as text. CheckDue converts it with CInt and compares the
    ''' elapsed days against it.
    ''' </summary>
    Private strNumDayUpdate As String
    ''' <summary>
    ''' Holds the last check date as text written by CStr(Date). CheckDue parses it back with CDate,
    ''' so the text follows the current culture's date format.
    ''' </summary>
    Private strdate As String
    ''' <summary>
    ''' Holds the version the user chose not to be told about. While strNotNotify is "1",
    ''' AutomaticUpdate stays silent if the server offers exactly this version.
    ''' </summary>
    Private strVersionNotNotify As String
    Private strNotNotify As String
    Private strVersionMessage As String
    Private strRegistryInitialise As String
    ''' <summary>
    ''' One download form is shared by the calls. UpdateAvailable fills its link and message, and
    ''' AutomaticUpdate later sets its version and shows it.
    ''' </summary>
    Private frmDownload As New frmDownload
    Private strAppTitle As String
    Private strAppVersion As String
    ''' <summary>
    ''' Holds the raw server response kept by UpdateAvailable, so that XmlDataGet can read tags from
    ''' it.
    ''' </summary>
    Private strXmlData As String
    Private Const CHECK_FIRST = 1
    Private Const NUM_DAYS = 30

    ''' <summary>
    ''' Loads each setting and repairs missing or invalid ones. Each repaired value is written back
    ''' to the store, so later runs read it as repaired.
    ''' </summary>
    Public Sub New()
        strAppTitle = g_AppTitle
        strAppVersion = App_Major() & "." & App_Minor() & "." & App_Revision()

        strAutomaticUpdate = GetSetting("zenrono", "0x541932171", "blnAutomaticUpdate", "")

        Dim today As Date = Date.Today
        ' An empty flag means the settings were never written. Defaults are seeded, and the last
        ' check date is set NUM_DAYS back so CheckDue is true at once: 30 days have elapsed
        ' against a 30-day interval.
        If (strAutomaticUpdate = "") And True Then
            setAutomaticUpdate("1")
            setNumDayUpdate(NUM_DAYS)
            setdate(DateAdd("d", -1 * NUM_DAYS, today))
            setNotNotify("1")
            setVersionNotNotify(strAppVersion)
            strAutomaticUpdate = "1"
        ElseIf (strAutomaticUpdate = "") And False Then
            setAutomaticUpdate("0")
            setNumDayUpdate(NUM_DAYS)
            setdate(today)
            setNotNotify("1")
            setVersionNotNotify(strAppVersion)
            strAutomaticUpdate = "0"
        ElseIf ((strAutomaticUpdate <> "1") And (strAutomaticUpdate <> "0")) Then
            setAutomaticUpdate("1")
            strAutomaticUpdate = "1"
        End If

        strNumDayUpdate = GetSetting("zenrono", "0x541932171", "intNumDayUpdate", "")
        strdate = GetSetting("zenrono", "0x541932171", "dtmLastUpdateDate", "")
        strNotNotify = GetSetting("zenrono", "0x541932171", "blnNotNotify", "")
        strVersionNotNotify = GetSetting("zenrono", "0x541932171", "strVersionNotNotify", "False")

        ' A non-numeric interval such as "abc" falls back to 30 days.
        If Not IsNumeric(strNumDayUpdate) Then
            setNumDayUpdate(NUM_DAYS)
            strNumDayUpdate = NUM_DAYS
        ElseIf CInt(strNumDayUpdate) <= 0 Or strNumDayUpdate = "" Then
            setNumDayUpdate(NUM_DAYS)
            strNumDayUpdate = NUM_DAYS
        End If

        ' An unparseable date becomes today, which postpones the next check by a full interval.
        If Not IsDate(strdate) Or strdate = "" Then
            setdate(today)
            strdate = CStr(today)
        End If

        ' When the notify flag is invalid, the suppressed version is also reset to the running
        ' version. The running build then never prompts about itself.
        If (strNotNotify <> "1" And strNotNotify <> "0") Or strNotNotify = "" Then
            setNotNotify("1")
            strNotNotify = "1"
            setVersionNotNotify(strAppVersion)
        End If

        ' The default read above is "False" rather than "", so this branch runs only when the
        ' stored value itself is empty.
        If strVersionNotNotify = "" Then
            setVersionNotNotify(strAppVersion)
            strVersionNotNotify = strAppVersion
        End If
    End Sub

    ''' <summary>
    ''' Runs the whole check, and only when updates are enabled and a check is due. It asks the
    ''' server, records today as the last check and shows the download dialog for a newer version.
    ''' The function returns Nothing on every path.
    ''' </summary>
    Public Function AutomaticUpdate() As String
        Dim strVersion As String
        Dim today As Date = Date.Today
        If strAutomaticUpdate = "1" Then
            If CheckDue() Then
                strVersion = UpdateAvailable()
                ' The date is not advanced when the server could not be reached. CheckDue
                ' therefore stays true and the next call retries.
                If strVersion <> "NoNetConnection" Then setdate(today)
                If (strVersion <> "") And (strVersion <> "NoNetConnection") Then
                    Dim frmTimer As New frmCheckingUpdatesTimer
                    frmTimer.frmDownload = frmDownload
                    ' With suppression on, an offered version equal to the suppressed one is
                    ' skipped. For example, with "2.3.5" suppressed, an offer of "2.3.5" shows
                    ' nothing and an offer of "2.3.6" shows the dialog.
                    If strNotNotify = "1" Then
                        If strVersionNotNotify <> strVersion Then
                            frmDownload.strVersion = strVersion
                            frmTimer.strCancelConnection = ""
                            frmDownload.ShowDialog()
                        End If
                    Else
                        frmDownload.strVersion = strVersion
                        frmTimer.strCancelConnection = ""
                        frmDownload.ShowDialog()
                    End If
                    frmTimer = Nothing
                End If
            End If
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns the newer version string, "" when no update applies, or "NoNetConnection" when the
    ''' request returned nothing. The download link and message are passed to frmDownload only when
    ''' a newer version is found.
    ''' </summary>
    Public Function UpdateAvailable() As String
        Dim strParam As String
        Dim strSoftwareVersion As String
        Dim strDownload As String
        Dim strFreeVersion As String
        Dim strVersionlist() As String
        Dim strAppVersionlist() As String
        Dim strversionmsg As String

        ' The server base comes from the program's settings, with a fixed default. The program
        ' title and running version are appended as query parameters.
        strParam = GetSetting(gAppName, gSectionName, "UpdateServer", "http://www.solrotro.com") & "/services/uploadversion.asp?program=" & strAppTitle & "&version=" & strAppVersion
        strXmlData = ""
        strXmlData = zOpenURL(strParam)
        ' An empty response is taken as no connection, which AutomaticUpdate handles separately.
        If strXmlData = "" Then
            strSoftwareVersion = "NoNetConnection"
        Else
            strSoftwareVersion = XmlDataGet("SOFTWARELIST")
        End If

        ' A response with no SOFTWARELIST value means there is no update information.
        If strSoftwareVersion = "" Then
            Return ""
        ElseIf strSoftwareVersion = "NoNetConnection" Then
            Return strSoftwareVersion
        Else
            strFreeVersion = XmlDataGet("FREEVERSION")
            ' The server version may use "a" as its separator; for example, "2a3a5" becomes
            ' "2.3.5" before splitting.
            strFreeVersion = Replace(strFreeVersion, "a", ".")
            strDownload = XmlDataGet("FREEDOWNLOAD")
            strversionmsg = XmlDataGet("MSG")

            If strFreeVersion <> "" Then
                strVersionlist = Split(strFreeVersion, ".")
                strAppVersionlist = Split(strAppVersion, ".")
                ' Updates are offered only within the same major version. Running 2.3.4 with a
                ' server version of 3.0.0 returns "".
                If CInt(strVersionlist(0)) <> CInt(strAppVersionlist(0)) Then
                    Return ""

                ElseIf CInt(strVersionlist(1)) = CInt(strAppVersionlist(1)) Then
                    If CInt(strVersionlist(2)) = CInt(strAppVersionlist(2)) Then
                        Return ""
                    ElseIf CInt(strVersionlist(2)) > CInt(strAppVersionlist(2)) Then
                        frmDownload.strDownload = strDownload
                        frmDownload.strUpdatedMessage = strversionmsg
                        strVersionMessage = strversionmsg
                        Return strFreeVersion
                    Else
                        Return ""
                    End If
                ElseIf CInt(strVersionlist(1)) > CInt(strAppVersionlist(1)) Then
                    frmDownload.strDownload = strDownload
                    strVersionMessage = strversionmsg
                    frmDownload.strUpdatedMessage = strversionmsg
                    Return strFreeVersion
                Else
                    Return ""
                End If
            Else
                Return ""
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns True once at least the configured number of whole days has passed since the stored
    ''' date. A date 30 days ago with an interval of 30 gives 30 &gt;= 30, so True.
    ''' </summary>
    Public Function CheckDue() As Boolean
        ' Date.Today is turned into a string here and back into a Date by CDate on the next line.
        Dim today As String = Date.Today
        Dim dayDiff As Double = DateDiff("d", CDate(strdate), CDate(today))
        If dayDiff >= CInt(strNumDayUpdate) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns the text between the first opening tag and the first closing tag, or "" when there
    ''' is no response or either tag is absent. For "&lt;MSG&gt;hi&lt;/MSG&gt;", the value starts at
    ''' 6 and the end tag at 8, so the length is 2 and the result is "hi".
    ''' </summary>
    Public Function XmlDataGet(ByVal strTag As String) As String
        Dim strBegin As String, strEnd As String
        Dim lngBegin As Long, intLenBegin As Integer, lngEnd As Long, intValueStart As Integer
        Dim intValueLength As Integer

        If strXmlData = "" Then
            Return ""
        Else
            strBegin = "<" & strTag & ">"
            strEnd = "</" & strTag & ">"
            ' InStr counts from 1, so 0 means the tag was not found.
            lngBegin = InStr(strXmlData, strBegin)
            If lngBegin > 0 Then
                intLenBegin = Len(strBegin)
                intValueStart = lngBegin + intLenBegin
                lngEnd = InStr(strXmlData, strEnd)
                If intValueStart > 0 And lngEnd > 0 Then
                    intValueLength = lngEnd - intValueStart
                    Return Mid(strXmlData, intValueStart, intValueLength)
                Else
                    Return ""
                End If
            Else
                Return ""
            End If
        End If
    End Function

#Region "Property AutomaticUpdate"
    ''' <summary>
    ''' The getter returns the cached field, and the setter also writes the value through to the
    ''' store.
    ''' </summary>
    Public Property AutoUpdate() As String
        Get
            AutoUpdate = strAutomaticUpdate
        End Get
        Set(ByVal strdetail As String)
            strAutomaticUpdate = strdetail
            SaveSetting("zenrono", "0x541932171", "blnAutomaticUpdate", strdetail)
        End Set
    End Property


#End Region

    ''' <summary>
    ''' Has the same effect as the AutoUpdate setter.
    ''' </summary>
    Public Sub setAutomaticUpdate(ByVal blnauto_update As String)
        strAutomaticUpdate = blnauto_update
        SaveSetting("zenrono", "0x541932171", "blnAutomaticUpdate", blnauto_update)
    End Sub
#Region "Property NumDayUpdate"
    Public Property NumDayUpdate() As String
        Get
            NumDayUpdate = strNumDayUpdate
        End Get
        Set(ByVal intDetail As String)
            strNumDayUpdate = intDetail
            SaveSetting("zenrono", "0x541932171", "intNumDayUpdate", intDetail)
        End Set
    End Property

    ''' <summary>
    ''' Used by the constructor with an Integer. It stores the number as text, just as the
    ''' NumDayUpdate setter does.
    ''' </summary>
    Public Sub setNumDayUpdate(ByVal intNumDay As Integer)
        strNumDayUpdate = CStr(intNumDay)
        SaveSetting("zenrono", "0x541932171", "intNumDayUpdate", CStr(intNumDay))
    End Sub
#End Region

#Region "Property DateModified"
    Public Property DateModified() As String
        Get
            DateModified = strdate
        End Get
        Set(ByVal datedetail As String)
            strdate = datedetail
            SaveSetting("zenrono", "0x541932171", "dtmLastUpdateDate", datedetail)
        End Set
    End Property


    ''' <summary>
    ''' Stores the date through CStr, the form that CheckDue reads back with CDate.
    ''' </summary>
    Public Sub setdate(ByVal dtmdate As Date)
        strdate = CStr(dtmdate)
        SaveSetting("zenrono", "0x541932171", "dtmLastUpdateDate", CStr(dtmdate))
    End Sub
#End Region

#Region "Property VersionNotNotify"
    Public Property VersionNotNotify() As String
        Get
            VersionNotNotify = strVersionNotNotify
        End Get
        Set(ByVal versionDetail As String)
            strVersionNotNotify = versionDetail
            SaveSetting("zenrono", "0x541932171", "strVersionNotNotify", versionDetail)
        End Set
    End Property

    Public Sub setVersionNotNotify(ByVal strVersion As String)
        strVersionNotNotify = strVersion
        SaveSetting("zenrono", "0x541932171", "strVersionNotNotify", strVersion)
    End Sub
#End Region

#Region "Property NotNotify"
    Public Property NotNotify() As String
        Get
            NotNotify = strNotNotify
        End Get
        Set(ByVal notNotifyDetail As String)
            strNotNotify = notNotifyDetail
            SaveSetting("zenrono", "0x541932171", "blnNotNotify", notNotifyDetail)
        End Set
    End Property

    Public Sub setNotNotify(ByVal blnnotNotify As String)
        strNotNotify = blnnotNotify
        SaveSetting("zenrono", "0x541932171", "blnNotNotify", blnnotNotify)
    End Sub

#End Region


#Region "Property Check for Update"
    ''' <summary>
    ''' Exposes the default 30-day interval; the setter ignores any value assigned.
    ''' </summary>
    Public Property NumDay() As String
        Get
            NumDay = NUM_DAYS
        End Get
        Set(ByVal strDetail As String)

        End Set
    End Property

#End Region


#Region "Property CheckAtFirst"
    ''' <summary>
    ''' Returns the constant 1; the setter ignores any value assigned.
    ''' </summary>
    Public Property CheckAtFirst() As String
        Get
            CheckAtFirst = CHECK_FIRST
        End Get
        Set(ByVal intDetail As String)

        End Set
    End Property

#End Region


End Class
