' Sets the target water-chemistry values (pH, sanitiser, alkalinity, calcium, stabiliser) and a
' weekly pH dose for each combination of surface finish and sanitiser method, handing every result
' back through ByRef parameters. Each method follows the same order: base values chosen by the spa
' flag or fixed, then the sanitiser level, then a calcium override when salt is present, then the
' weekly pH dose. The methods read shared class state: m_objPool for Indoor and AcidType,
' m_iVolume for the dose size, and m_iUnitMeasureType for the display unit. The methods that
' compute a dose also return the unit abbreviation string that goes with it.
#Region " Imports "

Imports ProTestBusinessDataLayer

#End Region

Partial Public Class TestIdeals

#Region " Class Methods "

  ''' <summary>
  ''' Uses fixed values with no spa flag, so a spa and a pool get the same result. The only input
  ''' that changes anything is sngSaltIdeal, which moves calcium from 250 to 200. The stabiliser and
  ''' the weekly pH dose come out as 0 whether the pool is indoor or outdoor.
  ''' </summary>
  Private Sub SetMarbledPeroxideIdeals(ByVal sngSaltIdeal As Single, _
                                       ByRef sngpHIdealReturning As Single, _
                                       ByRef sngSanitiserIdealReturning As Single, _
                                       ByRef sngAlkalinityIdealReturning As Single, _
                                       ByRef sngCalciumIdealReturning As Single, _
                                       ByRef sngStabiliserIdealReturning As Single, _
                                       ByRef sngpHDoseWeeklyReturning As Single)
    sngpHIdealReturning = 7.4
    sngSanitiserIdealReturning = 1
    sngAlkalinityIdealReturning = 120
    sngCalciumIdealReturning = 250
    ' The test is strictly greater than zero, so a salt ideal of 0, or a negative one, keeps
    ' calcium at 250.
    If (sngSaltIdeal > 0) Then
      '' Then readjust ideals downwards as the salt will raise them
      sngCalciumIdealReturning = 200
    End If
    sngStabiliserIdealReturning = 0
    If (Not (m_objPool.Indoor)) Then
      sngStabiliserIdealReturning = 0
    End If
    ' No acid-type lookup or unit conversion happens here, and this signature has no unit string
    ' to fill, so the caller gets only a zero dose.
    sngpHDoseWeeklyReturning = 0
  End Sub '' SetMarbledPeroxideIdealValues

  ''' <summary>
  ''' The spa flag picks between two value sets before the shared steps run. For example, an outdoor
  ''' pool with a salt ideal of 5 ends at pH 7.4, sanitiser 1, alkalinity 120, calcium 200 and
  ''' stabiliser 50.
  ''' </summary>
  Private Sub SetMarbledNature2Ideals(ByVal sngSaltIdeal As Single, _
                                      ByRef sngpHIdealReturning As Single, _
                                      ByRef sngSanitiserIdealReturning As Single, _
                                      ByRef sngAlkalinityIdealReturning As Single, _
                                      ByRef sngCalciumIdealReturning As Single, _
                                      ByRef sngStabiliserIdealReturning As Single, _
                                      ByRef sngpHDoseWeeklyReturning As Single, _
                                      ByVal bSpa As Boolean)
    ' The spa branch never reads m_objPool.Indoor, so a spa's stabiliser stays 0 indoors or
    ' outdoors.
    If (bSpa = True) Then
      sngpHIdealReturning = 7.4
      sngAlkalinityIdealReturning = 100
      sngCalciumIdealReturning = 100
      sngStabiliserIdealReturning = 0
    Else
      sngpHIdealReturning = 7.4
      sngAlkalinityIdealReturning = 120
      sngCalciumIdealReturning = 250
      sngStabiliserIdealReturning = 0
      ' m_objPool is dereferenced only on the pool path, so that path needs a pool object assigned
      ' before the call. If it is Nothing, this line throws a NullReferenceException.
      If (Not (m_objPool.Indoor)) Then
        sngStabiliserIdealReturning = 50
      End If
    End If
    sngSanitiserIdealReturning = 1
    ' This check runs after the spa/pool split, so it applies to both. A spa with salt ends at
    ' calcium 200, which replaces the spa's 100. A pool with salt goes from 250 to 200.
    If (sngSaltIdeal > 0) Then
      '' Then readjust ideals downwards as the salt will raise them
      sngCalciumIdealReturning = 200
    End If
    sngpHDoseWeeklyReturning = 0
  End Sub '' SetMarbledNature2Ideals

  '' Change to Painted Bromine
  '' replace sngStabiliserIdealReturning = 50 with the code !(m_objPool.Indoor) So no stabilised for indoor painted. 
  Private Sub SetPaintedBromineIdeals(ByVal sngSaltIdeal As Single, _
                                      ByRef sngpHIdealReturning As Single, _
                                      ByRef sngSanitiserIdealReturning As Single, _
                                      ByRef sngAlkalinityIdealReturning As Single, _
                                      ByRef sngCalciumIdealReturning As Single, _
                                      ByRef sngStabiliserIdealReturning As Single, _
                                      ByRef sngpHDoseWeeklyReturning As Single, _
                                      ByVal bSpa As Boolean)

    ' Bromine keeps pH at 7.8 and alkalinity at 150 on both paths. Only calcium (100 for a spa,
    ' 200 for a pool) and the outdoor stabiliser differ between them. The sanitiser target of 5 is
    ' set after the split, so it is the same for both.
    If (bSpa = True) Then
      sngpHIdealReturning = 7.8
      sngAlkalinityIdealReturning = 150
      sngCalciumIdealReturning = 100
      sngStabiliserIdealReturning = 0
    Else
      sngpHIdealReturning = 7.8
      sngAlkalinityIdealReturning = 150
      sngCalciumIdealReturning = 200
      sngStabiliserIdealReturning = 0
      If (Not (m_objPool.Indoor)) Then
        sngStabiliserIdealReturning = 50
      End If
    End If
    sngSanitiserIdealReturning = 5
    ' The salt override sets calcium to 150, not 200. A pool therefore goes from 200 to 150, while
    ' a spa goes from 100 to 150, because this step runs after the spa branch.
    If (sngSaltIdeal > 0) Then
      '' Then readjust ideals downwards as the salt will raise them
      sngCalciumIdealReturning = 150
    End If
    sngpHDoseWeeklyReturning = 0
  End Sub '' SetPaintedBromineIdealValues

  ''' <summary>
  ''' Besides the water values, it computes a weekly pH dose from m_iVolume and a unit abbreviation.
  ''' The dose uses the pool's acid type, and the sanitiser level uses iCountryGroup. This is the
  ''' first method in the file that writes spHUnitsWeeklyReturning.
  ''' </summary>
  Private Sub SetPaintedDryChlorineIdeals(ByVal iCountryGroup As Integer, _
                                          ByVal sngSaltIdeal As Single, _
                                          ByRef sngpHIdealReturning As Single, _
                                          ByRef sngSanitiserIdealReturning As Single, _
                                          ByRef sngAlkalinityIdealReturning As Single, _
                                          ByRef sngCalciumIdealReturning As Single, _
                                          ByRef sngStabiliserIdealReturning As Single, _
                                          ByRef sngpHDoseWeeklyReturning As Single, _
                                          ByRef spHUnitsWeeklyReturning As String, _
                                          ByVal bSpa As Boolean)
    ' Spa values: pH 7.4, alkalinity 100, calcium 100, no stabiliser. The pool path instead uses
    ' alkalinity 150 and calcium 250.
    If (bSpa = True) Then
      sngpHIdealReturning = 7.4
      sngAlkalinityIdealReturning = 100
      sngCalciumIdealReturning = 100
      sngStabiliserIdealReturning = 0
    Else
      sngpHIdealReturning = 7.4
      sngAlkalinityIdealReturning = 150
      sngCalciumIdealReturning = 250
      sngStabiliserIdealReturning = 0
      If (Not (m_objPool.Indoor)) Then
        sngStabiliserIdealReturning = 50
      End If
    End If
    ' There is no Case Else. A country group that matches neither constant leaves
    ' sngSanitiserIdealReturning holding whatever value the caller passed in.
    Select Case iCountryGroup
      Case CountryList.AustraliaCountryGroup
        sngSanitiserIdealReturning = 3
      Case CountryList.OtherCountriesGroup
        sngSanitiserIdealReturning = 1.5
    End Select
    If (sngSaltIdeal > 0) Then
      '' Then readjust ideals downwards as the salt will raise them
      sngCalciumIdealReturning = 200
    End If
    ' Any acid type other than LiquidAcid takes the Else branch, which uses 1.35 times the amount
    ' and is converted as a dry chemical.
    If (m_objPool.AcidType = PoolAcidType.LiquidAcid) Then
      ' The dose is 20 for every 1000 units of m_iVolume. For example, a volume of 52300 gives
      ' 52.3 * 20 = 1046.
      sngpHDoseWeeklyReturning = (m_iVolume / 1000) * 20
      ' CLng rounds to the nearest whole number, then integer division by 10 drops the remainder,
      ' giving a multiple of 10. For example, 1046 becomes 1040, and 666.66 rounds to 667 and then
      ' becomes 660. Very small volumes fall to 0: a volume of 400 gives 8, which becomes 0.
      sngpHDoseWeeklyReturning = (CLng(sngpHDoseWeeklyReturning) \ 10) * 10
      ' eChemicalUnit is declared separately in each branch and is not assigned before the call.
      ' Its value comes only from the conversion call below.
      Dim eChemicalUnit As ProTestBusinessDataLayer.ChemicalUnit
      ' The dose is passed together with the Liquid flag and m_iUnitMeasureType. The Liquid flag
      ' is what separates this path from the Dry call in the Else branch.
      UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, _
                                                                        eChemicalUnit, _
                                                                        ChemicalLiquidOrDry.Liquid, _
                                                                        m_iUnitMeasureType, _
                                                                        True)
      ' The text unit returned to the caller is derived from whatever unit the conversion call
      ' left in eChemicalUnit.
      spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(eChemicalUnit)
    Else
      ' The 1.35 factor is applied before rounding. For example, a volume of 52300 gives 1046 *
      ' 1.35 = 1412.1, which the next line turns into 1410. A volume of 50000 gives exactly 1350.
      sngpHDoseWeeklyReturning = (m_iVolume / 1000) * 20 * 1.35
      sngpHDoseWeeklyReturning = (CLng(sngpHDoseWeeklyReturning) \ 10) * 10
      Dim eChemicalUnit As ProTestBusinessDataLayer.ChemicalUnit
      ' The same conversion is used here with the Dry flag, so the resulting unit can differ from
      ' the liquid path even when the number is the same.
      UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, _
                                                                        eChemicalUnit, _
                                                                        ChemicalLiquidOrDry.Dry, _
                                                                        m_iUnitMeasureType, _
                                                                        True)
      spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(eChemicalUnit)
    End If
  End Sub '' SetPaintedDryChlorineIdealValues

  ''' <summary>
  ''' Produces the same values as SetPaintedDryChlorineIdeals for every input: the same spa and pool
  ''' figures, the same country-group sanitiser levels, the same salt override and the same dose
  ''' formula. A change to one should be checked against the other.
  ''' </summary>
  Private Sub SetPaintedStabilisedDryChlorineIdeals(ByVal iCountryGroup As Integer, _
                                                    ByVal sngSaltIdeal As Single, _
                                                    ByRef sngpHIdealReturning As Single, _
                                                    ByRef sngSanitiserIdealReturning As Single, _
                                                    ByRef sngAlkalinityIdealReturning As Single, _
                                                    ByRef sngCalciumIdealReturning As Single, _
                                                    ByRef sngStabiliserIdealReturning As Single, _
                                                    ByRef sngpHDoseWeeklyReturning As Single, _
                                                    ByRef spHUnitsWeeklyReturning As String, _
                                                    ByVal bSpa As Boolean)
    If (bSpa = True) Then
      sngpHIdealReturning = 7.4
      sngAlkalinityIdealReturning = 100
      sngCalciumIdealReturning = 100
      sngStabiliserIdealReturning = 0
    Else
      sngpHIdealReturning = 7.4
      sngAlkalinityIdealReturning = 150
      sngCalciumIdealReturning = 250
      sngStabiliserIdealReturning = 0
      If (Not (m_objPool.Indoor)) Then
        sngStabiliserIdealReturning = 50
      End If
    End If
    ' Australia gets a sanitiser target of 3 and the other-countries group gets 1.5. Any other
    ' group value leaves the caller's value unchanged.
    Select Case iCountryGroup
      Case CountryList.AustraliaCountryGroup
        sngSanitiserIdealReturning = 3
      Case CountryList.OtherCountriesGroup
        sngSanitiserIdealReturning = 1.5
    End Select
    If (sngSaltIdeal > 0) Then
      '' Then readjust ideals downwards as the salt will raise them
      sngCalciumIdealReturning = 200
    End If
    ' Only LiquidAcid takes the 20-per-1000 path. Every other AcidType value is dosed at 1.35
    ' times that amount and converted as Dry.
    If (m_objPool.AcidType = PoolAcidType.LiquidAcid) Then
      sngpHDoseWeeklyReturning = (m_iVolume / 1000) * 20
      sngpHDoseWeeklyReturning = (CLng(sngpHDoseWeeklyReturning) \ 10) * 10
      Dim eChemicalUnit As ProTestBusinessDataLayer.ChemicalUnit
      UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, _
                                                                        eChemicalUnit, _
                                                                        ChemicalLiquidOrDry.Liquid, _
                                                                        m_iUnitMeasureType, _
                                                                        True)
      spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(eChemicalUnit)
    Else
      ' For example, a volume of 33333 gives 33.333 * 20 * 1.35, which is about 899.99. CLng
      ' rounds this to 900, and integer division by 10 leaves it at 900.
      sngpHDoseWeeklyReturning = (m_iVolume / 1000) * 20 * 1.35
      sngpHDoseWeeklyReturning = (CLng(sngpHDoseWeeklyReturning) \ 10) * 10
      Dim eChemicalUnit As ProTestBusinessDataLayer.ChemicalUnit
      UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, _
                                                                        eChemicalUnit, _
                                                                        ChemicalLiquidOrDry.Dry, _
                                                                        m_iUnitMeasureType, _
                                                                        True)
      spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(eChemicalUnit)
    End If
  End Sub '' SetPaintedStabilisedDryChlorineIdealValues

  ''' <summary>
  ''' There is no spa flag here, so spas and pools share pH 7.4, sanitiser 1, alkalinity 150 and
  ''' calcium 250. Salt lowers calcium to 200.
  ''' </summary>
  Private Sub SetPaintedIonisationIdeals(ByVal sngSaltIdeal As Single, _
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
    If (sngSaltIdeal > 0) Then
      '' Then readjust ideals downwards as the salt will raise them
      sngCalciumIdealReturning = 200
    End If
    sngStabiliserIdealReturning = 0
    ' The stabiliser is reset to 0 first and raised to 50 only for outdoor pools, so an indoor
    ' pool ends at 0.
    If (Not (m_objPool.Indoor)) Then
      sngStabiliserIdealReturning = 50
    End If
    sngpHDoseWeeklyReturning = 0
  End Sub '' SetPaintedIonisationIdealValues

  ''' <summary>
  ''' The structure is the same as the painted dry-chlorine method, but the pool path uses
  ''' alkalinity 120 instead of 150. The spa values, the country-group sanitiser levels and the dose
  ''' formula are identical.
  ''' </summary>
  Private Sub SetPaintedLiquidChlorineIdeals(ByVal iCountryGroup As Integer, _
                                             ByVal sngSaltIdeal As Single, _
                                             ByRef sngpHIdealReturning As Single, _
                                             ByRef sngSanitiserIdealReturning As Single, _
                                             ByRef sngAlkalinityIdealReturning As Single, _
                                             ByRef sngCalciumIdealReturning As Single, _
                                             ByRef sngStabiliserIdealReturning As Single, _
                                             ByRef sngpHDoseWeeklyReturning As Single, _
                                             ByRef spHUnitsWeeklyReturning As String, _
                                             ByVal bSpa As Boolean)
    If (bSpa = True) Then
      sngpHIdealReturning = 7.4
      sngAlkalinityIdealReturning = 100
      sngCalciumIdealReturning = 100
      sngStabiliserIdealReturning = 0
    Else
      sngpHIdealReturning = 7.4
      sngAlkalinityIdealReturning = 120
      sngCalciumIdealReturning = 250
      sngStabiliserIdealReturning = 0
      If (Not (m_objPool.Indoor)) Then
        sngStabiliserIdealReturning = 50
      End If
    End If
    ' Because no other case is handled, callers that pass any group other than these two must set
    ' a sanitiser default themselves before the call.
    Select Case iCountryGroup
      Case CountryList.AustraliaCountryGroup
        sngSanitiserIdealReturning = 3
      Case CountryList.OtherCountriesGroup
        sngSanitiserIdealReturning = 1.5
    End Select
    If (sngSaltIdeal > 0) Then
      '' Then readjust ideals downwards as the salt will raise them
      sngCalciumIdealReturning = 200
    End If
    ' The acid type decides both the dose size and whether the conversion treats it as liquid or
    ' dry.
    If (m_objPool.AcidType = PoolAcidType.LiquidAcid) Then
      sngpHDoseWeeklyReturning = (m_iVolume / 1000) * 20
      sngpHDoseWeeklyReturning = (CLng(sngpHDoseWeeklyReturning) \ 10) * 10
      Dim eChemicalUnit As ProTestBusinessDataLayer.ChemicalUnit
      UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, _
                                                                        eChemicalUnit, _
                                                                        ChemicalLiquidOrDry.Liquid, _
                                                                        m_iUnitMeasureType, _
                                                                        True)
      spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(eChemicalUnit)
    Else
      ' The dose is rounded only once, after the 1.35 factor is applied. This can give a different
      ' multiple of 10 than rounding the liquid figure first and then scaling it.
      sngpHDoseWeeklyReturning = (m_iVolume / 1000) * 20 * 1.35
      sngpHDoseWeeklyReturning = (CLng(sngpHDoseWeeklyReturning) \ 10) * 10
      Dim eChemicalUnit As ProTestBusinessDataLayer.ChemicalUnit
      UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, _
                                                                        eChemicalUnit, _
                                                                        ChemicalLiquidOrDry.Dry, _
                                                                        m_iUnitMeasureType, _
                                                                        True)
      spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(eChemicalUnit)
    End If
  End Sub '' SetPaintedLiquidChlorineIdealValues

  ''' <summary>
  ''' There is no country group, and the sanitiser target is fixed at 0. The pool/spa values and the
  ''' acid-based weekly dose follow the same pattern as the chlorine methods, including the unit
  ''' string.
  ''' </summary>
  Private Sub SetPaintedNonChlorineOxidiserIdeals(ByVal sngSaltIdeal As Single, _
                                                  ByRef sngpHIdealReturning As Single, _
                                                  ByRef sngSanitiserIdealReturning As Single, _
                                                  ByRef sngAlkalinityIdealReturning As Single, _
                                                  ByRef sngCalciumIdealReturning As Single, _
                                                  ByRef sngStabiliserIdealReturning As Single, _
                                                  ByRef sngpHDoseWeeklyReturning As Single, _
                                                  ByRef spHUnitsWeeklyReturning As String, _
                                                  ByVal bSpa As Boolean)
    If (bSpa = True) Then
      sngpHIdealReturning = 7.4
      sngAlkalinityIdealReturning = 100
      sngCalciumIdealReturning = 100
      sngStabiliserIdealReturning = 0
    Else
      sngpHIdealReturning = 7.4
      sngAlkalinityIdealReturning = 120
      sngCalciumIdealReturning = 250
      sngStabiliserIdealReturning = 0
      If (Not (m_objPool.Indoor)) Then
        sngStabiliserIdealReturning = 50
      End If
    End If
    ' A sanitiser target of 0 is written on both spa and pool paths, so the caller always receives
    ' 0 from this method.
    sngSanitiserIdealReturning = 0
    If (sngSaltIdeal > 0) Then
      '' Then readjust ideals downwards as the salt will raise them
      sngCalciumIdealReturning = 200
    End If
    ' With a volume of 50000, the liquid path gives 1000 and the dry path gives 1350, before unit
    ' conversion.
    If (m_objPool.AcidType = PoolAcidType.LiquidAcid) Then
      sngpHDoseWeeklyReturning = (m_iVolume / 1000) * 20
      sngpHDoseWeeklyReturning = (CLng(sngpHDoseWeeklyReturning) \ 10) * 10
      Dim eChemicalUnit As ProTestBusinessDataLayer.ChemicalUnit
      UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, _
                                                                        eChemicalUnit, _
                                                                        ChemicalLiquidOrDry.Liquid, _
                                                                        m_iUnitMeasureType, _
                                                                        True)
      spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(eChemicalUnit)
    Else
      sngpHDoseWeeklyReturning = (m_iVolume / 1000) * 20 * 1.35
      sngpHDoseWeeklyReturning = (CLng(sngpHDoseWeeklyReturning) \ 10) * 10
      Dim eChemicalUnit As ProTestBusinessDataLayer.ChemicalUnit
      UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, _
                                                                        eChemicalUnit, _
                                                                        ChemicalLiquidOrDry.Dry, _
                                                                        m_iUnitMeasureType, _
                                                                        True)
      spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(eChemicalUnit)
    End If
  End Sub '' SetPaintedNonChlorineOxidiserIdealValues

  ''' <summary>
  ''' Lithium uses a sanitiser target of 2 and alkalinity 150, with no spa flag. Calcium is 250, or
  ''' 200 with salt.
  ''' </summary>
  Private Sub SetPaintedLithiumIdeals(ByVal sngSaltIdeal As Single, _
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
    If (sngSaltIdeal > 0) Then
      '' Then readjust ideals downwards as the salt will raise them
      sngCalciumIdealReturning = 200
    End If
    sngStabiliserIdealReturning = 0
    If (Not (m_objPool.Indoor)) Then
      sngStabiliserIdealReturning = 0
    End If
    ' The stabiliser is 0 for both indoor and outdoor pools, and no pH dose or unit string is
    ' produced.
    sngpHDoseWeeklyReturning = 0
  End Sub '' SetPaintedLithiumIdealValues

  ''' <summary>
  ''' Ozone takes a spa flag, but the stabiliser ends at 0 on every path, including outdoor pools.
  ''' Only alkalinity (100 or 150) and calcium (100 or 250) depend on bSpa.
  ''' </summary>
  Private Sub SetPaintedOzoneIdeals(ByVal sngSaltIdeal As Single, _
                                    ByRef sngpHIdealReturning As Single, _
                                    ByRef sngSanitiserIdealReturning As Single, _
                                    ByRef sngAlkalinityIdealReturning As Single, _
                                    ByRef sngCalciumIdealReturning As Single, _
                                    ByRef sngStabiliserIdealReturning As Single, _
                                    ByRef sngpHDoseWeeklyReturning As Single, _
                                    ByVal bSpa As Boolean)
    If (bSpa = True) Then
      sngpHIdealReturning = 7.4
      sngAlkalinityIdealReturning = 100
      sngCalciumIdealReturning = 100
      sngStabiliserIdealReturning = 0
    Else
      sngpHIdealReturning = 7.4
      sngAlkalinityIdealReturning = 150
      sngCalciumIdealReturning = 250
      sngStabiliserIdealReturning = 0
      If (Not (m_objPool.Indoor)) Then
        sngStabiliserIdealReturning = 0
      End If
    End If
    ' Sanitiser 1 is set after the spa split, so it applies to spas and pools alike.
    sngSanitiserIdealReturning = 1
    If (sngSaltIdeal > 0) Then
      '' Then readjust ideals downwards as the salt will raise them
      sngCalciumIdealReturning = 200
    End If
    sngpHDoseWeeklyReturning = 0
  End Sub '' SetPaintedOzoneIdealValues

  ''' <summary>
  ''' Has the same shape as SetMarbledPeroxideIdeals, except that alkalinity is 150 instead of 120.
  ''' The stabiliser and the dose are both 0 on every path.
  ''' </summary>
  Private Sub SetPaintedPeroxideIdeals(ByVal sngSaltIdeal As Single, _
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
    If (sngSaltIdeal > 0) Then
      '' Then readjust ideals downwards as the salt will raise them
      sngCalciumIdealReturning = 200
    End If
    sngStabiliserIdealReturning = 0
    If (Not (m_objPool.Indoor)) Then
      sngStabiliserIdealReturning = 0
    End If
    sngpHDoseWeeklyReturning = 0
  End Sub '' SetPaintedPeroxideIdealValues

  ''' <summary>
  ''' Differs from SetMarbledNature2Ideals only in pool alkalinity, which is 150 here instead of
  ''' 120. The spa values, the outdoor stabiliser of 50 and the salt override to 200 match.
  ''' </summary>
  Private Sub SetPaintedNature2Ideals(ByVal sngSaltIdeal As Single, _
                                      ByRef sngpHIdealReturning As Single, _
                                      ByRef sngSanitiserIdealReturning As Single, _
                                      ByRef sngAlkalinityIdealReturning As Single, _
                                      ByRef sngCalciumIdealReturning As Single, _
                                      ByRef sngStabiliserIdealReturning As Single, _
                                      ByRef sngpHDoseWeeklyReturning As Single, _
                                      ByVal bSpa As Boolean)
    If (bSpa = True) Then
      sngpHIdealReturning = 7.4
      sngAlkalinityIdealReturning = 100
      sngCalciumIdealReturning = 100
      sngStabiliserIdealReturning = 0
    Else
      sngpHIdealReturning = 7.4
      sngAlkalinityIdealReturning = 150
      sngCalciumIdealReturning = 250
      sngStabiliserIdealReturning = 0
      If (Not (m_objPool.Indoor)) Then
        sngStabiliserIdealReturning = 50
      End If
    End If
    ' Sanitiser is fixed at 1. The weekly pH dose is always 0 because this method has no acid-type
    ' or volume logic.
    sngSanitiserIdealReturning = 1
    If (sngSaltIdeal > 0) Then
      '' Then readjust ideals downwards as the salt will raise them
      sngCalciumIdealReturning = 200
    End If
    sngpHDoseWeeklyReturning = 0
  End Sub '' SetPaintedNature2Ideals

  '' Change to Pebbled Bromine 
  '' replace sngStabiliserIdealReturning = 50 with the code !(m_objPool.Indoor) So no stabilised for indoor pebbled. 
  Private Sub SetPebbledBromineIdeals(ByVal sngSaltIdeal As Single, _
                                      ByRef sngpHIdealReturning As Single, _
                                      ByRef sngSanitiserIdealReturning As Single, _
                                      ByRef sngAlkalinityIdealReturning As Single, _
                                      ByRef sngCalciumIdealReturning As Single, _
                                      ByRef sngStabiliserIdealReturning As Single, _
                                      ByRef sngpHDoseWeeklyReturning As Single, _
                                      ByVal bSpa As Boolean)
    ' Produces the same values as SetPaintedBromineIdeals: pH 7.8 and alkalinity 150 on both
    ' paths, calcium 100 for a spa and 200 for a pool, sanitiser 5, and salt calcium of 150.
    If (bSpa = True) Then
      sngpHIdealReturning = 7.8
      sngAlkalinityIdealReturning = 150
      sngCalciumIdealReturning = 100
      sngStabiliserIdealReturning = 0
    Else
      sngpHIdealReturning = 7.8
      sngAlkalinityIdealReturning = 150
      sngCalciumIdealReturning = 200
      sngStabiliserIdealReturning = 0
      If (Not (m_objPool.Indoor)) Then
        sngStabiliserIdealReturning = 50
      End If
    End If
    ' The salt override below runs after this, so an outdoor pool with salt ends at calcium 150,
    ' stabiliser 50 and sanitiser 5.
    sngSanitiserIdealReturning = 5
    If (sngSaltIdeal > 0) Then
      '' Then readjust ideals downwards as the salt will raise them
      sngCalciumIdealReturning = 150
    End If
    sngpHDoseWeeklyReturning = 0
  End Sub '' SetPebbledBromineIdealValues

  ''' <summary>
  ''' Matches the painted dry-chlorine method, except that pool alkalinity is 120 instead of 150.
  ''' The spa path, the country-group sanitiser levels, the salt override and the acid-based dose
  ''' are the same.
  ''' </summary>
  Private Sub SetPebbledDryChlorineIdeals(ByVal iCountryGroup As Integer, _
                                          ByVal sngSaltIdeal As Single, _
                                          ByRef sngpHIdealReturning As Single, _
                                          ByRef sngSanitiserIdealReturning As Single, _
                                          ByRef sngAlkalinityIdealReturning As Single, _
                                          ByRef sngCalciumIdealReturning As Single, _
                                          ByRef sngStabiliserIdealReturning As Single, _
                                          ByRef sngpHDoseWeeklyReturning As Single, _
                                          ByRef spHUnitsWeeklyReturning As String, _
                                          ByVal bSpa As Boolean)
    If (bSpa = True) Then
      sngpHIdealReturning = 7.4
      sngAlkalinityIdealReturning = 100
      sngCalciumIdealReturning = 100
      sngStabiliserIdealReturning = 0
    Else
      sngpHIdealReturning = 7.4
      sngAlkalinityIdealReturning = 120
      sngCalciumIdealReturning = 250
      sngStabiliserIdealReturning = 0
      If (Not (m_objPool.Indoor)) Then
        sngStabiliserIdealReturning = 50
      End If
    End If
    ' The sanitiser level depends only on the country group, not on the surface or the spa flag.
    Select Case iCountryGroup
      Case CountryList.AustraliaCountryGroup
        sngSanitiserIdealReturning = 3
      Case CountryList.OtherCountriesGroup
        sngSanitiserIdealReturning = 1.5
    End Select
    If (sngSaltIdeal > 0) Then
      '' Then readjust ideals downwards as the salt will raise them
      sngCalciumIdealReturning = 200
    End If
    ' For example, with LiquidAcid and a volume of 52300, the dose is 1046 before rounding and
    ' 1040 after. With any other acid type, it is 1412.1 before rounding and 1410 after.
    If (m_objPool.AcidType = PoolAcidType.LiquidAcid) Then
      sngpHDoseWeeklyReturning = (m_iVolume / 1000) * 20
      sngpHDoseWeeklyReturning = (CLng(sngpHDoseWeeklyReturning) \ 10) * 10
      Dim eChemicalUnit As ProTestBusinessDataLayer.ChemicalUnit
      UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, _
                                                                        eChemicalUnit, _
                                                                        ChemicalLiquidOrDry.Liquid, _
                                                                        m_iUnitMeasureType, _
                                                                        True)
      spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(eChemicalUnit)
    Else
      sngpHDoseWeeklyReturning = (m_iVolume / 1000) * 20 * 1.35
      sngpHDoseWeeklyReturning = (CLng(sngpHDoseWeeklyReturning) \ 10) * 10
      Dim eChemicalUnit As ProTestBusinessDataLayer.ChemicalUnit
      UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, _
                                                                        eChemicalUnit, _
                                                                        ChemicalLiquidOrDry.Dry, _
                                                                        m_iUnitMeasureType, _
                                                                        True)
      spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(eChemicalUnit)
    End If
  End Sub '' SetPebbledDryChlorineIdealValues

  ''' <summary>
  ''' Produces the same values as SetPebbledDryChlorineIdeals for every input, including pool
  ''' alkalinity 120 and the same dose rounding. A change to one should be checked against the
  ''' other.
  ''' </summary>
  Private Sub SetPebbledStabilisedDryChlorineIdeals(ByVal iCountryGroup As Integer, _
                                                    ByVal sngSaltIdeal As Single, _
                                                    ByRef sngpHIdealReturning As Single, _
                                                    ByRef sngSanitiserIdealReturning As Single, _
                                                    ByRef sngAlkalinityIdealReturning As Single, _
                                                    ByRef sngCalciumIdealReturning As Single, _
                                                    ByRef sngStabiliserIdealReturning As Single, _
                                                    ByRef sngpHDoseWeeklyReturning As Single, _
                                                    ByRef spHUnitsWeeklyReturning As String, _
                                                    ByVal bSpa As Boolean)
    If (bSpa = True) Then
      sngpHIdealReturning = 7.4
      sngAlkalinityIdealReturning = 100
      sngCalciumIdealReturning = 100
      sngStabiliserIdealReturning = 0
    Else
      sngpHIdealReturning = 7.4
      sngAlkalinityIdealReturning = 120
      sngCalciumIdealReturning = 250
      sngStabiliserIdealReturning = 0
      If (Not (m_objPool.Indoor)) Then
        sngStabiliserIdealReturning = 50
      End If
    End If
    Select Case iCountryGroup
      Case CountryList.AustraliaCountryGroup
        sngSanitiserIdealReturning = 3
      Case CountryList.OtherCountriesGroup
        sngSanitiserIdealReturning = 1.5
    End Select
    ' The salt override replaces calcium on both paths. A spa moves from 100 to 200, and a pool
    ' from 250 to 200.
    If (sngSaltIdeal > 0) Then
      '' Then readjust ideals downwards as the salt will raise them
      sngCalciumIdealReturning = 200
    End If
    ' The volume drives only the dose. The water-chemistry values above do not depend on
    ' m_iVolume.
    If (m_objPool.AcidType = PoolAcidType.LiquidAcid) Then
      sngpHDoseWeeklyReturning = (m_iVolume / 1000) * 20
      sngpHDoseWeeklyReturning = (CLng(sngpHDoseWeeklyReturning) \ 10) * 10
      Dim eChemicalUnit As ProTestBusinessDataLayer.ChemicalUnit
      UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, _
                                                                        eChemicalUnit, _
                                                                        ChemicalLiquidOrDry.Liquid, _
                                                                        m_iUnitMeasureType, _
                                                                        True)
      spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(eChemicalUnit)
    Else
      sngpHDoseWeeklyReturning = (m_iVolume / 1000) * 20 * 1.35
      sngpHDoseWeeklyReturning = (CLng(sngpHDoseWeeklyReturning) \ 10) * 10
      Dim eChemicalUnit As ProTestBusinessDataLayer.ChemicalUnit
      UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, _
                                                                        eChemicalUnit, _
                                                                        ChemicalLiquidOrDry.Dry, _
                                                                        m_iUnitMeasureType, _
                                                                        True)
      spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(eChemicalUnit)
    End If
  End Sub '' SetPebbledStabilisedDryChlorineIdealValues

  ''' <summary>
  ''' Matches SetPaintedIonisationIdeals, except that alkalinity is 120 instead of 150. There is no
  ''' spa flag and no dose.
  ''' </summary>
  Private Sub SetPebbledIonisationIdeals(ByVal sngSaltIdeal As Single, _
                                         ByRef sngpHIdealReturning As Single, _
                                         ByRef sngSanitiserIdealReturning As Single, _
                                         ByRef sngAlkalinityIdealReturning As Single, _
                                         ByRef sngCalciumIdealReturning As Single, _
                                         ByRef sngStabiliserIdealReturning As Single, _
                                         ByRef sngpHDoseWeeklyReturning As Single)
    sngpHIdealReturning = 7.4
    sngSanitiserIdealReturning = 1
    sngAlkalinityIdealReturning = 120
    sngCalciumIdealReturning = 250
    If (sngSaltIdeal > 0) Then
      '' Then readjust ideals downwards as the salt will raise them
      sngCalciumIdealReturning = 200
    End If
    sngStabiliserIdealReturning = 0
    ' An outdoor pool gets a stabiliser of 50, and an indoor pool keeps the 0 set just above.
    If (Not (m_objPool.Indoor)) Then
      sngStabiliserIdealReturning = 50
    End If
    sngpHDoseWeeklyReturning = 0
  End Sub '' SetPebbledIonisationIdealValues

  ''' <summary>
  ''' Produces the same values as SetPaintedLiquidChlorineIdeals: spa 7.4/100/100/0, pool alkalinity
  ''' 120 and calcium 250, and an outdoor stabiliser of 50.
  ''' </summary>
  Private Sub SetPebbledLiquidChlorineIdeals(ByVal iCountryGroup As Integer, _
                                             ByVal sngSaltIdeal As Single, _
                                             ByRef sngpHIdealReturning As Single, _
                                             ByRef sngSanitiserIdealReturning As Single, _
                                             ByRef sngAlkalinityIdealReturning As Single, _
                                             ByRef sngCalciumIdealReturning As Single, _
                                             ByRef sngStabiliserIdealReturning As Single, _
                                             ByRef sngpHDoseWeeklyReturning As Single, _
                                             ByRef spHUnitsWeeklyReturning As String, _
                                             ByVal bSpa As Boolean)
    If (bSpa = True) Then
      sngpHIdealReturning = 7.4
      sngAlkalinityIdealReturning = 100
      sngCalciumIdealReturning = 100
      sngStabiliserIdealReturning = 0
    Else
      sngpHIdealReturning = 7.4
      sngAlkalinityIdealReturning = 120
      sngCalciumIdealReturning = 250
      sngStabiliserIdealReturning = 0
      If (Not (m_objPool.Indoor)) Then
        sngStabiliserIdealReturning = 50
      End If
    End If
    ' Australia gets 3 and the other-countries group gets 1.5. Any other group leaves the incoming
    ' value untouched.
    Select Case iCountryGroup
      Case CountryList.AustraliaCountryGroup
        sngSanitiserIdealReturning = 3
      Case CountryList.OtherCountriesGroup
        sngSanitiserIdealReturning = 1.5
    End Select
    If (sngSaltIdeal > 0) Then
      '' Then readjust ideals downwards as the salt will raise them
      sngCalciumIdealReturning = 200
    End If
    ' The weekly dose is derived from m_iVolume and converted with m_iUnitMeasureType, so both
    ' must be set before this method runs.
    If (m_objPool.AcidType = PoolAcidType.LiquidAcid) Then
      sngpHDoseWeeklyReturning = (m_iVolume / 1000) * 20
      sngpHDoseWeeklyReturning = (CLng(sngpHDoseWeeklyReturning) \ 10) * 10
      Dim eChemicalUnit As ProTestBusinessDataLayer.ChemicalUnit
      UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, _
                                                                        eChemicalUnit, _
                                                                        ChemicalLiquidOrDry.Liquid, _
                                                                        m_iUnitMeasureType, _
                                                                        True)
      spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(eChemicalUnit)
    Else
      ' With a volume of 400, the dry path gives 8 * 1.35 = 10.8. CLng rounds this to 11, and
      ' integer division gives 10, whereas the liquid path gives 0 for the same volume.
      sngpHDoseWeeklyReturning = (m_iVolume / 1000) * 20 * 1.35
      sngpHDoseWeeklyReturning = (CLng(sngpHDoseWeeklyReturning) \ 10) * 10
      Dim eChemicalUnit As ProTestBusinessDataLayer.ChemicalUnit
      UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, _
                                                                        eChemicalUnit, _
                                                                        ChemicalLiquidOrDry.Dry, _
                                                                        m_iUnitMeasureType, _
                                                                        True)
      spHUnitsWeeklyReturning = ChemicalUnitConversion.TypeToAbbrevString(eChemicalUnit)
    End If
  End Sub '' SetPebbledLiquidChlorineIdealValues

#End Region

End Class
