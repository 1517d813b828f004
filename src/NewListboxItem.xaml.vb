' Dialog whose add command copies the text box into item and sets gotItem before closing, while
' cancelling closes without setting gotItem.
Imports System.Windows
Imports System.Windows.Input

Public Class NewListboxItem
    Public gotItem As Boolean
    Public item As String

    Private Sub AddItemExecuted(d As Object, e As ExecutedRoutedEventArgs)
        item = textBox1.Text
        gotItem = True
        Me.Close()
    End Sub

    Private Sub CancelButtonClick(d As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub

End Class
