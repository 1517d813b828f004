''' <summary>
''' Undoable move of one combatant from fromIndex to toIndex in the turn order.
''' </summary>
Public Class CommRepositionCombatant
    Inherits UndoableCommand

    Private _combatTable As CombatTable
    Private _combatant As Combatant
    Private fromIndex, toIndex As Integer

    Public Overrides Sub Execute()
        ' Runs only if the target index is inside the table and there are at least two combatants;
        ' otherwise nothing is recorded.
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
