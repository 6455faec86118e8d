''' <summary>
''' Asks for the name of one new tag. OK returns DialogResult.OK (the tag is in txtNewTag),
''' Cancel returns DialogResult.Cancel; the caller saves the tag and closes the form.
''' </summary>
Public Class frmAddNewTag

End Class
