' Keeps up to eight recent tags in slots 1 to 8, with the newest in slot 1. Slot 0 is never
' written.
Option Compare Text

''' <summary>
''' Load fills the slots from g_clsTags, ordered by dtmLastUsed with the newest first. Add pushes
''' one tag in front, and GetTag and GetVisible read a slot by index.
''' </summary>
Public Class clsRecentTags
	Private strTags(8) As String

       Public Sub Add(ByVal strTag As String)
           Dim i As Integer

           strTag = strTag.Trim()

           If strTag <> "" Then
               ' Each slot shifts down one place and slot 8 drops off. For example, tags A..H in
               ' slots 1..8 become X, A..G after Add("X"). A tag already in the list is not
               ' removed first.
               For i = 8 To 2 Step -1
                   strTags(i) = strTags(i - 1)
               Next

               strTags(1) = strTag
           End If
       End Sub

       Public Function GetTag(ByVal i As Integer) As String
           If strTags(i) Is Nothing = True Then
               Return ""
           Else
               Return strTags(i)
           End If
       End Function

       Public Function GetVisible(ByVal i As Integer) As Boolean
           ' Under VB string comparison an unset (Nothing) slot equals "", so it reports as not
           ' visible.
           If strTags(i) = "" Then
               Return False
           Else
               Return True
           End If
       End Function

	Public Sub Load()
		Dim dv As New DataView(g_clsTags.DataTable)
           Dim drFiltered() As DataRow
           Dim i As Integer
           Dim strPath As String = ""

           drFiltered = g_clsTags.DataTable.Select("", "dtmLastUsed DESC")

           If drFiltered.Length > 0 Then
               For i = 1 To IIf(drFiltered.Length > 8, 8, drFiltered.Length)
                   ' Copies column 0 of each of the newest eight rows.
                   strTags(i) = drFiltered(i - 1)(0)
               Next
           End If
	End Sub
End Class
