''' <summary>
''' One combatant: the record that the table, the sheet, the dialogs and the serializer share.
''' </summary>
Public Class Combatant
    ''' <summary>
    ''' One Ability per eAbilities member, each starting at a score of 10; GetValues gives the
    ''' members in value order 0 to 5, so an eAbilities value is also its index here.
    ''' </summary>
    Private ReadOnly _abilities As Ability() = [Enum].GetValues(Of eAbilities)().Select(Function(a) New Ability(a, 10)).ToArray()
    ''' <summary>
    ''' One Skill per eSkills member, each at rank 0 and indexed by eSkills value the same way; with
    ''' 39 members the positions run 0 to 38.
    ''' </summary>
    Private ReadOnly _skills As Skill() = [Enum].GetValues(Of eSkills)().Select(Function(s) New Skill(s, 0)).ToArray()

    Public Property CName As String
    Public Property PName As String
    Public Property Notes As String
    ''' <summary>
    ''' The numeric stats are Single, and the long constructor stores Val's Double result in each,
    ''' so the text "12" becomes 12.0.
    ''' </summary>
    Public Property AB As Single
    Public Property AC As Single
    Public Property Fort As Single
    Public Property Refl As Single
    Public Property Will As Single
    Public Property HP As Single
    Public Property MaxHP As Single
    Public Property Initiative As Single
    Public Property InitMod As Single
    Public Property Gold As Single
    Public Property XP As Single
    Public Property IsNPC As Boolean
    ''' <summary>
    ''' As New gives each combatant its own Feats and Items collections, which start empty rather
    ''' than Nothing.
    ''' </summary>
    Public Property Feats As New ObservableCollection(Of String)
    Public Property Items As New ObservableCollection(Of Item)

    ''' <summary>
    ''' Leaves every Single stat at 0 and PName and Notes at Nothing; abilities stay at 10 and
    ''' skills at 0.
    ''' </summary>
    Public Sub New(ByVal cName As String, ByVal isNPC As Boolean)
        Me.CName = cName
        Me.IsNPC = isNPC
    End Sub

    ''' <summary>
    ''' Takes the text of the combatant dialog's boxes; numbers are read with Val, so an empty box
    ''' gives 0.
    ''' </summary>
    Public Sub New(ByVal cName As String, ByVal pName As String, ByVal hp As String, ByVal initMod As String,
                   ByVal ac As String, ByVal ab As String, ByVal maxHP As String, ByVal initiative As String,
                   ByVal fort As String, ByVal refl As String, ByVal will As String, ByVal xp As String,
                   ByVal gold As String, ByVal notes As String, ByVal isNPC As Boolean)
        Me.New(cName, isNPC)
        Me.PName = pName
        ' Val reads the leading number and stops at the first character it cannot use, so "12"
        ' gives 12 and "" gives 0 rather than an error.
        Me.HP = Val(hp)
        Me.InitMod = Val(initMod)
        Me.AC = Val(ac)
        Me.AB = Val(ab)
        Me.MaxHP = Val(maxHP)
        Me.Initiative = Val(initiative)
        Me.Fort = Val(fort)
        Me.Refl = Val(refl)
        Me.Will = Val(will)
        Me.XP = Val(xp)
        Me.Gold = Val(gold)
        Me.Notes = notes
    End Sub

    ''' <summary>
    ''' In eAbilities order.
    ''' </summary>
    Public ReadOnly Property Abilities As Ability()
        Get
            ' The field array itself is returned, so changing an element's Value changes this
            ' combatant's score.
            Return _abilities
        End Get
    End Property

    ''' <summary>
    ''' In eSkills order.
    ''' </summary>
    Public ReadOnly Property Skills As Skill()
        Get
            Return _skills
        End Get
    End Property

    ''' <summary>
    ''' Each AbilityXXX property reads and writes the Value of the Ability at that enum position, so
    ''' the scores also appear as plain integers; setting AbilityDEX to 14 changes Abilities(1).
    ''' </summary>
    Public Property AbilitySTR As Integer
        Get
            Return _abilities(eAbilities.STR).Value
        End Get
        Set(value As Integer)
            _abilities(eAbilities.STR).Value = value
        End Set
    End Property

    Public Property AbilityDEX As Integer
        Get
            Return _abilities(eAbilities.DEX).Value
        End Get
        Set(value As Integer)
            _abilities(eAbilities.DEX).Value = value
        End Set
    End Property

    Public Property AbilityCON As Integer
        Get
            Return _abilities(eAbilities.CON).Value
        End Get
        Set(value As Integer)
            _abilities(eAbilities.CON).Value = value
        End Set
    End Property

    Public Property AbilityINT As Integer
        Get
            Return _abilities(eAbilities.INT).Value
        End Get
        Set(value As Integer)
            _abilities(eAbilities.INT).Value = value
        End Set
    End Property

    Public Property AbilityWIS As Integer
        Get
            Return _abilities(eAbilities.WIS).Value
        End Get
        Set(value As Integer)
            _abilities(eAbilities.WIS).Value = value
        End Set
    End Property

    Public Property AbilityCHA As Integer
        Get
            Return _abilities(eAbilities.CHA).Value
        End Get
        Set(value As Integer)
            _abilities(eAbilities.CHA).Value = value
        End Set
    End Property

    ''' <summary>
    ''' The enum value picks the array position; an eSkills value outside 0 to 38, made by a cast,
    ''' throws IndexOutOfRangeException.
    ''' </summary>
    Public Function getSkillRank(ByVal skill As eSkills) As Integer
        Return _skills(skill).SkillRank
    End Function

    Public Sub setSkillRank(ByVal skill As eSkills, ByVal rank As Integer)
        _skills(skill).SkillRank = rank
    End Sub

    Public Sub addItem(ByVal item As Item)
        Items.Add(item)
    End Sub

    ''' <summary>
    ''' RemoveAt shifts later items down by one and throws ArgumentOutOfRangeException for an index
    ''' outside 0 to Count - 1.
    ''' </summary>
    Public Sub removeItem(ByVal index As Integer)
        Items.RemoveAt(index)
    End Sub

    ''' <summary>
    ''' Only initiative is handled; any other value falls through to Nothing.
    ''' </summary>
    Public Function getAttribute(ByVal attribute As CombatantAttributes) As Object
        Select Case attribute
            Case CombatantAttributes.initiative
                Return Initiative
        End Select
        Return Nothing
    End Function

    Public Sub setAttribute(ByVal attribute As CombatantAttributes, ByVal value As Object)
        Select Case attribute
            Case CombatantAttributes.initiative
                ' The Object is converted to Single on assignment, as happens with the 17.0F that
                ' the tests pass in.
                Initiative = value
        End Select
    End Sub

    ''' <summary>
    ''' The name and the initiative, as the lists of combatants show them.
    ''' </summary>
    Public Overrides Function ToString() As String
        ' The & operator turns the Single into text, so an initiative of 3 shows as "Orc (3)".
        Return CName & " (" & Initiative & ")"
    End Function
End Class
