' Opens a reference table as a picture: each click handler in this class creates its own
' TableViewer, passes it the shared Tables folder and one fixed .jpg file name through SetImage,
' and then shows it. No handler keeps a reference to the viewer it creates, so the windows are
' independent of each other and of this class. The handlers share only the folder path field,
' which is read and never changed, so they can run in any order and any number of times.
Imports System.Windows
Imports System.Windows.Markup

''' <summary>
''' Visual Basic names are case-insensitive, so inside this class a bare Path would resolve to the
''' path field; that is why the field's initializer spells out IO.Path.Combine.
''' </summary>
Public Class Table
    ''' <summary>
    ''' Shared by every handler and passed unchanged to SetImage along with each file name: the
    ''' folder Tables beside the program.
    ''' </summary>
    Private path As String = IO.Path.Combine(AppContext.BaseDirectory, "Tables")
    ''' <summary>
    ''' Every handler follows the same three steps: a new viewer on each click, SetImage, then Show.
    ''' Clicking the same button twice therefore opens two separate viewers rather than reusing one.
    ''' SetImage comes before Show so the viewer has its folder and file name before it is
    ''' displayed.
    ''' </summary>
    Private Sub table_action_Click(sender As Object, e As RoutedEventArgs)
        Dim speclPop As New TableViewer()
        speclPop.SetImage(path, “ACTIONS.jpg”)
        speclPop.Show()
    End Sub

    Private Sub table_adiSpells_Click(sender As Object, e As RoutedEventArgs)
        Dim speclPop As New TableViewer()
        speclPop.SetImage(path, “ADDITIONAL SPELLS.jpg”)
        speclPop.Show()
    End Sub

    Private Sub table_walls_Click(sender As Object, e As RoutedEventArgs)
        Dim speclPop As New TableViewer()
        speclPop.SetImage(path, “WALLS.jpg”)
        speclPop.Show()
    End Sub

    Private Sub table_track_Click(sender As Object, e As RoutedEventArgs)
        Dim speclPop As New TableViewer()
        speclPop.SetImage(path, “TRACK.jpg”)
        speclPop.Show()
    End Sub
    Private Sub table_comModifiers_Click(sender As Object, e As RoutedEventArgs)
        Dim speclPop As New TableViewer()
        speclPop.SetImage(path, “COMMON MODIFIERS.jpg”)
        speclPop.Show()
    End Sub

    Private Sub table_donArmor_Click(sender As Object, e As RoutedEventArgs)
        Dim speclPop As New TableViewer()
        ' The file name is passed verbatim, spaces and capitals included, so it has to stay in
        ' step with the image's actual name in the Tables folder.
        speclPop.SetImage(path, “DONNING AND USING ARMOR.jpg")
        speclPop.Show()
    End Sub

    Private Sub table_concentration_Click(sender As Object, e As RoutedEventArgs)
        Dim speclPop As New TableViewer()
        speclPop.SetImage(path, “CONCENTRATION.jpg”)
        speclPop.Show()
    End Sub
    Private Sub table_movement_Click(sender As Object, e As RoutedEventArgs)
        Dim speclPop As New TableViewer()
        speclPop.SetImage(path, “MOVEMENT.jpg”)
        speclPop.Show()
    End Sub

    Private Sub table_poisons_Click(sender As Object, e As RoutedEventArgs)
        Dim speclPop As New TableViewer()
        speclPop.SetImage(path, “POISONS.jpg”)
        speclPop.Show()
    End Sub

    Private Sub table_spellcraft_Click(sender As Object, e As RoutedEventArgs)
        Dim speclPop As New TableViewer()
        speclPop.SetImage(path, “SPELLCRAFT.jpg”)
        speclPop.Show()
    End Sub
    Private Sub table_ranDoors_Click(sender As Object, e As RoutedEventArgs)
        Dim speclPop As New TableViewer()
        ' File names need not echo the handler names: ranDoors opens "RANDOMLY PLACED DOORS.jpg".
        speclPop.SetImage(path, “RANDOMLY PLACED DOORS.jpg”)
        speclPop.Show()
    End Sub

    Private Sub table_ranTraps_Click(sender As Object, e As RoutedEventArgs)
        Dim speclPop As New TableViewer()
        speclPop.SetImage(path, “RANDOM TRAPS.jpg”)
        speclPop.Show()
    End Sub


    Private Sub table_ligSources_Click(sender As Object, e As RoutedEventArgs)
        Dim speclPop As New TableViewer()
        speclPop.SetImage(path, “LIGHT SOURCES.jpg”)
        speclPop.Show()
    End Sub

    Private Sub table_encounter_Click(sender As Object, e As RoutedEventArgs)
        Dim speclPop As New TableViewer()
        speclPop.SetImage(path, “RANDOM ENCOUNTERS.jpg”)
        speclPop.Show()
    End Sub

    
    Private Sub table_heal_Click(sender As Object, e As RoutedEventArgs)
        Dim speclPop As New TableViewer()
        speclPop.SetImage(path, “HEAL.jpg”)
        speclPop.Show()
    End Sub

    
    Private Sub table_diseases_Click(sender As Object, e As RoutedEventArgs)
        Dim speclPop As New TableViewer()
        ' The handler name is plural, but the file it passes is the singular "DISEASE.jpg".
        speclPop.SetImage(path, “DISEASE.jpg”)
        speclPop.Show()
    End Sub

    
    Private Sub table_npcTraits_Click(sender As Object, e As RoutedEventArgs)
        Dim speclPop As New TableViewer()
        speclPop.SetImage(path, “USEFUL NPC TRAITS.jpg”)
        speclPop.Show()
    End Sub
    Private Sub table_tumble_Click(sender As Object, e As RoutedEventArgs)
        Dim speclPop As New TableViewer()
        speclPop.SetImage(path, “TUMBLE.jpg”)
        speclPop.Show()
    End Sub

    Private Sub table_objects_Click(sender As Object, e As RoutedEventArgs)
        Dim speclPop As New TableViewer()
        speclPop.SetImage(path, “OBJECTS.jpg”)
        speclPop.Show()
    End Sub
    Private Sub table_balance_Click(sender As Object, e As RoutedEventArgs)
        Dim speclPop As New TableViewer()
        speclPop.SetImage(path, “BALANCE.jpg”)
        speclPop.Show()
    End Sub


    Private Sub table_doors_Click(sender As Object, e As RoutedEventArgs)
        Dim speclPop As New TableViewer()
        speclPop.SetImage(path, “DOORS.jpg”)
        speclPop.Show()
    End Sub

    Private Sub table_size_Click(sender As Object, e As RoutedEventArgs)
        Dim speclPop As New TableViewer()
        ' The size handler opens the whole "TYPE AND SIZE CHART.jpg" image.
        speclPop.SetImage(path, “TYPE AND SIZE CHART.jpg”)
        speclPop.Show()
    End Sub
    Private Sub table_xp_Click(sender As Object, e As RoutedEventArgs)
        Dim speclPop As New TableViewer()
        ' Adding another table means writing one more handler in this same shape, with its own
        ' file name and the shared path.
        speclPop.SetImage(path, “XP.jpg”)
        speclPop.Show()
    End Sub
End Class
