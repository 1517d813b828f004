''' <summary>
''' Sets one combatant attribute as an undoable step. The old value is read when Execute runs rather
''' than when the command is built. Unexecute saves the current value into newValue before
''' restoring, so a later Execute reapplies what was there at undo time.
''' </summary>
Public Class CommUpdateCombatant
    Inherits UndoableCommand

    Private _combatant As Combatant
    Private newValue, oldValue As Object
    Private _attribute As CombatantAttributes

    Public Sub New(ByVal combatant As Combatant, ByVal attribute As CombatantAttributes, ByVal newValue As Object)
        _combatant = combatant
        _attribute = attribute
        Me.newValue = newValue
    End Sub

    Public Overrides Sub Execute()
        oldValue = _combatant.getAttribute(_attribute)
        _combatant.setAttribute(_attribute, newValue)
        MyBase.Execute()
    End Sub

    Public Overrides Sub Unexecute()
        newValue = _combatant.getAttribute(_attribute)
        _combatant.setAttribute(_attribute, oldValue)
        MyBase.Unexecute()
    End Sub
End Class
