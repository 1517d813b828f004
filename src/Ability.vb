''' <summary>
''' Pairs one eAbilities member with an integer score, giving the member's name as text and a
''' modifier derived from the score; the score can change after construction, and the modifier is
''' recomputed on every read.
''' </summary>
Public Class Ability
    Private _value As Integer
    Private _ability As eAbilities
    Public Sub New(ability As eAbilities, value As Integer)
        _ability = ability
        Me.Value = value
    End Sub
    Public ReadOnly Property AbilityName As String
        Get
            ' Enum ToString yields the member's name, or its number when the value matches no
            ' defined member.
            Return _ability.ToString
        End Get
    End Property
    Public Property Value As Integer
        Get
            Return _value
        End Get
        Set(ByVal value As Integer)
            _value = value
        End Set
    End Property

    Public ReadOnly Property Modifier As Integer
        Get
            ' Rounded down, as the game's rule: a score of 15 gives 2, and 9 gives -1.
            Return Math.Floor((_value - 10) / 2)
        End Get
    End Property
End Class
