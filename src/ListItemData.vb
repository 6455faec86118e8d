' A plain holder for one list entry, carrying its display text, data key, folder and store IDs,
' name, path and DefaultFor value. ToString returns ItemText so a list shows that text, and Equals
' lets a bare string match the entry by ItemData.
Option Compare Text

Public Class ListItemData
	Public ItemText As String
	Public ItemData As String
	Public FolderID As String
	Public StoreID As String
	Public Name As String
	Public Path As String
       Public DefaultFor As Integer

       Public Sub New(ByVal newText As String, ByVal newData As String, ByVal newFolder As String, ByVal newStore As String, ByVal newName As String, ByVal newPath As String, ByVal newDefaultFor As Integer)
           ItemText = newText
           ItemData = newData
           FolderID = newFolder
           StoreID = newStore
           Name = newName
		Path = newPath
           DefaultFor = newDefaultFor
	End Sub

	Public Overrides Function ToString() As String
		ToString = ItemText
	End Function

	Public Overrides Function Equals(ByVal obj As Object) As Boolean

		' Under Option Compare Text this match ignores case. Any non-string argument falls back to
		' the base reference comparison.
		If TypeOf obj Is String Then
			Return CStr(obj) = ItemData
		Else
			Return MyBase.Equals(obj)
		End If
			
	End Function
End Class
