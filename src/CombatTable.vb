''' <summary>
''' The combatants in turn order, and whose turn it is while an encounter runs.
''' </summary>
Public Class CombatTable
    Inherits ObservableCollection(Of Combatant)

    Private current As Combatant

    ''' <summary>
    ''' Nothing while no encounter runs.
    ''' </summary>
    Public Function getCurrent() As Combatant
        Return current
    End Function

    Public Sub setCurrent(ByVal combatant As Combatant)
        current = combatant
    End Sub

    Public Sub startEncounter()
        current = Me.FirstOrDefault()
    End Sub

    Public Sub finishEncounter()
        current = Nothing
    End Sub

    ''' <summary>
    ''' After the last combatant the first one follows.
    ''' </summary>
    Public Sub nextCombatant()
        If Count = 0 Then Exit Sub
        current = Item((IndexOf(current) + 1) Mod Count)
    End Sub

    ''' <summary>
    ''' Before the first combatant the last one comes, so this undoes nextCombatant exactly.
    ''' </summary>
    Public Sub previousCombatant()
        If Count = 0 Then Exit Sub
        current = Item((IndexOf(current) + Count - 1) Mod Count)
    End Sub
End Class
