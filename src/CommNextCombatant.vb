''' <summary>
''' Moves the table to the next combatant as an undoable step. Undoing calls previousCombatant, so
''' it relies on that call reversing nextCombatant exactly.
''' </summary>
Public Class CommNextCombatant
    Inherits UndoableCommand

    Private _combatTable As CombatTable

    Public Sub New(ByVal combatTable As CombatTable)
        _combatTable = combatTable
    End Sub

    Public Overrides Sub Execute()
        _combatTable.nextCombatant()
        MyBase.Execute()
    End Sub

    Public Overrides Sub Unexecute()
        _combatTable.previousCombatant()
        MyBase.Unexecute()
    End Sub
End Class
