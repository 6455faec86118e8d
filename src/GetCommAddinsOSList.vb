Option Compare Text

Imports Microsoft.Win32

''' <summary>
''' Support routines for listing the mail client's add-ins from the registry, building text or HTML
''' from them, and describing the Windows version and bitness.
''' </summary>
Module GetCommAddinsOSList

    ''' <summary>
    ''' Out parameter of RegEnumKeyEx: the 64-bit last-write time split into low and high 32-bit
    ''' halves.
    ''' </summary>
    Private Structure FILETIME
        Dim dwLowDateTime As Integer
        Dim dwHighDateTime As Integer
    End Structure

    ' ==== Structures needed for API calls
    Private Structure SYSTEM_INFO 
        Dim wProcessorArchitecture As Integer
        Dim wReserved As Integer
        Dim dwPageSize As Integer
        Dim lpMinimumApplicationAddress As IntPtr
        Dim lpMaximumApplicationAddress As IntPtr
        Dim dwActiveProcessorMask As UIntPtr
        Dim dwNumberOfProcessors As Integer
        Dim dwProcessorType As Integer
        Dim dwAllocationGranularity As Integer
        Dim wProcessorLevel As Integer
        Dim wProcessorRevision As Integer
    End Structure

    ' ==== API for getting OS version
    Private Declare Sub GetNativeSystemInfo Lib "kernel32" (ByRef lpSystemInfo As SYSTEM_INFO)

    ' ==== Definitions for API Call.
    ' ==== True is always returned, worth a try, though.

    Public Const HKEY_CURRENT_USER = &H80000001
    Public Const HKEY_LOCAL_MACHINE = &H80000002

    Private Const PROCESSOR_ARCHITECTURE_AMD64 As Long = 9
    Private Const PROCESSOR_ARCHITECTURE_IA64 As Long = 6
    Private Const PROCESSOR_ARCHITECTURE_INTEL As Long = 0
    Private Const PROCESSOR_ARCHITECTURE_UNKNOWN As Long = &HFFFF
    Private Const PROCESSOR_INTEL_386 As Long = 386
    Private Const PROCESSOR_INTEL_486 As Long = 486
    Private Const PROCESSOR_INTEL_PENTIUM As Long = 586
    Private Const PROCESSOR_INTEL_IA64 As Long = 2200
    Private Const PROCESSOR_AMD_X8664 As Long = 8664

    Private Const HKEY_CLASSES_ROOT = &H80000000
    Private Const HKEY_USERS = &H80000003
    Private Const HKEY_PERFORMANCE_DATA = &H80000004
    Private Const HKEY_CURRENT_CONFIG = &H80000005
    Private Const HKEY_DYN_DATA = &H80000006
    Private Const ERR_MORE_DATA = 234

    Private Const KEY_QUERY_VALUE As Long = &H1
    Private Const KEY_SET_VALUE As Long = &H2
    Private Const KEY_ALL_ACCESS = &H3F
    Private Const KEY_CREATE_SUBKEY As Long = &H4
    Private Const KEY_ENUMERATE_SUBKEY As Long = &H8
    Private Const KEY_NOTIFY As Long = &H10
    Private Const KEY_CREATE_LINK = &H20            ' ==== Unused
    Private Const READ_CONTROL = &H20000            ' ==== Unused
    Private Const WRITE_OWNER = &H80000             ' ==== Unused
    Private Const STANDARD_RIGHTS_REQUIRED = &HF0000
    Private Const STANDARD_RIGHTS_READ = (READ_CONTROL)
    Private Const STANDARD_RIGHTS_WRITE = (READ_CONTROL)
    Private Const STANDARD_RIGHTS_EXECUTE = (READ_CONTROL)
    ''' <summary>
    ''' The bits are distinct, so adding them equals Or: &amp;H10 + &amp;H8 + &amp;H1 + &amp;H20000
    ''' = &amp;H20019.
    ''' </summary>
    Private Const KEY_READ = (KEY_NOTIFY + KEY_ENUMERATE_SUBKEY + KEY_QUERY_VALUE + STANDARD_RIGHTS_READ)
    Private Const KEY_WRITE = (STANDARD_RIGHTS_WRITE + KEY_SET_VALUE + _
    KEY_CREATE_SUBKEY)

    Private Const REG_NONE = 0
    Private Const REG_SZ = 1
    Private Const REG_EXPAND_SZ = 2
    Private Const REG_BINARY = 3
    Private Const REG_DWORD = 4
    Private Const REG_DWORD_LITTLE_ENDIAN = 4
    Private Const REG_DWORD_BIG_ENDIAN = 5
    Private Const REG_LINK = 6
    Private Const REG_MULTI_SZ = 7
    Private Const REG_RESOURCE_LIST = 8
    Private Const REG_FULL_RESOURCE_DESCRIPTOR = 9
    Private Const REG_RESOURCE_REQUIREMENTS_LIST = 10

    '
    ' ==== Module level variables needed for the tree,
    ' ==== These are the real values, passed from the
    ' ==== actual tree structure and cascaded through enumSubKeys
    ' ==== and ListEntryValues.
    Private mMainKey As Long
    Private mIndent As Integer
    '
    ' ==== To stop it running on, and on, and on, and on
    Private mStopFlag As Boolean
    '
    ' ==== To build up, in memory, the output text
    Public mAccumText As String
    Public Const LIMIT_LENGTH As Integer = 64000
    '
    ' ==== Just to see if API works
    Private mResult As Long

    ''' <summary>
    ''' ANSI entry point. It returns zero on success and puts the opened handle in phkResult.
    ''' </summary>
    Public Declare Function RegOpenKeyEx Lib "advapi32.dll" Alias "RegOpenKeyExA" _
    (ByVal hKey As Integer, ByVal lpSubKey As String, _
    ByVal ulOptions As Integer, ByVal samDesired As Integer, _
    ByRef phkResult As Integer) As Integer

    Private Declare Function RegEnumKeyEx Lib "advapi32.dll" Alias "RegEnumKeyExA" _
    (ByVal hkey As Integer, _
    ByVal dwIndex As Integer, ByVal lpName As String, _
    ByRef lpcbName As Integer, ByVal lpReserved As Integer, ByVal lpClass As String, _
    ByVal lpcbClass As Integer, _
    ByRef lpftLastWriteTime As FILETIME) As Integer


    Private Declare Function RegQueryValueEx Lib "advapi32.dll" Alias "RegQueryValueExA" _
    (ByVal mKey As Long, ByVal lpValueName As String, _
    ByVal lpReserved As Long, ByVal lpType As Long, _
    ByVal lpData As String, ByVal lpcbData As Long) As Long

    Private Declare Function RegCloseKey Lib "advapi32.dll" (ByVal hkey As Integer) As Integer

    ' ==== Enumerate values, and enumerate subkeys of a key.
    Private Declare Function RegEnumValueType Lib "advapi32.dll" Alias "RegEnumValueA" _
    (ByVal hkey As Long, ByVal dwIndex As Long, _
    ByVal lpValueName As String, ByVal lpcbValueName As Long, _
    ByVal lpReserved As Long, ByVal lpType As Long, _
    ByVal null1 As Long, ByVal null2 As Long) As Long

    Private Declare Function RegEnumValue Lib "advapi32.dll" Alias "RegEnumValueA" _
    (ByVal hkey As Long, ByVal dwIndex As Long, _
    ByVal lpValueName As String, ByVal lpcbValueName As Long, _
    ByVal lpReserved As Long, ByVal lpType As Long, _
    ByVal lpData As Byte, ByVal lpcbData As Long) As Long

    Private Declare Function RegEnumValueString Lib "advapi32.dll" Alias "RegEnumValueA" _
    (ByVal hkey As Long, ByVal dwIndex As Long, _
    ByVal lpValueName As String, ByVal lpcbValueName As Long, _
    ByVal lpReserved As Long, ByVal lpType As Long, _
    ByVal lpData As String, ByVal lpcbData As Long) As Long

    ' ==== Get subkeys of a key.
    Public Function DoEnumSubKeys(strPath As String, blnLocal As Boolean) As String()

        ' Returns the subkey names under strPath in HKLM when blnLocal is True, else in HKCU, or
        ' Nothing on any failure.
        Try

            ' ==== Default to Current User if not specifically set.
            Dim objAddins As Microsoft.Win32.RegistryKey

            ' ==== Open key either Local Machine or Current User.
            If blnLocal = True Then
                ' Opened read-only. OpenSubKey returns Nothing for a missing key, so the next call
                ' throws and the Catch returns Nothing instead of an empty array.
                objAddins = Registry.LocalMachine.OpenSubKey(strPath _
                                        , False)
            Else
                objAddins = Registry.CurrentUser.OpenSubKey(strPath _
                                        , False)
            End If

            ' These are names only, not full paths, so callers prepend the parent path. A key with
            ' no subkeys gives an empty array whose UBound is -1.
            Dim subKeyNames = objAddins.GetSubKeyNames()

            ' ==== Finished with that key.
            objAddins.Close()

            Return subKeyNames

        Catch ex As Exception

            Return Nothing

        End Try


    End Function

    ' ==== Get the values (name, data) of a key.
    Public Function GetKeyInfo_Modified(hKey As Integer, strSubKey As String, ByRef arrValues(,) As String) As Boolean

        ' Fills arrValues with the value names in row 0 and their data in row 1, under HKLM for
        ' HKEY_LOCAL_MACHINE, else under HKCU. False when the key cannot be read.
        Try
            Dim objKey As Microsoft.Win32.RegistryKey
            If hKey = HKEY_LOCAL_MACHINE Then
                objKey = Registry.LocalMachine.OpenSubKey(strSubKey, False)
            Else
                objKey = Registry.CurrentUser.OpenSubKey(strSubKey, False)
            End If

            Dim valueNames = objKey.GetValueNames()
            ReDim arrValues(1, Math.Max(UBound(valueNames), 0))
            For i As Integer = 0 To UBound(valueNames)
                arrValues(0, i) = valueNames(i)
                arrValues(1, i) = CStr(objKey.GetValue(valueNames(i)))
            Next

            objKey.Close()
            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function


    ' ==== Given a main key and a subkey of the main,
    ' ==== it opens the subkey and adds its simple name,
    ' ==== indented, to the output text.
    Private Sub ListEntryValues(ByVal inMainKey As Integer, _
    ByVal inSubKey As String)
        ' Adds only the key's short name, indented by mIndent spaces, as one line of mAccumText.
        Dim strData(1024) As Byte
        Dim i As Integer, x As Integer, y As Integer
        Dim mHandle As Integer
        Dim s As String, st As String
        '
        ' ==== First, open this key handle
        mResult = RegOpenKeyEx(inMainKey, inSubKey, _
                              0, KEY_ALL_ACCESS, mHandle)

        ' Zero means the key opened. Any other code shows a message and adds nothing to
        ' mAccumText.
        If mResult <> 0 Then
            MsgBox("Error RegOpenKeyEx for " & inSubKey)
            Exit Sub
        End If
        '
        ' ==== Extract the simple key name from the full path name
        ' ==== from the end back, until we find a backslash
        st = ""
        ' Walks back from the end to the last backslash. Example: "Software\A\B" gives "B", and a
        ' path with no backslash gives the whole string.
        For i = Len(inSubKey) To 1 Step -1
            s = Mid(inSubKey, i, 1)
            If s = "\" Then Exit For
            st = s & st
        Next
        ' ==== Put it out
        mAccumText = mAccumText & Space(mIndent) & st
        ' ==== And compute space for values
        y = 5       ' ==== Nice spacing constant
        ' ==== Set x - position for value display
        x = y + mIndent + Len(st)

        mAccumText = mAccumText & vbCrLf

        '
        ' ==== So far, we've got the right margin indent, and the
        ' ==== name of the key displayed
    End Sub

    ' ==== Converts any number base to another number base.
    ' ==== We need this routine because the returned values
    ' ==== from the registry API are in hex, and all strings are
    ' ==== typically in decimal. Hexadecimal is the only other
    ' ==== common use, so the converter currently handles 2..36.
    ' ==== To change to Hexadecimal, call ConvNum(MyNum,10,16)
    Private Function ConvNum(ByVal inNum As String, _
    ByVal inFrom As Integer, ByVal inTo As Integer) As String
        Dim v As Double
        Dim s As String
        Dim ch As String
        Dim d As Integer, i As Integer

        s = ""
        '
        ' ==== Check for null input
        If inNum = "" Then Return s

        '
        ' ==== Check for the bases allowed
        If inFrom < 2 Or inFrom > 36 Then Return s
        If inTo < 1 Or inTo > 36 Then Return s
        '
        ' ==== Force input number to be upper case
        inNum = UCase(inNum)

        '
        ' ==== Frankly, we can be probably more efficient doing it
        ' ==== numerically, but it wouldn't see general enough to me.
        ' ==== Or perhaps we should be using the Int64 data type? OK.
        ' ==== First, accumulate digits into v, to double precision.
        ' ==== This avoids overflow
        v = 0
        d = Len(inNum)
        For i = 1 To Len(inNum)
            d = d - 1
            Dim n As Integer
            '
            ' ==== Compute n to be right number by extracting left digits first
            ch = Mid(inNum, i, 1)
            n = 0
            ' Letters A to Z map to 10 to 35 (ASCII 65 minus 55 is 10). The UCase above makes
            ' lowercase digits work too.
            If Asc(ch) > 64 And Asc(ch) < 91 Then n = Asc(ch) - 55
            If n = 0 Then
                ' A character that is neither a letter nor a decimal digit rejects the whole input
                ' with an empty result.
                If Asc(ch) < 48 Or Asc(ch) > 57 Then Return s
                n = Val(ch)
            End If
            '
            ' ==== and in case user passes out-of-range digits.
            If n < 0 Or n > inFrom - 1 Then Return s
            ' Positional value, with d counting down from Len - 1 to 0. Example: "1F" from base 16
            ' is 1 * 16 + 15 = 31.
            v = v + n * inFrom ^ d
        Next i

        '
        ' ==== So far, so good
        ' ==== Next, pick off digits, left to right,
        ' ==== assigning the accumulator value to the output value
        While v > 0
            Dim vv As Double
            Dim r As Double
            vv = inTo       ' Convert to double for double arithmetic
            ' Remainder of v by the target base, done in Double because v can exceed integer
            ' range. Past 2^53 the digits are no longer exact.
            r = v - Int(v / vv) * vv
            v = (v - r) / inTo
            If r >= 10 Then
                ' Remainders 10 to 35 become A to Z.
                ch = Chr(CInt(r) + 55)
            Else
                ' Str puts a leading space before non-negative numbers, and this drops it.
                ch = Right(Str(r), Len(Str(r)) - 1)
            End If
            s = ch & s
        End While
        '
        ' ==== Ensure that a string returned at least one zero.
        If s = "" Then s = "0"
        ConvNum = s
    End Function
#Region "Addin functions"

    ' ==== Return a list of addins installed
    Public Function AddinsGetList() As String
        ' Plain-text listing of current-user add-ins first, then machine add-ins, each with its
        ' ID, name and load behavior.
        Dim currentKeyInfo(1, 0) As String
        Dim numSubKeys As Long
        Dim i As Long
        Dim ResultString As String
        Dim tempString As String
        Dim innerLoop As Integer
        Dim currentUserUpper As Long
        Dim localMachineCount As Long
        Dim currentUserKeys() As String
        Dim localMachineKeys() As String

        numSubKeys = 0
        currentUserUpper = 0
        localMachineCount = 0

        ' ==== No need to return error if no addins installed
        On Error GoTo out

        ' ==== Get the list of addins from the registry
        ResultString = ""

        ' The same path is read under HKCU and HKLM. Registry key names are case-insensitive, so
        ' the differing case does not matter.
        currentUserKeys = DoEnumSubKeys("Software\Microsoft\Office\Outlook\Addins", False)
        localMachineKeys = DoEnumSubKeys("SOFTWARE\Microsoft\Office\Outlook\Addins", True)
        ' A missing key gives Nothing and is listed as no add-ins.
        If currentUserKeys Is Nothing Then currentUserKeys = New String() {}
        If localMachineKeys Is Nothing Then localMachineKeys = New String() {}

        ' ==== If there are no addins installed exit with a blank.
        currentUserUpper = UBound(currentUserKeys)
        ' The number of add-ins to walk is both counts, each upper bound plus one. Example: three
        ' current-user keys (upper bound 2) and two machine keys (upper bound 1) give 2 + 1 + 2 =
        ' 5 passes.
        numSubKeys = currentUserUpper + UBound(localMachineKeys) + 2

        For i = 0 To numSubKeys - 1
            ' Cleared on each pass so values from the previous add-in do not carry over.
            ReDim currentKeyInfo(1, 0)

            ' Current-user keys are indexed by i while i is within their upper bound. After that,
            ' machine keys are taken in order through localMachineCount, which starts at zero.
            If i <= currentUserUpper Then
                tempString = "Software\Microsoft\Office\Outlook\Addins\" & currentUserKeys(i)
                Call GetKeyInfo_Modified(HKEY_CURRENT_USER, tempString, currentKeyInfo)
                ' The section header is written once, before the first current-user entry.
                If i = 0 Then
                    ResultString = ResultString & "List of Current User Add-ins:" & vbNewLine & "----------------------------------------------------------" & vbNewLine
                End If
                ResultString = ResultString & "Addin ID: " & currentUserKeys(i) & vbNewLine
            Else
                tempString = "SOFTWARE\Microsoft\Office\Outlook\Addins\" & localMachineKeys(localMachineCount)
                Call GetKeyInfo_Modified(HKEY_LOCAL_MACHINE, tempString, currentKeyInfo)
                ' The machine header is written once, before the first machine entry.
                If localMachineCount = 0 Then
                    ResultString = ResultString & vbNewLine & "List of Local Machine Add-ins:" & vbNewLine & "----------------------------------------------------------" & vbNewLine
                End If
                ResultString = ResultString & "Addin ID: " & localMachineKeys(localMachineCount) & vbNewLine
                localMachineCount = localMachineCount + 1
            End If

            ' ==== Find the name of the addin
            ' ==== Have to deal with some blanks, even though
            ' ==== that shouldn't happen.
            With currentKeyInfo
                ' Row 0 holds value names and row 1 their data. Option Compare Text makes these
                ' name tests ignore case.
                For innerLoop = LBound(currentKeyInfo, 2) To UBound(currentKeyInfo, 2)
                    If Not Trim(currentKeyInfo(0, innerLoop)) = "" Then
                        If currentKeyInfo(0, innerLoop) = "FriendlyName" Then
                            ResultString = ResultString & "Name: " & currentKeyInfo(1, innerLoop) & vbNewLine
                        ElseIf currentKeyInfo(0, innerLoop) = "LoadBehavior" Then
                            ResultString = ResultString & "Load Behavior: " & currentKeyInfo(1, innerLoop) & vbNewLine
                        End If
                    End If
                Next
            End With

            ResultString = ResultString & vbNewLine
        Next
        Return ResultString

out:
        Err.Clear()

        Return ""

    End Function

    ' ==== Return a list of addins installed
    Public Function AddinsGetList_HTML() As String

        ' Same walk as AddinsGetList, but it builds HTML table rows with one cell each for name,
        ' ID and load behavior.
        Dim currentKeyInfo(1, 0) As String
        Dim i As Long
        Dim currentUserUpper As Long
        Dim localMachineCount As Long
        Dim numSubKeys As Long
        Dim innerLoop As Integer
        Dim localMachineKeys() As String
        Dim currentUserKeys() As String
        Dim ResultStringCU As String = ""
        Dim ResultStringLM As String = ""
        Dim tempNameL As String = ""
        Dim tempIDL As String = ""
        Dim tempBehaviorL As String = ""
        Dim currentUser As Boolean = False
        Dim tempKeyString As String = ""

        On Error GoTo out

        ' ==== Get the list of addins from the registry
        currentUserKeys = DoEnumSubKeys("Software\Microsoft\Office\Outlook\Addins", False)
        localMachineKeys = DoEnumSubKeys("SOFTWARE\Microsoft\Office\Outlook\Addins", True)
        ' A missing current-user key gives Nothing and is listed as no add-ins.
        If currentUserKeys Is Nothing Then currentUserKeys = New String() {}

        ' ==== If there are no addins installed exit with a blank.
        ' ==== The localMachine keys may or may not be populated.
        currentUserUpper = UBound(currentUserKeys)
        If localMachineKeys Is Nothing = True Then
            numSubKeys = currentUserUpper + 1
        Else
            ' Same count rule as the plain-text list: each upper bound plus one.
            numSubKeys = currentUserUpper + UBound(localMachineKeys) + 2
        End If


        For i = 0 To numSubKeys - 1

            ' ==== Reset the array containing the registry keys for reading
            ReDim currentKeyInfo(1, 0)

            If i <= currentUserUpper Then

                currentUser = True

                ' ==== Load the key information array
                tempKeyString = "Software\Microsoft\Office\Outlook\Addins\" & currentUserKeys(i)
                ' A False result jumps to the exit and drops every row built so far.
                If Not GetKeyInfo_Modified(HKEY_CURRENT_USER _
                    , tempKeyString _
                    , currentKeyInfo) Then GoTo out


                ' ==== Get the information out of the return array
                ' ==== Keep the addin ID first
                tempIDL = currentUserKeys(i)
            Else
                If localMachineKeys Is Nothing = True Then
                    GoTo out
                End If

                currentUser = False

                ' ==== Load the key information array
                tempKeyString = "SOFTWARE\Microsoft\Office\Outlook\Addins\" & localMachineKeys(localMachineCount)
                If Not GetKeyInfo_Modified(HKEY_LOCAL_MACHINE _
                    , tempKeyString _
                    , currentKeyInfo) Then GoTo out

                ' ==== Get the information out of the return array
                ' ==== Keep the addin ID first
                tempIDL = localMachineKeys(localMachineCount)

                localMachineCount = localMachineCount + 1

            End If

            ' ==== Find the name of the addin
            ' ==== Have to deal with some blanks, even though
            ' ==== that shouldn't happen.
            With currentKeyInfo
                For innerLoop = LBound(currentKeyInfo, 2) To UBound(currentKeyInfo, 2)
                    If Not Trim(currentKeyInfo(0, innerLoop)) = "" Then
                        If currentKeyInfo(0, innerLoop) = "FriendlyName" Then
                            tempNameL = currentKeyInfo(1, innerLoop)
                        ElseIf currentKeyInfo(0, innerLoop) = "LoadBehavior" Then
                            tempBehaviorL = currentKeyInfo(1, innerLoop)
                        End If
                    End If
                Next
            End With

            If currentUser Then
                ResultStringCU = ResultStringCU & "<tr>" & vbNewLine & _
                     vbTab & "<td><font face=""Calibri"" style=""font-size: 11pt"">" & tempNameL & "</font></td>" & vbNewLine & _
                     vbTab & "<td><font face=""Calibri"" style=""font-size: 11pt"">" & tempIDL & "</font></td>" & vbNewLine & _
                     vbTab & "<td><font face=""Calibri"" style=""font-size: 11pt"">" & tempBehaviorL & "</font></td>" & vbNewLine & _
                     "</tr>" & vbNewLine
            Else
                ResultStringLM = ResultStringLM & "<tr>" & vbNewLine & _
                     vbTab & "<td><font face=""Calibri"" style=""font-size: 11pt"">" & tempNameL & "</font></td>" & vbNewLine & _
                     vbTab & "<td><font face=""Calibri"" style=""font-size: 11pt"">" & tempIDL & "</font></td>" & vbNewLine & _
                     vbTab & "<td><font face=""Calibri"" style=""font-size: 11pt"">" & tempBehaviorL & "</font></td>" & vbNewLine & _
                     "</tr>" & vbNewLine
            End If


            ' Cleared so an add-in without FriendlyName or LoadBehavior gets an empty cell, not
            ' the previous add-in's value.
            tempNameL = ""
            tempIDL = ""
            tempBehaviorL = ""

        Next

        ' The result is current-user rows, then the marker, then machine rows. The failure path
        ' returns the marker too, padded with spaces, so it is present in every return.
        Return ResultStringCU & "EN9876543210EN" & ResultStringLM

out:

        Err.Clear()

        Return " EN9876543210EN "

    End Function
#End Region
#Region "OS functions"

    ' ==== to get the operating system (OS) information
    Public Function OSGetDetails() As String
        ' Builds the Windows name, then the service pack text from basWindowsVersion, then the
        ' bitness for XP and later.
        Dim osString As String

        On Error GoTo ErrHandler

        Dim winVersion As Integer = basWindowsVersion.getVersion()

        Select Case winVersion
            Case WindowsVersion.winVer95
                osString = "Microsoft Windows 95 "
            Case WindowsVersion.winVer98
                osString = "Microsoft Windows 98 "
            Case WindowsVersion.winVerME
                osString = "Microsoft Windows Millennium "
            Case WindowsVersion.winVerNT351
                osString = "Windows NT 3.51 "
            Case WindowsVersion.winVerNT4
                osString = "Windows NT 4.0 "
            Case WindowsVersion.winVer2000
                osString = "Windows 2000 "
            Case WindowsVersion.winVerXP
                osString = "Windows XP "
            Case WindowsVersion.winVerVista
                osString = "Windows Vista "
            Case WindowsVersion.winVer7
                osString = "Windows 7 "
            Case WindowsVersion.winVer8
                osString = "Windows 8 "
            Case Else   ' ==== unknown
                osString = "Failed to get Operating System"
        End Select

        If Not winVersion = WindowsVersion.unknown Then
            osString = osString & basWindowsVersion.getServicePack()
            ' Bitness is appended only from XP on. The >= test needs WindowsVersion members to
            ' rise in release order.
            If winVersion >= WindowsVersion.winVerXP Then
                If IsOS64Bit() Then
                    osString = osString & " (64-bit)"
                Else
                    osString = osString & " (32-bit)"
                End If
            End If
        End If

        OSGetDetails = osString

Out:
        On Error GoTo 0
        Exit Function

' On any error the function returns whatever osString held when the error hit.
ErrHandler:

        Err.Clear()
        OSGetDetails = osString
        Resume Out

    End Function

    ' ==== Get whether it's 64 bit
    Public Function IsOS64Bit() As Boolean

        Dim si As SYSTEM_INFO

        ' GetNativeSystemInfo reports the machine's architecture even when this process runs as
        ' 32-bit under WOW64, so 64-bit Windows still reads as 64-bit.
        Try
            GetNativeSystemInfo(si)
        Catch ex As Exception When TypeOf ex Is DllNotFoundException Or TypeOf ex Is EntryPointNotFoundException
            Return Environment.Is64BitOperatingSystem
        End Try

        ' Only AMD64 and IA64 count as 64-bit. Intel, unknown and any other value give False.
        If (si.wProcessorArchitecture = PROCESSOR_ARCHITECTURE_AMD64 Or _
            si.wProcessorArchitecture = PROCESSOR_ARCHITECTURE_IA64) Then
            IsOS64Bit = True
        Else
            IsOS64Bit = False
        End If

    End Function

#End Region

End Module
