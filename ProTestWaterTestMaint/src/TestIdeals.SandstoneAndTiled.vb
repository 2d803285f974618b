' Supplies target water-chemistry values for sandstone and tiled pools and spas, one private
' setter per sanitiser system, as part of the TestIdeals class. Each setter sets pH, alkalinity,
' calcium, stabiliser and weekly pH-down dose targets through ByRef parameters, and in most cases
' the sanitiser target too, so the caller owns those variables and reads them after the call. The
' setters share class state: m_objPool supplies Indoor and AcidType, and m_iVolume and
' m_iUnitMeasureType drive the dose. Within a setter the order matters: the spa or pool base
' values come first, then the country sanitiser, then the salt override of calcium, and each later
' step overwrites an earlier one. Setters for chlorine systems and the non-chlorine oxidiser also
' compute a rounded pH-down dose and a unit abbreviation; the others set the dose to zero.
Option Strict Off
Option Explicit On

Imports ProTestBusinessDataLayer

Partial Public Class TestIdeals

#Region "Setter Methods for new Ideals"

    ''' <summary>
    ''' Reads m_objPool.Indoor, m_objPool.AcidType, m_iVolume and m_iUnitMeasureType, and writes
    ''' every ByRef target. The dose is computed from m_iVolume even when bSpa is True, so a spa
    ''' gets a dose scaled to whatever volume the class holds.
    ''' </summary>
    Private Sub SetSandstoneDryChlorineIdeals(ByVal iCountryGroup As Integer, ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByRef spHUnitsWeeklyReturning As String, ByVal bSpa As Boolean)
        ' dry chlorine
        'Change the Target Free Chlorine by Country.
        'Change the pH down dose to 20mls per 1000 litres (dry).
        'Change the pH down dose to 27mls per 1000 litres (liquid).

        If bSpa Then
            ' Spa values do not depend on Indoor. Stabiliser stays 0, and alkalinity and calcium
            ' both start at 100.
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 100
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0
        Else
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 120
            sngCalciumIdealReturning = 250

            ' Stabiliser starts at 0 and becomes 50 only when the pool is not indoor. An outdoor
            ' pool gets 50 and an indoor pool gets 0.
            sngStabiliserIdealReturning = 0
            If m_objPool.Indoor = False Then
                sngStabiliserIdealReturning = 50
            End If
        End If

        ' Only the two listed country groups assign a sanitiser target. Any other iCountryGroup
        ' value leaves sngSanitiserIdealReturning at whatever value the caller passed in.
        Select Case iCountryGroup
            Case CountryList.AustraliaCountryGroup
                sngSanitiserIdealReturning = 3

            Case CountryList.OtherCountriesGroup
                sngSanitiserIdealReturning = 1.5
        End Select


        ' This runs after the spa/pool block, so any positive salt ideal replaces calcium with 200
        ' in both cases. A spa goes up from 100 to 200, and a pool goes down from 250 to 200. A
        ' salt ideal of zero or less keeps the base value.
        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If


        ' Every acid type other than LiquidAcid takes the dry branch.
        If m_objPool.AcidType = PoolAcidType.LiquidAcid Then
            ' The liquid-acid dose is 20 per 1000 litres of m_iVolume. The / operator divides in
            ' floating point, so part-thousands count: 43000 litres gives 43 × 20 = 860.
            sngpHDoseWeeklyReturning = (m_iVolume / 1000) * 20
            ' CLng rounds to the nearest whole number. Integer division by 10, followed by
            ' multiplying back, then drops the units digit. The result is therefore a multiple of
            ' 10, cut toward zero. For example, 1166.7 becomes 1167, then 116, then 1160, and a
            ' 400-litre volume (dose 8) ends as 0.
            sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
            Dim iUnit As ChemicalUnit
            ' The rounded figure goes to the shared conversion with the liquid form and the pool's
            ' measure type. iUnit is declared here with no value and read straight after, so the
            ' abbreviation reflects whatever unit the conversion leaves in it.
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iUnit, ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(iUnit)
        Else
            ' Dry acid uses 20 × 1.35, which is 27 per 1000 litres. At 43000 litres this gives 43
            ' × 27 = 1161, which the next line cuts to 1160.
            sngpHDoseWeeklyReturning = (m_iVolume / 1000) * 20 * 1.35
            sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
            Dim iUnit As ChemicalUnit
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iUnit, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(iUnit)
        End If

    End Sub

    ''' <summary>
    ''' Assigns the same constants in the same order as SetSandstoneDryChlorineIdeals. For equal
    ''' inputs and class state, both return identical targets, dose and unit text, so a change to
    ''' one leaves them out of step unless it is repeated in the other.
    ''' </summary>
    Private Sub SetSandstoneStabilisedDryChlorineIdeals(ByVal iCountryGroup As Integer, ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByRef spHUnitsWeeklyReturning As String, ByVal bSpa As Boolean)
        ' stabilised dry chlorine
        'Change the Target Free Chlorine by Country.
        'Change the pH down dose to 20mls per 1000 litres (dry).
        'Change the pH down dose to 27mls per 1000 litres (liquid).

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
            ' For a pool, an outdoor setting yields stabiliser 50. A spa never reaches this test.
            If m_objPool.Indoor = False Then
                sngStabiliserIdealReturning = 50
            End If
        End If

        ' With a group outside these two cases, the sanitiser target is not written here and keeps
        ' the caller's value.
        Select Case iCountryGroup
            Case CountryList.AustraliaCountryGroup
                sngSanitiserIdealReturning = 3

            Case CountryList.OtherCountriesGroup
                sngSanitiserIdealReturning = 1.5
        End Select

        ' The salt test comes last among the targets, so it also overrides the spa calcium of 100.
        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If

        ' Only LiquidAcid selects the liquid rate and the Liquid conversion. The shared comment
        ' above the first setter's acid test describes how every other acid type falls through.
        If m_objPool.AcidType = PoolAcidType.LiquidAcid Then
            sngpHDoseWeeklyReturning = (m_iVolume / 1000) * 20
            ' With 50000 litres, the liquid dose is 50 × 20 = 1000, which is already a multiple of
            ' 10 and passes through unchanged.
            sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
            Dim iUnit As ChemicalUnit
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iUnit, ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(iUnit)
        Else
            sngpHDoseWeeklyReturning = (m_iVolume / 1000) * 20 * 1.35
            sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
            Dim iUnit As ChemicalUnit
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iUnit, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(iUnit)
        End If

    End Sub

    ''' <summary>
    ''' Has no spa or country parameter, so spas and pools, and every country, get the same targets
    ''' here. There is no unit-string parameter either, so any unit text the caller holds is left as
    ''' it was.
    ''' </summary>
    Private Sub SetSandstoneIonisationIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single)
        ' ionisation
        ' Change the Target Free Chlorine to 1mg/L
        ' Change the Target Total Alkalinity to 120mg/L
        ' Change the Target Calcium to 250mg/L
        ' Change the Target Stabiliser to 50mg/L (outdoor)
        ' Change the Target Stabiliser to 0mg/L (indoor)

        sngpHIdealReturning = 7.4
        sngSanitiserIdealReturning = 1
        sngAlkalinityIdealReturning = 120
        sngCalciumIdealReturning = 250
        ' A positive salt ideal lowers calcium from 250 to 200. This is the only input-driven
        ' change apart from Indoor.
        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If
        sngStabiliserIdealReturning = 0
        If m_objPool.Indoor = False Then
            sngStabiliserIdealReturning = 50
        End If
        ' A fixed zero dose is returned instead of a volume-based one. m_iVolume and AcidType are
        ' not read on this path.
        sngpHDoseWeeklyReturning = 0

    End Sub

    ''' <summary>
    ''' The pH-down branch depends only on m_objPool.AcidType, not on the chlorine form. For the
    ''' same inputs, this setter returns exactly what the sandstone dry chlorine setters return.
    ''' </summary>
    Private Sub SetSandstoneLiquidChlorineIdeals(ByVal iCountryGroup As Integer, ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByRef spHUnitsWeeklyReturning As String, ByVal bSpa As Boolean)
        ' liquid chlorine
        'Change the Target Free Chlorine by Country.
        'Change the pH down dose to 20mls per 1000 litres (dry).
        'Change the pH down dose to 27mls per 1000 litres (liquid).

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
            If m_objPool.Indoor = False Then
                sngStabiliserIdealReturning = 50
            End If
        End If

        ' Sanitiser is 3 for the Australian group and 1.5 for the other group. Any further group
        ' value leaves it untouched.
        Select Case iCountryGroup
            Case CountryList.AustraliaCountryGroup
                sngSanitiserIdealReturning = 3

            Case CountryList.OtherCountriesGroup
                sngSanitiserIdealReturning = 1.5
        End Select

        ' Calcium becomes 200 whenever the salt ideal is above zero, whether or not bSpa is set.
        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If

        ' At 8000 litres, liquid acid gives 8 × 20 = 160. Dry acid gives 160 × 1.35 = 216, which
        ' becomes 210 after rounding.
        If m_objPool.AcidType = PoolAcidType.LiquidAcid Then
            sngpHDoseWeeklyReturning = (m_iVolume / 1000) * 20
            sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
            Dim iUnit As ChemicalUnit
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iUnit, ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(iUnit)
        Else
            sngpHDoseWeeklyReturning = (m_iVolume / 1000) * 20 * 1.35
            sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
            Dim iUnit As ChemicalUnit
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iUnit, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(iUnit)
        End If

    End Sub

    ''' <summary>
    ''' Sanitiser is fixed at 2 whatever the country. There is no spa flag, so spas get the pool
    ''' alkalinity and calcium.
    ''' </summary>
    Private Sub SetSandstoneLithiumIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single)
        ' lithium
        ' Change the Target Free Chlorine to 2mg/L
        ' Change the Target Total Alkalinity to 120mg/L
        ' Change the Target Calcium to 250mg/L
        ' Change the Target Stabiliser to 0mg/L (outdoor)

        sngpHIdealReturning = 7.4
        sngSanitiserIdealReturning = 2
        sngAlkalinityIdealReturning = 120
        sngCalciumIdealReturning = 250
        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If
        ' The outdoor branch assigns 0 again, so stabiliser ends at 0 for both indoor and outdoor
        ' pools.
        sngStabiliserIdealReturning = 0
        If m_objPool.Indoor = False Then
            sngStabiliserIdealReturning = 0
        End If

        ' No dose is calculated, so m_iVolume and the acid type play no part in this setter's
        ' result.
        sngpHDoseWeeklyReturning = 0

    End Sub

    ''' <summary>
    ''' Unlike the ionisation, lithium and peroxide setters, this one takes bSpa, so spas get
    ''' alkalinity and calcium of 100 before the salt check.
    ''' </summary>
    Private Sub SetSandstoneOzoneIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByVal bSpa As Boolean)
        ' ozone
        ' Change the Target Free Chlorine to 1mg/L
        ' Change the Target Total Alkalinity to 120mg/L
        ' Change the Target Calcium to 250mg/L
        ' Change the Target Stabiliser to 0mg/L (outdoor)

        If bSpa Then
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 100
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0
        Else
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 120
            sngCalciumIdealReturning = 250

            ' Both indoor and outdoor pools end with stabiliser 0, because the outdoor branch also
            ' assigns 0.
            sngStabiliserIdealReturning = 0
            If m_objPool.Indoor = False Then
                sngStabiliserIdealReturning = 0
            End If
        End If

        ' Set after the spa/pool block, so the sanitiser target of 1 applies to spas and pools
        ' alike.
        sngSanitiserIdealReturning = 1

        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If

        sngpHDoseWeeklyReturning = 0

    End Sub

    ''' <summary>
    ''' Gives the same result as the sandstone lithium setter except that the sanitiser target is 1
    ''' instead of 2.
    ''' </summary>
    Private Sub SetSandstonePeroxideIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single)
        'peroxide
        ' Change the Target Free Chlorine to 1mg/L
        ' Change the Target Total Alkalinity to 120mg/L
        ' Change the Target Calcium to 250mg/L
        ' Change the Target Stabiliser to 0mg/L (outdoor)

        sngpHIdealReturning = 7.4
        sngSanitiserIdealReturning = 1
        sngAlkalinityIdealReturning = 120
        sngCalciumIdealReturning = 250
        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If
        ' The Indoor test does not change the outcome: stabiliser is 0 in every case.
        sngStabiliserIdealReturning = 0
        If m_objPool.Indoor = False Then
            sngStabiliserIdealReturning = 0
        End If

        sngpHDoseWeeklyReturning = 0

    End Sub

    ''' <summary>
    ''' Follows the same spa/pool shape as the ozone setter, but an outdoor pool here gets
    ''' stabiliser 50 instead of 0.
    ''' </summary>
    Private Sub SetSandstoneNature2Ideals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByVal bSpa As Boolean)
        ' nature 2 (natural mineral)
        'Change the Target Free Chlorine to 1mg/L
        ' Change the Target Total Alkalinity to 120mg/L
        ' Change the Target Calcium to 250mg/L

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
            ' This is the one Indoor-driven difference from the ozone setter: an outdoor pool gets
            ' 50, an indoor pool or a spa gets 0.
            If m_objPool.Indoor = False Then
                sngStabiliserIdealReturning = 50
            End If
        End If

        sngSanitiserIdealReturning = 1

        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If

        ' A zero dose is returned. There is no unit parameter, so the caller's unit text stays
        ' unchanged.
        sngpHDoseWeeklyReturning = 0


    End Sub

    ''' <summary>
    ''' The only setter in this file with a pH target of 7.8 and a salt calcium of 150. Both pool
    ''' and spa share that pH and the alkalinity of 150.
    ''' </summary>
    Private Sub SetTiledBromineIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByVal bSpa As Boolean)
        ' bromine
        ' Change the Target pH to 7.8
        ' Change the Target Free Chlorine to 5mg/L
        ' Change the Target Total Alkalinity to 150mg/L
        ' Change the Target Calcium to 200mg/L.

        If bSpa Then
            ' Spa and pool differ only in calcium here, 100 against 200, and in the outdoor
            ' stabiliser rule.
            sngpHIdealReturning = 7.8
            sngAlkalinityIdealReturning = 150
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0
        Else
            sngpHIdealReturning = 7.8
            sngAlkalinityIdealReturning = 150
            sngCalciumIdealReturning = 200

            sngStabiliserIdealReturning = 0
            If m_objPool.Indoor = False Then
                sngStabiliserIdealReturning = 50
            End If
        End If

        ' A bromine target of 5 applies to every country and to both spas and pools.
        sngSanitiserIdealReturning = 5

        ' Salt sets calcium to 150. That is below the pool base of 200 but above the spa base of
        ' 100, so salt lowers a pool's target and raises a spa's.
        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 150
        End If

        ' The weekly dose is zero, so a caller that shows a dose unit keeps its own text for this
        ' system.
        sngpHDoseWeeklyReturning = 0

    End Sub

    ''' <summary>
    ''' Matches the sandstone dry chlorine setter except that a tiled pool's alkalinity target is
    ''' 150 instead of 120. The spa targets are the same as sandstone's.
    ''' </summary>
    Private Sub SetTiledDryChlorineIdeals(ByVal iCountryGroup As Integer, ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByRef spHUnitsWeeklyReturning As String, ByVal bSpa As Boolean)
        ' dry chlorine
        'Change the Target Free Chlorine by Country.
        'Change the pH down dose to 20mls per 1000 litres (dry).
        'Change the pH down dose to 27mls per 1000 litres (liquid).

        If bSpa Then
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 100
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0
        Else
            sngpHIdealReturning = 7.4
            ' Pool alkalinity is 150 for tiled dry chlorine. The tiled liquid chlorine setter uses
            ' 120 for the same case.
            sngAlkalinityIdealReturning = 150
            sngCalciumIdealReturning = 250

            sngStabiliserIdealReturning = 0
            If m_objPool.Indoor = False Then
                sngStabiliserIdealReturning = 50
            End If
        End If

        Select Case iCountryGroup
            Case CountryList.AustraliaCountryGroup
                sngSanitiserIdealReturning = 3

            Case CountryList.OtherCountriesGroup
                sngSanitiserIdealReturning = 1.5
        End Select

        ' With salt, calcium becomes 200 whether the base was the pool's 250 or the spa's 100.
        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If

        If m_objPool.AcidType = PoolAcidType.LiquidAcid Then
            ' A zero or very small m_iVolume yields a zero dose. For example, 400 litres gives 8,
            ' which is cut to 0 before conversion.
            sngpHDoseWeeklyReturning = (m_iVolume / 1000) * 20
            sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
            Dim iUnit As ChemicalUnit
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iUnit, ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(iUnit)
        Else
            sngpHDoseWeeklyReturning = (m_iVolume / 1000) * 20 * 1.35
            sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
            Dim iUnit As ChemicalUnit
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iUnit, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(iUnit)
        End If

    End Sub

    ''' <summary>
    ''' Identical to SetTiledDryChlorineIdeals in every assignment, so both setters return the same
    ''' values for the same inputs.
    ''' </summary>
    Private Sub SetTiledStabilisedDryChlorineIdeals(ByVal iCountryGroup As Integer, ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByRef spHUnitsWeeklyReturning As String, ByVal bSpa As Boolean)
        'stabilised dry chlorine
        'Change the Target Free Chlorine by Country.
        'Change the pH down dose to 20mls per 1000 litres (dry).
        'Change the pH down dose to 27mls per 1000 litres (liquid).

        If bSpa Then
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 100
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0
        Else
            sngpHIdealReturning = 7.4
            ' The tiled stabilised dry chlorine pool alkalinity of 150 matches tiled dry chlorine,
            ' not tiled liquid chlorine.
            sngAlkalinityIdealReturning = 150
            sngCalciumIdealReturning = 250

            sngStabiliserIdealReturning = 0
            If m_objPool.Indoor = False Then
                sngStabiliserIdealReturning = 50
            End If
        End If

        Select Case iCountryGroup
            Case CountryList.AustraliaCountryGroup
                sngSanitiserIdealReturning = 3

            Case CountryList.OtherCountriesGroup
                sngSanitiserIdealReturning = 1.5
        End Select

        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If

        ' The dose steps are the same as in every other chlorine setter in this file: a rate per
        ' 1000 litres, rounding to a multiple of 10, then unit conversion.
        If m_objPool.AcidType = PoolAcidType.LiquidAcid Then
            sngpHDoseWeeklyReturning = (m_iVolume / 1000) * 20
            sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
            Dim iUnit As ChemicalUnit
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iUnit, ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(iUnit)
        Else
            sngpHDoseWeeklyReturning = (m_iVolume / 1000) * 20 * 1.35
            sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
            Dim iUnit As ChemicalUnit
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iUnit, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(iUnit)
        End If

    End Sub

    ''' <summary>
    ''' Ionisation on tiled surfaces. There is no spa flag. As in sandstone ionisation, stabiliser
    ''' is 50 outdoors and 0 indoors.
    ''' </summary>
    Private Sub SetTiledIonisationIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single)
        ' ionisation
        'Change the Target Free Chlorine to 1mg/L
        'Change the Target Total Alkalinity to 150mg/L
        'Change the Target Calcium to 250mg/L

        sngpHIdealReturning = 7.4
        ' Sanitiser is 1 with no country lookup, unlike the chlorine setters.
        sngSanitiserIdealReturning = 1
        ' Alkalinity is 150 here, against 120 in the sandstone ionisation setter. Calcium and the
        ' salt override are the same as sandstone's.
        sngAlkalinityIdealReturning = 150
        sngCalciumIdealReturning = 250
        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If
        sngStabiliserIdealReturning = 0
        If m_objPool.Indoor = False Then
            sngStabiliserIdealReturning = 50
        End If
        ' No acid-based dose is produced for ionisation, so the result is always zero.
        sngpHDoseWeeklyReturning = 0

    End Sub

    ''' <summary>
    ''' Although tiled, this setter uses a pool alkalinity of 120, matching the sandstone chlorine
    ''' setters rather than tiled dry chlorine's 150.
    ''' </summary>
    Private Sub SetTiledLiquidChlorineIdeals(ByVal iCountryGroup As Integer, ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByRef spHUnitsWeeklyReturning As String, ByVal bSpa As Boolean)
        ' liquid chlorine
        'Change the Target Free Chlorine by Country.
        'Change the pH down dose to 20mls per 1000 litres (dry).
        'Change the pH down dose to 27mls per 1000 litres (liquid).

        If bSpa Then
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 100
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0
        Else
            sngpHIdealReturning = 7.4
            ' This alkalinity of 120 is the one value that separates this setter's pool output
            ' from tiled dry chlorine's 150.
            sngAlkalinityIdealReturning = 120
            sngCalciumIdealReturning = 250

            sngStabiliserIdealReturning = 0
            If m_objPool.Indoor = False Then
                sngStabiliserIdealReturning = 50
            End If
        End If

        ' Only the two named groups write a sanitiser value. Other groups keep the value passed in
        ' by the caller.
        Select Case iCountryGroup
            Case CountryList.AustraliaCountryGroup
                sngSanitiserIdealReturning = 3

            Case CountryList.OtherCountriesGroup
                sngSanitiserIdealReturning = 1.5
        End Select


        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If

        ' The dose follows the acid type, not the chlorine form: liquid acid gives 20 per 1000
        ' litres, any other acid type gives 27.
        If m_objPool.AcidType = PoolAcidType.LiquidAcid Then
            sngpHDoseWeeklyReturning = (m_iVolume / 1000) * 20
            sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
            Dim iUnit As ChemicalUnit
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iUnit, ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(iUnit)
        Else
            sngpHDoseWeeklyReturning = (m_iVolume / 1000) * 20 * 1.35
            sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
            Dim iUnit As ChemicalUnit
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iUnit, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(iUnit)
        End If

    End Sub

    ''' <summary>
    ''' Has no country parameter. The sanitiser target is forced to 0, yet a full pH-down dose and
    ''' unit are still computed from volume and acid type.
    ''' </summary>
    Private Sub SetTiledNonChlorineOxidiserIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByRef spHUnitsWeeklyReturning As String, ByVal bSpa As Boolean)
        ' all non chlorine oxidisers
        ' Change the Target Free Chlorine to 0
        ' Change the pH down dose to 20mls per 1000 litres (dry).
        ' Change the pH down dose to 27mls per 1000 litres (liquid).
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
            If m_objPool.Indoor = False Then
                sngStabiliserIdealReturning = 50
            End If
        End If

        ' Assigned after the spa/pool block, so every spa and pool gets a sanitiser target of 0.
        sngSanitiserIdealReturning = 0

        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If

        ' At 45000 litres, liquid acid gives 900. Dry acid gives 45 × 27 = 1215, which is cut to
        ' 1210.
        If m_objPool.AcidType = PoolAcidType.LiquidAcid Then
            sngpHDoseWeeklyReturning = (m_iVolume / 1000) * 20
            sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
            Dim iUnit As ChemicalUnit
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iUnit, ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(iUnit)
        Else
            sngpHDoseWeeklyReturning = (m_iVolume / 1000) * 20 * 1.35
            sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
            Dim iUnit As ChemicalUnit
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iUnit, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(iUnit)
        End If

    End Sub

    ''' <summary>
    ''' The sanitiser target of 2 and stabiliser of 0 match sandstone lithium. Only the alkalinity
    ''' differs, at 150.
    ''' </summary>
    Private Sub SetTiledLithiumIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single)
        ' lithium
        ' Change the Target Free Chlorine to 2mg/L
        ' Change the Target Total Alkalinity to 150mg/L
        ' Change the Target Calcium to 250mg/L
        ' Change the Target Stabiliser to 0mg/L (outdoor)

        sngpHIdealReturning = 7.4
        sngSanitiserIdealReturning = 2
        sngAlkalinityIdealReturning = 150
        sngCalciumIdealReturning = 250
        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If
        ' Stabiliser ends at 0 indoors and outdoors, because the outdoor branch repeats the same
        ' value.
        sngStabiliserIdealReturning = 0
        If m_objPool.Indoor = False Then
            sngStabiliserIdealReturning = 0
        End If

        sngpHDoseWeeklyReturning = 0

    End Sub

    ''' <summary>
    ''' Spas get alkalinity 100 and calcium 100. Pools get 150 and 250. Everything else is shared.
    ''' </summary>
    Private Sub SetTiledOzoneIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByVal bSpa As Boolean)
        ' ozone'
        '  Change the Target Free Chlorine to 1mg/L
        '  Change the Target Total Alkalinity to 150mg/L
        '  Change the Target Calcium to 250mg/L
        ' Change the Target Stabiliser to 0mg/L (outdoor)

        If bSpa Then
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 100
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0
        Else
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 150
            sngCalciumIdealReturning = 250

            ' Stabiliser is 0 for every case, because the outdoor branch does not change the
            ' value.
            sngStabiliserIdealReturning = 0
            If m_objPool.Indoor = False Then
                sngStabiliserIdealReturning = 0
            End If
        End If

        ' A sanitiser target of 1 applies to spa and pool, with no country lookup.
        sngSanitiserIdealReturning = 1

        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If

        sngpHDoseWeeklyReturning = 0

    End Sub

    ''' <summary>
    ''' Identical in result to the tiled ozone setter for a pool. Having no spa flag, it gives spas
    ''' those same pool values.
    ''' </summary>
    Private Sub SetTiledPeroxideIdeals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single)
        ' peroxide
        ' Change the Target Free Chlorine to 1mg/L
        ' Change the Target Total Alkalinity to 150mg/L
        ' Change the Target Calcium to 250mg/L
        ' Change the Target Stabiliser to 0mg/L (outdoor)

        sngpHIdealReturning = 7.4
        sngSanitiserIdealReturning = 1
        sngAlkalinityIdealReturning = 150
        sngCalciumIdealReturning = 250
        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If
        ' Stabiliser is 0 whether the pool is indoor or outdoor.
        sngStabiliserIdealReturning = 0
        If m_objPool.Indoor = False Then
            sngStabiliserIdealReturning = 0
        End If

        sngpHDoseWeeklyReturning = 0

    End Sub

    ''' <summary>
    ''' An outdoor pool gets stabiliser 50 here, while tiled ozone and peroxide give 0 for the same
    ''' pool.
    ''' </summary>
    Private Sub SetTiledNature2Ideals(ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByVal bSpa As Boolean)
        ' nature 2 (natural mineral)
        'Change the Target Free Chlorine to 1mg/L
        '     Change the Target Total Alkalinity to 150mg/L
        '     Change the Target Calcium to 250mg/L

        If bSpa Then
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 100
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0
        Else
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 150
            sngCalciumIdealReturning = 250

            sngStabiliserIdealReturning = 0
            If m_objPool.Indoor = False Then
                ' Only a non-spa outdoor pool reaches 50. Indoor pools and all spas keep 0.
                sngStabiliserIdealReturning = 50
            End If
        End If

        sngSanitiserIdealReturning = 1

        If sngSaltIdeal > 0 Then
            ' Salt lowers a pool's calcium to 200 and raises a spa's to 200.
            sngCalciumIdealReturning = 200
        End If

        ' The dose is zero, and m_iVolume and AcidType are not read in this setter.
        sngpHDoseWeeklyReturning = 0

    End Sub

#End Region


End Class
