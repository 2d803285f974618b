' Translates equipment types to and from the text held in the database and shown to the operator.
' It also supplies name lists for selection, category tests on types, and filter fragments on a
' Type column. Every path goes through the private name constants. TypeToString and StringToType
' turn those constants into enum values and back, and the list builders and filter builders reuse
' the same constants. All members are Shared and keep no state, so they can be called in any
' order.
Option Explicit On 

Public Class EquipmentTypeConversion

	'These consts represent the text strings held in the database - because they are also
	'displayed to the operator, their values may differ from the enumeration value names
	Private Const ChlorinatorBromineGeneratorName As String = "Bromine Generator"
	Private Const ChlorinatorBromineTabletsName As String = "Bromine Tablet Dispensor"
	Private Const ChlorinatorLiquidChlorineName As String = "Liquid Chlorine Feeder"
	Private Const ChlorinatorLiquidAcidName As String = "Liquid Acid Feeder"
	Private Const ChlorinatorLiquidChlorineAndAcidName As String = "Chlorine & Acid Feeder"
	Private Const ChlorinatorChlorineTabletsName As String = "Chlorine Tablet Dispensor"
	Private Const ChlorinatorIoniserName As String = "Ioniser"
	Private Const ChlorinatorNature2Name As String = "Nature2"
	Private Const ChlorinatorOzoneName As String = "Ozone Generator"
	Private Const ChlorinatorSaltName As String = "Saltwater Chlorinator"
	Private Const ChlorinatorSaltSelfCleaningName As String = "Saltwater Chlorinator (Self Cleaning)"
	Private Const FilterSandName As String = "Sand Filter"
	Private Const FilterCartridgeName As String = "Cartridge Filter"
	Private Const FilterDEName As String = "D.E. Filter"
	Private Const FountainName As String = "Fountain"
	Private Const LadderName As String = "Ladder"
	Private Const MainDrainName As String = "Main Drain"
	Private Const PoolCleanerSuctionTypeName As String = "Pool Cleaner (Suction Type)"
	Private Const PoolCleanerPressureTypeName As String = "Pool Cleaner (Pressure Type)"
	Private Const PoolCleanerElectricTypeName As String = "Pool Cleaner (Electric Type)"
	Private Const PumpName As String = "Pump"
	Private Const PumpForPoolCleanerName As String = "Pool Cleaner Booster Pump"
	Private Const PumpForSolarName As String = "Solar Pump"
	Private Const PumpHeatedName As String = "Heat Pump"
	Private Const PumpSwimJetName As String = "Swim Jet Pump"
	Private Const SkimmerBoxName As String = "Skimmer Box"
	Private Const SkimmerBoxWithSkimCartridgeFilterName As String = "Skimmer Box (With Cartridge Filter)"
	Private Const SolarBlanketName As String = "Solar Blanket"
	Private Const SolarReelName As String = "Solar Reel"
	Private Const SpaBlowerName As String = "Spa Blower"
	Private Const SpaHardCoverName As String = "Spa Hard Cover"
	Private Const SpaFoamCoverName As String = "Spa Foam Cover"
	Private Const SpaSolarBlanketName As String = "Spa Solar Blanket"
	Private Const UnderWaterLightName As String = "Under Water Light"
	''' <summary>
	''' Other is added last in both GetList and GetChlorinatorList, so it always ends those lists.
	''' </summary>
	Private Const OtherName As String = "- Other -"

	''' <summary>
	''' Builds a new ArrayList on each call, so a caller can sort or trim its copy without affecting
	''' other callers. It holds all 35 names in constant order, with Other last.
	''' </summary>
	Public Shared Function GetList() As ArrayList
		'Add equipment names to array list as required
		Dim clistEquipmentNames As New ArrayList
		With clistEquipmentNames
			.Add(ChlorinatorBromineGeneratorName)
			.Add(ChlorinatorBromineTabletsName)
			.Add(ChlorinatorLiquidChlorineName)
			.Add(ChlorinatorLiquidAcidName)
			.Add(ChlorinatorLiquidChlorineAndAcidName)
			.Add(ChlorinatorChlorineTabletsName)
			.Add(ChlorinatorIoniserName)
			.Add(ChlorinatorNature2Name)
			.Add(ChlorinatorOzoneName)
			.Add(ChlorinatorSaltName)
			.Add(ChlorinatorSaltSelfCleaningName)
			.Add(FilterSandName)
			.Add(FilterCartridgeName)
			.Add(FilterDEName)
			.Add(FountainName)
			.Add(LadderName)
			.Add(MainDrainName)
			.Add(PoolCleanerSuctionTypeName)
			.Add(PoolCleanerPressureTypeName)
			.Add(PoolCleanerElectricTypeName)
			.Add(PumpName)
			.Add(PumpForPoolCleanerName)
			.Add(PumpForSolarName)
			.Add(PumpHeatedName)
			.Add(PumpSwimJetName)
			.Add(SkimmerBoxName)
			.Add(SkimmerBoxWithSkimCartridgeFilterName)
			.Add(SolarBlanketName)
			.Add(SolarReelName)
			.Add(SpaBlowerName)
			.Add(SpaHardCoverName)
			.Add(SpaFoamCoverName)
			.Add(SpaSolarBlanketName)
			.Add(UnderWaterLightName)
			.Add(OtherName)
		End With
		Return clistEquipmentNames
	End Function

	''' <summary>
	''' Returns the 11 chlorinator names in the same order as GetList, followed by Other. It covers
	''' every chlorinator-prefixed type, not only those accepted by the Is... tests below.
	''' </summary>
	Public Shared Function GetChlorinatorList() As ArrayList
		'Add equipment names to array list as required
		Dim clistEquipmentNames As New ArrayList
		With clistEquipmentNames
			.Add(ChlorinatorBromineGeneratorName)
			.Add(ChlorinatorBromineTabletsName)
			.Add(ChlorinatorLiquidChlorineName)
			.Add(ChlorinatorLiquidAcidName)
			.Add(ChlorinatorLiquidChlorineAndAcidName)
			.Add(ChlorinatorChlorineTabletsName)
			.Add(ChlorinatorIoniserName)
			.Add(ChlorinatorNature2Name)
			.Add(ChlorinatorOzoneName)
			.Add(ChlorinatorSaltName)
			.Add(ChlorinatorSaltSelfCleaningName)
			.Add(OtherName)
		End With
		Return clistEquipmentNames
	End Function

	''' <summary>
	''' Any type not listed falls out of the Select and returns the default False. The set includes
	''' the bromine generator and matches the three types in GetSaltChlorinatorTypeORString.
	''' </summary>
	Public Shared Function IsItASaltChlorinator(ByVal iEquipmentType As EquipmentType) As Boolean
		Select Case iEquipmentType
			Case EquipmentType.ChlorinatorBromineGenerator, EquipmentType.ChlorinatorSalt, EquipmentType.ChlorinatorSaltSelfCleaning
				Return True
		End Select
	End Function

	''' <summary>
	''' Returns False for any type outside the three filter values listed, again through the default
	''' Boolean result.
	''' </summary>
	Public Shared Function IsItAFilter(ByVal iEquipmentType As EquipmentType) As Boolean
		Select Case iEquipmentType
			Case EquipmentType.FilterSand, EquipmentType.FilterCartridge, EquipmentType.FilterDE
				Return True
		End Select
	End Function

	''' <summary>
	''' Builds a parenthesised OR clause from TypeToString. It covers Nature2, Ioniser and Ozone, a
	''' wider set than either IsItANature2OrIoniserChlorinator or IsItAOzoneChlorinator alone. The
	''' outer brackets let the clause be joined to other conditions with AND without changing
	''' precedence. The names are placed inside single quotes, and no name constant contains an
	''' apostrophe.
	''' </summary>
	Public Shared Function GetNature2OrOzoneChlorinatorTypeORString() As String
		Return ("(Type = '" _
		  & TypeToString(EquipmentType.ChlorinatorNature2) _
		  & "' OR Type = '" _
		  & TypeToString(EquipmentType.ChlorinatorIoniser) _
		  & "' OR Type = '" _
		  & TypeToString(EquipmentType.ChlorinatorOzone) _
		  & "')")
	End Function

	''' <summary>
	''' For example, it returns (Type = 'Saltwater Chlorinator' OR Type = 'Saltwater Chlorinator
	''' (Self Cleaning)' OR Type = 'Bromine Generator'). The stored text comes from the same
	''' constants that TypeToString uses, so renaming a constant changes both sides together.
	''' </summary>
	Public Shared Function GetSaltChlorinatorTypeORString() As String
		Return ("(Type = '" _
		  & TypeToString(EquipmentType.ChlorinatorSalt) _
		  & "' OR Type = '" _
		  & TypeToString(EquipmentType.ChlorinatorSaltSelfCleaning) _
		  & "' OR Type = '" _
		  & TypeToString(EquipmentType.ChlorinatorBromineGenerator) _
		  & "')")
	End Function

	''' <summary>
	''' True only for the three pool cleaner types that GetPoolCleanerList also names. The booster
	''' pump is not included.
	''' </summary>
	Public Shared Function IsItAPoolCleaner(ByVal iEquipmentType As EquipmentType) As Boolean
		Select Case iEquipmentType
			Case EquipmentType.PoolCleanerSuctionType, EquipmentType.PoolCleanerPressureType, EquipmentType.PoolCleanerElectricType
				Return True
		End Select
	End Function

	''' <summary>
	''' Ozone is tested separately in IsItAOzoneChlorinator. Both are grouped together only in
	''' GetNature2OrOzoneChlorinatorTypeORString.
	''' </summary>
	Public Shared Function IsItANature2OrIoniserChlorinator(ByVal iEquipmentType As EquipmentType) As Boolean
		Select Case iEquipmentType
			Case EquipmentType.ChlorinatorNature2, EquipmentType.ChlorinatorIoniser
				Return True
		End Select
	End Function

	Public Shared Function IsItAOzoneChlorinator(ByVal iEquipmentType As EquipmentType) As Boolean
		Select Case iEquipmentType
			Case EquipmentType.ChlorinatorOzone
				Return True
		End Select
	End Function

	''' <summary>
	''' Liquid chlorine joins the three salt-chlorinator types here. The combined chlorine and acid
	''' feeder is not included; it counts only under IsItApHChlorinator.
	''' </summary>
	Public Shared Function IsItAChlorinatorNotpH(ByVal iEquipmentType As EquipmentType) As Boolean
		Select Case iEquipmentType
			Case EquipmentType.ChlorinatorBromineGenerator, EquipmentType.ChlorinatorSalt, EquipmentType.ChlorinatorSaltSelfCleaning, EquipmentType.ChlorinatorLiquidChlorine
				Return True
		End Select
	End Function

	''' <summary>
	''' True for the two acid-feeding types. Tablet dispensers, the ioniser, Nature2 and ozone
	''' return False from both this and IsItAChlorinatorNotpH.
	''' </summary>
	Public Shared Function IsItApHChlorinator(ByVal iEquipmentType As EquipmentType) As Boolean
		Select Case iEquipmentType
			Case EquipmentType.ChlorinatorLiquidAcid, EquipmentType.ChlorinatorLiquidChlorineAndAcid
				Return True
		End Select
	End Function

	''' <summary>
	''' Same three names, in the same order, that IsItAPoolCleaner accepts, built fresh on each
	''' call.
	''' </summary>
	Public Shared Function GetPoolCleanerList() As ArrayList
		'Add equipment names to array list as required
		Dim clistEquipmentNames As New ArrayList
		With clistEquipmentNames
			.Add(PoolCleanerSuctionTypeName)
			.Add(PoolCleanerPressureTypeName)
			.Add(PoolCleanerElectricTypeName)
		End With
		Return clistEquipmentNames
	End Function

	''' <summary>
	''' Same three names, in the same order, that IsItAFilter accepts, built fresh on each call.
	''' </summary>
	Public Shared Function GetFilterList() As ArrayList
		'Add equipment names to array list as required
		Dim clistEquipmentNames As New ArrayList
		With clistEquipmentNames
			.Add(FilterSandName)
			.Add(FilterCartridgeName)
			.Add(FilterDEName)
		End With
		Return clistEquipmentNames
	End Function

	''' <summary>
	''' Maps each enum value to its stored and displayed text. This is the inverse of StringToType
	''' for every value that has a constant.
	''' </summary>
	Public Shared Function TypeToString(ByVal iEquipmentType As EquipmentType) As String
		Select Case iEquipmentType
			Case EquipmentType.ChlorinatorBromineGenerator
				Return ChlorinatorBromineGeneratorName
			Case EquipmentType.ChlorinatorBromineTablets
				Return ChlorinatorBromineTabletsName
			Case EquipmentType.ChlorinatorLiquidChlorine
				Return ChlorinatorLiquidChlorineName
			Case EquipmentType.ChlorinatorLiquidAcid
				Return ChlorinatorLiquidAcidName
			Case EquipmentType.ChlorinatorLiquidChlorineAndAcid
				Return ChlorinatorLiquidChlorineAndAcidName
			Case EquipmentType.ChlorinatorChlorineTablets
				Return ChlorinatorChlorineTabletsName
			Case EquipmentType.ChlorinatorIoniser
				Return ChlorinatorIoniserName
			Case EquipmentType.ChlorinatorNature2
				Return ChlorinatorNature2Name
			Case EquipmentType.ChlorinatorOzone
				Return ChlorinatorOzoneName
			Case EquipmentType.ChlorinatorSalt
				Return ChlorinatorSaltName
			Case EquipmentType.ChlorinatorSaltSelfCleaning
				Return ChlorinatorSaltSelfCleaningName
			Case EquipmentType.FilterSand
				Return FilterSandName
			Case EquipmentType.FilterCartridge
				Return FilterCartridgeName
			Case EquipmentType.FilterDE
				Return FilterDEName
			Case EquipmentType.Fountain
				Return FountainName
			Case EquipmentType.Ladder
				Return LadderName
			Case EquipmentType.MainDrain
				Return MainDrainName
			Case EquipmentType.PoolCleanerSuctionType
				Return PoolCleanerSuctionTypeName
			Case EquipmentType.PoolCleanerPressureType
				Return PoolCleanerPressureTypeName
			Case EquipmentType.PoolCleanerElectricType
				Return PoolCleanerElectricTypeName
			Case EquipmentType.Pump
				Return PumpName
			Case EquipmentType.PumpForPoolCleaner
				Return PumpForPoolCleanerName
			Case EquipmentType.PumpForSolar
				Return PumpForSolarName
			Case EquipmentType.PumpHeated
				Return PumpHeatedName
			Case EquipmentType.PumpSwimJet
				Return PumpSwimJetName
			Case EquipmentType.SkimmerBox
				Return SkimmerBoxName
			Case EquipmentType.SkimmerBoxWithSkimCartridgeFilter
				Return SkimmerBoxWithSkimCartridgeFilterName
			Case EquipmentType.SolarBlanket
				Return SolarBlanketName
			Case EquipmentType.SolarReel
				Return SolarReelName
			Case EquipmentType.SpaBlower
				Return SpaBlowerName
			Case EquipmentType.SpaHardCover
				Return SpaHardCoverName
			Case EquipmentType.SpaFoamCover
				Return SpaFoamCoverName
			Case EquipmentType.SpaSolarBlanket
				Return SpaSolarBlanketName
			Case EquipmentType.UnderWaterLight
				Return UnderWaterLightName
			Case EquipmentType.Other
				Return OtherName
			' An enum value without a constant, such as an undefined number cast to EquipmentType,
			' produces an empty string instead of an error.
			Case Else
				Return ""
		End Select
	End Function

	''' <summary>
	''' Text that matches no constant leaves the Select without a Return. The function then yields
	''' the enum's default value (zero), whichever member that is, so unknown or blank database text
	''' cannot be told apart from that member here.
	''' </summary>
	Public Shared Function StringToType(ByVal sEquipmentType As String) As EquipmentType
		Select Case sEquipmentType
			Case ChlorinatorBromineGeneratorName
				Return EquipmentType.ChlorinatorBromineGenerator
			Case ChlorinatorBromineTabletsName
				Return EquipmentType.ChlorinatorBromineTablets
			Case ChlorinatorLiquidChlorineName
				Return EquipmentType.ChlorinatorLiquidChlorine
			Case ChlorinatorLiquidAcidName
				Return EquipmentType.ChlorinatorLiquidAcid
			Case ChlorinatorLiquidChlorineAndAcidName
				Return EquipmentType.ChlorinatorLiquidChlorineAndAcid
			Case ChlorinatorChlorineTabletsName
				Return EquipmentType.ChlorinatorChlorineTablets
			Case ChlorinatorIoniserName
				Return EquipmentType.ChlorinatorIoniser
			Case ChlorinatorNature2Name
				Return EquipmentType.ChlorinatorNature2
			Case ChlorinatorOzoneName
				Return EquipmentType.ChlorinatorOzone
			Case ChlorinatorSaltName
				Return EquipmentType.ChlorinatorSalt
			Case ChlorinatorSaltSelfCleaningName
				Return EquipmentType.ChlorinatorSaltSelfCleaning
			Case FilterSandName
				Return EquipmentType.FilterSand
			Case FilterCartridgeName
				Return EquipmentType.FilterCartridge
			Case FilterDEName
				Return EquipmentType.FilterDE
			Case FountainName
				Return EquipmentType.Fountain
			Case LadderName
				Return EquipmentType.Ladder
			Case MainDrainName
				Return EquipmentType.MainDrain
			Case PoolCleanerSuctionTypeName
				Return EquipmentType.PoolCleanerSuctionType
			Case PoolCleanerPressureTypeName
				Return EquipmentType.PoolCleanerPressureType
			Case PoolCleanerElectricTypeName
				Return EquipmentType.PoolCleanerElectricType
			Case PumpName
				Return EquipmentType.Pump
			Case PumpForPoolCleanerName
				Return EquipmentType.PumpForPoolCleaner
			Case PumpForSolarName
				Return EquipmentType.PumpForSolar
			Case PumpHeatedName
				Return EquipmentType.PumpHeated
			Case PumpSwimJetName
				Return EquipmentType.PumpSwimJet
			Case SkimmerBoxName
				Return EquipmentType.SkimmerBox
			Case SkimmerBoxWithSkimCartridgeFilterName
				Return EquipmentType.SkimmerBoxWithSkimCartridgeFilter
			Case SolarBlanketName
				Return EquipmentType.SolarBlanket
			Case SolarReelName
				Return EquipmentType.SolarReel
			Case SpaBlowerName
				Return EquipmentType.SpaBlower
			Case SpaHardCoverName
				Return EquipmentType.SpaHardCover
			Case SpaFoamCoverName
				Return EquipmentType.SpaFoamCover
			Case SpaSolarBlanketName
				Return EquipmentType.SpaSolarBlanket
			Case UnderWaterLightName
				Return EquipmentType.UnderWaterLight
			Case OtherName
				Return EquipmentType.Other
		End Select
	End Function

End Class
