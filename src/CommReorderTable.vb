''' <summary>
''' Reorders the table to match a given sequence and snapshots the old order when the command is
''' built. Both directions walk slots upward, removing each target combatant and reinserting it at
''' slot i, so slots before i are already final. For example, A,B,C with the new order C,A,B becomes
''' C,A,B at i=0 and stays unchanged after that.
''' </summary>
Public Class CommReorderTable
    Inherits UndoableCommand

    Private _combatTable As CombatTable
    Private oldOrder, newOrder As IEnumerable(Of Combatant)

    Public Sub New(ByVal combatTable As CombatTable, ByVal sortedCombatants As IEnumerable(Of Combatant))
        _combatTable = combatTable
        Me.oldOrder = combatTable.ToArray()
        Me.newOrder = sortedCombatants
    End Sub

    Public Overrides Sub Execute()
        For i = 0 To _combatTable.Count - 1
            Dim movedCombatant = newOrder.ElementAt(i)
            _combatTable.Remove(movedCombatant)
            _combatTable.Insert(i, movedCombatant)
        Next
        MyBase.Execute()
    End Sub

    Public Overrides Sub Unexecute()
        For i = 0 To _combatTable.Count - 1
            Dim movedCombatant = oldOrder.ElementAt(i)
            _combatTable.Remove(movedCombatant)
            _combatTable.Insert(i, movedCombatant)
        Next
        MyBase.Unexecute()
    End Sub
End Class
