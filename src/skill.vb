''' <summary>
''' Pairs an eSkills value with a rank. SkillName gives the enum member's name through ToString, and
''' SkillRank reads or replaces the rank, which is stored unchecked.
''' </summary>
Public Class Skill
    Dim _skill As eSkills
    Dim _rank As Integer

    Public Sub New(ByVal skill As eSkills, ByVal ranks As Integer)
        _skill = skill
        _rank = ranks
    End Sub

    Public ReadOnly Property SkillName As String
        Get
            Return _skill.ToString
        End Get
    End Property

    Public Property SkillRank As Integer
        Get
            Return _rank
        End Get
        Set(value As Integer)
            _rank = value
        End Set
    End Property

End Class
