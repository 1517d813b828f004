''' <summary>
''' Mirrors the next-combatant command: Execute steps back with previousCombatant and Unexecute
''' steps forward with nextCombatant, so each call must reverse the other.
''' </summary>
Public Class CommPreviousCombatant
    Inherits UndoableCommand

    Private _combatTable As CombatTable

    Public Sub New(ByVal combatTable As CombatTable)
        _combatTable = combatTable
    End Sub

    Public Overrides Sub Execute()
        _combatTable.previousCombatant()
        MyBase.Execute()
    End Sub

    Public Overrides Sub Unexecute()
        _combatTable.nextCombatant()
        MyBase.Unexecute()
    End Sub
End Class
