Public Class Item
    Public Property Name As String
    Public Property Description As String

    ''' <summary>
    ''' Lists of items show the name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class
