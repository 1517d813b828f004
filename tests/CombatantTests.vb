''' <summary>
''' Checks that the dialog constructor sends each text box to its property and that ability
''' modifiers round down. It also checks that exporting a table yields one JSON object per
''' combatant, identical to that combatant's own export, carrying properties, skills, feats and
''' items.
''' </summary>
Public Class CombatantTests
    <Fact>
    Public Sub DialogBoxesGoToTheirProperties()
        ' The arguments come in dialog order, not property order: "13" is AC, "5" is AB, and the
        ' empty gold box gives 0.
        Dim orc As New Combatant("Orc", "Ann", "12", "2", "13", "5", "14", "3", "4", "1", "-1", "100", "", "angry", True)
        Assert.Equal({"Orc", "Ann", "angry"}, {orc.CName, orc.PName, orc.Notes})
        ' The leading 12.0F makes the expected array Single, so the integer literals beside it
        ' widen to match.
        Assert.Equal({12.0F, 2, 13, 5, 14, 3, 4, 1, -1, 100, 0},
                     {orc.HP, orc.InitMod, orc.AC, orc.AB, orc.MaxHP, orc.Initiative, orc.Fort, orc.Refl, orc.Will, orc.XP, orc.Gold})
        Assert.True(orc.IsNPC)
        Assert.Equal("Orc (3)", orc.ToString())
    End Sub

    <Fact>
    Public Sub AbilityModifiersRoundDown()
        ' Scores 7 and 9 give -2 and -1, so below 10 the modifier rounds down rather than toward
        ' zero; 11 gives 0, the same as 10.
        Assert.Equal({-2, -1, 0, 0, 2}, {7, 9, 10, 11, 15}.Select(Function(score) New Ability(eAbilities.STR, score).Modifier))
    End Sub

    <Fact>
    Public Sub ExportCarriesPropertiesSkillsFeatsAndItems()
        Dim goblin As New Combatant("Goblin", True) With {.AC = 15, .AbilityDEX = 14}
        goblin.setSkillRank(eSkills.Hide, 4)
        goblin.Feats.Add("Alertness")
        goblin.addItem(New Item With {.Name = "Dagger", .Description = "1d4"})
        Dim table As New CombatTable From {goblin}

        Dim exported = JArray.Parse(CombatSerialization.CombatJsonSerializer.CombatTableToJson(table))
        Dim entry = Assert.Single(exported)
        Assert.Equal(CombatSerialization.CombatJsonSerializer.CombatantToJson(goblin), entry.ToString())
        Assert.Equal("Goblin", entry.Value(Of String)("CName"))
        Assert.Equal(15.0F, entry.Value(Of Single)("AC"))
        Assert.Equal(14, entry.Value(Of Integer)("AbilityDEX"))
        Assert.True(entry.Value(Of Boolean)("IsNPC"))
        ' There are 39 skill entries, one per eSkills member in enum order, so position
        ' CInt(eSkills.Hide) holds the rank set above.
        Assert.Equal(39, entry("Skills").Count())
        Assert.Equal(4, entry("Skills")(CInt(eSkills.Hide)).Value(Of Integer)("SkillRank"))
        Assert.Equal("Alertness", entry("Feats")(0).ToString())
        Assert.Equal("1d4", entry("Items")(0).Value(Of String)("Description"))
    End Sub
End Class
