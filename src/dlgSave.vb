''' <summary>
''' A dialog whose OK button closes the form, returning DialogResult.OK to the caller.
''' </summary>
Public Class dlgSave

    Private Sub btnOkay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOkay.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub
End Class
