Public Class TableViewer
    ''' <summary>
    ''' Shows the picture fileName from the folder path, and names it in the title.
    ''' </summary>
    Public Sub SetImage(ByVal path As String, ByVal fileName As String)
        image1.Source = New BitmapImage(New Uri(IO.Path.Combine(path, fileName)))
        Title = fileName
    End Sub
End Class
