''' <summary>
''' Each button sets DialogResult and then closes the form, so ShowDialog returns OK or Cancel to
''' its caller.
''' </summary>
Public Class Form_News
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Cancel is the result the caller sees when this button dismisses the form.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
