''' <summary>
''' An undoable add: Execute appends the combatant at the table's end and records the command in the
''' shared history, and Unexecute removes that same combatant again.
''' </summary>
Public Class CommAddCombatant
    Inherits UndoableCommand

    Private _combatTable As CombatTable
    Private _combatant As Combatant

    Public Sub New(ByVal combatTable As CombatTable, ByVal combatant As Combatant)
        _combatTable = combatTable
        _combatant = combatant
    End Sub

    Public Overrides Sub Execute()
        _combatTable.Add(_combatant)
        MyBase.Execute()
    End Sub

    Public Overrides Sub Unexecute()
        _combatTable.Remove(_combatant)
        MyBase.Unexecute()
    End Sub
End Class
