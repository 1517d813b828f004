' Two dialogs that edit a shared CombatTable through command objects. InitiativeSet steps through
' the combatants in table order. For each one it writes the typed initiative with
' CommUpdateCombatant and then selects the next combatant. NewCombatant builds a Combatant from
' its boxes and adds it. When it is given an existing combatant, it removes that one, adds the
' rebuilt one and moves it back toward the old index.
Imports System.Windows
Imports System.Windows.Input

Public Class InitiativeSet
    Dim combatants As CombatTable

    ''' <summary>
    ''' Starts at the first combatant, so the table must not be empty.
    ''' </summary>
    Public Sub New(ByVal combatants As CombatTable)
        Me.combatants = combatants
        InitializeComponent()
        DataContext = combatants
        listBox1.SelectedIndex = 0
        initBox.Focus()
    End Sub

    Private Sub Command_Execute(d As Object, e As ExecutedRoutedEventArgs)
        Dim newVal As Single
        Dim C As Combatant
        Dim update As CommUpdateCombatant
        Dim index As Integer

        newVal = App.getFloatFromString(initBox.Text)
        ' Taken from the list rather than the table, so the update always targets the combatant
        ' currently shown.
        C = listBox1.SelectedItem()
        update = New CommUpdateCombatant(C, CombatantAttributes.initiative, newVal)
        update.Execute()
        index = combatants.IndexOf(C)
        ' With four combatants, index 2 moves the selection to index 3, and index 3, the last,
        ' closes the window.
        If index < combatants.Count - 1 Then
            listBox1.SelectedItem = combatants.Item(index + 1)
            ' Cleared so the next combatant's value starts from an empty box.
            initBox.Text = ""
        Else
            Me.Close()
        End If
    End Sub
End Class

Public Class NewCombatant
    Private combatants As CombatTable
    Private edit As Combatant

    Public Sub New(ByVal combatants As CombatTable)
        Me.combatants = combatants
        InitializeComponent()
        nameBox.Focus()
        edit = Nothing
    End Sub

    ''' <summary>
    ''' Fills the boxes from edit, the inverse of the mapping Command_Execute uses.
    ''' </summary>
    Public Sub New(ByVal combatants As CombatTable, ByVal edit As Combatant)
        Me.New(combatants)
        Me.edit = edit
        nameBox.Text = edit.CName
        acBox.Text = edit.AC
        attackBonusBox.Text = edit.AB
        hitPointsBox.Text = edit.MaxHP
        initModBox.Text = edit.InitMod
        fortitudeBox.Text = edit.Fort
        reflexBox.Text = edit.Refl
        willBox.Text = edit.Will
        xpBox.Text = edit.XP
        goldBox.Text = edit.Gold
        notesBox.Text = edit.Notes
        IsNpcCheckBox.IsChecked = edit.IsNPC
    End Sub

    Private Sub Command_Execute(d As Object, e As ExecutedRoutedEventArgs)
        Dim add As CommAddCombatant = Nothing
        Dim reposition As CommRepositionCombatant
        Dim created As Combatant
        Dim isNew As Boolean
        Dim index As Integer = 0
        created = New Combatant(nameBox.Text, "", hitPointsBox.Text, initModBox.Text, acBox.Text, attackBonusBox.Text, _
           hitPointsBox.Text, initModBox.Text, _
           fortitudeBox.Text, reflexBox.Text, willBox.Text, xpBox.Text, goldBox.Text, notesBox.Text, IsNpcCheckBox.IsChecked)
        ' Only the two-argument constructor sets edit, so this chooses between adding and
        ' replacing.
        isNew = (edit Is Nothing)
        If Not isNew Then
            ' The boxes hold only the maximum hit points and the initiative modifier, so an edit keeps
            ' the current hit points, the rolled initiative and what the sheet holds.
            created.PName = edit.PName
            created.HP = edit.HP
            created.Initiative = edit.Initiative
            created.Feats = edit.Feats
            created.Items = edit.Items
            ' Copies by position, so created needs at least as many abilities and skills as edit.
            For i = 0 To edit.Abilities.Length - 1
                created.Abilities(i).Value = edit.Abilities(i).Value
            Next
            For i = 0 To edit.Skills.Length - 1
                created.Skills(i).SkillRank = edit.Skills(i).SkillRank
            Next
            ' Read before the remove, since edit is no longer in the table afterwards.
            index = combatants.IndexOf(edit)
            Dim remove As New CommRemoveCombatant(combatants, edit)
            remove.Execute()
            add = New CommAddCombatant(combatants, created)
            add.Execute()
            ' The offset uses the count after the add, so an edit at index 1 in a table back to
            ' five entries passes -4.
            reposition = New CommRepositionCombatant(combatants, created, index - combatants.Count)
            reposition.Execute()
        Else
            add = New CommAddCombatant(combatants, created)
            add.Execute()
        End If
        Me.Close()
    End Sub
End Class
