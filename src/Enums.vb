''' <summary>
''' What the class rows of a season count. Numbered from 1, so a record whose type was never set
''' falls to the Case Else texts of cSeasonData.
''' </summary>
Public Enum CanumType
    AgeInWinterRings = 1
    AgeInYears
    LengthInCentimeters
    LengthInMillimeters
End Enum

Public Enum SeasonType
    Month = 1
    Quarter
    Year
End Enum

Public Enum UnitEffort
    NotApplicable = 1
    KiloWattDays
    KilosPerHour
    TonsPerHour
    FishingDays
    HoursFished
End Enum
