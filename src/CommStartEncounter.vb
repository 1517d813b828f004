''' <summary>
''' Starts the encounter as an undoable step. Undoing calls finishEncounter, so it relies on that
''' call fully reversing startEncounter on the same table.
''' </summary>
Public Class CommStartEncounter
    Inherits UndoableCommand

    Private _combatTable As CombatTable

    Public Sub New(ByVal combatTable As CombatTable)
        _combatTable = combatTable
    End Sub

    Public Overrides Sub Execute()
        _combatTable.startEncounter()
        MyBase.Execute()
    End Sub

    Public Overrides Sub Unexecute()
        _combatTable.finishEncounter()
        MyBase.Unexecute()
    End Sub
End Class
