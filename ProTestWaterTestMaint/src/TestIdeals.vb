' Works out the ideal water-test targets for one pool: pH, sanitiser, total alkalinity, calcium,
' stabiliser and a weekly pH dose with its units, all handed back through ByRef arguments. The
' constructor keeps the pool and the chosen unit of measure, then converts the pool's volume once
' by that unit's factor and stores the whole-number result in m_iVolume. GetIdeals maps the
' country name to a group number and clears four outputs. It then picks a single Set...Ideals
' helper by the pool's surface and then by its sanitiser, and that helper fills the outputs.
' Commercial pools finally have four of the results overwritten, so build the object with a
' non-null pool before calling GetIdeals.
Imports ProTestBusinessDataLayer

Partial Public Class TestIdeals

#Region "Class Data Members"

    ''' <summary>
    ''' The pool whose Surface, SanitiserType, Type and Volume decide every result; it is assigned
    ''' only in the constructor, so one instance always answers for that one pool.
    ''' </summary>
    Private m_objPool As Pool

    '******************************************************************************
    '* [Added New variable for storing pool volume with converting unit of measure, 
    '*  as another variable with name m_iVolume already exists with different details]
    '******************************************************************************
    Private m_iVolume As Integer
    ''' <summary>
    ''' Chooses the multiplier in ConvertedVolumeToMetric; that function reads this field rather
    ''' than taking the unit as a parameter, so the field has to be set before the function is
    ''' called.
    ''' </summary>
    Private m_iUnitMeasureType As UnitMeasureType
#End Region

#Region "Constructor"
    '***************************************************************************************************
    '* [New Constructor added for accepting pool and unit of measure as parameter]
    '***************************************************************************************************
    Public Sub New(ByRef objPool As Pool, ByVal iUnitMeasureType As UnitMeasureType)
        ' Runs its steps in a fixed order: store the unit type, store the pool, then convert the
        ' volume, with a trace line after each stage to show how far construction got.
        TraceLog.Write("In New For Test Ideals")

        ' This must come before the volume conversion below, because ConvertedVolumeToMetric
        ' selects its factor from this field; if the lines were swapped, the conversion would see
        ' the enum's default value instead of the caller's unit.
        m_iUnitMeasureType = iUnitMeasureType
        ' Also needed before the conversion, which reads m_objPool.Volume; a Nothing pool would
        ' throw NullReferenceException on the next statement, so the constructor never finishes
        ' for it.
        m_objPool = objPool
        TraceLog.Write("After Assigning Unit Measure Type and Pool")

        ' Volume is converted to Single on the way in, scaled, then rounded by CInt, which uses
        ' banker's rounding: 10 Imperial gives 10 * 4.55 = 45.5, which rounds to 46, while 10 US
        ' gives 40. A unit value matched by no Case makes the function return 0, so m_iVolume
        ' becomes 0. A result above Integer.MaxValue makes CInt throw OverflowException.
        m_iVolume = CInt(ConvertedVolumeToMetric(m_objPool.Volume))
        ' Logs the rounded whole-number volume, not the unrounded Single, so the trace shows
        ' exactly what was stored.
        TraceLog.Write("After Calculating Pool Volume = " & CStr(m_iVolume))
    End Sub
#End Region

#Region "Helper Functions"
    '***************************************************************************************************
    '* Added New function with name ConvertedVolumeToMetric
    '* Defination : This function will return volume in metric depending upon the selected unit of measure
    '*              It will return 
    '*                           same volume for metric
    '*                           conversion with ratio 1Imperial Gallon = 4.55L for Imperial Unit
    '*                           conversion with ratio 4L For US unit
    '***************************************************************************************************
    Private Function ConvertedVolumeToMetric(ByVal sngVolume As Single) As Single
        ' Declared as Double, so Single * Double is worked out in Double and narrowed back with
        ' CSng; for example 1000 * 4.55 = 4550.
        Const IMPERIAL_TO_METRIC As Double = 4.55
        ' Already Single, so the US product stays in Single arithmetic without widening.
        Const US_TO_METRIC As Single = CSng(4)
        ' There is no Case Else here. Any UnitMeasureType value other than the three below leaves
        ' the Select without a Return, and the function then gives back the Single default of 0.
        Select Case m_iUnitMeasureType
            Case UnitMeasureType.Metric
                ' Metric input is passed through unchanged: 5000 in gives 5000 out.
                Return sngVolume
            Case UnitMeasureType.Imperial
                ' Imperial example: 2000 * 4.55 = 9100.
                Return CSng(sngVolume * IMPERIAL_TO_METRIC)
            Case UnitMeasureType.USImperial
                ' US example: 2000 * 4 = 8000.
                Return CSng(sngVolume * US_TO_METRIC)
        End Select
    End Function

#End Region



#Region "Ideals numbers gets called from here"
    ''' <summary>
    ''' Only the four values cleared below are reset here. sngpHIdealReturning,
    ''' sngpHDoseWeeklyReturning and spHUnitsWeeklyReturning keep whatever the caller passed in
    ''' unless the chosen helper writes them. sngSaltIdeal and bSpa are only passed on to the
    ''' helpers, and bSpa goes only to the helpers whose signatures take it.
    ''' </summary>
    Public Sub GetIdeals(ByVal sCountryName As String, ByVal sngSaltIdeal As Single, ByRef sngpHIdealReturning As Single, ByRef sngSanitiserIdealReturning As Single, ByRef sngAlkalinityIdealReturning As Single, ByRef sngCalciumIdealReturning As Single, ByRef sngStabiliserIdealReturning As Single, ByRef sngpHDoseWeeklyReturning As Single, ByRef spHUnitsWeeklyReturning As String, ByVal bSpa As Boolean)
        Dim iCountryGroup As Integer
        ' The group number is used only by the three chlorine helpers (dry, stabilised dry and
        ' liquid) in each surface block; the other sanitiser helpers do not take it.
        iCountryGroup = CountryList.GetCountryGroup(sCountryName)
        ' Clearing these first means that a surface or sanitiser value matched by no Case below
        ' comes back as 0 for sanitiser, alkalinity, calcium and stabiliser, rather than the
        ' caller's old values.
        sngSanitiserIdealReturning = 0
        sngAlkalinityIdealReturning = 0
        sngCalciumIdealReturning = 0
        sngStabiliserIdealReturning = 0

        ' The outer Select chooses by surface and the inner one by sanitiser, so exactly one
        ' helper runs for a matched pair and none runs otherwise. No Case Else exists at either
        ' level.
        Select Case m_objPool.Surface
            ' Each surface block lists the same seven sanitiser cases, in the same order, with the
            ' same argument shape.
            Case PoolSurface.CONCRETE
                Select Case m_objPool.SanitiserType
                    Case PoolSanitiserType.BROMINE
                        ' Bromine helpers get the spa flag but neither the country group nor the
                        ' weekly pH units string, so that string keeps its incoming value unless
                        ' set elsewhere.
                        SetConcreteBromineIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, bSpa)
                    Case PoolSanitiserType.DryChlorine
                        ' Chlorine helpers take the most arguments: the country group, the weekly
                        ' pH units string and the spa flag, on top of the shared salt value and
                        ' output slots.
                        SetConcreteDryChlorineIdeals(iCountryGroup, sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                    Case PoolSanitiserType.StabilisedDryChlorine
                        SetConcreteStabilisedDryChlorineIdeals(iCountryGroup, sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                    Case PoolSanitiserType.LiquidChlorine
                        SetConcreteLiquidChlorineIdeals(iCountryGroup, sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                    Case PoolSanitiserType.LITHIUM
                        ' Lithium helpers get only the salt value and the seven numeric outputs,
                        ' with no country group, no spa flag and no units string.
                        SetConcreteLithiumIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning)
                    Case PoolSanitiserType.PEROXIDE
                        ' Peroxide uses the same shortened argument list as lithium.
                        SetConcretePeroxideIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning)
                    Case PoolSanitiserType.NonChlorineOxidiser
                        ' Non-chlorine oxidiser helpers take the units string and spa flag but not
                        ' the country group.
                        SetConcreteNonChlorineOxidiserIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                End Select
            ' These three surface values share the fibreglass helpers, so changing one of those
            ' helpers changes the results for all three surfaces.
            Case PoolSurface.FIBREGLASS, PoolSurface.Acrylic, PoolSurface.FibreSheen
                Select Case m_objPool.SanitiserType
                    Case PoolSanitiserType.BROMINE
                        SetFibreGlassBromineIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, bSpa)
                    Case PoolSanitiserType.DryChlorine
                        SetFibreGlassDryChlorineIdeals(iCountryGroup, sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                    Case PoolSanitiserType.StabilisedDryChlorine
                        SetFibreGlassStabilisedDryChlorineIdeals(iCountryGroup, sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                    Case PoolSanitiserType.LiquidChlorine
                        SetFibreGlassLiquidChlorineIdeals(iCountryGroup, sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                    Case PoolSanitiserType.LITHIUM
                        SetFibreGlassLithiumIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning)
                    Case PoolSanitiserType.PEROXIDE
                        SetFibreGlassPeroxideIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning)
                    Case PoolSanitiserType.NonChlorineOxidiser
                        SetFibreGlassNonChlorineOxidiserIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                End Select
            ' Marbled has its own helper set, with argument lists that follow the concrete pattern
            ' case by case.
            Case PoolSurface.MARBLED
                Select Case m_objPool.SanitiserType
                    Case PoolSanitiserType.BROMINE
                        SetMarbledBromineIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, bSpa)
                    Case PoolSanitiserType.DryChlorine
                        SetMarbledDryChlorineIdeals(iCountryGroup, sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                    Case PoolSanitiserType.StabilisedDryChlorine
                        SetMarbledStabilisedDryChlorineIdeals(iCountryGroup, sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                    Case PoolSanitiserType.LiquidChlorine
                        SetMarbledLiquidChlorineIdeals(iCountryGroup, sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                    Case PoolSanitiserType.LITHIUM
                        SetMarbledLithiumIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning)
                    Case PoolSanitiserType.PEROXIDE
                        SetMarbledPeroxideIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning)
                    Case PoolSanitiserType.NonChlorineOxidiser
                        SetMarbledNonChlorineOxidiserIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                End Select
            ' Painted surfaces use their own helper set, with the same seven sanitiser cases and
            ' argument patterns.
            Case PoolSurface.PAINTED
                Select Case m_objPool.SanitiserType
                    Case PoolSanitiserType.BROMINE
                        SetPaintedBromineIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, bSpa)
                    Case PoolSanitiserType.DryChlorine
                        SetPaintedDryChlorineIdeals(iCountryGroup, sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                    Case PoolSanitiserType.StabilisedDryChlorine
                        SetPaintedStabilisedDryChlorineIdeals(iCountryGroup, sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                    Case PoolSanitiserType.LiquidChlorine
                        SetPaintedLiquidChlorineIdeals(iCountryGroup, sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                    Case PoolSanitiserType.LITHIUM
                        SetPaintedLithiumIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning)
                    Case PoolSanitiserType.PEROXIDE
                        SetPaintedPeroxideIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning)
                    Case PoolSanitiserType.NonChlorineOxidiser
                        SetPaintedNonChlorineOxidiserIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                End Select
            ' Pebbled surfaces use their own helper set, with the same seven sanitiser cases and
            ' argument patterns.
            Case PoolSurface.PEBBLED
                Select Case m_objPool.SanitiserType
                    Case PoolSanitiserType.BROMINE
                        SetPebbledBromineIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, bSpa)
                    Case PoolSanitiserType.DryChlorine
                        SetPebbledDryChlorineIdeals(iCountryGroup, sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                    Case PoolSanitiserType.StabilisedDryChlorine
                        SetPebbledStabilisedDryChlorineIdeals(iCountryGroup, sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                    Case PoolSanitiserType.LiquidChlorine
                        SetPebbledLiquidChlorineIdeals(iCountryGroup, sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                    Case PoolSanitiserType.LITHIUM
                        SetPebbledLithiumIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning)
                    Case PoolSanitiserType.PEROXIDE
                        SetPebbledPeroxideIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning)
                    Case PoolSanitiserType.NonChlorineOxidiser
                        SetPebbledNonChlorineOxidiserIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                End Select
            ' Quartzon surfaces use their own helper set, with the same seven sanitiser cases and
            ' argument patterns.
            Case PoolSurface.QUARTZON
                Select Case m_objPool.SanitiserType
                    Case PoolSanitiserType.BROMINE
                        SetQuartzonBromineIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, bSpa)
                    Case PoolSanitiserType.DryChlorine
                        SetQuartzonDryChlorineIdeals(iCountryGroup, sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                    Case PoolSanitiserType.StabilisedDryChlorine
                        SetQuartzonStabilisedDryChlorineIdeals(iCountryGroup, sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                    Case PoolSanitiserType.LiquidChlorine
                        SetQuartzonLiquidChlorineIdeals(iCountryGroup, sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                    Case PoolSanitiserType.LITHIUM
                        SetQuartzonLithiumIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning)
                    Case PoolSanitiserType.PEROXIDE
                        SetQuartzonPeroxideIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning)
                    Case PoolSanitiserType.NonChlorineOxidiser
                        SetQuartzonNonChlorineOxidiserIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                End Select

            ' Tiled surfaces use their own helper set, with the same seven sanitiser cases and
            ' argument patterns.
            Case PoolSurface.TILED
                Select Case m_objPool.SanitiserType
                    Case PoolSanitiserType.BROMINE
                        SetTiledBromineIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, bSpa)
                    Case PoolSanitiserType.DryChlorine
                        SetTiledDryChlorineIdeals(iCountryGroup, sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                    Case PoolSanitiserType.StabilisedDryChlorine
                        SetTiledStabilisedDryChlorineIdeals(iCountryGroup, sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                    Case PoolSanitiserType.LiquidChlorine
                        SetTiledLiquidChlorineIdeals(iCountryGroup, sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                    Case PoolSanitiserType.LITHIUM
                        SetTiledLithiumIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning)
                    Case PoolSanitiserType.PEROXIDE
                        SetTiledPeroxideIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning)
                    Case PoolSanitiserType.NonChlorineOxidiser
                        SetTiledNonChlorineOxidiserIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                End Select
            ' Vinyl surfaces use their own helper set, with the same seven sanitiser cases and
            ' argument patterns.
            Case PoolSurface.VINYL
                Select Case m_objPool.SanitiserType
                    Case PoolSanitiserType.BROMINE
                        SetVinylBromineIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, bSpa)
                    Case PoolSanitiserType.DryChlorine
                        SetVinylDryChlorineIdeals(iCountryGroup, sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                    Case PoolSanitiserType.StabilisedDryChlorine
                        SetVinylStabilisedDryChlorineIdeals(iCountryGroup, sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                    Case PoolSanitiserType.LiquidChlorine
                        SetVinylLiquidChlorineIdeals(iCountryGroup, sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                    Case PoolSanitiserType.LITHIUM
                        SetVinylLithiumIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning)
                    Case PoolSanitiserType.PEROXIDE
                        SetVinylPeroxideIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning)
                    Case PoolSanitiserType.NonChlorineOxidiser
                        SetVinylNonChlorineOxidiserIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                End Select

            ' Wood is the last surface listed. A surface value not named in any Case skips the
            ' whole dispatch, leaving only the zeroed outputs and the commercial override below.
            Case PoolSurface.WOOD
                Select Case m_objPool.SanitiserType
                    Case PoolSanitiserType.BROMINE
                        SetWoodBromineIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, bSpa)
                    Case PoolSanitiserType.DryChlorine
                        SetWoodDryChlorineIdeals(iCountryGroup, sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                    Case PoolSanitiserType.StabilisedDryChlorine
                        SetWoodStabilisedDryChlorineIdeals(iCountryGroup, sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                    Case PoolSanitiserType.LiquidChlorine
                        SetWoodLiquidChlorineIdeals(iCountryGroup, sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                    Case PoolSanitiserType.LITHIUM
                        SetWoodLithiumIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning)
                    Case PoolSanitiserType.PEROXIDE
                        SetWoodPeroxideIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning)
                    Case PoolSanitiserType.NonChlorineOxidiser
                        ' As in every block, non-chlorine oxidiser is the last inner case; a
                        ' sanitiser not listed in it runs no helper for this surface.
                        SetWoodNonChlorineOxidiserIdeals(sngSaltIdeal, sngpHIdealReturning, sngSanitiserIdealReturning, sngAlkalinityIdealReturning, sngCalciumIdealReturning, sngStabiliserIdealReturning, sngpHDoseWeeklyReturning, spHUnitsWeeklyReturning, bSpa)
                End Select
        End Select
        '*** Force Commercial Plant Alkalinity, Calcium & Stabiliser to 170,0,0 respectively ***
        '*** V1.1:36 added sectio below ***
        If m_objPool.Type = PoolType.Commercial Then
            ' This override runs after the dispatch, so it wins over whatever the helper wrote.
            ' For example, a commercial concrete dry-chlorine pool always comes back with
            ' alkalinity 170, whatever the concrete chlorine helper computed. The sanitiser ideal
            ' and the weekly pH dose and units are left as the helper set them.
            sngAlkalinityIdealReturning = 170
            sngCalciumIdealReturning = 0
            sngStabiliserIdealReturning = 0
            ' The F suffix makes this a Single literal, matching the ByRef Single output; this pH
            ' target is also forced for commercial pools, alongside the three values the comment
            ' above names.
            sngpHIdealReturning = 7.8F
        End If
    End Sub
#End Region
End Class
