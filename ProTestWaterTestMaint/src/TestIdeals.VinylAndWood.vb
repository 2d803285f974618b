' Supplies fixed target water readings for vinyl and wooden pools, with one private routine per
' sanitiser type. Each routine writes its pH, sanitiser, alkalinity, calcium and stabiliser
' targets and a weekly pH dose into ByRef parameters supplied by the caller. Every routine follows
' the same order: a spa or pool split, then the pool's Indoor flag for stabiliser, then a
' sanitiser value (constant or chosen by country group), and finally a positive salt ideal
' overriding calcium. The chlorine and oxidiser routines also turn m_iVolume into a weekly pH dose
' and unit abbreviation using m_objPool.AcidType and m_iUnitMeasureType, so those class fields
' must be set before any of them is called.
Imports ProTestBusinessDataLayer

Partial Public Class TestIdeals

#Region " Vinyl "

    ''' <summary>
    ''' Bromine on vinyl gives pH 7.8 for both spa and pool, and the sanitiser target is always 5.
    ''' Calcium is 100 for a spa and 200 for a pool, or 150 whenever the salt ideal is positive.
    ''' There is no unit-string parameter, and the weekly pH dose is always 0.
    ''' </summary>
    Private Sub SetVinylBromineIdeals(ByVal sngSaltIdeal As Single, _
                                              ByRef sngpHIdealReturning As Single, _
                                              ByRef sngSanitiserIdealReturning As Single, _
                                              ByRef sngAlkalinityIdealReturning As Single, _
                                              ByRef sngCalciumIdealReturning As Single, _
                                              ByRef sngStabiliserIdealReturning As Single, _
                                              ByRef sngpHDoseWeeklyReturning As Single, _
                                              ByVal bSpa As Boolean)

        ' The spa path never reads m_objPool, so stabiliser stays 0 for a spa whatever Indoor
        ' holds. Only a non-spa outdoor pool gets 50.
        If bSpa Then
            sngpHIdealReturning = 7.8
            sngAlkalinityIdealReturning = 150
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0
        Else
            sngpHIdealReturning = 7.8
            sngAlkalinityIdealReturning = 150
            sngCalciumIdealReturning = 200
            sngStabiliserIdealReturning = 0
            ' m_objPool is dereferenced only on the pool path, so it must be non-Nothing whenever
            ' bSpa is False or a NullReferenceException follows.
            If m_objPool.Indoor = False Then
                sngStabiliserIdealReturning = 50
            End If
        End If
        ' This is set after the spa/pool split, so spa and pool share the same sanitiser target.
        sngSanitiserIdealReturning = 5

        ' This runs after the split, so it replaces both branch values: a spa with any positive
        ' salt ideal gets calcium 150 rather than 100, and a pool gets 150 rather than 200. A zero
        ' or negative salt ideal leaves the branch value in place.
        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 150
        End If

        ' No acid dose is worked out for bromine, so the caller always receives 0 here.
        sngpHDoseWeeklyReturning = 0

    End Sub

    ''' <summary>
    ''' Dry chlorine on vinyl: pH 7.4, alkalinity 100 for a spa and 150 for a pool, and calcium 100
    ''' or 250, lowered or raised to 200 by a positive salt ideal. It also computes a weekly pH dose
    ''' sized from m_iVolume and returns its unit abbreviation in spHUnitsWeeklyReturning.
    ''' </summary>
    Private Sub SetVinylDryChlorineIdeals(ByVal iCountryGroup As Integer, _
                                                  ByVal sngSaltIdeal As Single, _
                                                  ByRef sngpHIdealReturning As Single, _
                                                  ByRef sngSanitiserIdealReturning As Single, _
                                                  ByRef sngAlkalinityIdealReturning As Single, _
                                                  ByRef sngCalciumIdealReturning As Single, _
                                                  ByRef sngStabiliserIdealReturning As Single, _
                                                  ByRef sngpHDoseWeeklyReturning As Single, _
                                                  ByRef spHUnitsWeeklyReturning As String, _
                                                  ByVal bSpa As Boolean)

        ' A spa gets the lower alkalinity and calcium targets and never a stabiliser, whatever the
        ' pool's Indoor flag.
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
            ' An outdoor non-spa pool gets stabiliser 50; an indoor one keeps the 0 set just
            ' above.
            If m_objPool.Indoor = False Then
                sngStabiliserIdealReturning = 50
            End If
        End If

        ' There is no Case Else, so for any group other than these two the sanitiser parameter
        ' keeps whatever value the caller passed in.
        Select Case iCountryGroup
            Case CountryList.AustraliaCountryGroup
                sngSanitiserIdealReturning = 3
            Case CountryList.OtherCountriesGroup
                sngSanitiserIdealReturning = 1.5
        End Select


        ' A salt pool's calcium becomes 200 in every case: raised from the spa's 100 or lowered
        ' from the pool's 250, because this comes after the split.
        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If

        ' This declaration is shared by both acid branches, which each set it before use.
        Dim iUnitsType As ChemicalUnit

        ' Dry acid uses the base dose; any other acid type goes to the liquid branch, which scales
        ' the same base by 1.35.
        If m_objPool.AcidType = PoolAcidType.DryAcid Then
            ' The base is 20 per 1000 of m_iVolume. For example, a volume of 52300 gives 52.3 * 20
            ' = 1046.
            sngpHDoseWeeklyReturning = ((m_iVolume / 1000) * 20)
            ' CLng rounds to the nearest whole number (banker's rounding at .5), then integer
            ' division and multiplication drop the last digit, so 1046 becomes 104 * 10 = 1040.
            ' Any volume giving a base under 5 ends up as a dose of 0.
            sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
            ' The abbreviation below is built from whatever iUnitsType holds after the conversion
            ' call, so it starts from 0 each time.
            iUnitsType = 0

            ' The dose is passed with the Dry flag, the user's unit measure type and True. The
            ' caller's unit label is then read from iUnitsType on the next line.
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iUnitsType, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
            ' The abbreviation string is derived only from iUnitsType, so the dose value and its
            ' label always come from the same conversion call.
            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(iUnitsType)
        Else
            ' For liquid acid the base is scaled by 1.35. A volume of 52300 gives 1046 * 1.35 =
            ' 1412.1.
            sngpHDoseWeeklyReturning = ((m_iVolume / 1000) * 20) * 1.35
            ' This uses the same rounding as the dry branch: 1412.1 rounds to 1412, and integer
            ' division by 10 gives 141, so the dose is 1410.
            sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
            iUnitsType = 0
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iUnitsType, ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(iUnitsType)
        End If

    End Sub

    ''' <summary>
    ''' Stabilised dry chlorine on vinyl produces the same outputs as SetVinylDryChlorineIdeals for
    ''' every input. The two bodies are separate copies, so a change made to one does not reach the
    ''' other.
    ''' </summary>
    Private Sub SetVinylStabilisedDryChlorineIdeals(ByVal iCountryGroup As Integer, _
                                                            ByVal sngSaltIdeal As Single, _
                                                            ByRef sngpHIdealReturning As Single, _
                                                            ByRef sngSanitiserIdealReturning As Single, _
                                                            ByRef sngAlkalinityIdealReturning As Single, _
                                                            ByRef sngCalciumIdealReturning As Single, _
                                                            ByRef sngStabiliserIdealReturning As Single, _
                                                            ByRef sngpHDoseWeeklyReturning As Single, _
                                                            ByRef spHUnitsWeeklyReturning As String, _
                                                            ByVal bSpa As Boolean)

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
                sngStabiliserIdealReturning = 50
            End If
        End If

        ' Only the two listed country groups set a sanitiser value; an unmatched group leaves the
        ' caller's incoming value untouched.
        Select Case iCountryGroup
            Case CountryList.AustraliaCountryGroup
                sngSanitiserIdealReturning = 3
            Case CountryList.OtherCountriesGroup
                sngSanitiserIdealReturning = 1.5
        End Select


        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If

        Dim iUnitsType As ChemicalUnit

        ' Same two-branch dose calculation as dry chlorine: 20 per 1000 of m_iVolume, times 1.35
        ' when the acid is not dry, then rounded down to a multiple of 10.
        If m_objPool.AcidType = PoolAcidType.DryAcid Then
            sngpHDoseWeeklyReturning = ((m_iVolume / 1000) * 20)
            sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
            iUnitsType = 0
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iUnitsType, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(iUnitsType)
        Else
            ' For example, a volume of 30000 gives 600 * 1.35 = 810, and 810 stays 810 after the
            ' rounding step.
            sngpHDoseWeeklyReturning = ((m_iVolume / 1000) * 20) * 1.35
            sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
            iUnitsType = 0
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iUnitsType, ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(iUnitsType)
        End If

    End Sub

    ''' <summary>
    ''' Ionisation on vinyl has no spa parameter, so it returns pool targets for every call. The
    ''' values are pH 7.4, sanitiser 1, alkalinity 150 and calcium 250 (200 with salt), and no
    ''' weekly pH dose is computed.
    ''' </summary>
    Private Sub SetVinylIonisationIdeals(ByVal sngSaltIdeal As Single, _
                                                      ByRef sngpHIdealReturning As Single, _
                                                      ByRef sngSanitiserIdealReturning As Single, _
                                                      ByRef sngAlkalinityIdealReturning As Single, _
                                                      ByRef sngCalciumIdealReturning As Single, _
                                                      ByRef sngStabiliserIdealReturning As Single, _
                                                      ByRef sngpHDoseWeeklyReturning As Single)

        sngpHIdealReturning = 7.4
        sngSanitiserIdealReturning = 1
        sngAlkalinityIdealReturning = 150
        sngCalciumIdealReturning = 250
        ' Any positive salt ideal replaces 250 with 200; zero or less keeps 250.
        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If

        sngStabiliserIdealReturning = 0
        ' Because there is no spa branch here, m_objPool is always read and must be non-Nothing on
        ' every call.
        If m_objPool.Indoor = False Then
            sngStabiliserIdealReturning = 50
        End If
        ' The caller always receives 0 here, and no unit string is produced.
        sngpHDoseWeeklyReturning = 0

    End Sub

    ''' <summary>
    ''' Liquid chlorine on vinyl sets the same targets and weekly pH dose as the dry chlorine
    ''' routine for every input, including the country-group choice of 3 or 1.5 for the sanitiser.
    ''' </summary>
    Private Sub SetVinylLiquidChlorineIdeals(ByVal iCountryGroup As Integer, _
                                                     ByVal sngSaltIdeal As Single, _
                                                     ByRef sngpHIdealReturning As Single, _
                                                     ByRef sngSanitiserIdealReturning As Single, _
                                                     ByRef sngAlkalinityIdealReturning As Single, _
                                                     ByRef sngCalciumIdealReturning As Single, _
                                                     ByRef sngStabiliserIdealReturning As Single, _
                                                    ByRef sngpHDoseWeeklyReturning As Single, _
                                                    ByRef spHUnitsWeeklyReturning As String, _
                                                    ByVal bSpa As Boolean)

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
                sngStabiliserIdealReturning = 50
            End If
        End If

        ' As in the other chlorine routines, an unmatched country group leaves the incoming
        ' sanitiser value as the caller supplied it.
        Select Case iCountryGroup
            Case CountryList.AustraliaCountryGroup
                sngSanitiserIdealReturning = 3
            Case CountryList.OtherCountriesGroup
                sngSanitiserIdealReturning = 1.5
        End Select

        ' This comes after the spa split, so a salt spa ends with calcium 200, not 100.
        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If

        Dim iUnitsType As ChemicalUnit

        ' Dose is 20 per 1000 of m_iVolume for dry acid. For example, a volume of 10000 gives 200,
        ' which stays 200 after rounding.
        If m_objPool.AcidType = PoolAcidType.DryAcid Then
            sngpHDoseWeeklyReturning = ((m_iVolume / 1000) * 20)
            sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
            iUnitsType = 0
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iUnitsType, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(iUnitsType)
        Else
            ' With non-dry acid and a volume of 10000, the value is 200 * 1.35 = 270, a multiple
            ' of 10 that is unchanged by rounding.
            sngpHDoseWeeklyReturning = ((m_iVolume / 1000) * 20) * 1.35
            sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
            iUnitsType = 0
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iUnitsType, ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(iUnitsType)
        End If

    End Sub

    ''' <summary>
    ''' Non-chlorine oxidiser on vinyl takes no country group and always returns sanitiser 0. It
    ''' shares the chlorine routines' spa/pool split, salt override and volume-based weekly pH dose.
    ''' </summary>
    Private Sub SetVinylNonChlorineOxidiserIdeals(ByVal sngSaltIdeal As Single, _
                                           ByRef sngpHIdealReturning As Single, _
                                           ByRef sngSanitiserIdealReturning As Single, _
                                           ByRef sngAlkalinityIdealReturning As Single, _
                                           ByRef sngCalciumIdealReturning As Single, _
                                           ByRef sngStabiliserIdealReturning As Single, _
                                           ByRef sngpHDoseWeeklyReturning As Single, _
                                           ByRef spHUnitsWeeklyReturning As String, _
                                           ByVal bSpa As Boolean)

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
                sngStabiliserIdealReturning = 50
            End If
        End If

        ' This is a fixed 0 assigned after the split, so it is the same for spa and pool and
        ' overwrites any incoming value.
        sngSanitiserIdealReturning = 0

        ' A positive salt ideal gives calcium 200 for both spa and pool.
        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If

        Dim iUnitsType As ChemicalUnit

        ' The dose follows the same rule as the chlorine routines, so the oxidiser and chlorine
        ' types give equal doses for equal volumes and acid types.
        If m_objPool.AcidType = PoolAcidType.DryAcid Then
            sngpHDoseWeeklyReturning = ((m_iVolume / 1000) * 20)
            sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
            iUnitsType = 0
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iUnitsType, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(iUnitsType)
        Else
            ' The liquid branch scales the base by 1.35. For example, 45000 gives 900 * 1.35 =
            ' 1215, which rounds down to 1210.
            sngpHDoseWeeklyReturning = ((m_iVolume / 1000) * 20) * 1.35
            sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
            iUnitsType = 0
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iUnitsType, ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(iUnitsType)
        End If

    End Sub

    ''' <summary>
    ''' Lithium on vinyl has no spa parameter. It returns pH 7.4, sanitiser 2, alkalinity 150 and
    ''' calcium 250 (200 with salt), with no weekly pH dose.
    ''' </summary>
    Private Sub SetVinylLithiumIdeals(ByVal sngSaltIdeal As Single, _
                                              ByRef sngpHIdealReturning As Single, _
                                              ByRef sngSanitiserIdealReturning As Single, _
                                              ByRef sngAlkalinityIdealReturning As Single, _
                                              ByRef sngCalciumIdealReturning As Single, _
                                              ByRef sngStabiliserIdealReturning As Single, _
                                              ByRef sngpHDoseWeeklyReturning As Single)

        sngpHIdealReturning = 7.4
        sngSanitiserIdealReturning = 2
        sngAlkalinityIdealReturning = 150
        sngCalciumIdealReturning = 250
        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If

        ' Both assignments here are 0, so stabiliser ends at 0 whether the pool is indoor or
        ' outdoor. m_objPool is still read and must be non-Nothing.
        sngStabiliserIdealReturning = 0
        If m_objPool.Indoor = False Then
            sngStabiliserIdealReturning = 0
        End If
        ' The caller always receives 0 here, and no unit string is produced.
        sngpHDoseWeeklyReturning = 0

    End Sub

    ''' <summary>
    ''' Ozone on vinyl uses the spa/pool split with a fixed sanitiser of 1 and computes no weekly pH
    ''' dose.
    ''' </summary>
    Private Sub SetVinylOzoneIdeals(ByVal sngSaltIdeal As Single, _
                                  ByRef sngpHIdealReturning As Single, _
                                  ByRef sngSanitiserIdealReturning As Single, _
                                  ByRef sngAlkalinityIdealReturning As Single, _
                                  ByRef sngCalciumIdealReturning As Single, _
                                  ByRef sngStabiliserIdealReturning As Single, _
                                  ByRef sngpHDoseWeeklyReturning As Single, _
                                  ByVal bSpa As Boolean)

        ' A spa gets alkalinity and calcium 100; a pool gets 150 and 250.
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
            ' This assigns 0 again, so stabiliser is 0 in every ozone case, including outdoor
            ' pools.
            If m_objPool.Indoor = False Then
                sngStabiliserIdealReturning = 0
            End If
        End If

        ' This is assigned after the split, so spa and pool both get 1.
        sngSanitiserIdealReturning = 1

        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If

        sngpHDoseWeeklyReturning = 0

    End Sub

    ''' <summary>
    ''' Peroxide on vinyl has no spa parameter and returns pH 7.4, sanitiser 1, alkalinity 150 and
    ''' calcium 250 (200 with salt).
    ''' </summary>
    Private Sub SetVinylPeroxideIdeals(ByVal sngSaltIdeal As Single, _
                                              ByRef sngpHIdealReturning As Single, _
                                              ByRef sngSanitiserIdealReturning As Single, _
                                              ByRef sngAlkalinityIdealReturning As Single, _
                                              ByRef sngCalciumIdealReturning As Single, _
                                              ByRef sngStabiliserIdealReturning As Single, _
                                              ByRef sngpHDoseWeeklyReturning As Single)

        sngpHIdealReturning = 7.4
        sngSanitiserIdealReturning = 1
        sngAlkalinityIdealReturning = 150
        sngCalciumIdealReturning = 250
        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If

        ' Both paths leave stabiliser at 0. m_objPool is still read, so it must be non-Nothing.
        sngStabiliserIdealReturning = 0
        If m_objPool.Indoor = False Then
            sngStabiliserIdealReturning = 0
        End If
        sngpHDoseWeeklyReturning = 0

    End Sub

    ''' <summary>
    ''' Nature2 on vinyl matches the ozone values except for stabiliser, which is 50 for an outdoor
    ''' non-spa pool.
    ''' </summary>
    Private Sub SetVinylNature2Ideals(ByVal sngSaltIdeal As Single, _
                                      ByRef sngpHIdealReturning As Single, _
                                      ByRef sngSanitiserIdealReturning As Single, _
                                      ByRef sngAlkalinityIdealReturning As Single, _
                                      ByRef sngCalciumIdealReturning As Single, _
                                      ByRef sngStabiliserIdealReturning As Single, _
                                      ByRef sngpHDoseWeeklyReturning As Single, _
                                      ByVal bSpa As Boolean)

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
            ' Only the pool path reads m_objPool, so a spa call works even when m_objPool is
            ' Nothing.
            If m_objPool.Indoor = False Then
                sngStabiliserIdealReturning = 50
            End If
        End If

        ' This is set after the split and applies to both spa and pool.
        sngSanitiserIdealReturning = 1

        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If

        sngpHDoseWeeklyReturning = 0

    End Sub

#End Region

#Region " Wooden "

    ''' <summary>
    ''' Bromine on wood gives the same outputs as SetVinylBromineIdeals for every input: pH 7.8,
    ''' sanitiser 5, calcium 100 or 200 (150 with salt), and a weekly dose of 0.
    ''' </summary>
    Private Sub SetWoodBromineIdeals(ByVal sngSaltIdeal As Single, _
                                             ByRef sngpHIdealReturning As Single, _
                                             ByRef sngSanitiserIdealReturning As Single, _
                                             ByRef sngAlkalinityIdealReturning As Single, _
                                             ByRef sngCalciumIdealReturning As Single, _
                                             ByRef sngStabiliserIdealReturning As Single, _
                                             ByRef sngpHDoseWeeklyReturning As Single, _
                                             ByVal bSpa As Boolean)

        If bSpa Then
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

        sngSanitiserIdealReturning = 5

        ' Bromine uses 150 as its salt calcium value, while the other sanitiser types here use
        ' 200. This override replaces the spa's 100 as well.
        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 150
        End If
        sngpHDoseWeeklyReturning = 0

    End Sub

    ''' <summary>
    ''' Dry chlorine on wood matches the vinyl version except that a non-spa pool's alkalinity
    ''' target is 120 instead of 150. Spa values, country-group sanitiser, salt override and weekly
    ''' pH dose are the same.
    ''' </summary>
    Private Sub SetWoodDryChlorineIdeals(ByVal iCountryGroup As Integer, _
                                                ByVal sngSaltIdeal As Single, _
                                                ByRef sngpHIdealReturning As Single, _
                                                ByRef sngSanitiserIdealReturning As Single, _
                                                ByRef sngAlkalinityIdealReturning As Single, _
                                                ByRef sngCalciumIdealReturning As Single, _
                                                ByRef sngStabiliserIdealReturning As Single, _
                                                ByRef sngpHDoseWeeklyReturning As Single, _
                                                ByRef spHUnitsWeeklyReturning As String, _
                                                ByVal bSpa As Boolean)

        If bSpa Then
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 100
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0
        Else
            sngpHIdealReturning = 7.4
            ' Wooden pools use 120 here; the spa alkalinity of 100 is unchanged.
            sngAlkalinityIdealReturning = 120
            sngCalciumIdealReturning = 250
            sngStabiliserIdealReturning = 0
            If m_objPool.Indoor = False Then
                sngStabiliserIdealReturning = 50
            End If
        End If

        ' Australia gives 3 and the other-countries group gives 1.5. Any other group leaves the
        ' caller's value in the sanitiser parameter.
        Select Case iCountryGroup
            Case CountryList.AustraliaCountryGroup
                sngSanitiserIdealReturning = 3
            Case CountryList.OtherCountriesGroup
                sngSanitiserIdealReturning = 1.5
        End Select

        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If

        Dim iUnitsType As ChemicalUnit

        ' For example, a volume of 52300 gives a dry dose of 1046 rounded to 1040, or a liquid
        ' dose of 1412.1 rounded to 1410.
        If m_objPool.AcidType = PoolAcidType.DryAcid Then
            sngpHDoseWeeklyReturning = ((m_iVolume / 1000) * 20)
            sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
            iUnitsType = 0
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iUnitsType, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(iUnitsType)
        Else
            sngpHDoseWeeklyReturning = ((m_iVolume / 1000) * 20) * 1.35
            sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
            iUnitsType = 0
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iUnitsType, ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(iUnitsType)
        End If

    End Sub

    ''' <summary>
    ''' Stabilised dry chlorine on wood produces the same outputs as SetWoodDryChlorineIdeals for
    ''' every input, including the pool alkalinity of 120.
    ''' </summary>
    Private Sub SetWoodStabilisedDryChlorineIdeals(ByVal iCountryGroup As Integer, _
                                                        ByVal sngSaltIdeal As Single, _
                                                        ByRef sngpHIdealReturning As Single, _
                                                        ByRef sngSanitiserIdealReturning As Single, _
                                                        ByRef sngAlkalinityIdealReturning As Single, _
                                                        ByRef sngCalciumIdealReturning As Single, _
                                                        ByRef sngStabiliserIdealReturning As Single, _
                                                        ByRef sngpHDoseWeeklyReturning As Single, _
                                                        ByRef spHUnitsWeeklyReturning As String, _
                                                        ByVal bSpa As Boolean)

        If bSpa Then
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 100
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0
        Else
            sngpHIdealReturning = 7.4
            ' This uses the wood alkalinity value of 120 rather than the vinyl value of 150.
            sngAlkalinityIdealReturning = 120
            sngCalciumIdealReturning = 250
            sngStabiliserIdealReturning = 0
            If m_objPool.Indoor = False Then
                sngStabiliserIdealReturning = 50
            End If
        End If

        ' There is no Case Else, so an unmatched group leaves the incoming sanitiser value in
        ' place.
        Select Case iCountryGroup
            Case CountryList.AustraliaCountryGroup
                sngSanitiserIdealReturning = 3
            Case CountryList.OtherCountriesGroup
                sngSanitiserIdealReturning = 1.5
        End Select


        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If

        Dim iUnitsType As ChemicalUnit

        If m_objPool.AcidType = PoolAcidType.DryAcid Then
            sngpHDoseWeeklyReturning = ((m_iVolume / 1000) * 20)
            sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
            iUnitsType = 0
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iUnitsType, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(iUnitsType)
        Else
            ' Non-dry acid scales the base by 1.35 before the CLng rounding and truncation to a
            ' multiple of 10. For example, 20000 gives 400 * 1.35 = 540.
            sngpHDoseWeeklyReturning = ((m_iVolume / 1000) * 20) * 1.35
            sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
            iUnitsType = 0
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iUnitsType, ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(iUnitsType)
        End If

    End Sub

    ''' <summary>
    ''' Ionisation on wood has no spa parameter. It matches the vinyl version except that alkalinity
    ''' is 120, and stabiliser is 50 for an outdoor pool.
    ''' </summary>
    Private Sub SetWoodIonisationIdeals(ByVal sngSaltIdeal As Single, _
                                            ByRef sngpHIdealReturning As Single, _
                                            ByRef sngSanitiserIdealReturning As Single, _
                                            ByRef sngAlkalinityIdealReturning As Single, _
                                            ByRef sngCalciumIdealReturning As Single, _
                                            ByRef sngStabiliserIdealReturning As Single, _
                                            ByRef sngpHDoseWeeklyReturning As Single)

        sngpHIdealReturning = 7.4
        sngSanitiserIdealReturning = 1
        ' This is the wooden-pool alkalinity; the vinyl ionisation routine uses 150.
        sngAlkalinityIdealReturning = 120
        sngCalciumIdealReturning = 250
        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If


        sngStabiliserIdealReturning = 0
        ' m_objPool is always read here, so it must be non-Nothing on every call.
        If m_objPool.Indoor = False Then
            sngStabiliserIdealReturning = 50
        End If
        sngpHDoseWeeklyReturning = 0

    End Sub

    ''' <summary>
    ''' Liquid chlorine on wood sets the same targets and dose as the wood dry chlorine routine,
    ''' including alkalinity 120 for a pool and 100 for a spa.
    ''' </summary>
    Private Sub SetWoodLiquidChlorineIdeals(ByVal iCountryGroup As Integer, _
                                                    ByVal sngSaltIdeal As Single, _
                                                    ByRef sngpHIdealReturning As Single, _
                                                    ByRef sngSanitiserIdealReturning As Single, _
                                                    ByRef sngAlkalinityIdealReturning As Single, _
                                                    ByRef sngCalciumIdealReturning As Single, _
                                                    ByRef sngStabiliserIdealReturning As Single, _
                                                    ByRef sngpHDoseWeeklyReturning As Single, _
                                                    ByRef spHUnitsWeeklyReturning As String, _
                                                    ByVal bSpa As Boolean)

        If bSpa Then
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 100
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0
        Else
            sngpHIdealReturning = 7.4
            ' The pool alkalinity of 120 is the only value that differs from the vinyl liquid
            ' chlorine routine.
            sngAlkalinityIdealReturning = 120
            sngCalciumIdealReturning = 250
            sngStabiliserIdealReturning = 0
            If m_objPool.Indoor = False Then
                sngStabiliserIdealReturning = 50
            End If
        End If

        ' Only these two country groups write the sanitiser value; any other group leaves the
        ' caller's value unchanged.
        Select Case iCountryGroup
            Case CountryList.AustraliaCountryGroup
                sngSanitiserIdealReturning = 3
            Case CountryList.OtherCountriesGroup
                sngSanitiserIdealReturning = 1.5
        End Select

        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If

        Dim iUnitsType As ChemicalUnit

        If m_objPool.AcidType = PoolAcidType.DryAcid Then
            sngpHDoseWeeklyReturning = ((m_iVolume / 1000) * 20)
            sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
            iUnitsType = 0
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iUnitsType, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(iUnitsType)
        Else
            ' For example, a volume of 8000 gives 160 * 1.35 = 216, which CLng keeps as 216 and
            ' the truncation turns into 210.
            sngpHDoseWeeklyReturning = ((m_iVolume / 1000) * 20) * 1.35
            sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
            iUnitsType = 0
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iUnitsType, ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(iUnitsType)
        End If

    End Sub

    ''' <summary>
    ''' Non-chlorine oxidiser on wood takes no country group, always returns sanitiser 0, and
    ''' differs from the vinyl version only in the pool alkalinity of 120.
    ''' </summary>
    Private Sub SetWoodNonChlorineOxidiserIdeals(ByVal sngSaltIdeal As Single, _
                                         ByRef sngpHIdealReturning As Single, _
                                         ByRef sngSanitiserIdealReturning As Single, _
                                         ByRef sngAlkalinityIdealReturning As Single, _
                                         ByRef sngCalciumIdealReturning As Single, _
                                         ByRef sngStabiliserIdealReturning As Single, _
                                         ByRef sngpHDoseWeeklyReturning As Single, _
                                         ByRef spHUnitsWeeklyReturning As String, _
                                         ByVal bSpa As Boolean)

        If bSpa Then
            sngpHIdealReturning = 7.4
            sngAlkalinityIdealReturning = 100
            sngCalciumIdealReturning = 100
            sngStabiliserIdealReturning = 0
        Else
            sngpHIdealReturning = 7.4
            ' Wood pool alkalinity is 120; a spa keeps 100.
            sngAlkalinityIdealReturning = 120
            sngCalciumIdealReturning = 250
            sngStabiliserIdealReturning = 0
            If m_objPool.Indoor = False Then
                sngStabiliserIdealReturning = 50
            End If
        End If

        ' This fixed 0 applies to spa and pool alike and replaces any value the caller passed in.
        sngSanitiserIdealReturning = 0

        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If

        Dim iUnitsType As ChemicalUnit

        ' The dose rule is shared with the chlorine routines. For example, a volume of 450 gives a
        ' base of 9, which rounds to 9 and then truncates to 0.
        If m_objPool.AcidType = PoolAcidType.DryAcid Then
            sngpHDoseWeeklyReturning = ((m_iVolume / 1000) * 20)
            sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
            iUnitsType = 0
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iUnitsType, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(iUnitsType)
        Else
            sngpHDoseWeeklyReturning = ((m_iVolume / 1000) * 20) * 1.35
            sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
            iUnitsType = 0
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iUnitsType, ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
            spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(iUnitsType)
        End If

    End Sub

    ''' <summary>
    ''' Lithium on wood has no spa parameter. It returns pH 7.4, sanitiser 2, alkalinity 120 and
    ''' calcium 250 (200 with salt), with no weekly pH dose.
    ''' </summary>
    Private Sub SetWoodLithiumIdeals(ByVal sngSaltIdeal As Single, _
                                              ByRef sngpHIdealReturning As Single, _
                                              ByRef sngSanitiserIdealReturning As Single, _
                                              ByRef sngAlkalinityIdealReturning As Single, _
                                              ByRef sngCalciumIdealReturning As Single, _
                                              ByRef sngStabiliserIdealReturning As Single, _
                                              ByRef sngpHDoseWeeklyReturning As Single)

        sngpHIdealReturning = 7.4
        sngSanitiserIdealReturning = 2
        ' This differs from the vinyl lithium routine, which uses 150.
        sngAlkalinityIdealReturning = 120
        sngCalciumIdealReturning = 250
        If sngSaltIdeal > 0 Then
            sngCalciumIdealReturning = 200
        End If

        ' Both paths assign 0, so stabiliser is 0 indoors and outdoors, but m_objPool is still
        ' read and must be non-Nothing.
        sngStabiliserIdealReturning = 0
        If m_objPool.Indoor = False Then
            sngStabiliserIdealReturning = 0
        End If
        ' The caller always receives 0 here, and no unit string is produced.
        sngpHDoseWeeklyReturning = 0

    End Sub

#End Region

End Class
