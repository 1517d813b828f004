''' <summary>
''' The skills in sheet order; the serializer walks them by position, 0 to 38.
''' </summary>
Public Enum eSkills
    Appraise
    Balance
    Bluff
    Climb
    Concentration
    Craft
    DecipherScript
    Diplomacy
    DisableDevice
    Disguise
    EscapeArtist
    Forgery
    GatherInformation
    HandleAnimal
    Heal
    Hide
    Intimidate
    Jump
    KnowledgeArcana
    KnowledgeLocal
    KnowledgeNature
    KnowledgeReligion
    Listen
    MoveSilently
    OpenLock
    Perform
    Profession
    Ride
    Search
    SenseMotive
    SleightOfHand
    SpeakLanguage
    Spellcraft
    Spot
    Survival
    Swim
    Tumble
    UseMagicDevice
    UseRope
End Enum

Public Enum eAbilities
    STR
    DEX
    CON
    INT
    WIS
    CHA
End Enum

''' <summary>
''' The combatant attributes that CommUpdateCombatant can change.
''' </summary>
Public Enum CombatantAttributes
    initiative
End Enum
