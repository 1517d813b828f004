''' <summary>
''' Clears the combat table as an undoable step. Execute copies the current combatants into an array
''' before clearing the table, and Unexecute adds that copy back in the same order it was taken.
''' </summary>
Public Class CommClearCombatTable
    Inherits UndoableCommand

    Private _combatTable As CombatTable
    Private oldCombatants As IEnumerable(Of Combatant)

    Public Sub New(ByVal combatTable As CombatTable)
        _combatTable = combatTable
    End Sub

    Public Overrides Sub Execute()

        oldCombatants = _combatTable.ToArray()
        _combatTable.Clear()
        MyBase.Execute()

    End Sub

    Public Overrides Sub Unexecute()
        For Each restoredCombatant In oldCombatants
            _combatTable.Add(restoredCombatant)
        Next
        MyBase.Unexecute()
    End Sub
End Class
