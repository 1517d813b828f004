Class App
    ''' <summary>
    ''' Read with Val, as Combatant reads its boxes: text that is no number gives 0.
    ''' </summary>
    Public Shared Function getFloatFromString(ByVal text As String) As Single
        Return Val(text)
    End Function
End Class
