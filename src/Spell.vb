''' <summary>
''' Groups a spell's name, level, description and school as strings, and shows only the name as its
''' text.
''' </summary>
Public Structure Spell
    Dim spellName As String
    Dim spellLevel As String
    Dim spellDescription As String
    Dim spellSchool As String
    Public Overrides Function toString() As String
        Return Me.spellName
    End Function
End Structure
