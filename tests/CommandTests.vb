''' <summary>
''' Every test that runs commands stays in this class, so none runs beside another on the shared
''' undo history.
''' </summary>
Public Class CommandTests
    ''' <summary>
    ''' Builds a table of player combatants with the given names by plain Add, so setup leaves
    ''' nothing in the undo history.
    ''' </summary>
    Private Shared Function NewTable(ParamArray names As String()) As CombatTable
        Dim table As New CombatTable
        For Each name In names
            table.Add(New Combatant(name, False))
        Next
        Return table
    End Function

    ''' <summary>
    ''' Joins the names in table order, so one string comparison checks both order and contents.
    ''' </summary>
    Private Shared Function Names(table As CombatTable) As String
        Return String.Join(",", table.Select(Function(c) c.CName))
    End Function

    <Fact>
    Public Sub AddAndRemoveAreUndoneAndRedone()
        Dim table = NewTable("a", "b", "c")
        ' Execute is called directly here, and it still pushes onto the shared history that Undo
        ' and Redo walk below.
        Call New CommAddCombatant(table, New Combatant("d", True)).Execute()
        ' table(1) is "b", so the remove command records index 1 for its undo.
        Call New CommRemoveCombatant(table, table(1)).Execute()
        Assert.Equal("a,c,d", Names(table))
        UndoableCommand.Undo()
        Assert.Equal("a,b,c,d", Names(table))
        ' The second undo takes back the add and removes "d"; the two redos below replay the add
        ' first and then the remove.
        UndoableCommand.Undo()
        Assert.Equal("a,b,c", Names(table))
        UndoableCommand.Redo()
        UndoableCommand.Redo()
        Assert.Equal("a,c,d", Names(table))
    End Sub

    <Fact>
    Public Sub EditSequenceKeepsTheOldPlace()
        ' As NewCombatant edits: remove, add the new one, move it by the old index less the size.
        Dim table = NewTable("a", "b", "c", "d", "e")
        Dim index = 2
        Dim created As New Combatant("x", False)
        Call New CommRemoveCombatant(table, table(index)).Execute()
        Call New CommAddCombatant(table, created).Execute()
        ' With the table back at five entries, index - Count is 2 - 5 = -3, and the asserted
        ' result puts "x" at index 2, where "c" was.
        Call New CommRepositionCombatant(table, created, index - table.Count).Execute()
        Assert.Equal("a,b,x,d,e", Names(table))
        UndoableCommand.Undo()
        ' One undo reverses only the reposition, so "x" is back at the end.
        Assert.Equal("a,b,d,e,x", Names(table))
    End Sub

    <Fact>
    Public Sub ReorderByInitiativeIsUndone()
        Dim table = NewTable("a", "b", "c")
        table(0).Initiative = 5
        table(1).Initiative = 20
        table(2).Initiative = 12
        ' ToArray fixes the sorted order before the command changes the table: initiatives 20, 12
        ' and 5 give b, c, a.
        Call New CommReorderTable(table, table.OrderByDescending(Function(c) c.Initiative).ToArray()).Execute()
        Assert.Equal("b,c,a", Names(table))
        UndoableCommand.Undo()
        Assert.Equal("a,b,c", Names(table))
    End Sub

    <Fact>
    Public Sub TurnsWrapAtBothEndsAndFinishIsUndone()
        Dim table = NewTable("a", "b", "c")
        Assert.Null(table.getCurrent())
        Call New CommStartEncounter(table).Execute()
        Assert.Same(table(0), table.getCurrent())
        ' Previous from index 0 computes (0 + 3 - 1) Mod 3 = 2 and wraps to "c"; next from there
        ' gives (2 + 1) Mod 3 = 0.
        Call New CommPreviousCombatant(table).Execute()
        Assert.Same(table(2), table.getCurrent())
        Call New CommNextCombatant(table).Execute()
        Assert.Same(table(0), table.getCurrent())
        UndoableCommand.Undo()
        Assert.Same(table(2), table.getCurrent())
        ' Undoing the finish below brings back "c", the combatant that was current when it ran.
        Call New CommFinishEncounter(table).Execute()
        Assert.Null(table.getCurrent())
        UndoableCommand.Undo()
        Assert.Same(table(2), table.getCurrent())

        Dim empty As New CombatTable
        ' On an empty table both moves exit at the Count check, and current stays Nothing.
        empty.nextCombatant()
        empty.previousCombatant()
        Assert.Null(empty.getCurrent())
    End Sub

    <Fact>
    Public Sub ClearIsUndoneInOrder()
        Dim table = NewTable("a", "b", "c")
        Call New CommClearCombatTable(table).Execute()
        Assert.Empty(table)
        UndoableCommand.Undo()
        Assert.Equal("a,b,c", Names(table))
    End Sub

    <Fact>
    Public Sub InitiativeUpdateIsUndoneAndRedone()
        Dim goblin As New Combatant("goblin", True) With {.Initiative = 3}
        Call New CommUpdateCombatant(goblin, CombatantAttributes.initiative, 17.0F).Execute()
        Assert.Equal(17.0F, goblin.Initiative)
        UndoableCommand.Undo()
        Assert.Equal(3.0F, goblin.Initiative)
        UndoableCommand.Redo()
        Assert.Equal(17.0F, goblin.Initiative)
    End Sub

    <Fact>
    Public Sub NewCommandAfterUndoDropsTheRedo()
        Dim table = NewTable()
        Call New CommAddCombatant(table, New Combatant("a", False)).Execute()
        UndoableCommand.Undo()
        ' Executing a new command while not redoing clears the undone stack, so the redo below
        ' finds nothing and "a" does not return.
        Call New CommAddCombatant(table, New Combatant("b", False)).Execute()
        UndoableCommand.Redo()
        Assert.Equal("b", Names(table))
    End Sub
End Class
