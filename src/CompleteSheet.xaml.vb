Public Class CompleteSheet
    Private c As Combatant

    Private Sub button5_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim temp As Combatant
        ' The Combatant being shown is read from the panel's DataContext, which the list bindings
        ' also use.
        temp = grid1.DataContext
        ' Listen's rank is written back with its current value before the window closes; the other
        ' handlers change the Combatant as they run, so closing discards nothing.
        temp.setSkillRank(eSkills.Listen, temp.getSkillRank(eSkills.Listen))
        Me.Close()
    End Sub

    Private Sub button3_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim itemDialog As newItem
        Dim gotItem As Boolean
        Dim temp As Combatant
        itemDialog = New newItem
        itemDialog.ShowDialog()
        gotItem = itemDialog.gotItem
        ' A cancelled dialog leaves the Combatant untouched.
        If Not gotItem Then Exit Sub
        temp = grid1.DataContext
        temp.addItem(itemDialog.Item)
    End Sub

    Private Sub button4_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim temp As Combatant
        Dim isEmpty As Boolean
        temp = grid1.DataContext
        ' SelectedIndex is -1 when no row is selected; otherwise it is passed as the position to
        ' remove, so listBox2 must list the items in the Combatant's order.
        isEmpty = listBox2.SelectedIndex = -1
        If isEmpty Then
            MessageBox.Show("Select an item to remove")
            Exit Sub
        End If
        temp.removeItem(listBox2.SelectedIndex)
    End Sub

    Private Sub button1_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim temp As Combatant = grid1.DataContext
        Dim isEmpty = listBox1.SelectedIndex = -1
        If isEmpty Then
            MessageBox.Show("Select a feat to remove")
            Exit Sub
        End If
        ' Feats is changed directly by position, so listBox1 must list the feats in the same
        ' order.
        temp.Feats.RemoveAt(listBox1.SelectedIndex)
    End Sub

    Private Sub button2_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim newfeat As NewListboxItem
        Dim gotItem As Boolean
        Dim temp As Combatant

        newfeat = New NewListboxItem
        newfeat.ShowDialog()
        gotItem = newfeat.gotItem
        ' Nothing is added unless the dialog reports that an entry was made.
        If Not gotItem Then Exit Sub
        temp = grid1.DataContext
        temp.Feats.Add(newfeat.item)
    End Sub

    Private Sub listBox2_MouseRightButtonDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        Dim edititem As New newItem
        ' The row's handler runs before the ListBox selects the row, so the item is taken from the
        ' clicked row itself.
        edititem.Item = CType(sender, FrameworkElement).DataContext
        edititem.ShowDialog()
        ' The dialog edits the existing item rather than replacing it, so the list is redrawn to
        ' show the changes.
        listBox2.Items.Refresh()
    End Sub
End Class
