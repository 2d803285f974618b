''' <summary>
''' Defines named integer codes for the entity classes' properties, such as pool type, equipment
''' kind, test type and unit system. Every member is numbered explicitly from 1. The list classes
''' turn a row's string column into one of these values through the matching StringToType conversion
''' call. A field that is never assigned keeps the value 0, which names no member of any enum here.
''' </summary>
Public Enum ChemicalLiquidOrDry
    Liquid = 1
    Dry = 2
End Enum

''' <summary>
''' Yearly is 7 here but 8 in ReminderType, so a value cannot be cast between the two enums and keep
''' its meaning.
''' </summary>
Public Enum ChemicalRate
    Weekly = 1
    Fortnightly = 2
    Monthly = 3
    BiMonthly = 4
    Monthly3 = 5
    Monthly6 = 6
    Yearly = 7
    WhenNeeded = 8
End Enum

Public Enum ChemicalRateCoverage
    AllYearRound = 1
    SummerOnly = 2
    WinterOnly = 3
    StartOfSummer = 4
    StartOfWinter = 5
End Enum

Public Enum ChemicalType
    AlgaecideStandard = 1
    AlgaecideBlackSpot = 2
    Clarifier = 3
    Cleaner = 4
    Other = 5
    CalStop = 6
End Enum

''' <summary>
''' Metric, imperial and US units share this one list, numbered 1 to 13 with no gaps.
''' </summary>
Public Enum ChemicalUnit
    Grams = 1
    Kilograms = 2
    Millilitres = 3
    Litres = 4
    Tablets = 5
    Bags = 6
    Ounces = 7
    Pounds = 8
    USPounds = 9
    Pints = 10
    USPints = 11
    Gallons = 12
    USGallons = 13
End Enum

Public Enum ClientAgeGroup
    Under35 = 1
    Age35to45 = 2
    Age45to55 = 3
    Over55 = 4
End Enum

Public Enum ChlorinatorType
    GasChlorinator = 1
    Ioniser = 2
    Ozonator = 3
    SaltWaterChlorinator = 4
    OtherType = 5
End Enum

Public Enum ClientMaritalStatus
    Married = 1
    NotMarried = 2
    Partner = 3
End Enum

Public Enum DistanceUnit
    Metres = 1
    Feet = 2
End Enum

''' <summary>
''' Chlorinator kinds take 1 to 12, filters 13 to 15 and pool cleaners 19 to 21, so each group
''' occupies a contiguous range of values.
''' </summary>
Public Enum EquipmentType
    ChlorinatorBromineGenerator = 1
    ChlorinatorBromineTablets = 2
    ChlorinatorLiquidChlorine = 3
    ChlorinatorLiquidAcid = 4
    ChlorinatorLiquidChlorineAndAcid = 5
    ''' <summary>
    ''' Numbering jumps from 5 to 7 here, so no member uses 6 and every later member sits one above
    ''' its position in the list.
    ''' </summary>
    ChlorinatorChlorineTablets = 7
    ChlorinatorIoniser = 8
    ChlorinatorNature2 = 9
    ChlorinatorOzone = 10
    ChlorinatorSalt = 11
    ChlorinatorSaltSelfCleaning = 12
    FilterSand = 13
    FilterCartridge = 14
    FilterDE = 15
    Fountain = 16
    Ladder = 17
    MainDrain = 18
    PoolCleanerSuctionType = 19
    PoolCleanerPressureType = 20
    PoolCleanerElectricType = 21
    Pump = 22
    PumpForPoolCleaner = 23
    PumpForSolar = 24
    PumpHeated = 25
    PumpSwimJet = 26
    SkimmerBox = 27
    SkimmerBoxWithSkimCartridgeFilter = 28
    SolarBlanket = 29
    SolarReel = 30
    SpaBlower = 31
    SpaHardCover = 32
    SpaFoamCover = 33
    SpaSolarBlanket = 34
    UnderWaterLight = 35
    Other = 36
End Enum

''' <summary>
''' Values match the calendar month numbers 1 to 12, so a Date's Month converts to this enum with a
''' plain cast.
''' </summary>
Public Enum Month
    January = 1
    February = 2
    March = 3
    April = 4
    May = 5
    June = 6
    July = 7
    August = 8
    September = 9
    October = 10
    November = 11
    December = 12
End Enum

Public Enum PoolAcidType
    LiquidAcid = 1
    DryAcid = 2
End Enum

''' <summary>
''' Used both per pool (Pool.SanitiserType) and per test (WaterTest.SanitiserType), and each is read
''' from its own SanitiserType column.
''' </summary>
Public Enum PoolSanitiserType
    Bromine = 1
    DryChlorine = 2
    StabilisedDryChlorine = 3
    LiquidChlorine = 4
    Lithium = 5
    Peroxide = 6
    NonChlorineOxidiser = 7
End Enum

Public Enum PoolSurface
    Concrete = 1
    FibreGlass = 2
    FibreSheen = 3
    Marbled = 4
    Painted = 5
    Pebbled = 6
    Acrylic = 7
    Tiled = 8
    Vinyl = 9
    Wood = 10
    Quartzon = 11
End Enum

Public Enum PoolType
    AboveGroundPool = 1
    IngroundPool = 2
    Spa = 3
    Commercial = 4
End Enum

Public Enum PoolWaterSource
    Bore = 1
    Creek = 2
    Dam = 3
    Rain = 4
    River = 5
    Spear = 6
    Tanker = 7
    Town = 8
    Well = 9
End Enum

''' <summary>
''' Week1 to Year1 are 1 to 7, and Yearly follows as 8, a separate member from Year1.
''' </summary>
Public Enum ReminderType
    Week1 = 1
    Weeks2 = 2
    Month1 = 3
    Months2 = 4
    Months3 = 5
    Months6 = 6
    Year1 = 7
    Yearly = 8
End Enum

Public Enum ReminderActionType
    BasicWaterTestReminder = 1
    AdvancedWaterTestReminder = 2
    OtherReminder = 3
End Enum

Public Enum SystemEdition
    Home = 1
    Professional = 2
End Enum

Public Enum TestWaterAppearance
    Clear = 1
    Cloudy = 2
    GreenWalls = 3
    GreenWater = 4
    GreenPool = 5
    BlackSpotAlgaeLight = 6
    BlackSpotAlgaeMedium = 7
    BlackSpotAlgaeHeavy = 8
    Osmosis = 9
End Enum

''' <summary>
''' GeneralInfo.UnitMeasureType holds this value, read from the UnitMeasureType column in
''' GeneralInfoList.Fill.
''' </summary>
Public Enum UnitMeasureType
    Imperial = 1
    Metric = 2
    USImperial = 3
End Enum

''' <summary>
''' WaterTest.TestType holds one of these, parsed from the TestType column in WaterTestList.Fill.
''' </summary>
Public Enum WaterTestType
    YellowTest = 1
    SilverTest = 2
    RedTest = 3
    BlackTest = 4
End Enum
