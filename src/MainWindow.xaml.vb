''' <summary>
''' The start: it creates the one combat table and sets every job going.
''' </summary>
Class MainWindow
    ''' <summary>
    ''' The list shows this one table, and every dialog and command receives it, so they all change
    ''' the same collection.
    ''' </summary>
    Private ReadOnly table As New CombatTable

    Public Sub New()
        InitializeComponent()
        ' The list follows adds and removes on the observable table by itself; property changes
        ' inside a combatant still need Refresh.
        combatantList.ItemsSource = table
        Refresh()
    End Sub

    ''' <summary>
    ''' Items.Refresh, so names and initiatives show their new values.
    ''' </summary>
    Private Sub Refresh()
        combatantList.Items.Refresh()
        ' With no current combatant ?. gives Nothing and If substitutes "none"; otherwise the text
        ' is the combatant's name and initiative.
        currentText.Text = "Current: " & If(table.getCurrent()?.ToString(), "none")
    End Sub

    Private Sub Run(ByVal command As UndoableCommand)
        ' Execute also pushes the command onto the shared undo history, so each change made
        ' through Run can be undone.
        command.Execute()
        Refresh()
    End Sub

    ''' <summary>
    ''' Nothing, after saying so, when no combatant is selected.
    ''' </summary>
    Private Function Selected() As Combatant
        If combatantList.SelectedItem Is Nothing Then MessageBox.Show("Select a combatant first")
        ' SelectedItem is an Object; returning it converts it to Combatant, and Nothing passes
        ' through unchanged.
        Return combatantList.SelectedItem
    End Function

    ''' <summary>
    ''' Nothing when the window is closed without OK.
    ''' </summary>
    Private Function AskFileName(ByVal title As String) As String
        Dim dialog As New Window2(title)
        dialog.ShowDialog()
        Return dialog.InputValue
    End Function

    Private Sub AddClick(sender As Object, e As RoutedEventArgs)
        ' The dialog receives the table, and refreshing after it closes shows whatever it changed.
        Call New NewCombatant(table).ShowDialog()
        Refresh()
    End Sub

    Private Sub EditClick(sender As Object, e As RoutedEventArgs)
        Dim combatant = Selected()
        If combatant Is Nothing Then Exit Sub
        Call New NewCombatant(table, combatant).ShowDialog()
        Refresh()
    End Sub

    Private Sub RemoveClick(sender As Object, e As RoutedEventArgs)
        Dim combatant = Selected()
        ' Removing through a command lets Undo put the combatant back at its old index.
        If combatant IsNot Nothing Then Run(New CommRemoveCombatant(table, combatant))
    End Sub

    Private Sub InitiativeClick(sender As Object, e As RoutedEventArgs)
        ' The initiative dialog is not opened on an empty table.
        If table.Count = 0 Then
            MessageBox.Show("Add a combatant first")
            Exit Sub
        End If
        Call New InitiativeSet(table).ShowDialog()
        Refresh()
    End Sub

    Private Sub SortClick(sender As Object, e As RoutedEventArgs)
        ' An array, since the command reorders the very table that a lazy query would read.
        Run(New CommReorderTable(table, table.OrderByDescending(Function(c) c.Initiative).ToArray()))
    End Sub

    Private Sub StartClick(sender As Object, e As RoutedEventArgs)
        Run(New CommStartEncounter(table))
    End Sub

    Private Sub NextClick(sender As Object, e As RoutedEventArgs)
        Run(New CommNextCombatant(table))
    End Sub

    Private Sub PreviousClick(sender As Object, e As RoutedEventArgs)
        Run(New CommPreviousCombatant(table))
    End Sub

    Private Sub FinishClick(sender As Object, e As RoutedEventArgs)
        Run(New CommFinishEncounter(table))
    End Sub

    Private Sub ClearClick(sender As Object, e As RoutedEventArgs)
        Run(New CommClearCombatTable(table))
    End Sub

    Private Sub UndoClick(sender As Object, e As RoutedEventArgs)
        ' With an empty history Undo and Redo do nothing, and the refresh still runs.
        UndoableCommand.Undo()
        Refresh()
    End Sub

    Private Sub RedoClick(sender As Object, e As RoutedEventArgs)
        UndoableCommand.Redo()
        Refresh()
    End Sub

    Private Sub SheetClick(sender As Object, e As RoutedEventArgs)
        Dim combatant = Selected()
        If combatant Is Nothing Then Exit Sub
        ' The sheet binds to the combatant through DataContext, and the refresh afterwards shows a
        ' new name or initiative in the list.
        Call New CompleteSheet With {.DataContext = combatant}.ShowDialog()
        Refresh()
    End Sub

    Private Sub TablesClick(sender As Object, e As RoutedEventArgs)
        ' Show, not ShowDialog, leaves the main window usable while the tables are open.
        Call New Table().Show()
    End Sub

    Private Sub ExportTableClick(sender As Object, e As RoutedEventArgs)
        Export(CombatSerialization.CombatJsonSerializer.CombatTableToJson(table))
    End Sub

    Private Sub ExportCombatantClick(sender As Object, e As RoutedEventArgs)
        Dim combatant = Selected()
        If combatant IsNot Nothing Then Export(CombatSerialization.CombatJsonSerializer.CombatantToJson(combatant))
    End Sub

    Private Sub Export(ByVal json As String)
        Dim fileName = AskFileName("Export to file")
        ' Closing the file name dialog without OK cancels the export before anything is written.
        If fileName Is Nothing Then Exit Sub
        Try
            IO.File.WriteAllText(fileName, json)
        Catch ex As Exception
            ' A write failure, such as a bad path or denied access, is shown as a message instead
            ' of ending the program.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ImportClick(sender As Object, e As RoutedEventArgs)
        Dim fileName = AskFileName("Import from file")
        If fileName Is Nothing Then Exit Sub
        Try
            ' Any exception from reading or importing is shown as a message, and the refresh below
            ' runs either way.
            CombatSerialization.CombatJsonSerializer.ImportCombatants(table, IO.File.ReadAllText(fileName))
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Refresh()
    End Sub
End Class
