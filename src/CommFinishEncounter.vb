''' <summary>
''' Ends the encounter as an undoable step and remembers which combatant was current just before.
''' Unexecute restarts the encounter and then sets that remembered combatant as current again.
''' </summary>
Public Class CommFinishEncounter
    Inherits UndoableCommand

    Private _combatTable As CombatTable
    Private previous As Combatant

    Public Sub New(ByVal combatTable As CombatTable)
        _combatTable = combatTable
    End Sub

    Public Overrides Sub Execute()
        previous = _combatTable.getCurrent()
        _combatTable.finishEncounter()
        MyBase.Execute()
    End Sub

    Public Overrides Sub Unexecute()
        _combatTable.startEncounter()
        _combatTable.setCurrent(previous)
        MyBase.Unexecute()
    End Sub
End Class
