''' <summary>
''' Moves one combatant to a slot counted back from the table size, and the constructor records both
''' indices up front. With five combatants, an offset of -1 gives toIndex 4, the last slot. Execute
''' moves only when toIndex is inside the table and there are at least two combatants. Unexecute
''' moves the combatant from toIndex back to fromIndex.
''' </summary>
Public Class CommRepositionCombatant
    Inherits UndoableCommand

    Private _combatTable As CombatTable
    Private _combatant As Combatant
    Private fromIndex, toIndex As Integer

    ''' <summary>
    ''' The offset counts back from the table size: -1 is the last slot.
    ''' </summary>
    Public Sub New(ByVal combatTable As CombatTable, ByVal combatant As Combatant, ByVal offset As Integer)
        _combatTable = combatTable
        _combatant = combatant
        fromIndex = combatTable.IndexOf(combatant)
        toIndex = combatTable.Count + offset
    End Sub

    Public Overrides Sub Execute()
        If toIndex >= 0 AndAlso toIndex < _combatTable.Count AndAlso _combatTable.Count > 1 Then
            _combatTable.Move(fromIndex, toIndex)
            MyBase.Execute()
        End If
    End Sub

    Public Overrides Sub Unexecute()
        _combatTable.Move(toIndex, fromIndex)
        MyBase.Unexecute()
    End Sub
End Class
