' Stand-in for the copy-protection component (ProgId "CYLALIAEmailTags.CopyProtect"), for the EmailTags add-in, its host
' and tests. Not the real component: it accepts no key, ever (IsRegistered is always False). It records the day it is
' first asked (setting CopyProtectStandIn/Trial/FirstDay) and reports the 14-day trial from it: DaysLeft = 14 less the
' whole days since then, Expired once that is below zero. A recorded day that lies ahead of today (clock turned back,
' setting edited) counts as expired. Only a test's own call (ResetTrialForTests) moves that first day.
Namespace CYLALIAEmailTags

    <System.Runtime.InteropServices.ProgId("CYLALIAEmailTags.CopyProtect")>
    Public Class CopyProtect
        Private Const TRIAL_DAYS As Integer = 14
        Private Const APP_NAME As String = "CopyProtectStandIn"
        Private Const DAY_FORMAT As String = "yyyy-MM-dd"

        ' Written by the add-in before or after a key check; the stand-in only keeps them.
        Public Property VersionKeyWorksIn As String = ""
        Public Property GenNumber As Integer
        Public Property GenWord As String = ""

        ' No key is accepted: the copy stays a demo ("DEMO") while the trial runs, "EXPIRED" after it.
        Public Function CheckLicense(ByVal strWord As String, ByVal intNumber As Integer, ByVal strUserName As String, ByVal strKey As String) As String
            Return If(Expired, "EXPIRED", "DEMO")
        End Function

        Public ReadOnly Property IsRegistered As Boolean
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property UserName As String
            Get
                Return ""
            End Get
        End Property

        Public ReadOnly Property LicenseType As String
            Get
                Return If(Expired, "EXPIRED", "DEMO")
            End Get
        End Property

        Public ReadOnly Property DaysLeft As Integer
            Get
                Dim dtmFirst As Date
                Dim strFirst As String = GetSetting(APP_NAME, "Trial", "FirstDay", "")
                If strFirst = "" Then
                    strFirst = Today.ToString(DAY_FORMAT, Globalization.CultureInfo.InvariantCulture)
                    SaveSetting(APP_NAME, "Trial", "FirstDay", strFirst)
                End If
                If Not Date.TryParseExact(strFirst, DAY_FORMAT, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtmFirst) OrElse dtmFirst > Today Then
                    Return -1
                End If
                Return TRIAL_DAYS - CInt((Today - dtmFirst).TotalDays)
            End Get
        End Property

        Public ReadOnly Property Expired As Boolean
            Get
                Return DaysLeft < 0
            End Get
        End Property

        ''' <summary>Tests only: a fresh copy (0), or one first asked that many days ago.</summary>
        Public Shared Sub ResetTrialForTests(Optional ByVal intDaysAgo As Integer = 0)
            If intDaysAgo = 0 Then
                Try
                    DeleteSetting(APP_NAME, "Trial", "FirstDay")
                Catch ex As ArgumentException
                End Try
            Else
                SaveSetting(APP_NAME, "Trial", "FirstDay", Today.AddDays(-intDaysAgo).ToString(DAY_FORMAT, Globalization.CultureInfo.InvariantCulture))
            End If
        End Sub
    End Class

End Namespace
