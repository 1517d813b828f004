' Stand-in for the program's hidden string table, which the serializer reads its JSON property
' names from. The table is not part of this source, so nothing here decodes or holds its strings:
' every call throws, and CombatJsonSerializer.ImportCombatants refuses every file.
Namespace ResourceHost
    Public Class ResourceStrings
        Public Shared Function lum7kUepC8(ByVal offset As Integer) As String
            Throw New NotSupportedException("The program's hidden string table is not part of this source.")
        End Function
    End Class
End Namespace
