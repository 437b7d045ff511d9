''' <summary>
''' Dialog whose OK and Cancel buttons set DialogResult; under ShowDialog this closes the form and
''' returns the choice.
''' </summary>
Public Class frmInvSettings

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Cancel lets the caller discard whatever settings were edited.
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class
