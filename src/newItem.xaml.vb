Public Class newItem
    Public gotItem As Boolean
    Private _item As Item

    ''' <summary>
    ''' Setting an item fills the boxes, and OK writes them back into it.
    ''' </summary>
    Public Property Item As Item
        Get
            Return _item
        End Get
        Set(ByVal value As Item)
            _item = value
            nameBox.Text = value.Name
            descriptionBox.Text = value.Description
        End Set
    End Property

    Private Sub AddItemExecuted(d As Object, e As ExecutedRoutedEventArgs)
        If _item Is Nothing Then _item = New Item
        _item.Name = nameBox.Text
        _item.Description = descriptionBox.Text
        ' Callers check gotItem after the dialog closes; cancelling leaves it False.
        gotItem = True
        Me.Close()
    End Sub

    Private Sub CancelButtonClick(d As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub
End Class
