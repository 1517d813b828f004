''' <summary>
''' The base of every command: it keeps the shared history that Undo and Redo walk.
''' </summary>
Public MustInherit Class UndoableCommand
    Private Shared ReadOnly done As New Stack(Of UndoableCommand)
    Private Shared ReadOnly undone As New Stack(Of UndoableCommand)
    Private Shared redoing As Boolean

    ''' <summary>
    ''' A new command, unlike a redo, drops what was undone.
    ''' </summary>
    Public Overridable Sub Execute()
        done.Push(Me)
        If Not redoing Then undone.Clear()
    End Sub

    Public Overridable Sub Unexecute()
        undone.Push(Me)
    End Sub

    Public Shared Sub Undo()
        If done.Count > 0 Then done.Pop().Unexecute()
    End Sub

    Public Shared Sub Redo()
        If undone.Count = 0 Then Exit Sub
        redoing = True
        undone.Pop().Execute()
        redoing = False
    End Sub
End Class
