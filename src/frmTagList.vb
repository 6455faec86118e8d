' Shows the shared tag table in a grid and lets the user sort it, add tags through a child dialog,
' and delete them with a per-row button. Additions and deletions go through the global g_clsTags
' object and, when UpdateMasterCategoryGet() is True, are also applied to Outlook's category list
' through golApp. Option Compare Text makes the = comparison of tag names case-insensitive. Cancel
' hides the form instead of closing it, so the same instance can be shown again.
Option Compare Text

Imports Microsoft.Office.Interop

Public Class frmTagList
    Public MaintenanceMode As Boolean = False

    Private Sub frmTagList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim btnDelete As DataGridViewButtonColumn = New DataGridViewButtonColumn

        dgTags.GridColor = Color.White
        dgTags.DataSource = g_clsTags.DataTable

        ' The hidden column 1 is the key that the recently-used option sorts on.
        dgTags.Columns(1).Visible = False
        ' The button column is appended after the bound columns, and CellClick finds it by index
        ' 2, so this relies on the table supplying exactly two columns.
        dgTags.Columns.Add(btnDelete)

        btnDelete.Text = "X"
        btnDelete.UseColumnTextForButtonValue = True
        btnDelete.Width = 25

        'Column 0 takes the remaining width of the grid
        dgTags.Columns(0).Width = dgTags.DisplayRectangle.Width - btnDelete.Width - 5

        dgTags.Sort(dgTags.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
    End Sub

    Private Sub optAZ_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAZ.CheckedChanged
        On Error Resume Next

        dgTags.Sort(dgTags.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        ' With zero rows, Rows(0) would fail, so selecting the first row is skipped.
        If dgTags.RowCount > 0 Then
            dgTags.ClearSelection()
            dgTags.CurrentCell = dgTags.Rows(0).Cells(0)
            dgTags.Rows(0).Selected = True
            dgTags.FirstDisplayedCell = dgTags.CurrentCell
        End If

        dgTags.Focus()
    End Sub

    Private Sub optRecentlyUsed_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optRecentlyUsed.CheckedChanged
        On Error Resume Next
        ' Descending order puts the largest values of column 1 first.
        dgTags.Sort(dgTags.Columns(1), System.ComponentModel.ListSortDirection.Descending)
    End Sub

    Private Sub dgTags_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgTags.CellClick
        Dim olCategories As Outlook.Categories

        Dim strMasterCategory As String = ""

        If e.ColumnIndex <> 2 Then Exit Sub

        Dim strTag As String = CStr(dgTags.Rows(e.RowIndex).Cells(0).Value)

        ' The warning about Outlook's list is added to the prompt only when master-category
        ' updating is on.
        If MsgBox("Do you wish to delete the tag """ & strTag & """ from the list?" & IIf(UpdateMasterCategoryGet(), vbCrLf & vbCrLf & "The Tag will also be deleted from Outlook's Master Category List!", ""), vbQuestion + vbYesNo, "Delete Tag - " & g_AppTitle) <> MsgBoxResult.Yes Then Exit Sub

        ' The name is read before the row is deleted, because it is needed afterwards to find the
        ' matching Outlook category.
        strMasterCategory = dgTags.Rows(e.RowIndex).Cells(0).Value.ToString()

        ' Deleted through the bound row: Mono's Rows.RemoveAt leaves the data row in the table.
        CType(dgTags.Rows(e.RowIndex).DataBoundItem, DataRowView).Delete()

        ' The deletion is saved before Outlook is touched, so a failure in Outlook does not undo
        ' the removal from the list.
        g_clsTags.Save()

        If UpdateMasterCategoryGet() Then

            Try
                olCategories = golApp.GetNamespace("MAPI").Categories

                ' Outlook collections start at 1. The comparison ignores case, and only the first
                ' matching category is removed. Exit Sub still runs the Finally block.
                For i As Integer = 1 To olCategories.Count
                    If String.Compare(olCategories.Item(i).Name.ToString(), strMasterCategory, True) = 0 Then
                        olCategories.Remove(i)
                        Exit Sub
                    End If
                Next i

            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                olCategories = Nothing
            End Try
        End If

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Hide()
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim frmNewTag As frmAddNewTag
        Dim olCategories As Outlook.Categories

        Try
            frmNewTag = New frmAddNewTag

            If frmNewTag.ShowDialog = Windows.Forms.DialogResult.OK Then
                g_clsTags.Tag = frmNewTag.txtNewTag.Text
                g_clsTags.LastUsed = Now

                ' The Tag and LastUsed values set just above are what this call writes.
                g_clsTags.Upate()

                If UpdateMasterCategoryGet() Then
                    olCategories = golApp.GetNamespace("MAPI").Categories

                    Try
                        ' Any failure to add the category is discarded, so the new tag stays in
                        ' the list either way.
                        olCategories.Add(frmNewTag.txtNewTag.Text, Outlook.OlCategoryColor.olCategoryColorNone)
                    Catch ex As Exception
                        Err.Clear()
                    Finally
                        olCategories = Nothing
                    End Try
                End If

                g_clsRecentTags.Load()

                InvalidateQuickSearchButtons("H")
                InvalidateQuickSearchButtons("S")

                ' Pending messages are processed so the grid can reflect the new row before it is
                ' searched.
                Application.DoEvents()

                Try
                    ' The new tag's row is selected and scrolled into view. Any error while
                    ' searching is ignored.
                    For Each dgRow As DataGridViewRow In dgTags.Rows

                        If dgRow.Cells(0).Value.ToString() = frmNewTag.txtNewTag.Text Then
                            dgTags.ClearSelection()
                            dgTags.CurrentCell = dgTags.Rows(dgRow.Index).Cells(0)
                            dgRow.Selected = True
                            dgTags.FirstDisplayedCell = dgTags.CurrentCell
                            Exit For
                        End If

                    Next dgRow
                Catch ex As Exception

                End Try

            End If

            frmNewTag.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' Runs on every path, so the dialog is disposed even after an exception.
            If Not frmNewTag Is Nothing Then frmNewTag.Dispose()
            frmNewTag = Nothing
        End Try

    End Sub

    Private Sub cmdLoadMasterCategories_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoadMasterCategories.Click
        Dim frmConfirm As frmCategoryTagConfirm = New frmCategoryTagConfirm

        Try
            ' All work is done inside frmCategoryTagConfirm. This handler only shows it modally
            ' and disposes it.
            frmConfirm.ShowDialog()

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            frmConfirm.Dispose()
            frmConfirm = Nothing
        End Try
    End Sub

End Class
