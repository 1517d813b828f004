' Shows a titled prompt with a text box and keeps the typed text for the caller once Ok closes it.
Imports System.Windows.Input

Public Class Window2

    Private _inputValue As String

    Public ReadOnly Property InputValue As String
        Get
            Return _inputValue
        End Get
    End Property

    Public Sub New(ByVal title As String)

        InitializeComponent()
        Me.Title = title
        inputValueTextBox.Focus()

    End Sub

    Private Sub Ok(sender As Object, e As ExecutedRoutedEventArgs)
        ' InputValue stays Nothing if the window closes any other way.
        _inputValue = inputValueTextBox.Text
        Me.Close()
    End Sub

End Class
