' Sets the target readings for pebbled, Quartzon and sandstone pool surfaces: pH, sanitiser, total
' alkalinity, calcium, stabiliser, and for some treatments a weekly pH-correction acid dose. Every
' method hands its results back through ByRef arguments rather than a return value. They all read
' m_objPool, either for the indoor flag, the acid type or both. Methods that calculate a dose also
' read m_iVolume for its size and m_iUnitMeasureType for the unit system it is shown in. Most
' methods follow the same order: base values by spa or pool, an outdoor stabiliser override, the
' sanitiser value, a salt override of calcium, then the acid dose. With Option Strict Off, the
' Double result of the dose arithmetic can be assigned to Single parameters without an explicit
' conversion.
Option Strict Off
Option Explicit On

Partial Public Class TestIdeals

	'code written 3.0.1 except where indicated
	'======================================================================================================
	'START OF (SAND)PEBBLED METHODS TO SET THE INDIVIDUAL TEST IDEALS

	Private Sub SetPebbledNonChlorineOxidiserIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByRef spHUnitsWeeklyReturning As String, ByVal bSpa As Boolean)
		'code written 3.0.1 except sngStabiliserIdealReturning = 0 where not indoor
		If bSpa Then
			' Spa targets for a pebbled surface. Stabiliser is fixed at zero for spas, because the
			' indoor check exists only in the pool branch.
			sngpHIdealReturning = 7.4
			sngAlkalinityIdealReturning = 100
			sngCalciumIdealReturning = 100
			sngStabiliserIdealReturning = 0
		Else
			' Pool targets start with zero stabiliser, so an indoor pool keeps zero and only the
			' outdoor test below raises it.
			sngpHIdealReturning = 7.4
			sngAlkalinityIdealReturning = 120
			sngCalciumIdealReturning = 250
			sngStabiliserIdealReturning = 0
			' m_objPool is dereferenced here, so it must be set before any of these methods run.
			' An outdoor pool ends with 50, an indoor one with 0.
			If Not m_objPool.Indoor Then
				sngStabiliserIdealReturning = 50
			End If
		End If
		sngSanitiserIdealReturning = 0 ' This will be updated by class object sanitiser ideal
		' The salt override runs after the spa/pool branch, so it replaces calcium for spas too.
		' Given a salt ideal above zero, a pebbled spa gets 200 instead of 100 and a pool gets 200
		' instead of 250. A zero or negative salt ideal leaves the branch value in place.
		If sngSaltIdeal > 0 Then
			sngCalciumIdealReturning = 200
		End If
		
		' The dose grows linearly with m_iVolume, 20 per 1000 of volume. Dry acid needs 1.35 times
		' the liquid amount. Every acid type other than LiquidAcid falls into the dry branch.
		If m_objPool.AcidType = ProTestBusinessDataLayer.PoolAcidType.LiquidAcid Then
			'UPGRADE_WARNING: Couldn't resolve default property of object sngpHDoseWeeklyReturning. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			sngpHDoseWeeklyReturning = m_iVolume / 1000 * 20
			' Rounds down to a multiple of 10 in two steps. CLng rounds to the nearest whole
			' number (ties to even), then integer division by 10 and multiplying by 10 drops the
			' last digit. For example, m_iVolume 52300 gives 1046, which becomes 1040. A volume of
			' 474 gives 9.48, then 9, then 0, so very small volumes produce a zero dose.
			sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
			' The rounded dose is in millilitres at this point. The unit variable starts there so
			' the conversion knows which unit it is converting from.
			Dim iSmallestMetricMeasureUnit As ProTestBusinessDataLayer.ChemicalUnit = ProTestBusinessDataLayer.ChemicalUnit.MilliLitres 'default
			' The dose and unit are passed together with the Liquid form, the unit system from
			' m_iUnitMeasureType, and True. Both variables are used after the call, so whatever
			' values the call leaves in them are what the caller receives.
			ProTestBusinessDataLayer.UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iSmallestMetricMeasureUnit, ProTestBusinessDataLayer.ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
			' The abbreviation is read from the unit variable after the conversion, which keeps
			' the returned label paired with the returned dose.
			spHUnitsWeeklyReturning = ProTestBusinessDataLayer.ChemicalUnitConversion.TypeToAbbrevString(iSmallestMetricMeasureUnit)
		Else
			'UPGRADE_WARNING: Couldn't resolve default property of object sngpHDoseWeeklyReturning. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			sngpHDoseWeeklyReturning = m_iVolume / 1000 * 20 * 1.35
			' Same rounding as the liquid branch, applied to 1.35 times the amount. For example,
			' 52300 gives 1412.1, then 1412, then 1410; 45000 gives 1215, which becomes 1210.
			sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
			' Dry doses start in grams and are converted with the Dry form, so the label may
			' differ from the liquid case for the same unit system.
			Dim iSmallestMetricMeasureUnit As ProTestBusinessDataLayer.ChemicalUnit = ProTestBusinessDataLayer.ChemicalUnit.Grams 'default
			ProTestBusinessDataLayer.UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iSmallestMetricMeasureUnit, ProTestBusinessDataLayer.ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
			spHUnitsWeeklyReturning = ProTestBusinessDataLayer.ChemicalUnitConversion.TypeToAbbrevString(iSmallestMetricMeasureUnit)
		End If
		
	End Sub
	
	''' <summary>
	''' Lithium on a pebbled surface uses one set of values with no spa distinction and no acid
	''' dose, so no unit string is produced. Stabiliser ends at zero whether or not the pool is
	''' indoor. Calcium 250 becomes 200 when the salt ideal is above zero.
	''' </summary>
	Private Sub SetPebbledLithiumIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single)
		'code written 3.0.1 except sngStabiliserIdealReturning = 0 where not indoor
		sngpHIdealReturning = 7.4
		' Lithium has a fixed sanitiser target of 2, the only value of 2 among the pebbled
		' methods.
		sngSanitiserIdealReturning = 2
		sngAlkalinityIdealReturning = 120
		sngCalciumIdealReturning = 250
		If sngSaltIdeal > 0 Then
			sngCalciumIdealReturning = 200
		End If
		' m_objPool is still dereferenced here even though both outcomes give zero, so it must be
		' set before this method is called.
		sngStabiliserIdealReturning = 0
		If Not m_objPool.Indoor Then
			sngStabiliserIdealReturning = 0
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object sngpHDoseWeeklyReturning. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		sngpHDoseWeeklyReturning = 0
	End Sub
	
	''' <summary>
	''' Pebbled ozone uses the same targets and acid dose as the pebbled non-chlorine oxidiser, with
	''' two differences: the sanitiser target is 1, and outdoor pools keep zero stabiliser.
	''' </summary>
	Private Sub SetPebbledOzoneIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByRef spHUnitsWeeklyReturning As String, ByVal bSpa As Boolean)
		'code written 3.0.1 except sngStabiliserIdealReturning = 0 where not indoor
		If bSpa Then
			sngpHIdealReturning = 7.4
			sngAlkalinityIdealReturning = 100
			sngCalciumIdealReturning = 100
			sngStabiliserIdealReturning = 0
		Else
			sngpHIdealReturning = 7.4
			sngAlkalinityIdealReturning = 120
			sngCalciumIdealReturning = 250
			sngStabiliserIdealReturning = 0
			' Both outcomes of this test leave stabiliser at zero, so indoor and outdoor ozone
			' pools get the same value.
			If Not m_objPool.Indoor Then
				sngStabiliserIdealReturning = 0
			End If
		End If
		' Set after the spa/pool branch, so spas and pools share a sanitiser target of 1.
		sngSanitiserIdealReturning = 1
		' Salt lifts spa calcium from 100 to 200 and lowers pool calcium from 250 to 200.
		If sngSaltIdeal > 0 Then
			sngCalciumIdealReturning = 200
		End If
		' Dose worked example: m_iVolume 30000 gives 600 for liquid acid, unchanged by rounding.
		' For dry acid it gives 810, also unchanged, since both are already multiples of 10.
		If m_objPool.AcidType = ProTestBusinessDataLayer.PoolAcidType.LiquidAcid Then
			'UPGRADE_WARNING: Couldn't resolve default property of object sngpHDoseWeeklyReturning. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			sngpHDoseWeeklyReturning = m_iVolume / 1000 * 20
			sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
			Dim iSmallestMetricMeasureUnit As ProTestBusinessDataLayer.ChemicalUnit = ProTestBusinessDataLayer.ChemicalUnit.MilliLitres 'default
			ProTestBusinessDataLayer.UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iSmallestMetricMeasureUnit, ProTestBusinessDataLayer.ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
			spHUnitsWeeklyReturning = ProTestBusinessDataLayer.ChemicalUnitConversion.TypeToAbbrevString(iSmallestMetricMeasureUnit)
		Else
			'UPGRADE_WARNING: Couldn't resolve default property of object sngpHDoseWeeklyReturning. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			sngpHDoseWeeklyReturning = m_iVolume / 1000 * 20 * 1.35
			sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
			Dim iSmallestMetricMeasureUnit As ProTestBusinessDataLayer.ChemicalUnit = ProTestBusinessDataLayer.ChemicalUnit.Grams 'default
			ProTestBusinessDataLayer.UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iSmallestMetricMeasureUnit, ProTestBusinessDataLayer.ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
			spHUnitsWeeklyReturning = ProTestBusinessDataLayer.ChemicalUnitConversion.TypeToAbbrevString(iSmallestMetricMeasureUnit)
		End If
	End Sub
	
	''' <summary>
	''' Pebbled peroxide has the same shape as pebbled lithium, with a sanitiser target of 1. There
	''' is no spa parameter, and the weekly dose is zero with no unit string.
	''' </summary>
	Private Sub SetPebbledPeroxideIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single)
		'code written 3.0.1 except sngStabiliserIdealReturning = 0 where not indoor
		sngpHIdealReturning = 7.4
		sngSanitiserIdealReturning = 1
		sngAlkalinityIdealReturning = 120
		sngCalciumIdealReturning = 250
		' With a salt ideal above zero, calcium drops from 250 to 200.
		If sngSaltIdeal > 0 Then
			sngCalciumIdealReturning = 200
		End If
		sngStabiliserIdealReturning = 0
		' Either outcome leaves stabiliser at zero, but m_objPool must still be available.
		If Not m_objPool.Indoor Then
			sngStabiliserIdealReturning = 0
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object sngpHDoseWeeklyReturning. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		sngpHDoseWeeklyReturning = 0
	End Sub
	
	''' <summary>
	''' Pebbled Nature2 uses the same spa and pool targets as the pebbled non-chlorine oxidiser,
	''' including 50 stabiliser for outdoor pools. The sanitiser target is 1 instead of zero.
	''' </summary>
	Private Sub SetPebbledNature2Ideals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByRef spHUnitsWeeklyReturning As String, ByVal bSpa As Boolean)
		'code written 3.0.1 except sngStabiliserIdealReturning = 0 where not indoor
		If bSpa Then
			sngpHIdealReturning = 7.4
			sngAlkalinityIdealReturning = 100
			sngCalciumIdealReturning = 100
			sngStabiliserIdealReturning = 0
		Else
			sngpHIdealReturning = 7.4
			sngAlkalinityIdealReturning = 120
			sngCalciumIdealReturning = 250
			sngStabiliserIdealReturning = 0
			' Outdoor pools get 50 stabiliser here, unlike pebbled ozone, where outdoor pools stay
			' at zero.
			If Not m_objPool.Indoor Then
				sngStabiliserIdealReturning = 50
			End If
		End If
		' A sanitiser target of 1 applies to both spa and pool.
		sngSanitiserIdealReturning = 1
		If sngSaltIdeal > 0 Then
			sngCalciumIdealReturning = 200
		End If
		' Dose worked example: m_iVolume 12345 gives 246.9, which rounds to 247 and then 240 in
		' millilitres. The dry branch gives 333.315, then 333, then 330 in grams.
		If m_objPool.AcidType = ProTestBusinessDataLayer.PoolAcidType.LiquidAcid Then
			'UPGRADE_WARNING: Couldn't resolve default property of object sngpHDoseWeeklyReturning. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			sngpHDoseWeeklyReturning = m_iVolume / 1000 * 20
			sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
			Dim iSmallestMetricMeasureUnit As ProTestBusinessDataLayer.ChemicalUnit = ProTestBusinessDataLayer.ChemicalUnit.MilliLitres 'default
			ProTestBusinessDataLayer.UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iSmallestMetricMeasureUnit, ProTestBusinessDataLayer.ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
			spHUnitsWeeklyReturning = ProTestBusinessDataLayer.ChemicalUnitConversion.TypeToAbbrevString(iSmallestMetricMeasureUnit)
		Else
			'UPGRADE_WARNING: Couldn't resolve default property of object sngpHDoseWeeklyReturning. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			sngpHDoseWeeklyReturning = m_iVolume / 1000 * 20 * 1.35
			sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
			Dim iSmallestMetricMeasureUnit As ProTestBusinessDataLayer.ChemicalUnit = ProTestBusinessDataLayer.ChemicalUnit.Grams 'default
			ProTestBusinessDataLayer.UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iSmallestMetricMeasureUnit, ProTestBusinessDataLayer.ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
			spHUnitsWeeklyReturning = ProTestBusinessDataLayer.ChemicalUnitConversion.TypeToAbbrevString(iSmallestMetricMeasureUnit)
		End If
	End Sub
	
	'======================================================================================================
	'START OF QUARTZON METHODS TO SET THE INDIVIDUAL TEST IDEALS
	
	Private Sub SetQuartzonBromineIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByVal bSpa As Boolean)
		'code written 3.0.1 except sngStabiliserIdealReturning = 0 where not indoor
		'Note this method does not include acid dose considerations
		If bSpa Then
			' Quartzon targets are pH 7.7, alkalinity 200 and calcium 200. The spa and pool
			' branches differ only in the outdoor stabiliser check.
			sngpHIdealReturning = 7.7
			sngAlkalinityIdealReturning = 200
			sngCalciumIdealReturning = 200
			sngStabiliserIdealReturning = 0
		Else
			sngpHIdealReturning = 7.7
			sngAlkalinityIdealReturning = 200
			sngCalciumIdealReturning = 200
			sngStabiliserIdealReturning = 0
			' An outdoor Quartzon pool gets 50 stabiliser. Spas stay at zero because they never
			' reach this test.
			If Not m_objPool.Indoor Then
				sngStabiliserIdealReturning = 50
			End If
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object sngSanitiserIdealReturning. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		sngSanitiserIdealReturning = 5
		' On Quartzon, salt lowers bromine calcium from 200 to 150 for spas and pools alike. This
		' happens after the branch, so it overrides both. The sanitiser target is a fixed 5
		' whatever the salt.
		If sngSaltIdeal > 0 Then
			sngCalciumIdealReturning = 150
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object sngpHDoseWeeklyReturning. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		sngpHDoseWeeklyReturning = 0 'no acid considerations
	End Sub
	
	''' <summary>
	''' Quartzon dry chlorine picks its sanitiser target by country group. It uses the shared
	''' Quartzon spa and pool values and the volume-based acid dose.
	''' </summary>
	Private Sub SetQuartzonDryChlorineIdeals(ByVal iCountryGroup As Integer, ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByRef spHUnitsWeeklyReturning As String, ByVal bSpa As Boolean)
		'code written 3.0.1 except sngStabiliserIdealReturning = 0 where not indoor
		If bSpa Then
			sngpHIdealReturning = 7.7
			sngAlkalinityIdealReturning = 200
			sngCalciumIdealReturning = 200
			sngStabiliserIdealReturning = 0
		Else
			sngpHIdealReturning = 7.7
			sngAlkalinityIdealReturning = 200
			sngCalciumIdealReturning = 200
			sngStabiliserIdealReturning = 0
			If Not m_objPool.Indoor Then
				sngStabiliserIdealReturning = 50
			End If
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object sngSanitiserIdealReturning. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Select Case iCountryGroup
			' The Australia group gets 3 and the other-countries group gets 1.5. Any other value
			' matches neither case. Because the parameter is ByRef and nothing else in this method
			' assigns it, the sanitiser keeps whatever value the caller passed in.
			Case ProTestBusinessDataLayer.CountryList.AustraliaCountryGroup
				sngSanitiserIdealReturning = 3
			Case ProTestBusinessDataLayer.CountryList.OtherCountriesGroup
				sngSanitiserIdealReturning = 1.5
		End Select
		' Calcium already holds 200 from both branches, so a salt ideal above zero leaves the
		' Quartzon chlorine calcium target unchanged.
		If sngSaltIdeal > 0 Then
			sngCalciumIdealReturning = 200
		End If
		' Dose worked example: m_iVolume 80000 gives 1600 for liquid acid. For dry acid it gives
		' 2160.
		If m_objPool.AcidType = ProTestBusinessDataLayer.PoolAcidType.LiquidAcid Then
			'UPGRADE_WARNING: Couldn't resolve default property of object sngpHDoseWeeklyReturning. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			sngpHDoseWeeklyReturning = m_iVolume / 1000 * 20
			sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
			Dim iSmallestMetricMeasureUnit As ProTestBusinessDataLayer.ChemicalUnit = ProTestBusinessDataLayer.ChemicalUnit.MilliLitres 'default
			ProTestBusinessDataLayer.UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iSmallestMetricMeasureUnit, ProTestBusinessDataLayer.ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
			spHUnitsWeeklyReturning = ProTestBusinessDataLayer.ChemicalUnitConversion.TypeToAbbrevString(iSmallestMetricMeasureUnit)
		Else
			'UPGRADE_WARNING: Couldn't resolve default property of object sngpHDoseWeeklyReturning. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			sngpHDoseWeeklyReturning = m_iVolume / 1000 * 20 * 1.35
			sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
			Dim iSmallestMetricMeasureUnit As ProTestBusinessDataLayer.ChemicalUnit = ProTestBusinessDataLayer.ChemicalUnit.Grams 'default
			ProTestBusinessDataLayer.UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iSmallestMetricMeasureUnit, ProTestBusinessDataLayer.ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
			spHUnitsWeeklyReturning = ProTestBusinessDataLayer.ChemicalUnitConversion.TypeToAbbrevString(iSmallestMetricMeasureUnit)
		End If
	End Sub
	
	''' <summary>
	''' Stabilised dry chlorine on Quartzon produces exactly the same values as dry chlorine: the
	''' same targets, the same 50 outdoor stabiliser, the same country-group sanitiser and the same
	''' dose.
	''' </summary>
	Private Sub SetQuartzonStabilisedDryChlorineIdeals(ByVal iCountryGroup As Integer, ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByRef spHUnitsWeeklyReturning As String, ByVal bSpa As Boolean)
		'code written 3.0.1 except sngStabiliserIdealReturning = 0 where not indoor
		If bSpa Then
			sngpHIdealReturning = 7.7
			sngAlkalinityIdealReturning = 200
			sngCalciumIdealReturning = 200
			sngStabiliserIdealReturning = 0
		Else
			sngpHIdealReturning = 7.7
			sngAlkalinityIdealReturning = 200
			sngCalciumIdealReturning = 200
			sngStabiliserIdealReturning = 0
			If Not m_objPool.Indoor Then
				sngStabiliserIdealReturning = 50
			End If
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object sngSanitiserIdealReturning. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Select Case iCountryGroup
			' The same two country groups apply. An unmatched group leaves the incoming sanitiser
			' value untouched.
			Case ProTestBusinessDataLayer.CountryList.AustraliaCountryGroup
				sngSanitiserIdealReturning = 3
			Case ProTestBusinessDataLayer.CountryList.OtherCountriesGroup
				sngSanitiserIdealReturning = 1.5
		End Select
		If sngSaltIdeal > 0 Then
			sngCalciumIdealReturning = 200
		End If
		' The liquid/dry split and rounding match the other dose calculations. For example, 7600
		' gives 152, which becomes 150, for liquid, and 205.2, then 205, then 200, for dry.
		If m_objPool.AcidType = ProTestBusinessDataLayer.PoolAcidType.LiquidAcid Then
			'UPGRADE_WARNING: Couldn't resolve default property of object sngpHDoseWeeklyReturning. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			sngpHDoseWeeklyReturning = m_iVolume / 1000 * 20
			sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
			Dim iSmallestMetricMeasureUnit As ProTestBusinessDataLayer.ChemicalUnit = ProTestBusinessDataLayer.ChemicalUnit.MilliLitres 'default
			ProTestBusinessDataLayer.UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iSmallestMetricMeasureUnit, ProTestBusinessDataLayer.ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
			spHUnitsWeeklyReturning = ProTestBusinessDataLayer.ChemicalUnitConversion.TypeToAbbrevString(iSmallestMetricMeasureUnit)
		Else
			'UPGRADE_WARNING: Couldn't resolve default property of object sngpHDoseWeeklyReturning. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			sngpHDoseWeeklyReturning = m_iVolume / 1000 * 20 * 1.35
			sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
			Dim iSmallestMetricMeasureUnit As ProTestBusinessDataLayer.ChemicalUnit = ProTestBusinessDataLayer.ChemicalUnit.Grams 'default
			ProTestBusinessDataLayer.UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iSmallestMetricMeasureUnit, ProTestBusinessDataLayer.ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
			spHUnitsWeeklyReturning = ProTestBusinessDataLayer.ChemicalUnitConversion.TypeToAbbrevString(iSmallestMetricMeasureUnit)
		End If
	End Sub
	
	''' <summary>
	''' Quartzon ionisation takes no spa flag, so spas and pools get the same values. Outdoor pools
	''' get 50 stabiliser, the sanitiser target is 1, and the weekly dose is zero with no unit
	''' string.
	''' </summary>
	Private Sub SetQuartzonIonisationIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single)
		'code written 3.0.1 except sngStabiliserIdealReturning = 0 where not indoor
		sngpHIdealReturning = 7.7
		sngSanitiserIdealReturning = 1
		sngAlkalinityIdealReturning = 200
		sngCalciumIdealReturning = 200
		' Calcium is 200 before and after this test, so salt has no effect here.
		If sngSaltIdeal > 0 Then
			sngCalciumIdealReturning = 200
		End If
		sngStabiliserIdealReturning = 0
		' Unlike Quartzon lithium and peroxide, ionisation gives an outdoor pool 50 stabiliser.
		If Not m_objPool.Indoor Then
			sngStabiliserIdealReturning = 50
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object sngpHDoseWeeklyReturning. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		sngpHDoseWeeklyReturning = 0
	End Sub
	
	''' <summary>
	''' Quartzon liquid chlorine produces the same results as Quartzon dry chlorine: country-group
	''' sanitiser, 50 outdoor stabiliser, and the volume-based acid dose.
	''' </summary>
	Private Sub SetQuartzonLiquidChlorineIdeals(ByVal iCountryGroup As Integer, ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByRef spHUnitsWeeklyReturning As String, ByVal bSpa As Boolean)
		'code written 3.0.1 except sngStabiliserIdealReturning = 0 where not indoor
		If bSpa Then
			sngpHIdealReturning = 7.7
			sngAlkalinityIdealReturning = 200
			sngCalciumIdealReturning = 200
			sngStabiliserIdealReturning = 0
		Else
			sngpHIdealReturning = 7.7
			sngAlkalinityIdealReturning = 200
			sngCalciumIdealReturning = 200
			sngStabiliserIdealReturning = 0
			If Not m_objPool.Indoor Then
				sngStabiliserIdealReturning = 50
			End If
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object sngSanitiserIdealReturning. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Select Case iCountryGroup
			' The Australia group gets 3 and the other-countries group gets 1.5. A group matching
			' neither keeps the value the caller supplied.
			Case ProTestBusinessDataLayer.CountryList.AustraliaCountryGroup
				sngSanitiserIdealReturning = 3
			Case ProTestBusinessDataLayer.CountryList.OtherCountriesGroup
				sngSanitiserIdealReturning = 1.5
		End Select
		If sngSaltIdeal > 0 Then
			sngCalciumIdealReturning = 200
		End If
		
		' The acid type chooses the form: liquid acid starts in millilitres, and anything else is
		' 1.35 times as much in grams. Both are rounded down to a multiple of 10.
		If m_objPool.AcidType = ProTestBusinessDataLayer.PoolAcidType.LiquidAcid Then
			'UPGRADE_WARNING: Couldn't resolve default property of object sngpHDoseWeeklyReturning. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			sngpHDoseWeeklyReturning = m_iVolume / 1000 * 20
			sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
			Dim iSmallestMetricMeasureUnit As ProTestBusinessDataLayer.ChemicalUnit = ProTestBusinessDataLayer.ChemicalUnit.MilliLitres 'default
			ProTestBusinessDataLayer.UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iSmallestMetricMeasureUnit, ProTestBusinessDataLayer.ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
			spHUnitsWeeklyReturning = ProTestBusinessDataLayer.ChemicalUnitConversion.TypeToAbbrevString(iSmallestMetricMeasureUnit)
		Else
			'UPGRADE_WARNING: Couldn't resolve default property of object sngpHDoseWeeklyReturning. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			sngpHDoseWeeklyReturning = m_iVolume / 1000 * 20 * 1.35
			sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
			Dim iSmallestMetricMeasureUnit As ProTestBusinessDataLayer.ChemicalUnit = ProTestBusinessDataLayer.ChemicalUnit.Grams 'default
			ProTestBusinessDataLayer.UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iSmallestMetricMeasureUnit, ProTestBusinessDataLayer.ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
			spHUnitsWeeklyReturning = ProTestBusinessDataLayer.ChemicalUnitConversion.TypeToAbbrevString(iSmallestMetricMeasureUnit)
		End If
	End Sub
	
	''' <summary>
	''' The Quartzon non-chlorine oxidiser uses Quartzon values of pH 7.7, alkalinity 200 and
	''' calcium 200, with a zero sanitiser target. It still computes a weekly acid dose and unit
	''' string.
	''' </summary>
	Private Sub SetQuartzonNonChlorineOxidiserIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByRef spHUnitsWeeklyReturning As String, ByVal bSpa As Boolean)
		'code written 3.0.1 except sngStabiliserIdealReturning = 0 where not indoor
		'NOTE
		'   this was initialised to 7.4 FALSE in ProTEST 2
		'   sngpHIdealReturning =7.7 FALSE is much more
		'   sensible according to the ProTEST code section
		If bSpa Then
			sngpHIdealReturning = 7.7
			sngAlkalinityIdealReturning = 200
			sngCalciumIdealReturning = 200
			sngStabiliserIdealReturning = 0
		Else
			sngpHIdealReturning = 7.7
			sngAlkalinityIdealReturning = 200
			sngCalciumIdealReturning = 200
			sngStabiliserIdealReturning = 0
			' Outdoor pools get 50 stabiliser. Spas and indoor pools get zero.
			If Not m_objPool.Indoor Then
				sngStabiliserIdealReturning = 50
			End If
		End If
		' No sanitiser target is set for this treatment. Zero is written for spas and pools alike,
		' and nothing later in the method changes it.
		sngSanitiserIdealReturning = 0
		If sngSaltIdeal > 0 Then
			sngCalciumIdealReturning = 200
		End If
		
		' Dose worked example: m_iVolume 1000 gives 20 for liquid acid, and 27, which rounds to
		' 20, for dry acid.
		If m_objPool.AcidType = ProTestBusinessDataLayer.PoolAcidType.LiquidAcid Then
			'UPGRADE_WARNING: Couldn't resolve default property of object sngpHDoseWeeklyReturning. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			sngpHDoseWeeklyReturning = m_iVolume / 1000 * 20
			sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
			Dim iSmallestMetricMeasureUnit As ProTestBusinessDataLayer.ChemicalUnit = ProTestBusinessDataLayer.ChemicalUnit.MilliLitres 'default
			ProTestBusinessDataLayer.UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iSmallestMetricMeasureUnit, ProTestBusinessDataLayer.ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
			spHUnitsWeeklyReturning = ProTestBusinessDataLayer.ChemicalUnitConversion.TypeToAbbrevString(iSmallestMetricMeasureUnit)
		Else
			'UPGRADE_WARNING: Couldn't resolve default property of object sngpHDoseWeeklyReturning. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			sngpHDoseWeeklyReturning = m_iVolume / 1000 * 20 * 1.35
			sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
			Dim iSmallestMetricMeasureUnit As ProTestBusinessDataLayer.ChemicalUnit = ProTestBusinessDataLayer.ChemicalUnit.Grams 'default
			ProTestBusinessDataLayer.UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iSmallestMetricMeasureUnit, ProTestBusinessDataLayer.ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
			spHUnitsWeeklyReturning = ProTestBusinessDataLayer.ChemicalUnitConversion.TypeToAbbrevString(iSmallestMetricMeasureUnit)
		End If
	End Sub
	
	''' <summary>
	''' Quartzon lithium uses Quartzon pH, alkalinity and calcium, a sanitiser target of 2, and zero
	''' stabiliser whether indoor or outdoor. It has no spa flag and no acid dose.
	''' </summary>
	Private Sub SetQuartzonLithiumIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single)
		'code written 3.0.1 except sngStabiliserIdealReturning = 0 where not indoor
		sngpHIdealReturning = 7.7
		sngSanitiserIdealReturning = 2
		sngAlkalinityIdealReturning = 200
		sngCalciumIdealReturning = 200
		' Calcium stays at 200 with or without salt.
		If sngSaltIdeal > 0 Then
			sngCalciumIdealReturning = 200
		End If
		sngStabiliserIdealReturning = 0
		If Not m_objPool.Indoor Then
			sngStabiliserIdealReturning = 0
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object sngpHDoseWeeklyReturning. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		sngpHDoseWeeklyReturning = 0
	End Sub
	
	''' <summary>
	''' Quartzon ozone uses the shared Quartzon targets, a sanitiser target of 1, and the
	''' volume-based acid dose. Outdoor pools keep zero stabiliser.
	''' </summary>
	Private Sub SetQuartzonOzoneIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByRef spHUnitsWeeklyReturning As String, ByVal bSpa As Boolean)
		'code written 3.0.1 except sngStabiliserIdealReturning = 0 where not indoor
		If bSpa Then
			sngpHIdealReturning = 7.7
			sngAlkalinityIdealReturning = 200
			sngCalciumIdealReturning = 200
			sngStabiliserIdealReturning = 0
		Else
			sngpHIdealReturning = 7.7
			sngAlkalinityIdealReturning = 200
			sngCalciumIdealReturning = 200
			sngStabiliserIdealReturning = 0
			' Both outcomes give zero, so the indoor flag does not change the ozone stabiliser
			' target.
			If Not m_objPool.Indoor Then
				sngStabiliserIdealReturning = 0
			End If
		End If
		sngSanitiserIdealReturning = 1
		If sngSaltIdeal > 0 Then
			sngCalciumIdealReturning = 200
		End If
		' Dose worked example: m_iVolume 2500 gives 50 for liquid acid. For dry acid it gives
		' 67.5, which CLng rounds to 68 and then 60.
		If m_objPool.AcidType = ProTestBusinessDataLayer.PoolAcidType.LiquidAcid Then
			'UPGRADE_WARNING: Couldn't resolve default property of object sngpHDoseWeeklyReturning. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			sngpHDoseWeeklyReturning = m_iVolume / 1000 * 20
			sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
			Dim iSmallestMetricMeasureUnit As ProTestBusinessDataLayer.ChemicalUnit = ProTestBusinessDataLayer.ChemicalUnit.MilliLitres 'default
			ProTestBusinessDataLayer.UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iSmallestMetricMeasureUnit, ProTestBusinessDataLayer.ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
			spHUnitsWeeklyReturning = ProTestBusinessDataLayer.ChemicalUnitConversion.TypeToAbbrevString(iSmallestMetricMeasureUnit)
		Else
			'UPGRADE_WARNING: Couldn't resolve default property of object sngpHDoseWeeklyReturning. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			sngpHDoseWeeklyReturning = m_iVolume / 1000 * 20 * 1.35
			sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
			Dim iSmallestMetricMeasureUnit As ProTestBusinessDataLayer.ChemicalUnit = ProTestBusinessDataLayer.ChemicalUnit.Grams 'default
			ProTestBusinessDataLayer.UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iSmallestMetricMeasureUnit, ProTestBusinessDataLayer.ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
			spHUnitsWeeklyReturning = ProTestBusinessDataLayer.ChemicalUnitConversion.TypeToAbbrevString(iSmallestMetricMeasureUnit)
		End If
	End Sub
	
	''' <summary>
	''' Quartzon peroxide matches Quartzon lithium except that the sanitiser target is 1. There is
	''' no spa flag, stabiliser is always zero, and the weekly dose is zero.
	''' </summary>
	Private Sub SetQuartzonPeroxideIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single)
		'code written 3.0.1 except sngStabiliserIdealReturning = 0 where not indoor
		sngpHIdealReturning = 7.7
		sngSanitiserIdealReturning = 1
		sngAlkalinityIdealReturning = 200
		sngCalciumIdealReturning = 200
		If sngSaltIdeal > 0 Then
			sngCalciumIdealReturning = 200
		End If
		sngStabiliserIdealReturning = 0
		' Both outcomes give zero, but m_objPool is still read here.
		If Not m_objPool.Indoor Then
			sngStabiliserIdealReturning = 0
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object sngpHDoseWeeklyReturning. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		sngpHDoseWeeklyReturning = 0
	End Sub
	
	''' <summary>
	''' Quartzon Nature2 matches Quartzon ozone except that outdoor pools get 50 stabiliser.
	''' </summary>
	Private Sub SetQuartzonNature2Ideals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByRef spHUnitsWeeklyReturning As String, ByVal bSpa As Boolean)
		'code written 3.0.1 except sngStabiliserIdealReturning = 0 where not indoor
		If bSpa Then
			sngpHIdealReturning = 7.7
			sngAlkalinityIdealReturning = 200
			sngCalciumIdealReturning = 200
			sngStabiliserIdealReturning = 0
		Else
			sngpHIdealReturning = 7.7
			sngAlkalinityIdealReturning = 200
			sngCalciumIdealReturning = 200
			sngStabiliserIdealReturning = 0
			' Only an outdoor pool reaches 50. Spas and indoor pools keep zero.
			If Not m_objPool.Indoor Then
				sngStabiliserIdealReturning = 50
			End If
		End If
		' The sanitiser target of 1 is shared by spas and pools.
		sngSanitiserIdealReturning = 1
		If sngSaltIdeal > 0 Then
			sngCalciumIdealReturning = 200
		End If
		' The acid dose follows the same formula. For example, m_iVolume 99999 gives 1999.98,
		' which becomes 2000 and stays 2000 for liquid acid. For dry acid it gives about 2699.97,
		' which becomes 2700.
		If m_objPool.AcidType = ProTestBusinessDataLayer.PoolAcidType.LiquidAcid Then
			'UPGRADE_WARNING: Couldn't resolve default property of object sngpHDoseWeeklyReturning. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			sngpHDoseWeeklyReturning = m_iVolume / 1000 * 20
			sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
			Dim iSmallestMetricMeasureUnit As ProTestBusinessDataLayer.ChemicalUnit = ProTestBusinessDataLayer.ChemicalUnit.MilliLitres 'default
			ProTestBusinessDataLayer.UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iSmallestMetricMeasureUnit, ProTestBusinessDataLayer.ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
			spHUnitsWeeklyReturning = ProTestBusinessDataLayer.ChemicalUnitConversion.TypeToAbbrevString(iSmallestMetricMeasureUnit)
		Else
			'UPGRADE_WARNING: Couldn't resolve default property of object sngpHDoseWeeklyReturning. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			sngpHDoseWeeklyReturning = m_iVolume / 1000 * 20 * 1.35
			sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
			Dim iSmallestMetricMeasureUnit As ProTestBusinessDataLayer.ChemicalUnit = ProTestBusinessDataLayer.ChemicalUnit.Grams 'default
			ProTestBusinessDataLayer.UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iSmallestMetricMeasureUnit, ProTestBusinessDataLayer.ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
			spHUnitsWeeklyReturning = ProTestBusinessDataLayer.ChemicalUnitConversion.TypeToAbbrevString(iSmallestMetricMeasureUnit)
		End If
	End Sub
	
	'======================================================================================================
	'START OF SANDSTONE METHODS TO SET THE INDIVIDUAL TEST IDEALS
	
	Private Sub SetSandstoneBromineIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByVal bSpa As Boolean)
		'code written 3.0.1 except sngStabiliserIdealReturning = 0 where not indoor
		'Note this method does not include acid dose considerations
		If bSpa Then
			' Sandstone bromine uses pH 7.8 and alkalinity 150 for both spas and pools. Calcium
			' differs: 100 for a spa and 200 for a pool.
			sngpHIdealReturning = 7.8
			sngAlkalinityIdealReturning = 150
			sngCalciumIdealReturning = 100
			sngStabiliserIdealReturning = 0
		Else
			sngpHIdealReturning = 7.8
			sngAlkalinityIdealReturning = 150
			sngCalciumIdealReturning = 200
			sngStabiliserIdealReturning = 0
			' Outdoor sandstone pools get 50 stabiliser. Spas and indoor pools stay at zero.
			If Not m_objPool.Indoor Then
				sngStabiliserIdealReturning = 50
			End If
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object sngSanitiserIdealReturning. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		sngSanitiserIdealReturning = 5
		' Salt moves both calcium values to 150. A spa rises from 100 and a pool falls from 200.
		' This runs after the branch, so the spa/pool difference in calcium disappears whenever
		' the salt ideal is above zero.
		If sngSaltIdeal > 0 Then
			sngCalciumIdealReturning = 150
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object sngpHDoseWeeklyReturning. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		sngpHDoseWeeklyReturning = 0 'no acid consideration
	End Sub
	
	
End Class
