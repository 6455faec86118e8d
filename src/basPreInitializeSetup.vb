' Copies every value under a fixed HKEY_LOCAL_MACHINE key into the current user's application
' settings when the machine's PreSetupID differs from the one already saved for the user.
' InitializeSetup makes the comparison and writes the values, while OutputRegKey reads them into a
' two-row array. The module-level sKeyName must be set by InitializeSetup before OutputRegKey
' runs.
Option Compare Text

Imports Outlook = Microsoft.Office.Interop.Outlook
Imports VB = Microsoft.VisualBasic

Module basPreInitializeSetup
    Private Const HKEY_LOCAL_MACHINE As Integer = &H80000002

    Dim sKeyName As String


    Sub InitializeSetup()

        Dim arrKey(,) As String
        Dim i As Integer
        Dim lintLBound As Integer
        Dim lintUBound As Integer
        Dim Win32Key As Object

        logLineAdd("InitializeSetup", 0)

        On Error GoTo InitializeSetup_Error

        sKeyName = "SOFTWARE\Veldebex\EmailTags"

        Win32Key = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\" & sKeyName, "PreSetupID", Nothing)
        If Not IsNothing(Win32Key) Then
            ' Option Compare Text makes this comparison ignore case, and Trim ignores surrounding
            ' spaces on both values.
            If Trim(Win32Key) <> Trim(GetSetting(gAppName, gSectionName, "PreSetupID", "")) Then
                Call OutputRegKey(arrKey)
                lintLBound = LBound(arrKey, 2)
                lintUBound = UBound(arrKey, 2)
                For i = lintLBound To lintUBound
                    ' Blank names, such as the key's unnamed default value, are skipped.
                    If Trim(arrKey(0, i)) <> "" Then
                        SaveSetting(gAppName, gSectionName, arrKey(0, i), arrKey(1, i))
                    End If
                Next
            End If
        End If

Exit_InitializeSetup:
        Exit Sub

InitializeSetup_Error:

        logLineAdd("InitializeSetup_Error", 10000)

        Select Case Err.Number
            Case Else
                MessageBox4Word("Error " & CStr(Err.Number) & ": " & Err.Description, vbCritical + vbOKOnly, "basPreInitializeSetup.InitializeSetup - " & g_AppTitle)
        End Select
        ' Resume clears the error state and leaves through the normal exit label.
        Resume Exit_InitializeSetup
    End Sub

    ''' <summary>
    ''' Fills arrKey with the value names (row 0) and values (row 1) of HKLM\sKeyName, PreSetupID
    ''' included, so the copy is made once per setup.
    ''' </summary>
    Sub OutputRegKey(ByRef arrKey(,) As String)
        Dim objKey As Microsoft.Win32.RegistryKey
        Dim arrNames() As String
        Dim i As Integer

        objKey = My.Computer.Registry.LocalMachine.OpenSubKey(sKeyName, False)
        arrNames = objKey.GetValueNames()
        ' Math.Max keeps at least one column, so a key with no values still yields an array that
        ' the caller's LBound and UBound can read.
        ReDim arrKey(1, Math.Max(UBound(arrNames), 0))
        For i = 0 To UBound(arrNames)
            arrKey(0, i) = arrNames(i)
            arrKey(1, i) = CStr(objKey.GetValue(arrNames(i)))
        Next
        objKey.Close()
    End Sub
End Module
