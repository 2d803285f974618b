' Supplies target water-chemistry readings for fibreglass and marbled surfaces, with one Sub per
' sanitiser system. Each Sub returns its pH, sanitiser, alkalinity, calcium and stabiliser ideals
' through ByRef arguments rather than a return value. Most routines follow the same order: branch
' on the spa flag, choose the sanitiser ideal, then let a positive salt ideal override calcium.
' The chlorine and non-chlorine-oxidiser routines also work out a weekly pH-correction dose from
' m_iVolume and the pool's acid type, round it down to a multiple of ten, pass it to the unit
' converter and return the unit abbreviation; the others set the dose to zero. These routines read
' the class fields m_objPool, m_iVolume and m_iUnitMeasureType, so those must be populated before
' any of them runs.
Option Strict Off
Option Explicit On

Imports ProTestBusinessDataLayer

Partial Public Class TestIdeals

    ''' <summary>
    ''' Sets the targets for a fibreglass surface on dry chlorine. Spa and pool differ only in pH
    ''' (7.4 against 7.0), alkalinity (100 against 90) and the stabiliser of 50 that outdoor pools
    ''' get; calcium is 100 either way. The weekly pH dose and its unit text are produced on every
    ''' call, because both branches of the acid-type test assign them.
    ''' </summary>
    Private Sub SetFibreGlassDryChlorineIdeals(ByVal iCountryGroup As Integer, ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByRef spHUnitsWeeklyReturning As String, ByVal bSpa As Boolean)
        Dim selChemicalUnits As ChemicalUnit

        If bSpa = True Then
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 100
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0

        Else
            sngpHIdealReturning = 7.0#
            sngAlkalinityIdealReturning = 90
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0
            ' Only outdoor pools get a stabiliser target; indoor pools and every spa keep 0.
            If m_objPool.Indoor = False Then sngStabiliserIdealReturning = 50
        End If

        ' Only these two country groups set a sanitiser ideal. For any other iCountryGroup the
        ' ByRef argument is not touched, so the caller gets back whatever value it passed in.
        Select Case iCountryGroup
            Case CountryList.AustraliaCountryGroup
                sngSanitiserIdealReturning = 3

            Case CountryList.OtherCountriesGroup
                sngSanitiserIdealReturning = 1.5

        End Select

        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 100
        End If

		'pH
		If m_objPool.AcidType = PoolAcidType.LiquidAcid Then
            ' Liquid-acid dose is 20 per thousand of m_iVolume, computed in Double before CSng.
            ' For m_iVolume 52300 this gives 52.3 × 20 = 1046.
            sngpHDoseWeeklyReturning = CSng(m_iVolume / 1000 * 20)
            ' CLng rounds the Single to a whole number, sending half-way values to the even
            ' neighbour. The integer division by 10 and the multiply back then drop the last
            ' digit, so 1046 becomes 1040, and any value that rounds below 10 becomes 0.
            sngpHDoseWeeklyReturning = (CLng(sngpHDoseWeeklyReturning) \ 10) * 10

            ' The unit code starts from 0 on each call, so the abbreviation below is built only
            ' from what the converter leaves in selChemicalUnits.
            selChemicalUnits = 0
            ' The rounded dose, the Liquid flag and the unit-measure type held in
            ' m_iUnitMeasureType go to the shared converter. Whatever it leaves in the dose and
            ' unit variables is what the caller receives.
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, selChemicalUnits, CType(ChemicalLiquidOrDry.Liquid, ProTestBusinessDataLayer.ChemicalLiquidOrDry), m_iUnitMeasureType, True)

            ' The unit abbreviation is the only text output. Both acid branches set it, so it is
            ' always assigned when this routine runs.
            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(selChemicalUnits)
        Else
            ' Any acid type other than LiquidAcid takes this dry branch and needs 1.35 times the
            ' liquid amount. For example, m_iVolume 45000 gives 45 × 20 × 1.35 = 1215, which the
            ' next line cuts to 1210.
            sngpHDoseWeeklyReturning = CSng(m_iVolume / 1000 * 20 * 1.35)
            sngpHDoseWeeklyReturning = (CLng(sngpHDoseWeeklyReturning) \ 10) * 10

            selChemicalUnits = 0
            ' Same conversion as the liquid branch except for the Dry flag.
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, selChemicalUnits, CType(ChemicalLiquidOrDry.Dry, ProTestBusinessDataLayer.ChemicalLiquidOrDry), m_iUnitMeasureType, True)

            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(selChemicalUnits)
        End If
    End Sub


	''' <summary>
	''' For the same inputs this produces exactly the same targets and dose as
	''' SetFibreGlassDryChlorineIdeals. The two are separate routines, so a change to one
	''' sanitiser's figures has to be repeated in each routine that should follow it.
	''' </summary>
	Private Sub SetFibreGlassStabilisedDryChlorineIdeals(ByVal iCountryGroup As Integer, ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByRef spHUnitsWeeklyReturning As String, ByVal bSpa As Boolean)
        Dim selChemicalUnits As ChemicalUnit

        If bSpa = True Then
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 100
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0

        Else
            sngpHIdealReturning = 7.0#
            sngAlkalinityIdealReturning = 90
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0
            If m_objPool.Indoor = False Then sngStabiliserIdealReturning = 50
        End If

        ' An unmatched country group leaves the sanitiser output as the caller supplied it.
        Select Case iCountryGroup
            Case CountryList.AustraliaCountryGroup
                sngSanitiserIdealReturning = 3

            Case CountryList.OtherCountriesGroup
                sngSanitiserIdealReturning = 1.5

        End Select

        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 100
        End If

        'pH
        If m_objPool.AcidType = PoolAcidType.LiquidAcid Then
            ' The dose depends on m_iVolume alone. A volume of 0 gives a dose of 0, and the
            ' converter still runs.
            sngpHDoseWeeklyReturning = CSng(m_iVolume / 1000 * 20)
            sngpHDoseWeeklyReturning = (CLng(sngpHDoseWeeklyReturning) \ 10) * 10

            selChemicalUnits = 0
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, selChemicalUnits, CType(ChemicalLiquidOrDry.Liquid, ProTestBusinessDataLayer.ChemicalLiquidOrDry), m_iUnitMeasureType, True)

            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(selChemicalUnits)
        Else
            ' The 1.35 factor is applied before rounding, so rounding happens once, on the final
            ' dry figure.
            sngpHDoseWeeklyReturning = CSng(m_iVolume / 1000 * 20 * 1.35)
            sngpHDoseWeeklyReturning = (CLng(sngpHDoseWeeklyReturning) \ 10) * 10

            selChemicalUnits = 0
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, selChemicalUnits, CType(ChemicalLiquidOrDry.Dry, ProTestBusinessDataLayer.ChemicalLiquidOrDry), m_iUnitMeasureType, True)

            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(selChemicalUnits)
        End If
	End Sub


	''' <summary>
	''' Takes no spa flag, no country group and no unit output. Spas therefore get the pool targets
	''' (pH 7, alkalinity 90, calcium 100), and the sanitiser is fixed at 1 whatever the country.
	''' </summary>
	Private Sub SetFibreGlassIonisationIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single)

		sngpHIdealReturning = 7
		sngSanitiserIdealReturning = 1
		sngAlkalinityIdealReturning = 90
		sngCalciumIdealReturning = 100

		If sngSaltIdeal > 0 Then
			sngCalciumIdealReturning = 100
		End If

        'Stabiliser
        sngStabiliserIdealReturning = 0
        ' Outdoor surfaces get stabiliser 50 and indoor ones 0, with no spa distinction.
        If m_objPool.Indoor = False Then sngStabiliserIdealReturning = 50
        'No need to perform calculations for dose.
        sngpHDoseWeeklyReturning = 0 : Return
	End Sub


    ''' <summary>
    ''' Its outputs match SetFibreGlassDryChlorineIdeals value for value. This includes the dose,
    ''' because the formula depends on the pool's acid type, not on the form of chlorine.
    ''' </summary>
    Private Sub SetFibreGlassLiquidChlorineIdeals(ByVal iCountryGroup As Integer, ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByRef spHUnitsWeeklyReturning As String, ByVal bSpa As Boolean)

        Dim selChemicalUnits As ChemicalUnit

        If bSpa = True Then
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 100
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0

        Else
            sngpHIdealReturning = 7.0#
            sngAlkalinityIdealReturning = 90
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0
            If m_objPool.Indoor = False Then sngStabiliserIdealReturning = 50
        End If

        ' Sanitiser target is 3 for the Australia group and 1.5 for the other group; any other
        ' value leaves the output as passed.
        Select Case iCountryGroup
            Case CountryList.AustraliaCountryGroup
                sngSanitiserIdealReturning = 3

            Case CountryList.OtherCountriesGroup
                sngSanitiserIdealReturning = 1.5

        End Select

        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 100
        End If

        'pH
        If m_objPool.AcidType = PoolAcidType.LiquidAcid Then
            ' Example: m_iVolume 30000 gives 30 × 20 = 600. That is already a multiple of ten, so
            ' the rounding leaves it at 600.
            sngpHDoseWeeklyReturning = CSng(m_iVolume / 1000 * 20)
            sngpHDoseWeeklyReturning = (CLng(sngpHDoseWeeklyReturning) \ 10) * 10

            selChemicalUnits = 0
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, selChemicalUnits, CType(ChemicalLiquidOrDry.Liquid, ProTestBusinessDataLayer.ChemicalLiquidOrDry), m_iUnitMeasureType, True)

            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(selChemicalUnits)
        Else
            ' Dry example: m_iVolume 30000 gives 600 × 1.35 = 810, which also survives the
            ' rounding unchanged.
            sngpHDoseWeeklyReturning = CSng(m_iVolume / 1000 * 20 * 1.35)
            sngpHDoseWeeklyReturning = (CLng(sngpHDoseWeeklyReturning) \ 10) * 10

            selChemicalUnits = 0
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, selChemicalUnits, CType(ChemicalLiquidOrDry.Dry, ProTestBusinessDataLayer.ChemicalLiquidOrDry), m_iUnitMeasureType, True)

            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(selChemicalUnits)
        End If
    End Sub


    ''' <summary>
    ''' Forces the sanitiser ideal to 0 and takes no country group. pH dosing still runs exactly as
    ''' for chlorine, so spHUnitsWeeklyReturning is still set on every call.
    ''' </summary>
    Private Sub SetFibreGlassNonChlorineOxidiserIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByRef spHUnitsWeeklyReturning As String, ByVal bSpa As Boolean)

        Dim selChemicalUnits As ChemicalUnit

        If bSpa = True Then
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 100
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0

        Else
            sngpHIdealReturning = 7.0#
            sngAlkalinityIdealReturning = 90
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0
            If m_objPool.Indoor = False Then sngStabiliserIdealReturning = 50
        End If

        ' Does not apply.
        sngSanitiserIdealReturning = 0

        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 100
        End If

        'pH

        If m_objPool.AcidType = PoolAcidType.LiquidAcid Then
            ' Uses the same 20-per-thousand rate and rounding as the chlorine routines, so any
            ' change to the dose rule must be copied here too.
            sngpHDoseWeeklyReturning = CSng(m_iVolume / 1000 * 20)
            sngpHDoseWeeklyReturning = (CLng(sngpHDoseWeeklyReturning) \ 10) * 10

            selChemicalUnits = 0
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, selChemicalUnits, CType(ChemicalLiquidOrDry.Liquid, ProTestBusinessDataLayer.ChemicalLiquidOrDry), m_iUnitMeasureType, True)

            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(selChemicalUnits)
        Else
            ' The dry dose is 1.35 times the liquid rate, rounded down to tens after CLng.
            sngpHDoseWeeklyReturning = CSng(m_iVolume / 1000 * 20 * 1.35)
            sngpHDoseWeeklyReturning = (CLng(sngpHDoseWeeklyReturning) \ 10) * 10

            selChemicalUnits = 0
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, selChemicalUnits, CType(ChemicalLiquidOrDry.Dry, ProTestBusinessDataLayer.ChemicalLiquidOrDry), m_iUnitMeasureType, True)

            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(selChemicalUnits)
        End If

    End Sub

	''' <summary>
	''' Pool-only targets with sanitiser 2. Stabiliser ends at 0 indoors and outdoors, and the dose
	''' is zeroed. There is no unit parameter, so the caller's unit text is not touched.
	''' </summary>
	Private Sub SetFibreGlassLithiumIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single)
		sngpHIdealReturning = 7
		sngSanitiserIdealReturning = 2
		sngAlkalinityIdealReturning = 90
		sngCalciumIdealReturning = 100

		If sngSaltIdeal > 0 Then
			sngCalciumIdealReturning = 100
		End If

		'Stabiliser
		sngStabiliserIdealReturning = 0
		If m_objPool.Indoor = False Then sngStabiliserIdealReturning = 0
		'No need to perform calculations for dose.
        sngpHDoseWeeklyReturning = 0 : Return
	End Sub

    ''' <summary>
    ''' Spa or pool, stabiliser ends at 0 and sanitiser at 1. The spa flag changes only pH (7.4
    ''' against 7.0) and alkalinity (100 against 90), and no dose is calculated.
    ''' </summary>
    Private Sub SetFibreGlassOzoneIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByVal bSpa As Boolean)

        If bSpa = True Then
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 100
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0

        Else
            sngpHIdealReturning = 7.0#
            sngAlkalinityIdealReturning = 90
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0
            If m_objPool.Indoor = False Then sngStabiliserIdealReturning = 0
        End If

        ' Fixed sanitiser target, with no country-group distinction.
        sngSanitiserIdealReturning = 1

        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 100
        End If

        ' With a zero dose there is nothing to convert, so no unit text is produced.
        sngpHDoseWeeklyReturning = 0 : Return
    End Sub


    ''' <summary>
    ''' Same targets as the ionisation routine except that stabiliser stays 0 outdoors as well.
    ''' There is no spa flag, so spas receive the pool figures.
    ''' </summary>
    Private Sub SetFibreGlassPeroxideIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single)

        sngpHIdealReturning = 7
        sngSanitiserIdealReturning = 1
        sngAlkalinityIdealReturning = 90
        sngCalciumIdealReturning = 100

        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 100
        End If

        'Stabiliser
        sngStabiliserIdealReturning = 0
        If m_objPool.Indoor = False Then sngStabiliserIdealReturning = 0
        'No need to perform calculations for dose.
        sngpHDoseWeeklyReturning = 0 : Return
    End Sub

    ''' <summary>
    ''' The spa/pool split and the outdoor stabiliser of 50 follow the chlorine routines. Sanitiser,
    ''' however, is fixed at 1 and the dose is zeroed.
    ''' </summary>
    Private Sub SetFibreGlassNature2Ideals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByVal bSpa As Boolean)
        If bSpa = True Then
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 100
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0

        Else
            sngpHIdealReturning = 7.0#
            sngAlkalinityIdealReturning = 90
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0
            If m_objPool.Indoor = False Then sngStabiliserIdealReturning = 50
        End If

        ' Set after the spa branch, so it applies to spas and pools alike.
        sngSanitiserIdealReturning = 1

        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 100
        End If

        sngpHDoseWeeklyReturning = 0 : Return
    End Sub

    ''' <summary>
    ''' Bromine targets pH 7.8 and alkalinity 150 whether or not the spa flag is set. Spas differ
    ''' only in calcium (100 against 200) and in never getting stabiliser; outdoor pools get 50.
    ''' </summary>
    Private Sub SetMarbledBromineIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByVal bSpa As Boolean)
        If bSpa = True Then
            sngpHIdealReturning = 7.8
            sngAlkalinityIdealReturning = 150
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0

        Else
            sngpHIdealReturning = 7.8
            sngAlkalinityIdealReturning = 150
            sngCalciumIdealReturning = 200
            sngStabiliserIdealReturning = 0
            If m_objPool.Indoor = False Then sngStabiliserIdealReturning = 50
        End If

        ' Sanitiser 5 is set regardless of country or spa.
        sngSanitiserIdealReturning = 5
        ' A positive salt ideal sets calcium to 150 in both branches, lowering a pool from 200 but
        ' raising a spa from 100. This is why the salt check must stay after the spa branch.
        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 150
        End If
        'No need to perform calculations for dose.
        sngpHDoseWeeklyReturning = 0 : Return

    End Sub

    ''' <summary>
    ''' Marbled pools target pH 7.4, alkalinity 120 and calcium 250, all higher than fibreglass. The
    ''' spa figures are the same as the fibreglass spa ones.
    ''' </summary>
    Private Sub SetMarbledDryChlorineIdeals(ByVal iCountryGroup As Integer, ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByRef spHUnitsWeeklyReturning As String, ByVal bSpa As Boolean)
        Dim selChemicalUnits As ChemicalUnit

        If bSpa = True Then
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 100
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0

        Else
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 120
            sngCalciumIdealReturning = 250
            sngStabiliserIdealReturning = 0
            If m_objPool.Indoor = False Then sngStabiliserIdealReturning = 50
        End If

        Select Case iCountryGroup
            Case CountryList.AustraliaCountryGroup
                sngSanitiserIdealReturning = 3

            Case CountryList.OtherCountriesGroup
                sngSanitiserIdealReturning = 1.5

        End Select

        ' With salt, calcium becomes 200 in both cases: a pool drops from 250 and a spa rises from
        ' 100. If this check moved above the spa branch, the branch would overwrite it.
        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If

        'pH
        If m_objPool.AcidType = PoolAcidType.LiquidAcid Then
            ' The pH dose does not depend on surface type; the marbled routines use the same
            ' formula as fibreglass, giving 1040 for m_iVolume 52300.
            sngpHDoseWeeklyReturning = CSng(m_iVolume / 1000 * 20)
            sngpHDoseWeeklyReturning = (CLng(sngpHDoseWeeklyReturning) \ 10) * 10

            selChemicalUnits = 0
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, selChemicalUnits, CType(ChemicalLiquidOrDry.Liquid, ProTestBusinessDataLayer.ChemicalLiquidOrDry), m_iUnitMeasureType, True)

            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(selChemicalUnits)
        Else
            ' Dry example: m_iVolume 52300 gives 1046 × 1.35 = 1412.1, which rounds to 1412 and is
            ' then cut to 1410.
            sngpHDoseWeeklyReturning = CSng(m_iVolume / 1000 * 20 * 1.35)
            sngpHDoseWeeklyReturning = (CLng(sngpHDoseWeeklyReturning) \ 10) * 10

            selChemicalUnits = 0
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, selChemicalUnits, CType(ChemicalLiquidOrDry.Dry, ProTestBusinessDataLayer.ChemicalLiquidOrDry), m_iUnitMeasureType, True)

            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(selChemicalUnits)
        End If


    End Sub

    ''' <summary>
    ''' For the same inputs this gives the same results as SetMarbledDryChlorineIdeals.
    ''' </summary>
    Private Sub SetMarbledStabilisedDryChlorineIdeals(ByVal iCountryGroup As Integer, ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByRef spHUnitsWeeklyReturning As String, ByVal bSpa As Boolean)
        Dim selChemicalUnits As ChemicalUnit
        If bSpa = True Then
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 100
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0

        Else
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 120
            sngCalciumIdealReturning = 250
            sngStabiliserIdealReturning = 0
            If m_objPool.Indoor = False Then sngStabiliserIdealReturning = 50
        End If

        Select Case iCountryGroup
            Case CountryList.AustraliaCountryGroup
                sngSanitiserIdealReturning = 3

            Case CountryList.OtherCountriesGroup
                sngSanitiserIdealReturning = 1.5

        End Select

        ' Salt replaces the calcium target with 200 whichever branch ran.
        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If

        'pH
        If m_objPool.AcidType = PoolAcidType.LiquidAcid Then
            ' Liquid dose, rounded down to tens before conversion.
            sngpHDoseWeeklyReturning = CSng(m_iVolume / 1000 * 20)
            sngpHDoseWeeklyReturning = (CLng(sngpHDoseWeeklyReturning) \ 10) * 10

            selChemicalUnits = 0
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, selChemicalUnits, CType(ChemicalLiquidOrDry.Liquid, ProTestBusinessDataLayer.ChemicalLiquidOrDry), m_iUnitMeasureType, True)

            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(selChemicalUnits)
        Else
            sngpHDoseWeeklyReturning = CSng(m_iVolume / 1000 * 20 * 1.35)
            sngpHDoseWeeklyReturning = (CLng(sngpHDoseWeeklyReturning) \ 10) * 10

            selChemicalUnits = 0
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, selChemicalUnits, CType(ChemicalLiquidOrDry.Dry, ProTestBusinessDataLayer.ChemicalLiquidOrDry), m_iUnitMeasureType, True)

            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(selChemicalUnits)
        End If

    End Sub


    ''' <summary>
    ''' There is no spa flag, so every call gets the marbled pool figures. A positive salt ideal
    ''' lowers calcium from 250 to 200.
    ''' </summary>
    Private Sub SetMarbledIonisationIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single)

		sngpHIdealReturning = 7.4
		sngSanitiserIdealReturning = 1
		sngAlkalinityIdealReturning = 120
		sngCalciumIdealReturning = 250

		If sngSaltIdeal > 0 Then
			sngCalciumIdealReturning = 200
		End If

        'Stabiliser
        sngStabiliserIdealReturning = 0
        ' Outdoor surfaces get stabiliser 50 and indoor ones 0.
        If m_objPool.Indoor = False Then sngStabiliserIdealReturning = 50
        'No need to perform calculations for dose.
        sngpHDoseWeeklyReturning = 0 : Return
	End Sub


	''' <summary>
	''' Outputs match the marbled dry chlorine routine value for value, including the acid-driven
	''' dose and its unit text.
	''' </summary>
	Private Sub SetMarbledLiquidChlorineIdeals(ByVal iCountryGroup As Integer, ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByRef spHUnitsWeeklyReturning As String, ByVal bSpa As Boolean)

        Dim selChemicalUnits As ChemicalUnit
        If bSpa = True Then
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 100
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0

        Else
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 120
            sngCalciumIdealReturning = 250
            sngStabiliserIdealReturning = 0
            If m_objPool.Indoor = False Then sngStabiliserIdealReturning = 50
        End If

        ' Country group decides the sanitiser; an unmatched group leaves it as passed.
        Select Case iCountryGroup
            Case CountryList.AustraliaCountryGroup
                sngSanitiserIdealReturning = 3

            Case CountryList.OtherCountriesGroup
                sngSanitiserIdealReturning = 1.5

        End Select

        ' Salt sets calcium to 200 for spas and pools alike.
        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If

        'pH
        If m_objPool.AcidType = PoolAcidType.LiquidAcid Then
            ' Same 20-per-thousand liquid rate as every other dosing routine here.
            sngpHDoseWeeklyReturning = CSng(m_iVolume / 1000 * 20)
            sngpHDoseWeeklyReturning = (CLng(sngpHDoseWeeklyReturning) \ 10) * 10

            selChemicalUnits = 0
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, selChemicalUnits, CType(ChemicalLiquidOrDry.Liquid, ProTestBusinessDataLayer.ChemicalLiquidOrDry), m_iUnitMeasureType, True)

            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(selChemicalUnits)
        Else
            ' Non-liquid acid takes the dry rate, 1.35 times the liquid figure.
            sngpHDoseWeeklyReturning = CSng(m_iVolume / 1000 * 20 * 1.35)
            sngpHDoseWeeklyReturning = (CLng(sngpHDoseWeeklyReturning) \ 10) * 10

            selChemicalUnits = 0
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, selChemicalUnits, CType(ChemicalLiquidOrDry.Dry, ProTestBusinessDataLayer.ChemicalLiquidOrDry), m_iUnitMeasureType, True)

            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(selChemicalUnits)
        End If

    End Sub


    ''' <summary>
    ''' Sanitiser does not apply and is forced to 0, but pH targets, the salt override and dosing
    ''' match the marbled chlorine routines, so unit text is still returned.
    ''' </summary>
    Private Sub SetMarbledNonChlorineOxidiserIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByRef spHUnitsWeeklyReturning As String, ByVal bSpa As Boolean)

        Dim selChemicalUnits As ChemicalUnit
        If bSpa = True Then
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 100
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0

        Else
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 120
            sngCalciumIdealReturning = 250
            sngStabiliserIdealReturning = 0
            If m_objPool.Indoor = False Then sngStabiliserIdealReturning = 50
        End If

        ' Does not apply.
        sngSanitiserIdealReturning = 0

        ' Salt replaces calcium with 200, whether that lowers a pool's 250 or raises a spa's 100.
        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If

        'pH
        If m_objPool.AcidType = PoolAcidType.LiquidAcid Then
            ' Dosing is identical to the chlorine routines; it depends only on m_iVolume and the
            ' acid type.
            sngpHDoseWeeklyReturning = CSng(m_iVolume / 1000 * 20)
            sngpHDoseWeeklyReturning = (CLng(sngpHDoseWeeklyReturning) \ 10) * 10

            selChemicalUnits = 0
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, selChemicalUnits, CType(ChemicalLiquidOrDry.Liquid, ProTestBusinessDataLayer.ChemicalLiquidOrDry), m_iUnitMeasureType, True)

            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(selChemicalUnits)
        Else
            sngpHDoseWeeklyReturning = CSng(m_iVolume / 1000 * 20 * 1.35)
            sngpHDoseWeeklyReturning = (CLng(sngpHDoseWeeklyReturning) \ 10) * 10

            selChemicalUnits = 0
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, selChemicalUnits, CType(ChemicalLiquidOrDry.Dry, ProTestBusinessDataLayer.ChemicalLiquidOrDry), m_iUnitMeasureType, True)

            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(selChemicalUnits)
        End If
    End Sub


	''' <summary>
	''' Pool-only marbled figures with sanitiser 2. Stabiliser stays 0 outdoors as well, and there
	''' is no unit output.
	''' </summary>
	Private Sub SetMarbledLithiumIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single)

		sngpHIdealReturning = 7.4
		sngSanitiserIdealReturning = 2
		sngAlkalinityIdealReturning = 120
		sngCalciumIdealReturning = 250

		' A positive salt ideal lowers calcium from 250 to 200.
		If sngSaltIdeal > 0 Then
			sngCalciumIdealReturning = 200
		End If

        'Stabiliser
        sngStabiliserIdealReturning = 0
        If m_objPool.Indoor = False Then sngStabiliserIdealReturning = 0

		'No need to perform calculations for dose.
        sngpHDoseWeeklyReturning = 0 : Return
	End Sub


    ''' <summary>
    ''' The spa flag switches between spa figures (pH 7.4, alkalinity 100, calcium 100) and marbled
    ''' pool figures (pH 7.4, alkalinity 120, calcium 250). Stabiliser is 0 in both.
    ''' </summary>
    Private Sub SetMarbledOzoneIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByVal bSpa As Boolean)

        If bSpa = True Then
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 100
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0

        Else
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 120
            sngCalciumIdealReturning = 250
            sngStabiliserIdealReturning = 0
            If m_objPool.Indoor = False Then sngStabiliserIdealReturning = 0
        End If

        sngSanitiserIdealReturning = 1

        ' Applied after the spa branch, so a spa's calcium rises from 100 to 200 when there is
        ' salt.
        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If

        ' No pH dose is computed for ozone, so the dose output is zero and no unit text is set.
        sngpHDoseWeeklyReturning = 0 : Return
    End Sub

End Class
