Imports System.ComponentModel
Imports System.Drawing.Design

''' <summary>
''' Property grid editor for "Path to Block Image": opens a file dialog and returns the chosen path.
''' </summary>
Public Class ImagePathEditor
    Inherits UITypeEditor

    Public Overrides Function GetEditStyle(context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(context As ITypeDescriptorContext, provider As IServiceProvider, value As Object) As Object
        Using ofd As New OpenFileDialog()
            ofd.Title = "Select Block Image"
            ofd.Filter = "Image Files|*.png;*.jpg;*.jpeg;*.bmp;*.gif|All Files|*.*"
            If ofd.ShowDialog() = DialogResult.OK Then
                Return ofd.FileName
            End If
        End Using
        Return value
    End Function
End Class
