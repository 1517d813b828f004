''' <summary>
''' The index is kept on removal, so undo puts the combatant back in its place.
''' </summary>
Public Class CommRemoveCombatant
    Inherits UndoableCommand

    Private _combatTable As CombatTable
    Private _combatant As Combatant
    Private index As Integer

    Public Sub New(ByVal combatTable As CombatTable, ByVal combatant As Combatant)
        _combatTable = combatTable
        _combatant = combatant
    End Sub

    Public Overrides Sub Execute()
        index = _combatTable.IndexOf(_combatant)
        _combatTable.RemoveAt(index)
        MyBase.Execute()
    End Sub

    Public Overrides Sub Unexecute()
        _combatTable.Insert(index, _combatant)
        MyBase.Unexecute()
    End Sub
End Class
