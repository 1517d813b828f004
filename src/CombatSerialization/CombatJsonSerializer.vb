' Turns combat tables and single combatants into indented JSON text with Json.NET, and adds
' combatants to a table from a JSON array. ImportCombatants parses the array, passes each object
' to JsonToCombatant, and adds the result through a CommAddCombatant command that runs at once.
' Property keys are looked up by index through ResourceHost.ResourceStrings.lum7kUepC8, so every
' imported object must carry each of those keys.
Option Strict On

Imports WpfApplication1
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Collections.ObjectModel

Namespace Global.CombatSerialization
Class CombatJsonSerializer
    Public Shared Function CombatTableToJson(table As CombatTable) As String
        Return JsonConvert.SerializeObject(table, Formatting.Indented)
    End Function
    Public Shared Function CombatantToJson(combatant As Combatant) As String
        Return JsonConvert.SerializeObject(combatant, Formatting.Indented)
    End Function

    Public Shared Sub ImportCombatants(table As CombatTable, json As String)
        ' JArray.Parse throws if the text is not a JSON array.
        Dim entries = JArray.Parse(json)
        For Each entry In entries.Children()
            ' A non-object element throws here, which stops the import with the earlier entries
            ' already added to the table.
            Dim entryObject = DirectCast(entry, JObject)
            Dim command As New CommAddCombatant(table, JsonToCombatant(entryObject))
            command.Execute()
        Next
    End Sub
    Private Shared Function JsonToCombatant(source As JObject) As Combatant
        Dim result As Combatant
        result = New Combatant(CStr(source(ResourceHost.ResourceStrings.lum7kUepC8(52))), True)
        ' Json.NET's explicit JToken conversions throw when a key is missing or its value has the
        ' wrong type, so one bad field rejects the whole entry.
        result.AB = CSng(source(ResourceHost.ResourceStrings.lum7kUepC8(66)))
        result.AbilityCHA = CInt(source(ResourceHost.ResourceStrings.lum7kUepC8(74)))
        result.AbilityCON = CInt(source(ResourceHost.ResourceStrings.lum7kUepC8(98)))
        result.AbilityDEX = CInt(source(ResourceHost.ResourceStrings.lum7kUepC8(122)))
        result.AbilityINT = CInt(source(ResourceHost.ResourceStrings.lum7kUepC8(146)))
        result.AbilitySTR = CInt(source(ResourceHost.ResourceStrings.lum7kUepC8(170)))
        result.AbilityWIS = CInt(source(ResourceHost.ResourceStrings.lum7kUepC8(194)))
        result.AC = CSng(source(ResourceHost.ResourceStrings.lum7kUepC8(218)))
        result.Fort = CSng(source(ResourceHost.ResourceStrings.lum7kUepC8(226)))
        result.Gold = CSng(source(ResourceHost.ResourceStrings.lum7kUepC8(238)))
        result.HP = CSng(source(ResourceHost.ResourceStrings.lum7kUepC8(250)))
        result.Initiative = CSng(source(ResourceHost.ResourceStrings.lum7kUepC8(258)))
        result.InitMod = CSng(source(ResourceHost.ResourceStrings.lum7kUepC8(282)))
        result.IsNPC = CBool(source(ResourceHost.ResourceStrings.lum7kUepC8(300)))
        result.MaxHP = CSng(source(ResourceHost.ResourceStrings.lum7kUepC8(314)))
        result.Notes = CStr(source(ResourceHost.ResourceStrings.lum7kUepC8(328)))
        result.PName = CStr(source(ResourceHost.ResourceStrings.lum7kUepC8(342)))
        result.Refl = CSng(source(ResourceHost.ResourceStrings.lum7kUepC8(356)))
        result.Will = CSng(source(ResourceHost.ResourceStrings.lum7kUepC8(368)))
        result.XP = CSng(source(ResourceHost.ResourceStrings.lum7kUepC8(380)))
        ' Nested collections are re-serialized to text and then deserialized into their typed
        ' collections.
        result.Feats = JsonConvert.DeserializeObject(Of ObservableCollection(Of String))(source(ResourceHost.ResourceStrings.lum7kUepC8(388)).ToString())
        result.Items = JsonConvert.DeserializeObject(Of ObservableCollection(Of Item))(source(ResourceHost.ResourceStrings.lum7kUepC8(402)).ToString())
        Dim skills As JArray = DirectCast(source(ResourceHost.ResourceStrings.lum7kUepC8(416)), JArray)

        Dim skill As Skill

        Dim i As Integer = 0
        ' Exactly 39 entries are read. A shorter array throws, and any extra entries are ignored.
        While i < 39
            skill = JsonConvert.DeserializeObject(Of Skill)(skills(i).ToString())
            ' The position i is cast to eSkills, so the array order must match the enum order.
            ' Only SkillRank is kept from each skill.
            result.setSkillRank(CType(i, eSkills), skill.SkillRank)
            i += 1
        End While
        Return result
    End Function
    Public Sub New()
    End Sub
End Class
End Namespace
