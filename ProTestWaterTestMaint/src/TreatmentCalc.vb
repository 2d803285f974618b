' Turns one pool water test into a treatment report. It loads the first client's country and the
' pool record, works out the pool's metric volume, its equipment flags and its ideal readings, and
' then calculates each chemical dose. Calc runs every step in a fixed order, and nearly all
' results pass between steps in private fields rather than as return values. ReportBody decides
' which treatment steps appear and in what order, and the Do* functions turn the dose fields into
' the sentences for those steps. Maintenance steps go through a report gateway, header text goes
' into the report form, and two graph routines save chart images to the application folder.
Imports ProTestBusinessDataLayer

''' <summary>
''' One instance serves one water test. The constructor needs at least one client and a pool that
''' exists for the given id; Calc then fills the dose fields and produces the report. Dose fields
''' are fields of a new object, so they start at 0. Several report steps treat 0 as nothing to add,
''' so chemicals and readings that a routine skips leave no step behind.
''' </summary>
Public Class TreatmentCalc

#Region "Private Constants"

    ''' <summary>
    ''' Multipliers passed to CalculateDose as sngFactor, where a dose is volume ÷ 1000 × factor ×
    ''' the gap between the reading and the target. Example with the alkalinity factor: volume 50000
    ''' and a reading 20 below the ideal give 50 × 1.72 × 20, about 1720, before unit conversion.
    ''' </summary>
    Private Const mc_sngAlkalinityFactor As Single = 1.72
    Private Const mc_sngCalciumFactor As Single = 1.48
    Private Const mc_sngpHFactor As Single = 30
    Private Const mc_sngStabiliserFactor As Single = 1
    ''' <summary>
    ''' Scales the gap in salt level, which the report prints with a percent sign. Volume 50000 and
    ''' a gap of 0.25 give 50 × 10000 × 0.25 = 125000 before conversion.
    ''' </summary>
    Private Const mc_sngSaltFactor As Single = 10000
    ''' <summary>
    ''' Calc and DoGreen pass this with a reading of 1 and a target of 2, so the sand-filter
    ''' chlorine dose is volume ÷ 1000 × 100. Volume 50000 gives 5000 before conversion.
    ''' </summary>
    Private Const mc_sngGreenChlorineSandFactor As Single = 100
    ''' <summary>
    ''' Green super-dose factors. CalculateSanitiserDose applies them with a fixed gap of 1, then
    ''' doubles them for green walls or multiplies them by 5 for a green pool. The liquid factor
    ''' covers every sanitiser except the two dry chlorines, and those super doses are also
    ''' converted as liquids.
    ''' </summary>
    Private Const mc_sngGreenLiquidChlorineSuperDoseFactor As Single = 200
    Private Const mc_sngGreenDryChlorineSuperDoseFactor As Single = 30
    ''' <summary>
    ''' Regular sanitiser factors by sanitiser type. Bromine, Lithium, Peroxide and NonChlorineOxidiser use
    ''' an inline factor instead: 1 normally and 2 on the green path.
    ''' </summary>
    Private Const mc_sngLiquidChlorineSanitiserFactor As Single = 16.7
    Private Const mc_sngDryChlorineSanitiserFactor As Single = 3
    Private Const mc_sngStabilisedDryChlorineSanitiserFactor As Single = 3.4

#End Region

#Region "Private Enumerations"

    ''' <summary>
    ''' Picks one shared step sentence in DoTmtCommon. TurnOffEquipment and
    ''' TurnOnEquipmentAndReconnectPoolCleaner share one block of turn-off text.
    ''' </summary>
    Private Enum DoTmtCommonType
        TurnOffEquipment = 0
        TurnOnEquipment = 1
        NextWaterTest = 2
        TurnOnEquipmentAndReconnectPoolCleaner = 3
        TurnOffFiltrationPump = 5
        TurnOnFiltrationPump = 6
        Congratulations = 7
    End Enum

    ''' <summary>
    ''' Picks a DoGreen sentence for the green walls or green pool program. The clean and finish
    ''' values come in pairs, one pair per filter kind.
    ''' </summary>
    Private Enum DoGreenType
        DEFilterClean = 0
        CartridgeFilterClean = 1
        SandFilterClean = 2
        PoolCleanerClean = 3
        TurnOffEquipment = 4
        SettleAndEvaluate = 5
        DEFilterCleanFinish = 6
        CartridgeFilterCleanFinish = 7
        SandFilterCleanFinish = 8
    End Enum

    ''' <summary>
    ''' Picks a DoBlackSpot sentence. ReportBody adds Maintenance only for heavy black spot algae.
    ''' </summary>
    Private Enum DoBlackSpotType
        Description = 0
        SprinkleSanitiser = 1
        Brooming = 2
        AddAlgaecide = 3
        Maintenance = 4
    End Enum

    ''' <summary>
    ''' Picks a DoOsmosis sentence, written in the order Description, Warning, then Acid after the
    ''' pump step.
    ''' </summary>
    Private Enum DoOsmosisType
        Description = 0
        Warning = 1
        Acid = 2
    End Enum

    ''' <summary>
    ''' All three values make the same sentence in DopH; the value only records which ReportBody
    ''' path asked for it.
    ''' </summary>
    Private Enum DopHType
        Balance = 0
        GreenWallsOrPool = 1
        GreenWater = 2
    End Enum

    Private Enum DoAlkalinityType
        Balance = 0
        BalanceWithpH = 1
    End Enum

    ''' <summary>
    ''' Picks the sanitiser step in DoSanitiser. BalanceChloromines works out its own dose from the
    ''' volume and writes it over m_sngSanitiserDose. The other values print the dose already
    ''' calculated.
    ''' </summary>
    Private Enum DoSanitiserType
        BalanceChloromines = 0
        Balance = 1
        GreenWaterBombDose = 2
        GreenWallsOrPoolSuperDose = 3
        Standard = 4
    End Enum

    Private Enum DoStabiliserType
        Balance = 0
    End Enum

    Private Enum DoCalciumType
        Balance = 0
    End Enum

    ''' <summary>
    ''' The file-chemical value prints the clarifier dose found in the pool's chemical list. The
    ''' standard-chemical value works out a generic 0.02 × volume dose.
    ''' </summary>
    Private Enum DoClarifierType
        Balance = 0
        GreenWallsOrPoolFileChemical = 1
        GreenWallsOrPoolStandardChemical = 2
    End Enum

    ''' <summary>
    ''' Works like the clarifier choice: the file-chemical value prints the recorded algaecide dose,
    ''' and the standard-chemical value works out 0.02 × volume.
    ''' </summary>
    Private Enum DoAlgaecideType
        Balance = 0
        GreenWallsOrPoolFileChemical = 1
        GreenWallsOrPoolStandardChemical = 2
    End Enum

    Private Enum DoSaltType
        Balance = 0
    End Enum

#End Region

#Region "Private Variables"

    ''' <summary>
    ''' The test being treated. Its appearance picks almost every branch, and its date decides which
    ''' chemicals are due and which season applies.
    ''' </summary>
    Private m_objWaterTest As WaterTest
    Private m_iPoolId As Integer
    ''' <summary>
    ''' The constructor replaces this with the record it loads; the New instance is not read before
    ''' then.
    ''' </summary>
    Private m_objPool As New Pool
    ''' <summary>
    ''' Metric volume, rounded to a whole number in Calc. Every dose formula and
    ''' CalculateFilterTimes start from it, so it must be set before any Calculate routine runs.
    ''' </summary>
    Private m_iVolume As Integer
    ''' <summary>
    ''' Filled by TestIdeals.GetFilterAndChlorinatorAndSaltIdeal in Calc. With no filter recorded,
    ''' the green program lists the steps for all three filter kinds, each headed as applying to
    ''' that kind only.
    ''' </summary>
    Private m_iFilterType As EquipmentType
    Private m_bFilterPresent As Boolean
    Private m_iSaltChlorinatorType As EquipmentType
    Private m_bSaltChlorinatorPresent As Boolean
    ''' <summary>
    ''' Copied from the pool when the object is built. m_sSanitiserTypeName starts as the display
    ''' text of this type, but CalculateSanitiserDose can replace it for spas. Sentences built from
    ''' the name and sentences built from the type can therefore name different products.
    ''' </summary>
    Private m_iSanitiserType As PoolSanitiserType
    Private m_sSanitiserTypeName As String
    ''' <summary>
    ''' Hours per filter run, set by CalculateFilterTimes. The maintenance program prints it as is,
    ''' and DoTmtCommon prints half of it.
    ''' </summary>
    Private m_iFilterTime As Integer
    ''' <summary>
    ''' Each equipment group has a list of names and a flag. The report code tests the flag and
    ''' prints the names, so the two are filled together by the same call in Calc.
    ''' </summary>
    Private m_sChlorinatorsNotpHOrNature2OrOzonePresent As String
    Private m_bChlorinatorsNotpHOrNature2OrOzonePresent As Boolean
    Private m_spHChlorinatorsPresent As String
    Private m_bpHChlorinatorsPresent As Boolean
    Private m_sPoolCleanersPresent As String
    Private m_bPoolCleanersPresent As Boolean
    Private m_sNature2ChlorinatorsPresent As String
    Private m_bNature2ChlorinatorsPresent As Boolean
    Private m_sOzoneChlorinatorsPresent As String
    Private m_bOzoneChlorinatorsPresent As Boolean
    Private m_sOtherEquipmentPresent As String
    ''' <summary>
    ''' Every chemical follows one pattern: a description and a present flag from the pool's
    ''' chemical list, a standard dose, a working dose set when the chemical is due or forced by the
    ''' appearance, and the unit text for that dose.
    ''' </summary>
    Private m_sStdAlgaecideDesc As String
    Private m_bStdAlgaecidePresent As Boolean
    Private m_sngStdAlgaecideStandardDose As Single
    Private m_sBlackSpotAlgaecideDesc As String
    Private m_bBlackSpotAlgaecidePresent As Boolean
    Private m_sngBlackSpotAlgaecideStandardDose As Single
    Private m_sClarifierDesc As String
    Private m_bClarifierPresent As Boolean
    Private m_sngClarifierStandardDose As Single
    Private m_sCleanerDesc As String
    Private m_bCleanerPresent As Boolean
    Private m_sngCleanerStandardDose As Single
    Private m_sCalStopDesc As String
    Private m_bCalStopPresent As Boolean
    Private m_sngCalStopStandardDose As Single
    ''' <summary>
    ''' Dose and units of liquid chlorine for the green sand-filter step. DoGreen works them out
    ''' again from the volume when it writes that step.
    ''' </summary>
    Private m_sngGreenChlorineSandDose As Single
    Private m_sGreenChlorineSandUnits As String
    ''' <summary>
    ''' Receives the days text from the sand-filter dose calls. Those calls never split a dose into
    ''' days, and the field is read nowhere else.
    ''' </summary>
    Private m_sDummy As String
    ''' <summary>
    ''' Ideal readings filled by GetIdeals in Calc. The dose routines use them as targets, and
    ''' ReportHeader prints them beside the readings.
    ''' </summary>
    Private m_sngAlkalinityIdeal As Single
    Private m_sngCalciumIdeal As Single
    Private m_sngpHIdeal As Single
    Private m_sngSanitiserIdeal As Single
    Private m_sngStabiliserIdeal As Single
    Private m_sngSaltIdeal As Single
    ''' <summary>
    ''' Calculated doses. Each is paired with unit text and, for doses split over days, a phrase
    ''' such as " over 2 days". In the clear, cloudy and green water programs, a dose of 0 means no
    ''' step for that chemical.
    ''' </summary>
    Private m_sngpHDose As Single
    Private m_spHUnits As String
    Private m_sngpHDue As Single
    ''' <summary>
    ''' Weekly pH dose and its units come ready-made from GetIdeals. The summer maintenance steps
    ''' print them unchanged.
    ''' </summary>
    Private m_sngpHDoseWeekly As Single
    Private m_spHUnitsWeekly As String
    Private m_sngAlkalinityDose As Single
    Private m_sAlkalinityDaysString As String
    Private m_sAlkalinityUnits As String
    Private m_sngSanitiserDose As Single
    ''' <summary>
    ''' The super dose and its units are set only on the green walls, green water and green pool
    ''' paths. The super-dose step of the green program reads them.
    ''' </summary>
    Private m_sngSanitiserSuperDose As Single
    Private m_sSanitiserUnits As String
    Private m_sSanitiserSuperDoseUnits As String
    Private m_sngStabiliserDose As Single
    Private m_sStabiliserUnits As String
    Private m_sngCalciumDose As Single
    Private m_sCalciumDaysString As String
    Private m_sCalciumUnits As String
    Private m_sngSaltDose As Single
    Private m_sSaltUnits As String
    Private m_sSaltDaysString As String
    Private m_sngStdAlgaecideDose As Single
    Private m_sStdAlgaecideUnits As String
    Private m_sngBlackSpotAlgaecideDose As Single
    Private m_sBlackSpotAlgaecideUnits As String
    Private m_sngClarifierDose As Single
    Private m_sClarifierUnits As String
    Private m_sngCleanerDose As Single
    Private m_sCleanerUnits As String
    Private m_sngCalStopDose As Single
    Private m_sCalStopUnits As String
    ''' <summary>
    ''' Country of the first client; Calc passes it to GetIdeals.
    ''' </summary>
    Private m_sCountryName As String
    ''' <summary>
    ''' The user's measurement system. It selects the conversions to and from metric and the unit
    ''' words in the report text.
    ''' </summary>
    Private m_iUnitMeasureType As UnitMeasureType
    ''' <summary>
    ''' Month numbers at which winter and summer begin. GetSeason uses them, and the due-date update
    ''' for chemicals receives them.
    ''' </summary>
    Private m_iWinterStart As Integer
    Private m_iSummerStart As Integer

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Loads what Calc needs before it starts: the country from the first client in the list and
    ''' the pool record for iPoolId. Volume, ideals, equipment and doses are not read here; Calc
    ''' works them out later.
    ''' </summary>
    Public Sub New(ByVal iPoolId As Integer, _
                   ByVal objWaterTest As WaterTest, _
                   ByVal iUnitMeasureType As UnitMeasureType, _
                   ByVal iWinterStart As Integer, _
                   ByVal iSummerStart As Integer)

        Dim objClientGateway As New ClientGateway(True)
        Dim objClients As ClientList
        ' Item 0 is read without checking the count, so an empty client list fails at the next
        ' line.
        objClients = objClientGateway.GetListOfClients()
        objClientGateway = Nothing
        ' The country is read once here for GetIdeals. ReportHeader fetches the client list again
        ' to get the name and address.
        m_sCountryName = objClients(0).Country
        objClients = Nothing
        m_iUnitMeasureType = iUnitMeasureType
        m_iWinterStart = iWinterStart
        m_iSummerStart = iSummerStart

        m_iPoolId = iPoolId
        m_objWaterTest = objWaterTest

        Dim objPoolGateway As New PoolGateway(True)
        ' Every later branch reads m_objPool, so a pool must exist for this id.
        m_objPool = objPoolGateway.GetPoolFromId(m_iPoolId)
        objPoolGateway = Nothing
        m_iSanitiserType = m_objPool.SanitiserType
        ' The display name is kept apart from the type because some spa cases write a product name
        ' over it.
        m_sSanitiserTypeName = PoolSanitiserTypeConversion.TypeToString(m_iSanitiserType)

    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Runs the whole pipeline and moves the form's progress from 0 to 15. The order matters.
    ''' Ideals and equipment flags come before the doses that read them. The due-chemical check
    ''' comes before the doubling by appearance, and unit conversion follows the doubling so that
    ''' the doubled figures get converted. The report is produced last, and LoadText is called only
    ''' after progress completes.
    ''' </summary>
    Public Sub Calc(ByRef frmTmtRpt As FTreatmentReport)

        Dim bSportsPool As Boolean

        ' Only spas count as sports pools when GetIdeals looks up the ideals.
        If m_objPool.Type = PoolType.Spa Then
            bSportsPool = True
        Else
            bSportsPool = False
        End If

        With frmTmtRpt

            .SetProgressValue = 0
            .SetProgressMax = 15

            .ProgressDesc = "Converting volume..."

            ' CInt turns the converted volume into a whole number, rounding any fraction to the
            ' nearest integer. Every dose formula below uses this figure.
            m_iVolume = CInt(PoolVolumeConversion.ConvertedVolumeToMetric(m_objPool.Volume, m_iUnitMeasureType))

            .SetProgressValue = 1

            Dim objTestIdeals As New TestIdeals(m_objPool, m_iUnitMeasureType)

            .ProgressDesc = "Converting filter and chlorinator..."

            ' Fills the filter, salt chlorinator and other equipment fields by reference. It also
            ' fills a salt ideal, which GetIdeals then receives as well.
            objTestIdeals.GetFilterAndChlorinatorAndSaltIdeal(m_bFilterPresent, m_iFilterType, m_bSaltChlorinatorPresent, m_iSaltChlorinatorType, m_sngSaltIdeal, m_sChlorinatorsNotpHOrNature2OrOzonePresent, m_bChlorinatorsNotpHOrNature2OrOzonePresent, m_spHChlorinatorsPresent, m_bpHChlorinatorsPresent, m_sPoolCleanersPresent, m_bPoolCleanersPresent, m_sNature2ChlorinatorsPresent, m_bNature2ChlorinatorsPresent, m_sOzoneChlorinatorsPresent, m_bOzoneChlorinatorsPresent, m_sOtherEquipmentPresent)

            .SetProgressValue = 2

            .ProgressDesc = "Getting ideals..."

            ' Fills the remaining ideals and the weekly pH dose and units that the summer
            ' maintenance text prints.
            objTestIdeals.GetIdeals(m_sCountryName, m_sngSaltIdeal, m_sngpHIdeal, m_sngSanitiserIdeal, m_sngAlkalinityIdeal, m_sngCalciumIdeal, m_sngStabiliserIdeal, m_sngpHDoseWeekly, m_spHUnitsWeekly, bSportsPool)

            objTestIdeals = Nothing

            .SetProgressValue = 3

            .ProgressDesc = "Getting filter times..."

            ' Filter time depends only on the pool type and the volume set above.
            CalculateFilterTimes()

            .SetProgressValue = 4

            .ProgressDesc = "Checking chemical due dates..."

            ' For any chemical found due, this also stores a new due date. Running Calc therefore
            ' writes to the chemical data before any report text exists.
            CheckForChemicalsThatAreDue(m_sStdAlgaecideDesc, m_bStdAlgaecidePresent, m_sngStdAlgaecideStandardDose, m_sBlackSpotAlgaecideDesc, m_bBlackSpotAlgaecidePresent, m_sngBlackSpotAlgaecideStandardDose, m_sClarifierDesc, _
                  m_bClarifierPresent, m_sngClarifierStandardDose, m_sCleanerDesc, m_bCleanerPresent, m_sngCleanerStandardDose, m_sCalStopDesc, m_bCalStopPresent, m_sngCalStopStandardDose)

            .SetProgressValue = 5

            .ProgressDesc = "Calculating alkalinity dose..."

            ' Each dose routine reads only the test, the pool, the ideals and the equipment flags;
            ' none reads another routine's dose. Their order among themselves does not change the
            ' figures.
            CalculateAlkalinityDose()

            .SetProgressValue = 6

            .ProgressDesc = "Calculating calcium dose..."

            CalculateCalciumDose()

            .SetProgressValue = 7

            .ProgressDesc = "Calculating pH dose..."

            CalculatepHDose()

            .SetProgressValue = 8

            .ProgressDesc = "Calculating sanitiser dose..."

            CalculateSanitiserDose()

            .SetProgressValue = 9

            .ProgressDesc = "Calculating stabiliser dose..."

            CalculateStabiliserDose()

            .SetProgressValue = 10

            .ProgressDesc = "Calculating salt dose..."

            CalculateSaltDose()

            .SetProgressValue = 11

            .ProgressDesc = "Calculating green pool doses..."

            ' With a reading of 1 and a target of 2 this is volume ÷ 1000 × 100 before conversion.
            ' DoGreen works out the same figure when it writes the sand-filter step. Spas get 0
            ' because CalculateDose doses no spa.
            CalculateDose(1, 2, mc_sngGreenChlorineSandFactor, m_sngGreenChlorineSandDose, m_sGreenChlorineSandUnits, m_sDummy, False, ChemicalLiquidOrDry.Liquid, 1, 0, 0)

            .SetProgressValue = 12

            .ProgressDesc = "Setting up automatic clarifier and algaecide..."

            ' Must follow CheckForChemicalsThatAreDue, because it doubles the standard doses that
            ' routine captured.
            SetupAutomaticClarifierAndAlgaecide()

            .SetProgressValue = 13

            .ProgressDesc = "Converting units..."

            ' Converts only the two algaecide doses and the clarifier dose back into the user's
            ' units. Cleaner and CalStop doses are printed as CheckForChemicalsThatAreDue left
            ' them.
            AlgaecideAndClarifierUnitsConversion()

            .SetProgressValue = 14

            .ProgressDesc = "Producing report..."

            ' Writes the header, treatment steps, maintenance steps and banner. Some Do* functions
            ' and the maintenance code write over dose fields while they build text, so this must
            ' come after every calculation.
            ProduceTreatmentReport(frmTmtRpt)

            .SetProgressValue = 15

            .ProgressCompleted()

            .LoadText()

        End With

    End Sub

#End Region

#Region "Private Methods"


#Region "Calculation Routines"

    ''' <summary>
    ''' Hours per filter run. Any spa gets 2. Other pools get 2 up to a volume of 5000, 3 above 5000
    ''' and below 40000, and 4 from 40000 up. Example: volume 5000 gives 2, 5001 gives 3 and 40000
    ''' gives 4.
    ''' </summary>
    Private Sub CalculateFilterTimes()

        If m_objPool.Type = PoolType.Spa Then
            m_iFilterTime = 2
        Else
            If m_iVolume > 5000 Then
                If m_iVolume < 40000 Then
                    m_iFilterTime = 3
                Else
                    m_iFilterTime = 4
                End If
            Else
                m_iFilterTime = 2
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reads the chemicals recorded for the pool and, for each type, captures the description,
    ''' standard dose and units. For non-metric users the standard dose is converted to metric, so
    ''' the doubling and the later conversion back both start from metric. A chemical is due when
    ''' its due date is on or before the test date; its working dose then equals the standard dose
    ''' and a new due date is stored. Types the Select does not list are ignored. Calc passes its
    ''' fields as the ByRef parameters, while units and working doses are written to fields
    ''' directly.
    ''' </summary>
    Private Sub CheckForChemicalsThatAreDue(ByRef sStdAlgaecideDesc As String, _
                                            ByRef bStdAlgaecidePresent As Boolean, _
                                            ByRef sngStdAlgaecideStandardDose As Single, _
                                            ByRef sBlackSpotAlgaecideDesc As String, _
                                            ByRef bBlackSpotAlgaecidePresent As Boolean, _
                                            ByRef sngBlackSpotAlgaecideStandardDose As Single, _
                                            ByRef sClarifierDesc As String, _
                                            ByRef bClarifierPresent As Boolean, _
                                            ByRef sngClarifierStandardDose As Single, _
                                            ByRef sCleanerDesc As String, _
                                            ByRef bCleanerPresent As Boolean, _
                                            ByRef sngCleanerStandardDose As Single, _
                                            ByRef sCalStopDesc As String, _
                                            ByRef bCalStopPresent As Boolean, _
                                            ByRef sngCalStopStandardDose As Single)

        Dim objChemicalGateway As New ChemicalGateway(False)
        Dim objChemicals As ChemicalList
        Dim objChemical As Chemical
        Dim iCount As Integer
        Dim iChemicalUnit As ChemicalUnit

        ' Present flags and descriptions are cleared first, so a chemical missing from the list
        ' reads as absent. Standard doses and working doses are not cleared here.
        sStdAlgaecideDesc = ""
        bStdAlgaecidePresent = False
        sBlackSpotAlgaecideDesc = ""
        bBlackSpotAlgaecidePresent = False
        sClarifierDesc = ""
        bClarifierPresent = False
        sCleanerDesc = ""
        bCleanerPresent = False
        sCalStopDesc = ""
        bCalStopPresent = False

        ' An empty list leaves every chemical absent and every working dose at its earlier value.
        objChemicals = objChemicalGateway.GetListOfChemicalsForPoolId(m_iPoolId)

        For iCount = 0 To objChemicals.Count - 1
            ' If the list holds two chemicals of one type, the later row writes over the
            ' description, standard dose and units, and either row can set the working dose.
            objChemical = objChemicals(iCount)
            Select Case objChemical.Type

                Case ChemicalType.AlgaecideStandard
                    bStdAlgaecidePresent = True
                    sStdAlgaecideDesc = objChemical.Description
                    sngStdAlgaecideStandardDose = objChemical.Dosage
                    iChemicalUnit = objChemical.Units
                    ' The abbreviation two lines below is built from iChemicalUnit as it stands
                    ' after this call, so it describes the converted dose.
                    If m_iUnitMeasureType <> UnitMeasureType.Metric Then
                        UnitMeasureTypeConversion.UnitConversion(sngStdAlgaecideStandardDose, iChemicalUnit, UnitMeasureType.Metric)
                    End If
                    m_sStdAlgaecideUnits = ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)

                    ' An algaecide whose rate is WhenNeeded is never treated as due. The
                    ' clarifier, cleaner and CalStop cases below make no rate check.
                    If objChemical.Rate <> ChemicalRate.WhenNeeded Then
                        ' A due date equal to the test date counts as due, so that chemical is
                        ' dosed in this report.
                        If objChemical.DosageDueDate <= m_objWaterTest.TestDate Then
                            ' The new due date is stored as soon as the chemical is found due, in
                            ' the middle of the calculation.
                            objChemicalGateway.UpdateDueDateForChemical(objChemical.ChemicalID, m_objWaterTest.TestDate, objChemical.Rate, objChemical.RateCoverage, m_iWinterStart, m_iSummerStart)
                            m_sngStdAlgaecideDose = sngStdAlgaecideStandardDose
                        End If
                    End If

                Case ChemicalType.AlgaecideBlackSpot
                    bBlackSpotAlgaecidePresent = True
                    sBlackSpotAlgaecideDesc = objChemical.Description
                    sngBlackSpotAlgaecideStandardDose = objChemical.Dosage
                    iChemicalUnit = objChemical.Units
                    If m_iUnitMeasureType <> UnitMeasureType.Metric Then
                        UnitMeasureTypeConversion.UnitConversion(sngBlackSpotAlgaecideStandardDose, iChemicalUnit, UnitMeasureType.Metric)
                    End If
                    m_sBlackSpotAlgaecideUnits = ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                    If objChemical.Rate <> ChemicalRate.WhenNeeded Then
                        If objChemical.DosageDueDate <= m_objWaterTest.TestDate Then
                            objChemicalGateway.UpdateDueDateForChemical(objChemical.ChemicalID, m_objWaterTest.TestDate, objChemical.Rate, objChemical.RateCoverage, m_iWinterStart, m_iSummerStart)
                            m_sngBlackSpotAlgaecideDose = sngBlackSpotAlgaecideStandardDose
                        End If
                    End If

                Case ChemicalType.Clarifier
                    bClarifierPresent = True
                    sClarifierDesc = objChemical.Description
                    sngClarifierStandardDose = objChemical.Dosage
                    iChemicalUnit = objChemical.Units
                    If m_iUnitMeasureType <> UnitMeasureType.Metric Then
                        UnitMeasureTypeConversion.UnitConversion(sngClarifierStandardDose, iChemicalUnit, UnitMeasureType.Metric)
                    End If
                    m_sClarifierUnits = ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                    If objChemical.DosageDueDate <= m_objWaterTest.TestDate Then
                        objChemicalGateway.UpdateDueDateForChemical(objChemical.ChemicalID, m_objWaterTest.TestDate, objChemical.Rate, objChemical.RateCoverage, m_iWinterStart, m_iSummerStart)
                        m_sngClarifierDose = sngClarifierStandardDose
                    End If

                Case ChemicalType.Cleaner
                    bCleanerPresent = True
                    sCleanerDesc = objChemical.Description
                    sngCleanerStandardDose = objChemical.Dosage
                    iChemicalUnit = objChemical.Units
                    If m_iUnitMeasureType <> UnitMeasureType.Metric Then
                        UnitMeasureTypeConversion.UnitConversion(sngCleanerStandardDose, iChemicalUnit, UnitMeasureType.Metric)
                    End If
                    m_sCleanerUnits = ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                    If objChemical.DosageDueDate <= m_objWaterTest.TestDate Then
                        objChemicalGateway.UpdateDueDateForChemical(objChemical.ChemicalID, m_objWaterTest.TestDate, objChemical.Rate, objChemical.RateCoverage, m_iWinterStart, m_iSummerStart)
                        m_sngCleanerDose = sngCleanerStandardDose
                    End If

                Case ChemicalType.CalStop
                    bCalStopPresent = True
                    sCalStopDesc = objChemical.Description
                    sngCalStopStandardDose = objChemical.Dosage
                    iChemicalUnit = objChemical.Units
                    If m_iUnitMeasureType <> UnitMeasureType.Metric Then
                        UnitMeasureTypeConversion.UnitConversion(sngCalStopStandardDose, iChemicalUnit, UnitMeasureType.Metric)
                    End If
                    m_sCalStopUnits = ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                    If objChemical.DosageDueDate <= m_objWaterTest.TestDate Then
                        objChemicalGateway.UpdateDueDateForChemical(objChemical.ChemicalID, m_objWaterTest.TestDate, objChemical.Rate, objChemical.RateCoverage, m_iWinterStart, m_iSummerStart)
                        m_sngCalStopDose = sngCalStopStandardDose
                    End If

            End Select

        Next

        objChemical = Nothing
        objChemicals = Nothing
        objChemicalGateway.Dispose()
        objChemicalGateway = Nothing

    End Sub

    ' iDoseTimes is used when the dose is easier to give after dividing it up into small doses.
    Private Sub CalculateDose(ByVal sngWaterTestValue As Single, _
                              ByVal sngIdeal As Single, _
                              ByVal sngFactor As Single, _
                              ByRef sngDose As Single, _
                              ByRef sUnits As String, _
                              ByRef sDaysString As String, _
                              ByVal bSplitIntoDays As Boolean, _
                              ByVal iType As ChemicalLiquidOrDry, _
                              ByVal iDoseTimes As Integer, _
                              ByVal sngMaxLiquidDosePerDay As Single, _
                              ByVal sngMaxDryDosePerDay As Single)

        ' iDays is a Single so that part days survive until the count is rounded up below.
        Dim iCount As Integer
        Dim iDays As Single
        Dim iChemicalUnit As ChemicalUnit

        ' When the reading is below the target, the dose is volume ÷ 1000 × factor × (target −
        ' reading) × iDoseTimes, then converted into the user's units with the unit text returned
        ' in sUnits. A reading at or above the target, or any spa, gives 0 and leaves sUnits as it
        ' was. Example: volume 40000 and calcium 150 against 250 with factor 1.48 give 40 × 1.48 ×
        ' 100, about 5920, before conversion.
        sDaysString = ""

        ' Callers that dose to lower a reading, such as pH, pass the target as the reading and the
        ' measurement as the target.
        If sngWaterTestValue < sngIdeal Then
            ' Spas are dosed by fixed formulas in the routines that need it, so this formula gives
            ' them 0.
            If m_objPool.Type <> PoolType.Spa Then
                sngDose = (m_iVolume / 1000) * sngFactor * (sngIdeal - sngWaterTestValue)
                sngDose = sngDose * iDoseTimes
                If bSplitIntoDays Then
                    If iType = ChemicalLiquidOrDry.Liquid Then
                        ' The number of days is dose ÷ daily maximum ÷ (volume ÷ 50000), so a
                        ' daily maximum applies per 50000 of volume. A part day counts as a
                        ' whole one. Example: 3440 with a maximum of 2000 at volume 50000
                        ' gives 1.72, which becomes 2 and produces " over 2 days". A count of
                        ' 1 or less produces no text. Callers that split must pass a nonzero
                        ' maximum for the chemical form they use; the other maximum is not
                        ' read and may be 0.
                        iDays = sngDose / sngMaxLiquidDosePerDay / (m_iVolume / 50000)
                    Else
                        iDays = sngDose / sngMaxDryDosePerDay / (m_iVolume / 50000)
                    End If
                    ' Convert.ToInt32 rounds to the nearest whole number with halves going to
                    ' even, so the next line adds 1 when rounding went down. Example for salt at
                    ' volume 50000: 0.5 against 0.75 gives 125000. Divided by the 50000 maximum
                    ' that is 2.5, which rounds to 2, is above 2, and so becomes 3: " over 3
                    ' days". Calcium at 5920 with a 4000 maximum at volume 40000 gives 1.85, which
                    ' rounds to 2 and stays 2.
                    iCount = Convert.ToInt32(iDays)
                    If iDays > iCount Then iCount = iCount + 1
                    If iCount > 1 Then
                        sDaysString = " over " & Convert.ToString(iCount) & " days"
                    Else
                        sDaysString = ""
                    End If
                Else
                    sDaysString = ""
                End If

                ' The day count above is worked out before this conversion, so days always follow
                ' the metric figure whatever units the user sees.
                UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngDose, iChemicalUnit, iType, m_iUnitMeasureType, True)

                sUnits = ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
            Else
                sngDose = 0
            End If

        Else
            sngDose = 0
        End If

    End Sub

    ''' <summary>
    ''' Spas get a fixed dose of 100 per whole thousand of volume, but only when total alkalinity is
    ''' more than 70 below the ideal; otherwise the spa dose is left as it was. Pools with green or
    ''' black spot appearances get no calculation. Other pools use CalculateDose split into days,
    ''' with a daily dry maximum that depends on the surface.
    ''' </summary>
    Private Sub CalculateAlkalinityDose()

        Dim iChemicalUnit As ChemicalUnit
        Dim sngMaxDryDosePerDay As Single

        If m_objPool.Type = PoolType.Spa Then
            If m_objWaterTest.TotalAlkalinity < m_sngAlkalinityIdeal - 70 Then
                ' Math.Round rounds halves to even, so a volume of 1800 gives 2 and a dose of 200,
                ' while 2500 also gives 2, not 3.
                m_sngAlkalinityDose = 100 * Math.Round(m_iVolume / 1000)
                UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(m_sngAlkalinityDose, iChemicalUnit, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
                m_sAlkalinityUnits = ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
            End If
        Else
            Select Case m_objWaterTest.WaterAppearance
                Case TestWaterAppearance.GreenWater, TestWaterAppearance.GreenPool, TestWaterAppearance.BlackSpotAlgaeLight, TestWaterAppearance.BlackSpotAlgaeMedium, TestWaterAppearance.BlackSpotAlgaeHeavy
                    Exit Sub
                Case Else
                    ' Painted, marbled and Quartzon surfaces get half the daily maximum, so the
                    ' same dose spreads over about twice as many days.
                    If (m_objPool.Surface = PoolSurface.Painted) Or _
                       (m_objPool.Surface = PoolSurface.Marbled) Or _
                       (m_objPool.Surface = PoolSurface.Quartzon) Then
                        sngMaxDryDosePerDay = 2000
                    Else
                        sngMaxDryDosePerDay = 4000
                    End If
                    CalculateDose(m_objWaterTest.TotalAlkalinity, m_sngAlkalinityIdeal, mc_sngAlkalinityFactor, m_sngAlkalinityDose, m_sAlkalinityUnits, m_sAlkalinityDaysString, True, ChemicalLiquidOrDry.Dry, 1, 0, sngMaxDryDosePerDay)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Same structure as the alkalinity dose, using the calcium factor and ideal, except that spas
    ''' are set to 0 rather than given a fixed dose. Green and black spot appearances leave the
    ''' field as it was.
    ''' </summary>
    Private Sub CalculateCalciumDose()

        Dim sngMaxDryDosePerDay As Single

        If m_objPool.Type = PoolType.Spa Then
            m_sngCalciumDose = 0
        Else

            Select Case m_objWaterTest.WaterAppearance
                Case TestWaterAppearance.GreenWater, TestWaterAppearance.GreenPool, TestWaterAppearance.BlackSpotAlgaeLight, TestWaterAppearance.BlackSpotAlgaeMedium, TestWaterAppearance.BlackSpotAlgaeHeavy
                    Exit Sub
                Case Else
                    If (m_objPool.Surface = PoolSurface.Painted) Or _
                       (m_objPool.Surface = PoolSurface.Marbled) Or _
                       (m_objPool.Surface = PoolSurface.Quartzon) Then
                        sngMaxDryDosePerDay = 2000
                    Else
                        sngMaxDryDosePerDay = 4000
                    End If
                    CalculateDose(m_objWaterTest.CalciumHardness, m_sngCalciumIdeal, mc_sngCalciumFactor, m_sngCalciumDose, m_sCalciumUnits, m_sCalciumDaysString, True, ChemicalLiquidOrDry.Dry, 1, 0, sngMaxDryDosePerDay)
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Lowers pH only. The target and the reading are swapped into CalculateDose, so a dose appears
    ''' when the measured pH is above the target. Green water and green pool aim at 7, while green
    ''' walls and every other appearance except black spot aim at the ideal. The acid form follows
    ''' the pool's acid type. Example: volume 50000 and pH 7.8 against 7.4 give 50 × 30 × 0.4, about
    ''' 600, before conversion.
    ''' </summary>
    Private Sub CalculatepHDose()
        Dim iLiquidOrDry As ChemicalLiquidOrDry
        ' Receives the days text, which pH doses never use.
        Dim sUnitsDummy As String
        If m_objPool.Type = PoolType.Spa Then
            m_sngpHDose = 0
        Else
            If m_objPool.AcidType = PoolAcidType.DryAcid Then
                iLiquidOrDry = ChemicalLiquidOrDry.Dry
            Else
                iLiquidOrDry = ChemicalLiquidOrDry.Liquid
            End If
            Select Case m_objWaterTest.WaterAppearance
                Case TestWaterAppearance.BlackSpotAlgaeLight, TestWaterAppearance.BlackSpotAlgaeMedium, TestWaterAppearance.BlackSpotAlgaeHeavy
                    Exit Sub

                Case TestWaterAppearance.GreenWater, TestWaterAppearance.GreenPool
                    ' Green water example: pH 7.6 at volume 50000 gives 50 × 30 × 0.6, about 900,
                    ' whatever the ideal.
                    CalculateDose(7, m_objWaterTest.pH, mc_sngpHFactor, m_sngpHDose, m_spHUnits, sUnitsDummy, False, iLiquidOrDry, 1, 0, 0)

                Case Else
                    CalculateDose(m_sngpHIdeal, m_objWaterTest.pH, mc_sngpHFactor, m_sngpHDose, m_spHUnits, sUnitsDummy, False, iLiquidOrDry, 1, 0, 0)

            End Select
        End If

    End Sub

    ''' <summary>
    ''' Picks the dry or liquid form of the sanitiser, then handles two spa cases with fixed
    ''' formulas before the pool paths. Green appearances fill both a super dose and a regular dose.
    ''' Clear, cloudy and the other plain appearances fill only the regular dose, multiplied for low
    ''' or mismatched readings, and black spot sets nothing. Spas that get past the two fixed cases
    ''' receive 0 from CalculateDose, so those two cases are the only spa sanitiser doses.
    ''' </summary>
    Private Sub CalculateSanitiserDose()

        Dim iLiquidOrDry As ChemicalLiquidOrDry
        Dim iSanitiserUnit As ChemicalUnit
        Dim sDaysString As String
        Dim sngSanitiserFactor As Single

        ' A sanitiser type outside this list leaves iLiquidOrDry at its zero default, and
        ' sngSanitiserFactor below also stays 0 for it.
        Select Case m_objPool.SanitiserType
            Case PoolSanitiserType.Bromine
                iLiquidOrDry = ChemicalLiquidOrDry.Dry
            Case PoolSanitiserType.DryChlorine
                iLiquidOrDry = ChemicalLiquidOrDry.Dry
            Case PoolSanitiserType.StabilisedDryChlorine
                iLiquidOrDry = ChemicalLiquidOrDry.Dry
            Case PoolSanitiserType.LiquidChlorine
                iLiquidOrDry = ChemicalLiquidOrDry.Liquid
            Case PoolSanitiserType.NonChlorineOxidiser
                iLiquidOrDry = ChemicalLiquidOrDry.Dry
            Case PoolSanitiserType.Lithium
                iLiquidOrDry = ChemicalLiquidOrDry.Dry
            Case PoolSanitiserType.Peroxide
                iLiquidOrDry = ChemicalLiquidOrDry.Dry
        End Select

        ' A bromine spa leaves the routine here whether or not a dose is due. The shock of 100 per
        ' whole thousand of volume is set only when the reading is more than 3 below the ideal,
        ' and the display name then becomes the shock product.
        If m_objPool.Type = PoolType.Spa And m_objPool.SanitiserType = PoolSanitiserType.Bromine Then
            If m_objWaterTest.Sanitiser1 < m_sngSanitiserIdeal - 3 Then
                m_sngSanitiserDose = 100 * Math.Round(m_iVolume / 1000)
                UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(m_sngSanitiserDose, iSanitiserUnit, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
                m_sSanitiserUnits = ChemicalUnitConversion.TypeToAbbrevString(iSanitiserUnit)
                m_sSanitiserTypeName = "bromine spa shock"
            End If
            Exit Sub
        End If

        ' A cloudy spa with a Nature2 or ozone system gets 200 per whole thousand of volume of
        ' stabilised dry chlorine, whatever its sanitiser type or reading. The name change is
        ' carried into the text DoSanitiser builds.
        If m_objPool.Type = PoolType.Spa And m_objWaterTest.WaterAppearance = TestWaterAppearance.Cloudy And (m_bNature2ChlorinatorsPresent = True Or m_bOzoneChlorinatorsPresent = True) Then
            m_sngSanitiserDose = 200 * Math.Round(m_iVolume / 1000)
            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(m_sngSanitiserDose, iSanitiserUnit, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
            m_sSanitiserUnits = ChemicalUnitConversion.TypeToAbbrevString(iSanitiserUnit)
            m_sSanitiserTypeName = "stabilised dry chlorine"
            Exit Sub
        End If

        ' Clear and cloudy pools fall to Case Else. Green walls join the green paths here,
        ' although the pH routine treats them as plain.
        Select Case m_objWaterTest.WaterAppearance
            Case TestWaterAppearance.BlackSpotAlgaeLight, TestWaterAppearance.BlackSpotAlgaeMedium, TestWaterAppearance.BlackSpotAlgaeHeavy
                Exit Sub

            Case TestWaterAppearance.GreenWalls, TestWaterAppearance.GreenWater, TestWaterAppearance.GreenPool
                Dim iPoolLiquidOrDry As ChemicalLiquidOrDry
                ' The super dose can use a different form from the pool's sanitiser, so a separate
                ' variable keeps iLiquidOrDry intact for the regular dose below.
                iPoolLiquidOrDry = iLiquidOrDry
                Select Case m_objPool.SanitiserType
                    Case PoolSanitiserType.DryChlorine
                        sngSanitiserFactor = mc_sngGreenDryChlorineSuperDoseFactor
                    Case PoolSanitiserType.StabilisedDryChlorine
                        sngSanitiserFactor = mc_sngGreenDryChlorineSuperDoseFactor
                    Case PoolSanitiserType.Bromine, PoolSanitiserType.LiquidChlorine, PoolSanitiserType.Lithium, PoolSanitiserType.Peroxide, PoolSanitiserType.NonChlorineOxidiser
                        sngSanitiserFactor = mc_sngGreenLiquidChlorineSuperDoseFactor
                        iPoolLiquidOrDry = ChemicalLiquidOrDry.Liquid
                End Select
                If m_objWaterTest.WaterAppearance = TestWaterAppearance.GreenWalls Then
                    ' Worked numbers: liquid chlorine in a green pool at volume 50000 gives a
                    ' factor of 200 × 5 = 1000, and with a gap of 1 the super dose is 50 × 1000 =
                    ' 50000 before conversion. Dry chlorine with green walls gives 30 × 2 = 60, so
                    ' 3000.
                    sngSanitiserFactor = sngSanitiserFactor * 2
                ElseIf m_objWaterTest.WaterAppearance = TestWaterAppearance.GreenPool Then
                    sngSanitiserFactor = sngSanitiserFactor * 5
                End If
                ' A reading of 1 against a target of 2 makes the gap exactly 1, so the factor
                ' alone sets the super dose. The test's own sanitiser reading plays no part.
                CalculateDose(1, 2, sngSanitiserFactor, m_sngSanitiserSuperDose, m_sSanitiserSuperDoseUnits, sDaysString, False, iPoolLiquidOrDry, 1, 0, 0)
                Select Case m_objPool.SanitiserType
                    Case PoolSanitiserType.DryChlorine
                        sngSanitiserFactor = mc_sngDryChlorineSanitiserFactor
                    Case PoolSanitiserType.StabilisedDryChlorine
                        sngSanitiserFactor = mc_sngStabilisedDryChlorineSanitiserFactor
                    Case PoolSanitiserType.LiquidChlorine
                        sngSanitiserFactor = mc_sngLiquidChlorineSanitiserFactor
                    Case PoolSanitiserType.Bromine, PoolSanitiserType.Lithium, PoolSanitiserType.Peroxide, PoolSanitiserType.NonChlorineOxidiser
                        sngSanitiserFactor = 2
                End Select
                ' The regular dose after the super dose uses a gap of 3 from a reading of 0,
                ' regardless of the measured sanitiser. Example at volume 50000: liquid chlorine
                ' gives 50 × 16.7 × 3, about 2505, and bromine or the other inline types give 50 ×
                ' 2 × 3 = 300.
                CalculateDose(0, 3, sngSanitiserFactor, m_sngSanitiserDose, m_sSanitiserUnits, sDaysString, False, iLiquidOrDry, 1, 0, 0)

            Case Else
                Select Case m_objPool.SanitiserType
                    Case PoolSanitiserType.DryChlorine
                        sngSanitiserFactor = mc_sngDryChlorineSanitiserFactor
                    Case PoolSanitiserType.StabilisedDryChlorine
                        sngSanitiserFactor = mc_sngStabilisedDryChlorineSanitiserFactor
                    Case PoolSanitiserType.LiquidChlorine
                        sngSanitiserFactor = mc_sngLiquidChlorineSanitiserFactor
                    Case PoolSanitiserType.Bromine, PoolSanitiserType.Lithium, PoolSanitiserType.Peroxide, PoolSanitiserType.NonChlorineOxidiser
                        sngSanitiserFactor = 1
                End Select
                ' Dose multiplier. It is 3 when the reading is below 1, 3 when a silver test shows
                ' two different sanitiser readings, 2 for a reading from 1 up to but not including
                ' 2, and otherwise 1. The first matching branch wins, so a reading of 0.5 gets 3
                ' whatever the test type.
                Dim iDoseTimes As Integer = 1
                If m_objWaterTest.Sanitiser1 < 1 Then
                    iDoseTimes = 3
                ElseIf (m_objWaterTest.Sanitiser1 <> m_objWaterTest.Sanitiser2) And _
                       m_objWaterTest.TestType = WaterTestType.SilverTest Then
                    iDoseTimes = 3
                ElseIf (m_objWaterTest.Sanitiser1 >= 1) And (m_objWaterTest.Sanitiser1 < 2) Then
                    iDoseTimes = 2
                End If
                ' Aims half a unit below the ideal. Example: liquid chlorine, volume 50000, ideal
                ' 3 and reading 1.5 on a non-silver test give a target of 2.5 and a gap of 1, so
                ' 50 × 16.7 × 1 × 2, about 1670. A reading of 2.5 or more gives 0.
                CalculateDose(m_objWaterTest.Sanitiser1, m_sngSanitiserIdeal - 0.5, sngSanitiserFactor, m_sngSanitiserDose, m_sSanitiserUnits, sDaysString, False, iLiquidOrDry, iDoseTimes, 0, 0)

        End Select

    End Sub

    ''' <summary>
    ''' With factor 1 the dose is volume ÷ 1000 × the gap. Volume 50000 with 20 against 40 gives
    ''' 1000 before conversion. Spas get 0, and green or black spot appearances leave the field as
    ''' it was.
    ''' </summary>
    Private Sub CalculateStabiliserDose()

        Dim sUnitsDummy As String

        If m_objPool.Type = PoolType.Spa Then
            m_sngStabiliserDose = 0
        Else
            Select Case m_objWaterTest.WaterAppearance
                Case TestWaterAppearance.GreenWater, TestWaterAppearance.GreenPool, TestWaterAppearance.BlackSpotAlgaeLight, TestWaterAppearance.BlackSpotAlgaeMedium, TestWaterAppearance.BlackSpotAlgaeHeavy
                    Exit Sub
                Case Else
                    CalculateDose(m_objWaterTest.Stabiliser, m_sngStabiliserIdeal, mc_sngStabiliserFactor, m_sngStabiliserDose, m_sStabiliserUnits, sUnitsDummy, False, ChemicalLiquidOrDry.Dry, 1, 0, 0)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Calculated only for silver tests. Other test types leave the dose as it was, and a silver
    ''' test with no salt chlorinator sets 0. Green and black spot appearances return first. Spas
    ''' still end with 0 because CalculateDose doses no spa.
    ''' </summary>
    Private Sub CalculateSaltDose()

        Select Case m_objWaterTest.WaterAppearance

            Case TestWaterAppearance.GreenWater, TestWaterAppearance.GreenPool, TestWaterAppearance.BlackSpotAlgaeLight, TestWaterAppearance.BlackSpotAlgaeMedium, TestWaterAppearance.BlackSpotAlgaeHeavy
                Exit Sub

            Case Else
                If m_objWaterTest.TestType = WaterTestType.SilverTest Then
                    If m_bSaltChlorinatorPresent Then
                        ' A daily maximum of 50000 per 50000 of volume splits large additions over
                        ' days, as in the 125000 example in CalculateDose.
                        CalculateDose(m_objWaterTest.SaltLevel, m_sngSaltIdeal, mc_sngSaltFactor, m_sngSaltDose, m_sSaltUnits, m_sSaltDaysString, True, ChemicalLiquidOrDry.Dry, 1, 0, 50000)
                    Else
                        m_sngSaltDose = 0
                    End If
                End If


        End Select

    End Sub


    ''' <summary>
    ''' Forces the clarifier and standard algaecide doses from the appearance, each as twice the
    ''' standard dose captured from the chemical list, replacing any due dose. On a fresh instance a
    ''' chemical that is not recorded still has a standard dose of 0, so its forced dose is 0 too.
    ''' Clear and the other appearances keep the due doses.
    ''' </summary>
    Private Sub SetupAutomaticClarifierAndAlgaecide()
        Select Case m_objWaterTest.WaterAppearance
            Case TestWaterAppearance.Cloudy
                m_sngClarifierDose = m_sngClarifierStandardDose * 2
            Case TestWaterAppearance.GreenWalls
                m_sngStdAlgaecideDose = m_sngStdAlgaecideStandardDose * 2
            Case TestWaterAppearance.GreenWater, TestWaterAppearance.GreenPool
                m_sngClarifierDose = m_sngClarifierStandardDose * 2
                m_sngStdAlgaecideDose = m_sngStdAlgaecideStandardDose * 2
        End Select

    End Sub

#End Region

#Region "Conversion Routines"

    ''' <summary>
    ''' Runs after the doubling in Calc. Each call rewrites the dose and its unit text in place.
    ''' </summary>
    Private Sub AlgaecideAndClarifierUnitsConversion()
        GenericChemicalDueConverson(m_sStdAlgaecideUnits, m_sngStdAlgaecideDose, m_iUnitMeasureType)
        GenericChemicalDueConverson(m_sBlackSpotAlgaecideUnits, m_sngBlackSpotAlgaecideDose, m_iUnitMeasureType)
        GenericChemicalDueConverson(m_sClarifierUnits, m_sngClarifierDose, m_iUnitMeasureType)
    End Sub

    ''' <summary>
    ''' Converts a metric dose to US or Australian imperial units and changes the unit text to
    ''' match. Units other than Millilitres, Litres, Grams and Kilograms are left untouched.
    ''' </summary>
    Private Sub GenericChemicalDueConverson(ByRef sUnits As String, _
                                            ByRef sngDose As Single, _
                                            ByRef iUnitMeasureType As UnitMeasureType)

        Select Case sUnits 'due in mL
            ' The unit text, not a unit code, picks the branch. Text that matches none of these
            ' abbreviations leaves both the dose and its unit untouched, with no rounding.
            Case ChemicalUnitConversion.TypeToAbbrevString(ChemicalUnit.Millilitres), ChemicalUnitConversion.TypeToAbbrevString(ChemicalUnit.Litres)

                If sUnits = ChemicalUnitConversion.TypeToAbbrevString(ChemicalUnit.Litres) Then
                    sngDose = sngDose * 1000
                End If

                ' For liquids, Litres is first scaled by 1000 and then multiplied by 0.03527. US
                ' switches to USPints at 13.17 or more; Australian switches to Pints at 16 or
                ' more. Example: 500 Millilitres gives 17.635, so 1.3 USPints (US) or 1.1 Pints
                ' (Australian). 200 Millilitres gives 7.1 ounces.
                If iUnitMeasureType = UnitMeasureType.USImperial Then
                    sngDose = sngDose * 0.03527
                    If sngDose >= 13.17 Then
                        sUnits = ChemicalUnitConversion.TypeToAbbrevString(ChemicalUnit.USPints)
                        sngDose = sngDose / 13.17
                    Else
                        sUnits = ChemicalUnitConversion.TypeToAbbrevString(ChemicalUnit.Ounces)
                    End If
                ElseIf iUnitMeasureType = UnitMeasureType.Imperial Then
                    sngDose = sngDose * 0.03527
                    If sngDose >= 16 Then
                        sUnits = ChemicalUnitConversion.TypeToAbbrevString(ChemicalUnit.Pints)
                        sngDose = sngDose / 16
                    Else
                        sUnits = ChemicalUnitConversion.TypeToAbbrevString(ChemicalUnit.Ounces)
                    End If
                End If
                ' Rounding to one decimal applies in every measurement system, metric included.
                sngDose = Math.Round(sngDose, 1)

            Case ChemicalUnitConversion.TypeToAbbrevString(ChemicalUnit.Grams), ChemicalUnitConversion.TypeToAbbrevString(ChemicalUnit.Kilograms)

                If sUnits = ChemicalUnitConversion.TypeToAbbrevString(ChemicalUnit.Kilograms) Then
                    sngDose = sngDose * 1000
                End If

                ' For dry doses, Kilograms is first scaled by 1000 and then multiplied by 0.0018 (US)
                ' or 0.0021 (Australian). The switch to pounds happens at 8.18 or 8.08
                ' respectively. Example: 5000 Grams for a US user gives 9, so 1.1 pounds. 2000 Grams
                ' for an Australian user gives 4.2 imperial dry ounces.
                If iUnitMeasureType = UnitMeasureType.USImperial Then
                    sngDose = sngDose * 0.0018
                    If sngDose >= 8.18 Then
                        sUnits = ChemicalUnitConversion.TypeToAbbrevString(ChemicalUnit.Pounds)
                        sngDose = sngDose / 8.18
                    Else
                        sUnits = ChemicalUnitConversion.TypeToAbbrevString(ChemicalUnit.Ounces)
                    End If
                ElseIf iUnitMeasureType = UnitMeasureType.Imperial Then
                    sngDose = sngDose * 0.0021
                    If sngDose >= 8.08 Then
                        sUnits = ChemicalUnitConversion.TypeToAbbrevString(ChemicalUnit.Pounds)
                        sngDose = sngDose / 8.08
                    Else
                        sUnits = ChemicalUnitConversion.TypeToAbbrevString(ChemicalUnit.Ounces)
                    End If
                End If
                sngDose = Math.Round(sngDose, 1)

        End Select

    End Sub
#End Region

#Region "Report Sections"

    ''' <summary>
    ''' Fills the form's header from the client, the pool, the equipment fields and the test, then
    ''' picks the chart image. For clear, cloudy and other plain appearances, the water balance
    ''' chart is drawn to disk before its file name is set, so the file exists when the form loads
    ''' it.
    ''' </summary>
    Private Sub ReportHeader(ByRef frmTmtRpt As FTreatmentReport, ByVal sSeason As String)

        Dim objClientGateway As New ClientGateway(True)
        Dim objClients As ClientList
        Dim objClient As Client

        ' The client list is fetched again here. Item 0 supplies the owner's name and address,
        ' matching the client whose country the constructor read.
        objClients = objClientGateway.GetListOfClients()
        objClientGateway = Nothing

        objClient = objClients(0)

        With frmTmtRpt
            .ReportTitle.Append(TestWaterAppearanceConversion.TypeToString(m_objWaterTest.WaterAppearance))
            Select Case m_objWaterTest.WaterAppearance
                Case TestWaterAppearance.GreenPool
                    .ReportTitle.Append(" (Walls and Water)")

                Case TestWaterAppearance.GreenWalls
                    .ReportTitle.Append(" (But Not Water)")

                Case TestWaterAppearance.GreenWater
                    .ReportTitle.Append(" (But Not Walls)")

            End Select
            .ReportTitle.Append(" Treatment")

            With objClient
                frmTmtRpt.PoolOwnerName.Append(.FirstNameOrInitial & " " & .Surname)
                frmTmtRpt.Address1.Append(.AddressNo & " " & .Address)
                frmTmtRpt.Address2.Append(.Suburb & ", " & .State & ", " & .PostCode & ", " & .Country)
            End With

            ' The volume is printed as the pool stores it, with the unit name for the user's
            ' system, not as the metric figure the doses use.
            .PoolDetails1.Append(Convert.ToString(m_objPool.Volume) & " ")

            If m_iUnitMeasureType = UnitMeasureType.Imperial Then
                .PoolDetails1.Append(ChemicalUnitConversion.TypeToAbbrevString(ChemicalUnit.Gallons))
            ElseIf m_iUnitMeasureType = UnitMeasureType.USImperial Then
                .PoolDetails1.Append(ChemicalUnitConversion.TypeToAbbrevString(ChemicalUnit.USGallons))
            Else
                .PoolDetails1.Append(ChemicalUnitConversion.TypeToFullStringSingle(ChemicalUnit.Litres))
            End If

            .PoolDetails1.Append(" " & PoolSurfaceConversion.TypeToString(m_objPool.Surface))

            .PoolDetails2.Append(PoolTypeConversion.TypeToString(m_objPool.Type))

            ' Equipment names are joined with ", ". After each group that is present, the code
            ' checks whether any later group is present, so no separator is left trailing.
            If m_bChlorinatorsNotpHOrNature2OrOzonePresent Then
                .SanitiserEquipment.Append(m_sChlorinatorsNotpHOrNature2OrOzonePresent)
                If m_bpHChlorinatorsPresent Or m_bNature2ChlorinatorsPresent Or m_bOzoneChlorinatorsPresent Then
                    .SanitiserEquipment.Append(", ")
                End If
            End If

            If m_bpHChlorinatorsPresent Then
                .SanitiserEquipment.Append(m_spHChlorinatorsPresent)
                If m_bNature2ChlorinatorsPresent Or m_bOzoneChlorinatorsPresent Then
                    .SanitiserEquipment.Append(", ")
                End If
            End If

            If m_bNature2ChlorinatorsPresent Then
                .SanitiserEquipment.Append(m_sNature2ChlorinatorsPresent)
                If m_bOzoneChlorinatorsPresent Then
                    .SanitiserEquipment.Append(", ")
                End If
            End If

            If m_bOzoneChlorinatorsPresent Then
                .SanitiserEquipment.Append(m_sOzoneChlorinatorsPresent)
            End If

            .OtherEquipment.Append(m_sOtherEquipmentPresent)

            ' Labels follow the sanitiser type stored with the test, which can differ from the
            ' pool's type that the doses use.
            .SanitiserType.Append(PoolSanitiserTypeConversion.TypeToString(m_objWaterTest.SanitiserType))

            .AcidType.Append(PoolAcidTypeConversion.TypeToString(m_objPool.AcidType))

            Select Case m_objWaterTest.TestType
                Case WaterTestType.BlackTest
                    .TestDetails.Append("Liquid Test Kit")
                Case WaterTestType.RedTest
                    .TestDetails.Append("AquaChek RED Test Strips")
                Case WaterTestType.SilverTest
                    .TestDetails.Append("AquaChek SILVER Test Strips")
                Case WaterTestType.YellowTest
                    .TestDetails.Append("AquaChek YELLOW Test Strips")
            End Select

            ' The date uses the short date format of the current culture.
            .TestDetails.Append(" - " & m_objWaterTest.TestDate.ToShortDateString())

            .Appearance.Append(TestWaterAppearanceConversion.TypeToString(m_objWaterTest.WaterAppearance))

            .Season.Append(sSeason)

            .StabiliserLabel.Append("Stabiliser")
            ' Readings and ideals go through Convert.ToString, so they show no fixed number of
            ' decimals.
            .StabiliserValue.Append(Convert.ToString(m_objWaterTest.Stabiliser) & " ppm")
            .StabiliserIdeal.Append(Convert.ToString(m_sngStabiliserIdeal) & " ppm")

            .TotalAlkalinityLabel.Append("Total Alkalinity")
            .TotalAlkalinityValue.Append(Convert.ToString(m_objWaterTest.TotalAlkalinity) & " ppm")
            .TotalAlkalinityIdeal.Append(Convert.ToString(m_sngAlkalinityIdeal) & " ppm")

            .pHLabel.Append("pH")
            .pHValue.Append(m_objWaterTest.pH)
            .pHIdeal.Append(m_sngpHIdeal)

            ' Bromine, lithium and peroxide show one reading under their own name. The chlorine
            ' types show free chlorine, and total chlorine as well on silver tests. Non-chlorine
            ' oxidiser shows no sanitiser row, and any other type shows both chlorine rows.
            Select Case m_objWaterTest.SanitiserType
                Case PoolSanitiserType.Bromine, PoolSanitiserType.Lithium, PoolSanitiserType.Peroxide
                    .Sanitiser1Label.Append(PoolSanitiserTypeConversion.TypeToString(m_objWaterTest.SanitiserType))
                    .Sanitiser1Value.Append(Convert.ToString(m_objWaterTest.Sanitiser1) & " ppm")
                    .Sanitiser1Ideal.Append(Convert.ToString(m_sngSanitiserIdeal) & " ppm")

                Case PoolSanitiserType.StabilisedDryChlorine, PoolSanitiserType.DryChlorine, PoolSanitiserType.LiquidChlorine
                    .Sanitiser1Label.Append("Free Chlorine")
                    .Sanitiser1Value.Append(Convert.ToString(m_objWaterTest.Sanitiser1) & " ppm")
                    .Sanitiser1Ideal.Append(Convert.ToString(m_sngSanitiserIdeal) & " ppm")
                    If m_objWaterTest.TestType = WaterTestType.SilverTest Then
                        .Sanitiser2Label.Append("Total Chlorine")
                        .Sanitiser2Value.Append(Convert.ToString(m_objWaterTest.Sanitiser2) & " ppm")
                        .Sanitiser2Ideal.Append(Convert.ToString(m_sngSanitiserIdeal) & " ppm")
                    End If

                Case PoolSanitiserType.NonChlorineOxidiser

                Case Else
                    .Sanitiser1Label.Append("Free Chlorine")
                    .Sanitiser1Value.Append(Convert.ToString(m_objWaterTest.Sanitiser1) & " ppm")
                    .Sanitiser1Ideal.Append(Convert.ToString(m_sngSanitiserIdeal) & " ppm")
                    .Sanitiser2Label.Append("Total Chlorine")
                    .Sanitiser2Value.Append(Convert.ToString(m_objWaterTest.Sanitiser2) & " ppm")
                    .Sanitiser2Ideal.Append(Convert.ToString(m_sngSanitiserIdeal) & " ppm")

            End Select

            .CalciumHardnessLabel.Append("Calcium Hardness")
            .CalciumHardnessValue.Append(Convert.ToString(m_objWaterTest.CalciumHardness) & " ppm")
            .CalciumHardnessIdeal.Append(Convert.ToString(m_sngCalciumIdeal) & " ppm")

            ' Salt is shown only when a salt chlorinator is present, which is also required before
            ' CalculateSaltDose can set a dose.
            If m_bSaltChlorinatorPresent Then
                .SaltLevelLabel.Append("Salt Level")
                .SaltValue.Append(Convert.ToString(m_objWaterTest.SaltLevel) & " %")
                .SaltIdeal.Append(Convert.ToString(m_sngSaltIdeal) & " %")
            End If

            Dim sImagePath As String

            ' Green, osmosis and black spot appearances use fixed pictures. Every other appearance
            ' draws the water balance chart from this test.
            With m_objWaterTest
                Select Case .WaterAppearance
                    Case TestWaterAppearance.GreenWalls, TestWaterAppearance.GreenWater, TestWaterAppearance.GreenPool
                        sImagePath = "GreenPool.jpg"
                    Case TestWaterAppearance.Osmosis
                        sImagePath = "OsmosisPool.jpg"
                    Case TestWaterAppearance.BlackSpotAlgaeLight, TestWaterAppearance.BlackSpotAlgaeMedium, TestWaterAppearance.BlackSpotAlgaeHeavy
                        sImagePath = "BlackSpotAlgaePool.jpg"
                    Case Else
                        ' The ideals pass through CInt, so the chart uses whole-number calcium and
                        ' alkalinity ideals.
                        ProduceWaterBalanceGraph(.CalciumHardness, .pH, .TotalAlkalinity, CInt(m_sngCalciumIdeal), m_sngpHIdeal, CInt(m_sngAlkalinityIdeal))
                        sImagePath = "WaterBalance.jpg"
                End Select
            End With

            ' Only the file name is stored; ProduceWaterBalanceGraph saves the chart under the
            ' same name in the application folder.
            .ImagePath = sImagePath

        End With

        objClient = Nothing
        objClients = Nothing

    End Sub

    ''' <summary>
    ''' Works out the season from the test month and the two start months, in either order. When
    ''' winter starts after summer, winter runs from its start month to the end of the year plus the
    ''' months before summer starts; with winter 11 and summer 3, November to February is winter.
    ''' Otherwise summer wraps round instead; with winter 6 and summer 9, June to August is winter.
    ''' Equal start months take the second branch, which returns Summer for every month.
    ''' </summary>
    Private Function GetSeason() As String

        If m_iWinterStart > m_iSummerStart Then
            If m_objWaterTest.TestDate.Month >= m_iWinterStart Then
                Return "Winter"
            ElseIf m_objWaterTest.TestDate.Month < m_iSummerStart Then
                Return "Winter"
            Else
                Return "Summer"
            End If

        Else
            If m_objWaterTest.TestDate.Month >= m_iSummerStart Then
                Return "Summer"
            ElseIf m_objWaterTest.TestDate.Month < m_iWinterStart Then
                Return "Summer"
            Else
                Return "Winter"
            End If

        End If

    End Function

    ''' <summary>
    ''' Writes numbered treatment steps through the report gateway, with one program per appearance.
    ''' InsertStep numbers each step and advances the counter, so the order of the calls is the
    ''' order of the steps. A spa with any green appearance gets a drain-and-restart program
    ''' instead. Outside that spa case, a due CalStop step is added at the end of whichever program
    ''' ran.
    ''' </summary>
    Private Sub ReportBody(ByRef objReportGateway As ReportGateway)

        Dim iStepCounter As Integer = 0

        ' Programs start at step 1. The congratulations, black spot and osmosis programs reset the
        ' counter to 0 before their first step.
        iStepCounter = 1

        If m_objPool.Type = PoolType.Spa And (m_objWaterTest.WaterAppearance = TestWaterAppearance.GreenPool Or _
                                                     m_objWaterTest.WaterAppearance = TestWaterAppearance.GreenWalls Or _
                                                     m_objWaterTest.WaterAppearance = TestWaterAppearance.GreenWater) Then
            ' These steps are written directly rather than through InsertStep, so the counter is
            ' advanced by hand. When none of the four start-up cases match, the second step is not
            ' written but the counter still advances.
            objReportGateway.InsertIntoTreatmentProgram(iStepCounter, "Please drain the spa, wipe the walls down and refill spa with fresh water.")
            iStepCounter = iStepCounter + 1
            If m_objPool.SanitiserType = PoolSanitiserType.StabilisedDryChlorine Then
                objReportGateway.InsertIntoTreatmentProgram(iStepCounter, "Do the ''stabilised chlorine'' start up treatment for the spa.")
            ElseIf m_objPool.SanitiserType = PoolSanitiserType.Bromine Then
                objReportGateway.InsertIntoTreatmentProgram(iStepCounter, "Do the ''bromine'' start up treatment for the spa.")
            ElseIf m_bNature2ChlorinatorsPresent = True Then
                objReportGateway.InsertIntoTreatmentProgram(iStepCounter, "Do the ''Nature2'' start up treatment for the spa.")
            ElseIf m_bOzoneChlorinatorsPresent = True Then
                objReportGateway.InsertIntoTreatmentProgram(iStepCounter, "Do the ''Ozone'' start up treatment for the spa.")
            End If
            iStepCounter = iStepCounter + 1
        Else
            Select Case m_objWaterTest.WaterAppearance

                ' Clear and cloudy water share one program. The appearance itself affects only
                ' whether the clarifier step appears and how DoClarifier works out its dose.
                Case TestWaterAppearance.Clear, TestWaterAppearance.Cloudy

                    ' If nothing is to be dosed, then inform the user of this and exit routine.

                    If m_sngpHDose = 0 And _
                        m_sngSanitiserDose = 0 And _
                        m_sngAlkalinityDose = 0 And _
                        m_sngCalciumDose = 0 And _
                        m_sngStabiliserDose = 0 And _
                        m_sngSaltDose = 0 Then

                        ' Congratulations depends only on the six balance doses. A due clarifier,
                        ' algaecide or cleaner does not prevent it and is not listed, but a due
                        ' CalStop is still added after it as step 1.
                        iStepCounter = 0
                        InsertStep(objReportGateway, iStepCounter, DoTmtCommon(DoTmtCommonType.Congratulations))

                    Else

                        ' Equipment is switched off in the first step, and TurnOnEquipment near
                        ' the end of the program switches it back on.
                        InsertStep(objReportGateway, iStepCounter, DoTmtCommon(DoTmtCommonType.TurnOffEquipment))

                        If (m_sngClarifierDose <> 0 And _
                            m_objPool.Type <> PoolType.Spa) Or _
                            m_objWaterTest.WaterAppearance = TestWaterAppearance.Cloudy Then
                            ' Cloudy water always gets the clarifier step. Otherwise the step
                            ' needs a due or forced clarifier dose on a pool that is not a spa.
                            ' For cloudy water, DoClarifier works out its own dose.
                            InsertStep(objReportGateway, iStepCounter, DoClarifier(DoClarifierType.Balance))
                        End If

                        ' pH is only small and is better done after the alkalinity is balanced as pH does not drop due to adding of more alkalinity.

                        If m_sngpHDose > 0 Then
                            ' pH wins here. When pH and alkalinity are both due, alkalinity moves
                            ' to the "DAY 2" step further down, so each of the two appears once.
                            InsertStep(objReportGateway, iStepCounter, DopH(DopHType.Balance))
                        Else
                            If m_sngAlkalinityDose > 0 Then
                                InsertStep(objReportGateway, iStepCounter, DoAlkalinity(DoAlkalinityType.Balance))
                            End If
                        End If

                        ' On pools, any difference between the two sanitiser readings selects the
                        ' chloramine step, even when the calculated dose is 0, and that step
                        ' replaces the dose with its own figure based on volume. Spas, or equal
                        ' readings, use the calculated dose when it is above 0.
                        If m_objPool.Type <> PoolType.Spa And Not (m_objWaterTest.Sanitiser1 = m_objWaterTest.Sanitiser2) Then
                            InsertStep(objReportGateway, iStepCounter, DoSanitiser(DoSanitiserType.BalanceChloromines))
                        Else
                            If m_sngSanitiserDose > 0 Then
                                InsertStep(objReportGateway, iStepCounter, DoSanitiser(DoSanitiserType.Balance))
                            End If
                        End If

                        ' The stabiliser and calcium steps need a silver test as well as a dose.
                        If (m_sngStabiliserDose > 0) And (m_objWaterTest.TestType = WaterTestType.SilverTest) Then
                            InsertStep(objReportGateway, iStepCounter, DoStabiliser(DoStabiliserType.Balance))
                        End If

                        If (m_sngCalciumDose > 0) And (m_objWaterTest.TestType = WaterTestType.SilverTest) Then
                            InsertStep(objReportGateway, iStepCounter, DoCalcium(DoCalciumType.Balance))
                        End If

                        ' CalculateSaltDose already limits salt to silver tests with a salt
                        ' chlorinator.
                        If (m_sngSaltDose <> 0) Then
                            InsertStep(objReportGateway, iStepCounter, DoSalt(DoSaltType.Balance))
                        End If

                        ' This is the second half of the pH choice above: the alkalinity step
                        ' comes back as a DAY 2 step only when pH took the earlier place.
                        If (m_sngpHDose > 0) AndAlso (m_sngAlkalinityDose > 0) Then
                            InsertStep(objReportGateway, iStepCounter, DoAlkalinity(DoAlkalinityType.BalanceWithpH))
                        End If

                        ' For spas are (pH is not green for spas) cloudy or milky - Algaiccide is still required
                        If m_sngStdAlgaecideDose <> 0 Or _
                            m_objWaterTest.WaterAppearance = TestWaterAppearance.GreenWalls Then
                            ' The algaecide step prints the dose and units as converted in Calc,
                            ' since DoAlgaecide leaves a dose that is not 0 unchanged.
                            InsertStep(objReportGateway, iStepCounter, DoAlgaecide(DoAlgaecideType.Balance))
                        End If

                        If m_sngCleanerDose <> 0 Then
                            ' The cleaner step appears when a filter cleaner is due, and prints
                            ' its dose and units as read from the chemical list.
                            InsertStep(objReportGateway, iStepCounter, DoFilterCleaner())
                        End If

                        ' DoTmtCommon divides the filter time with /, so a filter time of 3 prints
                        ' 1.5 hours here.
                        InsertStep(objReportGateway, iStepCounter, DoTmtCommon(DoTmtCommonType.TurnOnEquipment))

                        If (m_objWaterTest.WaterAppearance = TestWaterAppearance.GreenWalls) Then
                            InsertStep(objReportGateway, iStepCounter, DoTmtCommon(DoTmtCommonType.NextWaterTest))
                        End If

                    End If

                ' Green water keeps the equipment off, lowers pH towards 7 and gives the sanitiser
                ' dose as a bomb dose. The alkalinity, calcium, stabiliser and salt routines
                ' return early on green water, so on a fresh instance those doses are still 0 and
                ' their steps do not appear.
                Case TestWaterAppearance.GreenWater

                    If m_sngpHDose = 0 And _
                        m_sngSanitiserDose = 0 And _
                        m_sngAlkalinityDose = 0 And _
                        m_sngCalciumDose = 0 And _
                        m_sngStabiliserDose = 0 And _
                        m_sngSaltDose = 0 Then

                        iStepCounter = 0
                        InsertStep(objReportGateway, iStepCounter, DoTmtCommon(DoTmtCommonType.Congratulations))
                    Else

                        InsertStep(objReportGateway, iStepCounter, DoTmtCommon(DoTmtCommonType.TurnOffEquipment))

                        ' This pH dose was worked out against a target of 7, not the ideal.
                        If m_sngpHDose > 0 Then
                            InsertStep(objReportGateway, iStepCounter, DopH(DopHType.GreenWater))
                        End If

                        ' The regular dose here comes from the gap-of-3 formula in the green
                        ' branch of CalculateSanitiserDose, not from the measured reading.
                        If m_sngSanitiserDose > 0 Then
                            InsertStep(objReportGateway, iStepCounter, DoSanitiser(DoSanitiserType.GreenWaterBombDose))
                        Else
                            If m_objPool.Type <> PoolType.Spa And Not (m_objWaterTest.Sanitiser1 = m_objWaterTest.Sanitiser2) Then
                                InsertStep(objReportGateway, iStepCounter, DoSanitiser(DoSanitiserType.BalanceChloromines))
                            End If
                        End If

                        If m_sngStdAlgaecideDose <> 0 Then
                            InsertStep(objReportGateway, iStepCounter, DoAlgaecide(DoAlgaecideType.Balance))
                        End If

                        ' SetupAutomaticClarifierAndAlgaecide doubled the clarifier for green
                        ' water, so this step appears on a pool when a clarifier with a standard
                        ' dose other than 0 is recorded.
                        If (m_sngClarifierDose <> 0 And m_objPool.Type <> PoolType.Spa) Or _
                             m_objWaterTest.WaterAppearance = TestWaterAppearance.Cloudy Then
                            InsertStep(objReportGateway, iStepCounter, DoClarifier(DoClarifierType.Balance))
                        End If

                        If (m_sngStabiliserDose > 0) And (m_objWaterTest.TestType = WaterTestType.SilverTest) Then
                            InsertStep(objReportGateway, iStepCounter, DoStabiliser(DoStabiliserType.Balance))
                        End If

                        If (m_sngCalciumDose > 0) And (m_objWaterTest.TestType = WaterTestType.SilverTest) Then
                            InsertStep(objReportGateway, iStepCounter, DoCalcium(DoCalciumType.Balance))
                        End If

                        If (m_sngSaltDose <> 0) Then
                            InsertStep(objReportGateway, iStepCounter, DoSalt(DoSaltType.Balance))
                        End If

                        If (m_sngAlkalinityDose > 0) Then
                            InsertStep(objReportGateway, iStepCounter, DoAlkalinity(DoAlkalinityType.BalanceWithpH))
                        End If

                        InsertStep(objReportGateway, iStepCounter, DoTmtCommon(DoTmtCommonType.TurnOnEquipment))

                        InsertStep(objReportGateway, iStepCounter, DoTmtCommon(DoTmtCommonType.NextWaterTest))

                    End If


                ' Full algae program. It soaks the filter media and the pool cleaner, brooms and
                ' circulates, cleans a sand filter with chlorine, lowers pH, gives the super dose,
                ' adds algaecide and clarifier, and lets the water settle. The next day it
                ' finishes the filter work, gives the regular dose, switches equipment back on and
                ' books a retest.
                Case TestWaterAppearance.GreenWalls, TestWaterAppearance.GreenPool

                    ' With no filter recorded, Not m_bFilterPresent makes every filter condition
                    ' true, so the program covers all three kinds, each sentence carrying its
                    ' kind-only heading.
                    If Not (m_bFilterPresent) Or (m_iFilterType = EquipmentType.FilterDE) Then
                        InsertStep(objReportGateway, iStepCounter, DoGreen(DoGreenType.DEFilterClean))
                    End If

                    If Not (m_bFilterPresent) Or (m_iFilterType = EquipmentType.FilterCartridge) Then
                        InsertStep(objReportGateway, iStepCounter, DoGreen(DoGreenType.CartridgeFilterClean))
                    End If

                    If m_bPoolCleanersPresent Then
                        InsertStep(objReportGateway, iStepCounter, DoGreen(DoGreenType.PoolCleanerClean))
                    End If

                    InsertStep(objReportGateway, iStepCounter, DoGreen(DoGreenType.TurnOffEquipment))

                    If (m_iFilterType = EquipmentType.FilterSand) Or Not m_bFilterPresent Then
                        InsertStep(objReportGateway, iStepCounter, DoGreen(DoGreenType.SandFilterClean))
                    End If

                    ' Green walls aim the pH dose at the ideal, and a green pool aims it at 7.
                    If m_sngpHDose > 0 Then
                        InsertStep(objReportGateway, iStepCounter, DopH(DopHType.GreenWallsOrPool))
                    End If

                    ' The super dose step is always written here. Its dose came from the green
                    ' branch of CalculateSanitiserDose.
                    InsertStep(objReportGateway, iStepCounter, DoSanitiser(DoSanitiserType.GreenWallsOrPoolSuperDose))

                    ' A recorded algaecide, doubled for green appearances, gives the file-chemical
                    ' sentence. Without one, DoAlgaecide works out a generic 0.02 × volume, which
                    ' is 1000 at volume 50000 before conversion.
                    If m_sngStdAlgaecideDose <> 0 Then
                        InsertStep(objReportGateway, iStepCounter, DoAlgaecide(DoAlgaecideType.GreenWallsOrPoolFileChemical))
                    Else
                        InsertStep(objReportGateway, iStepCounter, DoAlgaecide(DoAlgaecideType.GreenWallsOrPoolStandardChemical))
                    End If

                    ' Same choice for the clarifier: a recorded product's doubled dose, or a
                    ' generic 0.02 × volume worked out in DoClarifier.
                    If m_sngClarifierDose <> 0 Then
                        InsertStep(objReportGateway, iStepCounter, DoClarifier(DoClarifierType.GreenWallsOrPoolFileChemical))
                    Else
                        InsertStep(objReportGateway, iStepCounter, DoClarifier(DoClarifierType.GreenWallsOrPoolStandardChemical))
                    End If

                    ' Settling comes between the dosing and the next-day filter finish steps
                    ' below.
                    InsertStep(objReportGateway, iStepCounter, DoGreen(DoGreenType.SettleAndEvaluate))

                    If Not (m_bFilterPresent) Or (m_iFilterType = EquipmentType.FilterDE) Then
                        InsertStep(objReportGateway, iStepCounter, DoGreen(DoGreenType.DEFilterCleanFinish))
                    End If

                    If Not (m_bFilterPresent) Or (m_iFilterType = EquipmentType.FilterCartridge) Then
                        InsertStep(objReportGateway, iStepCounter, DoGreen(DoGreenType.CartridgeFilterCleanFinish))
                    End If

                    If Not (m_bFilterPresent) Or (m_iFilterType = EquipmentType.FilterSand) Then
                        InsertStep(objReportGateway, iStepCounter, DoGreen(DoGreenType.SandFilterCleanFinish))
                    End If

                    ' The regular dose here is the gap-of-3 figure from the green branch of
                    ' CalculateSanitiserDose.
                    InsertStep(objReportGateway, iStepCounter, DoSanitiser(DoSanitiserType.Standard))

                    InsertStep(objReportGateway, iStepCounter, DoTmtCommon(DoTmtCommonType.TurnOnEquipmentAndReconnectPoolCleaner))

                    InsertStep(objReportGateway, iStepCounter, DoTmtCommon(DoTmtCommonType.NextWaterTest))


                ' The black spot program starts at step 0 with a description. It stops the pump,
                ' sprinkles chlorine sized by severity, brushes, adds algaecide and books a
                ' retest; heavy algae adds a weekly maintenance step after the retest.
                Case TestWaterAppearance.BlackSpotAlgaeLight, TestWaterAppearance.BlackSpotAlgaeMedium, TestWaterAppearance.BlackSpotAlgaeHeavy

                    iStepCounter = 0

                    InsertStep(objReportGateway, iStepCounter, DoBlackSpot(DoBlackSpotType.Description))

                    InsertStep(objReportGateway, iStepCounter, DoTmtCommon(DoTmtCommonType.TurnOffFiltrationPump))

                    ' The sprinkle sentence tells the user to turn the pump back on, which ends
                    ' the pump-off step above.
                    InsertStep(objReportGateway, iStepCounter, DoBlackSpot(DoBlackSpotType.SprinkleSanitiser))

                    InsertStep(objReportGateway, iStepCounter, DoBlackSpot(DoBlackSpotType.Brooming))

                    InsertStep(objReportGateway, iStepCounter, DoBlackSpot(DoBlackSpotType.AddAlgaecide))

                    InsertStep(objReportGateway, iStepCounter, DoTmtCommon(DoTmtCommonType.NextWaterTest))

                    If m_objWaterTest.WaterAppearance = TestWaterAppearance.BlackSpotAlgaeHeavy Then InsertStep(objReportGateway, iStepCounter, DoBlackSpot(DoBlackSpotType.Maintenance))

                ' Osmosis starts at step 0 with the description and the winter-only warning, then
                ' turns the pump on and gives an acid dose of 0.1 × volume.
                Case TestWaterAppearance.Osmosis

                    iStepCounter = 0

                    InsertStep(objReportGateway, iStepCounter, DoOsmosis(DoOsmosisType.Description))

                    InsertStep(objReportGateway, iStepCounter, DoOsmosis(DoOsmosisType.Warning))

                    InsertStep(objReportGateway, iStepCounter, DoTmtCommon(DoTmtCommonType.TurnOnFiltrationPump))

                    InsertStep(objReportGateway, iStepCounter, DoOsmosis(DoOsmosisType.Acid))

            End Select

            ' Added after every appearance program except the spa drain program, so a due CalStop
            ' follows the last step written above.
            If m_sngCalStopDose <> 0 Then
                InsertStep(objReportGateway, iStepCounter, DoCalStop())
            End If

        End If

    End Sub

    ''' <summary>
    ''' Writes the ongoing program. Spas get a fixed schedule chosen by stabilised chlorine,
    ''' bromine, Nature2 or ozone, in that order of precedence. Pools get a schedule for each season
    ''' and sanitiser type. The pool branches write over m_sngSanitiserDose and m_sSanitiserUnits;
    ''' this works because ReportBody has already written the treatment steps that read them. Steps
    ''' go straight to the gateway, with the counter advanced by hand.
    ''' </summary>
    Private Sub ReportMaintenance(ByRef frmTmtRpt As FTreatmentReport, ByRef objReportGateway As ReportGateway, ByVal sSeason As String)

        Dim iStepCounter As Integer = 0
        Dim iChemicalUnit As ChemicalUnit
        Dim sngDose As Single
        Dim sUnits As String

        frmTmtRpt.MaintenanceProgramTitle.Append(sSeason.ToUpper & " MAINTENANCE PROGRAM")

        ' A spa that matches none of the four cases gets only the title.
        If m_objPool.Type = PoolType.Spa Then

            iStepCounter = 1
            ' Stabilised chlorine spas get a schedule in teaspoons, with no dose worked out.
            If m_objPool.SanitiserType = PoolSanitiserType.StabilisedDryChlorine Then
                objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "Using ''" & LCase(PoolSanitiserTypeConversion.TypeToString(m_objPool.SanitiserType)) & "'' is only recommended for an outdoor unheated spa.  You must NOT use this sanitiser in a heated or indoor spa as this can cause the release of unhealthy cyanurates from the product.")
                iStepCounter = iStepCounter + 1
                objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "MONDAY TO SATURDAY: Add 1 teaspoon of dissolved ''" & LCase(PoolSanitiserTypeConversion.TypeToString(m_objPool.SanitiserType)) & "'' and filter for 2 hours before use.")
                iStepCounter = iStepCounter + 1
                objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "SUNDAY: Add 3 teaspoons of dissolved ''" & LCase(PoolSanitiserTypeConversion.TypeToString(m_objPool.SanitiserType)) & "'' and filter for 2 hours before use.")
                iStepCounter = iStepCounter + 1
                objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "MONTHLY: Remove filter cartridge from spa and hose clean.  Reinstall cartridge.")
                iStepCounter = iStepCounter + 1
                objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "EVERY 4 MONTHS: Completely empty your spa and refill with fresh water.  Follow the start up procedure for chemicals.")
                iStepCounter = iStepCounter + 1
                objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "YEARLY: Remove filter cartridge from spa and hose clean.  Soak cartridge in an approved ''degreaser/cleaner'' and reinstall.")
            ElseIf m_objPool.SanitiserType = PoolSanitiserType.Bromine Then
                objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "Using ''" & LCase(PoolSanitiserTypeConversion.TypeToString(m_objPool.SanitiserType)) & "'' is recommended for all heated spas.")
                iStepCounter = iStepCounter + 1
                objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "MONDAY TO SATURDAY: Filter for 2 hours without spa use as well as when using the spa.")
                iStepCounter = iStepCounter + 1
                objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "SUNDAY: Top up your ''bromine'' tablet dispensor.  Keep 4 to 6 tablets in the dispensor.")
                ' Example: a spa volume of 1800 gives Math.Round(1.8) = 2, so 200 before
                ' conversion. The same figure is printed for both the shock and the balancer.
                sngDose = 100 * Math.Round(m_iVolume / 1000)
                ' Reset so that no unit left from an earlier conversion is passed into this one.
                iChemicalUnit = 0
                UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngDose, iChemicalUnit, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
                sUnits = ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                iStepCounter = iStepCounter + 1
                objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "FORTNIGHTLY: Sprinkle " & Convert.ToSingle(sngDose) & " " & sUnits & " of ''bromine spa shock'' into the spa.  Wait for 5 minutes and then sprinkle " & Convert.ToSingle(sngDose) & " " & sUnits & " of ''bromine balancer'' into the spa. Filter for 2 hours before use.")
                iStepCounter = iStepCounter + 1
                objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "MONTHLY: Remove filter cartridge from spa and hose clean.  Reinstall cartridge into the spa.")
                iStepCounter = iStepCounter + 1
                objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "EVERY 4 MONTHS: Completely empty your spa and refill with fresh water.  Follow the start up procedure for chemicals.")
                iStepCounter = iStepCounter + 1
                objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "YEARLY: Remove filter cartridge from spa and hose clean.  Soak cartridge in an approved ''degreaser/cleaner'' and reinstall.")
            ElseIf m_bNature2ChlorinatorsPresent Then
                objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "Using a Nature2 system is recommended for all indoor and outdoor heated spas.")
                iStepCounter = iStepCounter + 1
                objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "MONDAY TO SATURDAY: Filter for 2 hours without spa use as well as when using the spa.")
                ' Nature2 and ozone use a tenth of the bromine base, 10 per whole thousand of
                ' volume; the larger amounts are twice the converted figure. Example: volume 1800
                ' gives 20 and 40 before conversion.
                sngDose = 10 * Math.Round(m_iVolume / 1000)
                iChemicalUnit = 0
                UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngDose, iChemicalUnit, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
                sUnits = ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                iStepCounter = iStepCounter + 1
                objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "SUNDAY: For rarely used spas, sprinkle " & Convert.ToSingle(sngDose) & " " & sUnits & " of ''non-chlorine oxidiser'' powder into the spa.  For heavy spa use, sprinkle " & Convert.ToSingle(sngDose * 2) & " " & sUnits & " of ''non-chlorine oxidiser'' powder into the spa.  Filter for 2 hours before use.")
                iStepCounter = iStepCounter + 1
                objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "MONTHLY: Remove filter cartridge from spa and hose clean.  Reinstall cartridge into the spa.  Sprinkle " & Convert.ToSingle(sngDose) & " " & sUnits & " of ''" & LCase(PoolSanitiserTypeConversion.TypeToString(PoolSanitiserType.StabilisedDryChlorine)) & "'' into the spa.  Filter for 2 hours before use.")
                iStepCounter = iStepCounter + 1
                objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "START-UP / EVERY 4 MONTHS: Completely empty your spa and refill with fresh water.  Replace your ''Nature2 Spa Stick'' with a new one into the middle of the cartridge.  Sprinkle " & Convert.ToSingle(sngDose * 2) & " " & sUnits & " of ''non-chlorine oxidiser'' powder into the spa.  Filter for 2 hours before use.<br>")
                iStepCounter = iStepCounter + 1
                objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "YEARLY: Remove filter cartridge from spa and hose clean.  Soak cartridge in an approved ''degreaser/cleaner'' and reinstall.")
            ElseIf m_bOzoneChlorinatorsPresent Then
                objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "Using an Ozone system is recommended for all indoor and outdoor heated spas.")
                iStepCounter = iStepCounter + 1
                objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "MONDAY TO SATURDAY: Filter for 2 hours without spa use as well as when using the spa.")
                sngDose = 10 * Math.Round(m_iVolume / 1000)
                iChemicalUnit = 0
                UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngDose, iChemicalUnit, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
                sUnits = ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                iStepCounter = iStepCounter + 1
                objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "SUNDAY: Sprinkle " & Convert.ToSingle(sngDose * 2) & " " & sUnits & " of ''non-chlorine oxidiser'' powder into the spa.  Filter for 2 hours before use.")
                iStepCounter = iStepCounter + 1
                objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "MONTHLY: Remove filter cartridge from spa and hose clean.  Reinstall cartridge into the spa.")
                iStepCounter = iStepCounter + 1
                objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "EVERY 4 MONTHS: Completely empty your spa and refill with fresh water.")
                iStepCounter = iStepCounter + 1
                objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "YEARLY: Remove filter cartridge from spa and hose clean.  Soak cartridge in an approved ''degreaser/cleaner'' and reinstall.")
            End If
        Else
            ' Pool programs start at step 1. Summer opens with a filter step, then daily and
            ' weekly or Sunday doses for each sanitiser type.
            iStepCounter = 1
            Select Case sSeason
                Case "Summer"

                    ' This selects on the type copied at construction, which is the pool's own
                    ' sanitiser type.
                    Select Case m_iSanitiserType
                        Case PoolSanitiserType.Bromine
                            ' Bromine summer shock is volume ÷ 1000 × 25, which is 1250 at volume
                            ' 50000 before conversion.
                            m_sngSanitiserDose = m_iVolume / 1000 * 25
                            iChemicalUnit = 0
                            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(m_sngSanitiserDose, iChemicalUnit, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
                            m_sSanitiserUnits = ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                            objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "DAILY FILTER: Filter for 2 hours a day plus when in use.")
                            ' The daily hand dose is listed only when neither a general
                            ' chlorinator nor a pH chlorinator is present.
                            If Not m_bChlorinatorsNotpHOrNature2OrOzonePresent And Not m_bpHChlorinatorsPresent Then
                                iStepCounter = iStepCounter + 1
                                objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "DAILY: Float ''bromine'' tablets in a floater.")
                            End If
                            iStepCounter = iStepCounter + 1
                            objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "WEEKLY: Top up tablet feeder with ''bromine'' tablets. After all swimmers have finished for the day, add " & Convert.ToString(m_sngSanitiserDose) & " " & m_sSanitiserUnits & " of ''bromine spa shock'' into your " & PoolTypeConversion.TypeToString(m_objPool.Type) & "  and run the pump for at least an hour.")

                        Case PoolSanitiserType.DryChlorine
                            ' Volume ÷ 100 gives 500 at volume 50000. The daily step prints half
                            ' of the converted figure, so the daily and Sunday amounts share
                            ' units.
                            m_sngSanitiserDose = m_iVolume / 100
                            iChemicalUnit = 0
                            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(m_sngSanitiserDose, iChemicalUnit, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
                            m_sSanitiserUnits = ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                            objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "DAILY FILTER: Filter for " & m_iFilterTime & " hours in the morning and " & m_iFilterTime & " hours at night.")
                            If Not m_bChlorinatorsNotpHOrNature2OrOzonePresent And Not m_bpHChlorinatorsPresent Then
                                iStepCounter = iStepCounter + 1
                                objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "DAILY: After all swimmers have finished for the day, add " & Convert.ToString(m_sngSanitiserDose / 2) & " " & m_sSanitiserUnits & " of ''" & LCase(PoolSanitiserTypeConversion.TypeToString(m_iSanitiserType)) & "'' into your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from the walls.")
                            End If
                            iStepCounter = iStepCounter + 1
                            ' The weekly pH dose and its units are printed exactly as GetIdeals
                            ' supplied them.
                            objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "SUNDAY NIGHT (and after heavy rain, topping up or heavy bather loads): After all swimmers have finished for the day, add " & Convert.ToString(m_sngpHDoseWeekly) & " " & m_spHUnitsWeekly & " of ''" & LCase(PoolAcidTypeConversion.TypeToString(m_objPool.AcidType)) & "'' to a bucket of water and distribute around your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from the walls and filter for 1 hour. Then add " & Convert.ToString(m_sngSanitiserDose) & " " & m_sSanitiserUnits & " of ''" & LCase(PoolSanitiserTypeConversion.TypeToString(m_iSanitiserType)) & "''  into your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from the walls.")

                        Case PoolSanitiserType.StabilisedDryChlorine
                            ' Same base as dry chlorine, but the daily step prints a quarter of
                            ' the converted figure.
                            m_sngSanitiserDose = m_iVolume / 100
                            iChemicalUnit = 0
                            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(m_sngSanitiserDose, iChemicalUnit, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
                            m_sSanitiserUnits = ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                            objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "DAILY FILTER: Filter for " & m_iFilterTime & " hours in the morning and " & m_iFilterTime & " hours at night.")
                            If Not m_bChlorinatorsNotpHOrNature2OrOzonePresent And Not m_bpHChlorinatorsPresent Then
                                iStepCounter = iStepCounter + 1
                                objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "DAILY: After all swimmers have finished for the day, add " & Convert.ToString(m_sngSanitiserDose / 4) & " " & m_sSanitiserUnits & " of ''" & LCase(PoolSanitiserTypeConversion.TypeToString(m_iSanitiserType)) & "'' into your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from the walls.")
                            End If
                            iStepCounter = iStepCounter + 1
                            objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "SUNDAY NIGHT (and after heavy rain, topping up or heavy bather loads): After all swimmers have finished for the day, add " & Convert.ToString(m_sngpHDoseWeekly) & " " & m_spHUnitsWeekly & " of ''" & LCase(PoolAcidTypeConversion.TypeToString(m_objPool.AcidType)) & "'' to a bucket of water and distribute around your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from the walls and filter for 1 hour. Then add " & Convert.ToString(m_sngSanitiserDose) & " " & m_sSanitiserUnits & " of ''" & LCase(PoolSanitiserTypeConversion.TypeToString(m_iSanitiserType)) & "'' into your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from the walls.")

                        Case PoolSanitiserType.LiquidChlorine
                            ' Liquid chlorine uses volume ÷ 20, which is 2500 at volume 50000,
                            ' converted as a liquid; the daily step prints half.
                            m_sngSanitiserDose = m_iVolume / 20
                            iChemicalUnit = 0
                            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(m_sngSanitiserDose, iChemicalUnit, ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
                            m_sSanitiserUnits = ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                            objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "DAILY FILTER: Filter for " & m_iFilterTime & " hours in the morning and " & m_iFilterTime & " hours at night.")
                            If Not m_bChlorinatorsNotpHOrNature2OrOzonePresent And Not m_bpHChlorinatorsPresent Then
                                iStepCounter = iStepCounter + 1
                                objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "DAILY: After all swimmers have finished for the day, add " & Convert.ToString(m_sngSanitiserDose / 2) & " " & m_sSanitiserUnits & " of ''" & LCase(PoolSanitiserTypeConversion.TypeToString(m_iSanitiserType)) & "'' into your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from the walls.")
                            End If
                            iStepCounter = iStepCounter + 1
                            objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "SUNDAY NIGHT (and after heavy rain, topping up or heavy bather loads): After all swimmers have finished for the day, add " & Convert.ToString(m_sngpHDoseWeekly) & " " & m_spHUnitsWeekly & " of ''" & LCase(PoolAcidTypeConversion.TypeToString(m_objPool.AcidType)) & "'' to a bucket of water and distribute around your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from the walls and filter for 1 hour. Then add " & Convert.ToString(m_sngSanitiserDose) & " " & m_sSanitiserUnits & " of ''" & LCase(PoolSanitiserTypeConversion.TypeToString(m_iSanitiserType)) & "'' into your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from the walls.")

                        ' Lithium, peroxide and non-chlorine oxidiser have no daily step and no
                        ' dependence on chlorinators: a filter step and a Sunday dose.
                        Case PoolSanitiserType.Lithium
                            m_sngSanitiserDose = m_iVolume / 100
                            iChemicalUnit = 0
                            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(m_sngSanitiserDose, iChemicalUnit, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
                            m_sSanitiserUnits = ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                            objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "DAILY FILTER: Filter for " & m_iFilterTime & " hour in the morning and " & m_iFilterTime & " hours at night.")
                            iStepCounter = iStepCounter + 1
                            objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "SUNDAY NIGHT: After all swimmers have finished for the day, add " & Convert.ToString(m_sngSanitiserDose) & " " & m_sSanitiserUnits & " of ''" & LCase(PoolSanitiserTypeConversion.TypeToString(m_iSanitiserType)) & "'' into your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from the walls.")

                        Case PoolSanitiserType.Peroxide
                            m_sngSanitiserDose = m_iVolume / 100
                            iChemicalUnit = 0
                            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(m_sngSanitiserDose, iChemicalUnit, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
                            m_sSanitiserUnits = ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                            objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "DAILY FILTER: Filter for " & m_iFilterTime & " hours in the morning and " & m_iFilterTime & " hours at night.")
                            iStepCounter = iStepCounter + 1
                            objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "SUNDAY NIGHT: After all swimmers have finished for the day, add " & Convert.ToString(m_sngSanitiserDose) & " " & m_sSanitiserUnits & " of ''" & LCase(PoolSanitiserTypeConversion.TypeToString(m_iSanitiserType)) & "'' into your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from the walls.")

                        Case PoolSanitiserType.NonChlorineOxidiser
                            ' Non-chlorine oxidiser uses volume ÷ 200, which is 250 at volume
                            ' 50000, and adds a monthly step at twice that.
                            m_sngSanitiserDose = m_iVolume / 200
                            iChemicalUnit = 0
                            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(m_sngSanitiserDose, iChemicalUnit, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
                            m_sSanitiserUnits = ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                            objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "DAILY FILTER: Filter for " & m_iFilterTime & " hours in the morning and " & m_iFilterTime & " hours at night.")
                            iStepCounter = iStepCounter + 1
                            objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "SUNDAY NIGHT: After all swimmers have finished for the day, add " & Convert.ToString(m_sngSanitiserDose) & " " & m_sSanitiserUnits & " of ''" & LCase(PoolSanitiserTypeConversion.TypeToString(m_iSanitiserType)) & "'' into your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from the walls.")
                            ' Double dose, from the volume again: the dose above is already converted.
                            m_sngSanitiserDose = m_iVolume / 200 * 2
                            iChemicalUnit = 0
                            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(m_sngSanitiserDose, iChemicalUnit, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
                            m_sSanitiserUnits = ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                            iStepCounter = iStepCounter + 1
                            objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "MONTHLY: After all swimmers have finished for the day, add " & Convert.ToString(m_sngSanitiserDose) & " " & m_sSanitiserUnits & " of ''" & LCase(PoolSanitiserTypeConversion.TypeToString(m_iSanitiserType)) & "'' into your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from the walls.")
                    End Select

                ' Winter has one filter step, then a single Sunday dose. Bromine, the dry
                ' chlorines, lithium and peroxide use volume ÷ 100, liquid chlorine uses volume ÷
                ' 20, and non-chlorine oxidiser uses volume ÷ 200.
                Case "Winter"

                    objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "DAILY FILTER: Filter for " & m_iFilterTime & " hour(s) a day.")

                    Select Case m_iSanitiserType
                        Case PoolSanitiserType.Bromine
                            m_sngSanitiserDose = m_iVolume / 100
                            iChemicalUnit = 0
                            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(m_sngSanitiserDose, iChemicalUnit, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
                            m_sSanitiserUnits = ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                            iStepCounter = iStepCounter + 1
                            objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "SUNDAY NIGHT: After all swimmers have finished for the day, add " & Convert.ToString(m_sngSanitiserDose) & " " & m_sSanitiserUnits & " of ''" & LCase(PoolSanitiserTypeConversion.TypeToString(m_iSanitiserType)) & "'' into your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from the walls.")

                        Case PoolSanitiserType.DryChlorine
                            m_sngSanitiserDose = m_iVolume / 100
                            iChemicalUnit = 0
                            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(m_sngSanitiserDose, iChemicalUnit, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
                            m_sSanitiserUnits = ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                            iStepCounter = iStepCounter + 1
                            objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "SUNDAY NIGHT (and after heavy rain, topping up or heavy bather loads): After all swimmers have finished for the day, add " & Convert.ToString(m_sngSanitiserDose) & " " & m_sSanitiserUnits & " of ''" & LCase(PoolSanitiserTypeConversion.TypeToString(m_iSanitiserType)) & "'' into your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from the walls.")

                        Case PoolSanitiserType.StabilisedDryChlorine
                            m_sngSanitiserDose = m_iVolume / 100
                            iChemicalUnit = 0
                            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(m_sngSanitiserDose, iChemicalUnit, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
                            m_sSanitiserUnits = ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                            iStepCounter = iStepCounter + 1
                            objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "SUNDAY NIGHT (and after heavy rain, topping up or heavy bather loads): After all swimmers have finished for the day, add " & Convert.ToString(m_sngSanitiserDose) & " " & m_sSanitiserUnits & " of ''" & LCase(PoolSanitiserTypeConversion.TypeToString(m_iSanitiserType)) & "'' into your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from the walls.")

                        Case PoolSanitiserType.LiquidChlorine
                            m_sngSanitiserDose = m_iVolume / 20
                            iChemicalUnit = 0
                            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(m_sngSanitiserDose, iChemicalUnit, ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
                            m_sSanitiserUnits = ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                            iStepCounter = iStepCounter + 1
                            objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "SUNDAY NIGHT (and after heavy rain, topping up or heavy bather loads): After all swimmers have finished for the day, add " & Convert.ToString(m_sngSanitiserDose) & " " & m_sSanitiserUnits & " of ''" & LCase(PoolSanitiserTypeConversion.TypeToString(m_iSanitiserType)) & "'' into your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from the walls.")

                        Case PoolSanitiserType.Lithium
                            m_sngSanitiserDose = m_iVolume / 100
                            iChemicalUnit = 0
                            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(m_sngSanitiserDose, iChemicalUnit, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
                            m_sSanitiserUnits = ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                            iStepCounter = iStepCounter + 1
                            objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "SUNDAY NIGHT: After all swimmers have finished for the day, add " & Convert.ToString(m_sngSanitiserDose) & " " & m_sSanitiserUnits & " of ''" & LCase(PoolSanitiserTypeConversion.TypeToString(m_iSanitiserType)) & "'' into your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from the walls.")

                        Case PoolSanitiserType.Peroxide
                            m_sngSanitiserDose = m_iVolume / 100
                            iChemicalUnit = 0
                            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(m_sngSanitiserDose, iChemicalUnit, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
                            m_sSanitiserUnits = ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                            iStepCounter = iStepCounter + 1
                            objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "SUNDAY NIGHT: After all swimmers have finished for the day, add " & Convert.ToString(m_sngSanitiserDose) & " " & m_sSanitiserUnits & " of ''" & LCase(PoolSanitiserTypeConversion.TypeToString(m_iSanitiserType)) & "'' into your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from the walls.")

                        Case PoolSanitiserType.NonChlorineOxidiser
                            m_sngSanitiserDose = m_iVolume / 200
                            iChemicalUnit = 0
                            UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(m_sngSanitiserDose, iChemicalUnit, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
                            m_sSanitiserUnits = ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                            iStepCounter = iStepCounter + 1
                            objReportGateway.InsertIntoMaintenanceProgram(iStepCounter, "SUNDAY NIGHT: After all swimmers have finished for the day, add " & Convert.ToString(m_sngSanitiserDose) & " " & m_sSanitiserUnits & " of ''" & LCase(PoolSanitiserTypeConversion.TypeToString(m_iSanitiserType)) & "'' into your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from the walls.")

                    End Select

            End Select


        End If

    End Sub

    ''' <summary>
    ''' Picks one of six banner images at random and stores only its file name on the form.
    ''' </summary>
    Private Sub ReportFooter(ByRef frmTmtRpt As FTreatmentReport)

        Dim iRandomNumber As Integer
        Dim sAdImage As String

        Randomize()

        ' Rnd returns at least 0 and less than 1, so Int(6 × Rnd + 1) runs from 1 to 6, giving
        ' BannerAU1.jpg to BannerAU6.jpg. Randomize, just above, reseeds from the system timer on
        ' every call.
        iRandomNumber = Int((6 * Rnd()) + 1)

        sAdImage = "BannerAU" & iRandomNumber.ToString & ".jpg"

        frmTmtRpt.AdImagePath = sAdImage

    End Sub
#End Region

    ''' <summary>
    ''' Writes the report in the order header, body, maintenance, footer, with the season worked out
    ''' once and shared by the header and the maintenance program. The body must come before
    ''' maintenance, because maintenance writes over the sanitiser dose and units that the body
    ''' prints.
    ''' </summary>
    Private Sub ProduceTreatmentReport(ByRef frmTmtRpt As FTreatmentReport)

        Dim objReportGateway As New ReportGateway(False)

        ' Clears every report table first, so steps from an earlier report do not mix with these.
        objReportGateway.DeleteInfoInAllReportTables()

        Dim sSeason As String = GetSeason()

        ReportHeader(frmTmtRpt, sSeason)

        ReportBody(objReportGateway)

        ' Maintenance steps go through the same gateway as the treatment steps but into the
        ' maintenance program.
        ReportMaintenance(frmTmtRpt, objReportGateway, sSeason)

        ReportFooter(frmTmtRpt)

        objReportGateway.Dispose()
        objReportGateway = Nothing

    End Sub

#Region "Treatment Sections"


    ''' <summary>
    ''' Writes one step at the current number and advances the caller's counter through ByRef, so
    ''' calls in a row number the steps 1, 2, 3 and so on.
    ''' </summary>
    Private Sub InsertStep(ByRef objReportGateway As ReportGateway, ByRef iStepCounter As Integer, ByVal sString As String)
        objReportGateway.InsertIntoTreatmentProgram(iStepCounter, sString)
        iStepCounter = iStepCounter + 1
    End Sub

    ''' <summary>
    ''' Builds shared sentences from the equipment flags and the filter time. TurnOffEquipment and
    ''' TurnOnEquipmentAndReconnectPoolCleaner share the turn-off text, and the second adds a
    ''' sentence about reconnecting the cleaner.
    ''' </summary>
    Private Function DoTmtCommon(ByVal iDoTmtCommonType As DoTmtCommonType) As String

        Dim sString As String

        Select Case iDoTmtCommonType
            Case DoTmtCommonType.TurnOffEquipment, DoTmtCommonType.TurnOnEquipmentAndReconnectPoolCleaner
                ' With neither chlorinator group present the wording stays generic. Otherwise it
                ' names the groups that are present, joined by a comma, and marks the pH
                ' chlorinators as pH control only.
                If Not m_bChlorinatorsNotpHOrNature2OrOzonePresent And Not m_bpHChlorinatorsPresent Then
                    sString = "Turn off any sanitiser equipment you may have."
                Else
                    sString = "Turn off your "
                    If m_bChlorinatorsNotpHOrNature2OrOzonePresent Then
                        sString = sString & m_sChlorinatorsNotpHOrNature2OrOzonePresent
                        If m_bpHChlorinatorsPresent Then
                            sString = sString & ", "
                        End If
                    End If
                    If m_bpHChlorinatorsPresent Then
                        sString = sString & m_spHChlorinatorsPresent & " (pH control only)"
                    End If
                    sString = sString & " and any other sanitiser equipment you may have."
                End If
                sString = sString & " Turn your pump on."
                If iDoTmtCommonType = DoTmtCommonType.TurnOnEquipmentAndReconnectPoolCleaner Then
                    sString = sString & " Reconnect your pool cleaner(s)."
                End If

            Case DoTmtCommonType.TurnOnEquipment
                ' The / operator gives a fraction: a filter time of 3 prints 1.5 hours and 4
                ' prints 2.
                sString = "Filter for a further " & m_iFilterTime / 2 & " hours.  "
                If m_bChlorinatorsNotpHOrNature2OrOzonePresent Then
                    sString = sString & "Leave your " & m_sChlorinatorsNotpHOrNature2OrOzonePresent
                    sString = sString & " and any other sanitiser equipment you may have off till the next day."
                End If
                If m_bpHChlorinatorsPresent Then
                    sString = sString & "Leave your " & m_spHChlorinatorsPresent & " pH controller(s) off for the next 7 days."
                End If

            ' Every program that books a retest uses this one sentence.
            Case DoTmtCommonType.NextWaterTest
                sString = "Perform an advanced water test in 7 days."

            Case DoTmtCommonType.TurnOffFiltrationPump
                sString = "Turn your filtration pump off."

            Case DoTmtCommonType.TurnOnFiltrationPump
                sString = "Turn your filtration pump on."

            Case DoTmtCommonType.Congratulations
                sString = "Congratulations! Your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " is in perfect chemical balance and condition."

        End Select

        Return sString

    End Function

    ''' <summary>
    ''' Builds each sentence of the green program. Where no filter is recorded, the filter sentences
    ''' open with an uppercase heading naming the filter kind, because ReportBody then lists all
    ''' three kinds.
    ''' </summary>
    Private Function DoGreen(ByVal iDoGreenType As DoGreenType) As String

        Dim sString As String
        Dim sType As String

        Select Case iDoGreenType

            Case DoGreenType.DEFilterClean
                sType = ""
                If Not (m_bFilterPresent) Then
                    sType = sType & "D.E. FILTERS ONLY: "
                End If
                sType = sType & "With the pump off, take your D.E. grids out of the filter and tighten the lid back up. "
                sType = sType & "Dismantle your filter grids and hose each grid well with your garden hose. "
                sType = sType & "Mix a solution of 3 to 1 water to ''liquid chlorine'' in a large drum (eg. in a garbage bin) and place your grids in this solution to soak."
                sString = sType

            Case DoGreenType.CartridgeFilterClean
                ' sType is not first set to an empty string here; & treats an unassigned string as
                ' empty, so the result matches the other cases.
                If Not (m_bFilterPresent) Then
                    sType = sType & "CARTRIDGE FILTERS ONLY: "
                End If
                sType = sType & "With the pump off, take your cartridge(s) out of the filter and tighten the lid back up. "
                sType = sType & "Hose your cartridge(s) well with your garden hose. "
                sType = sType & "Mix a solution of 3 to 1 water to ''liquid chlorine'' in a large drum (eg. in a clean garbage bin) and place your cartridge(s) in this solution to soak."
                sString = sType

            Case DoGreenType.SandFilterClean
                sType = ""
                If Not (m_bFilterPresent) Then
                    sType = sType & "SAND FILTERS ONLY: "
                End If
                ' Works out the sand chlorine dose again from the volume. This gives the same
                ' figure as the call in Calc rather than converting an already converted value a
                ' second time.
                CalculateDose(1, 2, mc_sngGreenChlorineSandFactor, m_sngGreenChlorineSandDose, m_sGreenChlorineSandUnits, m_sDummy, False, ChemicalLiquidOrDry.Liquid, 1, 0, 0)
                sType = sType & "Add " & Convert.ToString(m_sngGreenChlorineSandDose) & " " & m_sGreenChlorineSandUnits & " of ''liquid chlorine'' directly down the skimmer box closest to your filter and count "
                ' The timing rule is worded per metre or per 3.3 feet, depending on the user's
                ' system.
                Select Case m_iUnitMeasureType
                    Case UnitMeasureType.USImperial, UnitMeasureType.Imperial
                        sType = sType & "2 seconds per 3.3 feet"
                    Case Else
                        sType = sType & "2 seconds per metre"
                End Select
                sType = sType & " distance between the skimmer box and your sand filter. "
                sType = sType & "Then turn your pump off and turn your filter valve to ''recirculate'' (for the rest of this treatment) and turn your pump back on."
                sString = sType

            Case DoGreenType.PoolCleanerClean
                sString = "Disconnect your " & m_sPoolCleanersPresent & " hose from your skimmer box and the pool cleaner head from the other end of the hose. "
                sString = sString & "Lay the hose out in a straight line on the grass alongside of a fence. Raise both ends of the hose slightly and tie it to the fence with some string. "
                sString = sString & "Pour a solution of 3 to 1 water to ''liquid chlorine'' down the hose to soak. "
                sString = sString & "Mix a solution of 3 to 1 water to ''liquid chlorine'' in a large drum (eg. in a clean garbage bin) and place the pool cleaner head into this solution to soak."

            ' The chlorinators to switch off are named only when either flag is set. The sentence
            ' ends with pump and valve wording for the filter type.
            Case DoGreenType.TurnOffEquipment
                sType = "Top up the water level and broom (DO NOT vacuum) the walls and floor."
                If m_bpHChlorinatorsPresent Or _
                   m_bChlorinatorsNotpHOrNature2OrOzonePresent Then
                    sType = sType & " Turn off your "
                    If m_bChlorinatorsNotpHOrNature2OrOzonePresent Then
                        sType = sType & m_sChlorinatorsNotpHOrNature2OrOzonePresent
                        If m_bpHChlorinatorsPresent Then
                            sType = sType & ", "
                        End If
                    End If
                    If m_bpHChlorinatorsPresent Then
                        sType = sType & m_spHChlorinatorsPresent
                    End If
                    sType = sType & " and any other sanitiser equipment you may have."
                End If
                ' The filter type picks the valve wording; with no recorded filter type, the
                ' generic wording covers any valves.
                Select Case m_iFilterType
                    Case EquipmentType.FilterCartridge
                        sType = sType & " Turn your pump on."
                    Case EquipmentType.FilterSand, EquipmentType.FilterDE
                        sType = sType & " Turn your filter valve to ''recirculate'' and turn the pump on."
                    Case Else
                        sType = sType & " Turn any filter valves that you may have to ''recirculate'' and turn your pump on."
                End Select
                sString = sType

            ' The user waits about 24 hours and repeats the super dose if green remains; the
            ' next-day finish steps follow.
            Case DoGreenType.SettleAndEvaluate
                sString = "Run your pump for another 2 hours and then turn your pump off. "
                sString = sString & "Wait until the green has disappeared and the cloudiness is starting to settle (approximately 24 hours). "
                sString = sString & "If the green does not disappear completely within 24 hours (but water may still be cloudy), repeat the ''Super Dose'' step again and run for another 2 hours and let settle."

            ' The DE finish step asks for backwashing when the gauge reaches 100 kPa (15 psi). The
            ' cartridge and sand steps below use the same limit.
            Case DoGreenType.DEFilterCleanFinish
                sType = "NEXT DAY: "
                If Not (m_bFilterPresent) Then
                    sType = sType & "D.E. FILTERS ONLY: "
                End If
                sType = sType & "Top up your water level if needed. If the sediment is very heavy on the floor, then manually vacuum the pool slowly with the valve on ''waste''. "
                sType = sType & "Replace D.E. grids into your filter and secure lid. Turn your valve to ''filter'' and then turn your pump on. "
                sType = sType & "Add the required dose of ''D.E. powder'' (as suggested by the packaging) down the skimmer box. "
                sType = sType & "Manually vacuum the floor to remove more sediment from the pool until there is no sediment left on the floor. "
                sType = sType & "If your pressure gauge reaches 100 kpa (15 psi), then backwash your filter again and repeat this step."
                sString = sType

            Case DoGreenType.CartridgeFilterCleanFinish
                sType = "NEXT DAY: "
                If Not (m_bFilterPresent) Then
                    sType = sType & "CARTRIDGE FILTERS ONLY: "
                End If
                sType = sType & "Top up your water level if needed. Replace cartridge(s) into your filter and secure lid. "
                sType = sType & "Turn your pump on and manually vacuum the pool slowly until there is no sediment left on the floor. "
                sType = sType & "If your pressure gauge reaches 100 kpa (15 psi), then remove cartridge(s) and clean them with your garden hose. Repeat this step."
                sString = sType

            Case DoGreenType.SandFilterCleanFinish
                sType = "NEXT DAY: "
                If Not (m_bFilterPresent) Then
                    sType = sType & "SAND FILTERS ONLY: "
                End If
                sType = sType & "Top up your water level if needed. If the sediment is very heavy on the floor, then manually vacuum the pool slowly with the valve on ''waste''. "
                sType = sType & "Top up your water level if needed. "
                sType = sType & "Turn your pump off. Turn your filter valve to ''backwash'' and turn the pump on. "
                sType = sType & "Run for 1 minute, then turn the pump off and turn the valve to ''rinse''. "
                sType = sType & "After 30 seconds, turn your pump off again and move the valve to the ''filter'' setting. "
                sType = sType & "Manually vacuum the floor to remove more sediment from the pool until there is no sediment left on the floor. "
                sType = sType & "If your pressure gauge reaches 100 kpa (15 psi), then backwash your filter again and repeat this step."
                sString = sType

        End Select

        Return sString

    End Function

    ''' <summary>
    ''' Returns the sentence for one black spot step. The chlorine sprinkle is 500, 1000 or 2000 for
    ''' light, medium and heavy algae before conversion. The algaecide is 500 for light and 1000 for
    ''' medium or heavy, and the heavy maintenance dose is 0.002 × volume, which is 100 at volume
    ''' 50000. A recorded black spot algaecide lends its description to the product name.
    ''' </summary>
    Private Function DoBlackSpot(ByVal iDoBlackSpotType As DoBlackSpotType) As String

        Dim sString As String
        Dim iChemicalUnit As ChemicalUnit
        Dim sngDose As Single
        Dim sProduct As String

        Select Case iDoBlackSpotType
            Case DoBlackSpotType.Description
                Dim frmConfirmation As New FOsmosisConfirmation
                ' The description text comes from a new instance of the confirmation form.
                Return frmConfirmation.GetBlackSpotAlgaeDesc

            Case DoBlackSpotType.SprinkleSanitiser
                ' An appearance other than the three black spot levels leaves sngDose at 0.
                Select Case m_objWaterTest.WaterAppearance
                    Case TestWaterAppearance.BlackSpotAlgaeLight
                        sngDose = 500
                    Case TestWaterAppearance.BlackSpotAlgaeMedium
                        sngDose = 1000
                    Case TestWaterAppearance.BlackSpotAlgaeHeavy
                        sngDose = 2000
                End Select
                UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngDose, iChemicalUnit, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
                Return "(FOR BLACK SPOT ALGAE ON THE FLOOR AND STEP AREAS) Sprinkle " & sngDose.ToString & ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit) & " of ''stabilised dry chlorine (sodium dichloroisocyanutate)'' onto the black spot algae area.  Let the ''stabilised dry chlorine'' remain in this position for 1 hour.  Turn your filtration pump back on."


            Case DoBlackSpotType.Brooming
                ' sProduct is unassigned at this point; & treats it as empty.
                sProduct = sProduct & "Scrub these areas with a "
                Select Case m_objPool.Surface

                    Case PoolSurface.Concrete, PoolSurface.Pebbled, PoolSurface.Marbled, PoolSurface.Tiled, PoolSurface.Quartzon
                        sProduct = sProduct & "stainless steel brush."

                    Case Else
                        sProduct = sProduct & "stiff nylon brush."
                End Select

                Return sProduct

            Case DoBlackSpotType.AddAlgaecide
                sProduct = "Add "
                ' Medium and heavy both double the 500 base, so both print 1000 before conversion.
                sngDose = 500
                Select Case m_objWaterTest.WaterAppearance
                    Case TestWaterAppearance.BlackSpotAlgaeLight
                        UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngDose, iChemicalUnit, ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
                        sProduct = sProduct & sngDose & " " & ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                        If m_bBlackSpotAlgaecidePresent Then
                            sProduct = sProduct & " of ''" & m_sBlackSpotAlgaecideDesc & " black spot algaecide (organic)''"
                        Else
                            sProduct = sProduct & " of ''black spot algaecide (organic copper algaecide - cupric ammonium complex)''"
                        End If

                    Case TestWaterAppearance.BlackSpotAlgaeMedium
                        sngDose = sngDose * 2
                        UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngDose, iChemicalUnit, ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
                        sProduct = sProduct & sngDose & " " & ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                        If m_bBlackSpotAlgaecidePresent Then
                            sProduct = sProduct & " of ''" & m_sBlackSpotAlgaecideDesc & " black spot algaecide (organic)''"
                        Else
                            sProduct = sProduct & " of ''black spot algaecide (organic copper algaecide - cupric ammonium complex)''"
                        End If

                    Case TestWaterAppearance.BlackSpotAlgaeHeavy
                        sngDose = sngDose * 2
                        UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngDose, iChemicalUnit, ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
                        sProduct = sProduct & sngDose & " " & ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                        If m_bBlackSpotAlgaecidePresent Then
                            sProduct = sProduct & " of ''" & m_sBlackSpotAlgaecideDesc & " black spot algaecide (organic)''"
                        Else
                            sProduct = sProduct & " of ''black spot algaecide (organic copper algaecide - cupric ammonium complex)''"
                        End If
                End Select

                sProduct = sProduct & " to a bucket of water and distribute around your " & LCase(PoolTypeConversion.TypeToString(m_objPool.Type)) & ". Run your filtration pump for at least 2 hours.  NO SWIMMING for 24 hours."

                Return sProduct

            Case DoBlackSpotType.Maintenance
                ' Reached with heavy algae only. For other levels the function ends without a
                ' Return and yields Nothing; ReportBody asks for this step only for heavy algae.
                If m_objWaterTest.WaterAppearance = TestWaterAppearance.BlackSpotAlgaeHeavy Then
                    sProduct = "Add a weekly maintenance dose of "
                    sngDose = 0.002 * m_iVolume
                    UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngDose, iChemicalUnit, ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
                    sProduct = sProduct & sngDose & " " & ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                    If m_bBlackSpotAlgaecidePresent Then
                        sProduct = sProduct & " of ''" & m_sBlackSpotAlgaecideDesc & " black spot algaecide (organic).''"
                    Else
                        sProduct = sProduct & " of ''black spot algaecide (organic copper algaecide - cupric ammonium complex).''"
                    End If
                    Return sProduct
                End If

        End Select

    End Function

    ''' <summary>
    ''' Returns the osmosis sentences. The acid dose is 0.1 × volume, which is 5000 at volume 50000,
    ''' converted as dry or liquid according to the pool's acid type.
    ''' </summary>
    Private Function DoOsmosis(ByVal iDoOsmosisType As DoOsmosisType) As String

        Dim sString As String
        Dim iChemicalUnit As ChemicalUnit
        Dim sngDose As Single
        Dim sStringTemp As String

        Select Case iDoOsmosisType
            Case DoOsmosisType.Description

                ' Held as Object, so GetOsmosisDesc is resolved late, at run time.
                Dim objConfirmation As Object = New FOsmosisConfirmation
                Return objConfirmation.GetOsmosisDesc

            Case DoOsmosisType.Warning
                sStringTemp = "WARNING :"
                sStringTemp = sStringTemp & "This treatment should only be done during the winter months."
                Return sStringTemp

            Case DoOsmosisType.Acid

                Dim sProduct As String

                sStringTemp = "Add "
                ' The unit code is reset before the conversion, as in the maintenance program.
                sngDose = m_iVolume * 0.1
                iChemicalUnit = 0
                If m_objPool.AcidType = PoolAcidType.DryAcid Then
                    UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngDose, iChemicalUnit, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
                Else
                    UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngDose, iChemicalUnit, ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
                End If
                sProduct = ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                sStringTemp = sStringTemp & sngDose & " " & sProduct & " of ''" & LCase(PoolAcidTypeConversion.TypeToString(m_objPool.AcidType)) & _
                    "'' to a bucket of water and distribute around your " & LCase(PoolTypeConversion.TypeToString(m_objPool.Type)) & _
                    " away from the walls.  The black " & LCase(TestWaterAppearanceConversion.TypeToString(TestWaterAppearance.Osmosis)) & _
                    " spots will fade over the next 2 to 4 weeks.  <br>DO NOT SWIM in your " & LCase(PoolTypeConversion.TypeToString(m_objPool.Type)) & _
                    " until the water has been rebalanced which should be done in 4 weeks or just before summer."
                Return sStringTemp

            ' Any other value returns sString unassigned, that is Nothing.
            Case Else
                Return sString

        End Select

    End Function

    ''' <summary>
    ''' Prints the due CalStop dose and units as read from the chemical list. ReportBody asks for
    ''' this step only when that dose is not 0.
    ''' </summary>
    Private Function DoCalStop() As String
        Dim sString As String
        sString = "2 days later, add " & m_sngCalStopDose & " " & m_sCalStopUnits & " of ''" & ChemicalTypeConversion.TypeToString(ChemicalType.CalStop) & "'' to a bucket of pool water and broadcast across the pool. Filter for at least 1 hour.  (This process should be repeated every 6 months to limit the formation of calcium scale developing on your Quartzon surface.)"
        Return sString
    End Function

    ''' <summary>
    ''' Names the recorded cleaner and its due dose, in the units captured from the chemical list.
    ''' </summary>
    Private Function DoFilterCleaner() As String
        Dim sString As String
        sString = "Your "
        sString = sString & "filter"
        sString = sString & " is due to be degreased/cleaned. Please degrease/clean your appropriate filter with " & m_sngCleanerDose & " " & m_sCleanerUnits & " of ''" & m_sCleanerDesc & "''."
        Return sString
    End Function

    ''' <summary>
    ''' The Balance value on cloudy water replaces any due or doubled dose with 0.02 × volume, which
    ''' is 1000 at volume 50000 before conversion. It names a generic water clarifier when no
    ''' clarifier description is recorded. The standard-chemical value also works out 0.02 × volume,
    ''' and the file-chemical value prints the dose as converted in Calc.
    ''' </summary>
    Private Function DoClarifier(ByVal iDoClarifierType As DoClarifierType) As String

        Dim sString As String
        Dim iChemicalUnit As ChemicalUnit
        Dim sProduct As String

        Select Case iDoClarifierType

            Case DoClarifierType.Balance
                ' For cloudy water the dose from the chemical list and
                ' SetupAutomaticClarifierAndAlgaecide is replaced here, and the field keeps the
                ' new figure afterwards.
                If m_objWaterTest.WaterAppearance = TestWaterAppearance.Cloudy Then
                    m_sngClarifierDose = 0.02 * Me.m_iVolume
                    Call UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(m_sngClarifierDose, iChemicalUnit, ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
                    Me.m_sClarifierUnits = ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                End If
                sProduct = "Add " & m_sngClarifierDose & " " & m_sClarifierUnits & " of ''"
                ' With no recorded clarifier the product is printed as water clarifier.
                If Me.m_sClarifierDesc = String.Empty Then
                    sProduct = sProduct & "water"
                Else
                    sProduct = sProduct & m_sClarifierDesc
                End If
                sProduct = sProduct & " clarifier'' into your " & PoolTypeConversion.TypeToString(m_objPool.Type) & "."
                Return sProduct

            Case DoClarifierType.GreenWallsOrPoolFileChemical
                sString = "Add " & m_sngClarifierDose & " " & m_sClarifierUnits & " of ''" & m_sClarifierDesc & " clarifier'' into your " & PoolTypeConversion.TypeToString(m_objPool.Type) & "."
                Return sString

            Case DoClarifierType.GreenWallsOrPoolStandardChemical
                ' Writes over the clarifier dose and units fields, not local copies.
                m_sngClarifierDose = 0.02 * Me.m_iVolume
                Call UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(m_sngClarifierDose, iChemicalUnit, ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
                Me.m_sClarifierUnits = ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                sString = "Add " & m_sngClarifierDose & " " & m_sClarifierUnits & " of ''clarifier'' into your " & PoolTypeConversion.TypeToString(m_objPool.Type) & "."
                Return sString

        End Select

    End Function

    ''' <summary>
    ''' Balance doubles the standard dose only when no dose is set, the appearance is green walls
    ''' and an algaecide is recorded; with no algaecide recorded it asks for double the standard
    ''' dose of a generic product. In every other case it prints the dose as it stands. The
    ''' standard-chemical value works out 0.02 × volume and stores it in the dose field.
    ''' </summary>
    Private Function DoAlgaecide(ByVal iDoAlgaecideType As DoAlgaecideType) As String

        Dim sString As String
        Dim iChemicalUnit As ChemicalUnit

        Select Case iDoAlgaecideType
            Case DoAlgaecideType.Balance
                ' The doubled figure is taken from the standard dose field, which Calc did not
                ' pass through the unit conversion.
                If m_sngStdAlgaecideDose = 0 And m_objWaterTest.WaterAppearance = TestWaterAppearance.GreenWalls Then
                    If m_sStdAlgaecideDesc = String.Empty Then
                        sString = "Add double the standard dose of ''algaecide'' into your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " and broom the walls.  NO SWIMMING for 24 hours."
                    Else
                        m_sngStdAlgaecideDose = m_sngStdAlgaecideStandardDose * 2
                        sString = "Add " & m_sngStdAlgaecideDose & " " & m_sStdAlgaecideUnits
                        sString = sString & " of ''" & m_sStdAlgaecideDesc & " algaecide'' into your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " and broom the walls.  NO SWIMMING for 24 hours."
                    End If
                Else
                    sString = "Add " & m_sngStdAlgaecideDose & " " & m_sStdAlgaecideUnits
                    sString = sString & " of ''" & m_sStdAlgaecideDesc & " algaecide'' into your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " and broom the walls.  NO SWIMMING for 24 hours."
                End If
                Return sString

            Case DoAlgaecideType.GreenWallsOrPoolFileChemical
                sString = "Add " & m_sngStdAlgaecideDose & " " & m_sStdAlgaecideUnits
                sString = sString & " of ''" & m_sStdAlgaecideDesc & " algaecide'' into your " & PoolTypeConversion.TypeToString(m_objPool.Type) & "."
                Return sString

            Case DoAlgaecideType.GreenWallsOrPoolStandardChemical
                ' 0.02 × volume is 1000 at volume 50000, converted as a liquid.
                m_sngStdAlgaecideDose = 0.02 * Me.m_iVolume
                Call UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(m_sngStdAlgaecideDose, iChemicalUnit, ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
                Me.m_sStdAlgaecideUnits = ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                sString = "Add " & m_sngStdAlgaecideDose & " " & m_sStdAlgaecideUnits
                sString = sString & " of ''algaecide'' into your " & PoolTypeConversion.TypeToString(m_objPool.Type) & "."
                Return sString

        End Select

    End Function

    ''' <summary>
    ''' All three cases build the same sentence from the calculated pH dose and the pool's acid
    ''' type.
    ''' </summary>
    Private Function DopH(ByVal iDopHType As DopHType) As String

        Dim sString As String

        Select Case iDopHType
            Case DopHType.Balance
                sString = "Add " & m_sngpHDose & " " & m_spHUnits & _
                          " of ''" & LCase(PoolAcidTypeConversion.TypeToString(m_objPool.AcidType)) & _
                          "'' to a bucket of water and distribute around your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from the walls. Filter for 1 hour."
                Return sString

            Case DopHType.GreenWater
                sString = "Add " & m_sngpHDose & " " & m_spHUnits & _
                          " of ''" & LCase(PoolAcidTypeConversion.TypeToString(m_objPool.AcidType)) & _
                          "'' to a bucket of water and distribute around your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from the walls. Filter for 1 hour."
                Return sString

            Case DopHType.GreenWallsOrPool
                sString = "Add " & m_sngpHDose & " " & m_spHUnits & _
                          " of ''" & LCase(PoolAcidTypeConversion.TypeToString(m_objPool.AcidType)) & _
                          "'' to a bucket of water and distribute around your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from the walls. Filter for 1 hour."
                Return sString

        End Select

    End Function

    ''' <summary>
    ''' Balance names bromine balancer for bromine pools, and pH buffer with any days phrase for
    ''' others. BalanceWithpH puts "DAY 2:" in front and is used when the pH step took the earlier
    ''' place.
    ''' </summary>
    Private Function DoAlkalinity(ByVal iDoAlkalinityType As DoAlkalinityType) As String

        Dim sIntro As String

        Select Case iDoAlkalinityType
            Case DoAlkalinityType.Balance
                sIntro = "Add " & m_sngAlkalinityDose & " " & m_sAlkalinityUnits & " of "
                If (Me.m_objPool.SanitiserType = PoolSanitiserType.Bromine) Then
                    sIntro = sIntro & "''bromine balancer'' into your spa.  Filter for 1 hour."
                Else
                    sIntro = sIntro & "''pH buffer''"
                    sIntro = sIntro & Me.m_sAlkalinityDaysString & ". Dissolve product in a bucket of water and distribute around your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from walls. DO NOT test pH or alkalinity for 7 days. Filter for 1 hour."
                End If
                Return sIntro

            Case DoAlkalinityType.BalanceWithpH
                sIntro = "DAY 2: Add " & m_sngAlkalinityDose & " " & m_sAlkalinityUnits & " of ''pH buffer''"
                ' The days phrase already begins with " over", so this space is added only when a
                ' phrase exists.
                If Me.m_sAlkalinityDaysString <> "" Then
                    sIntro = sIntro & " "
                End If
                sIntro = sIntro & Me.m_sAlkalinityDaysString & ". Dissolve product in a bucket of water and distribute around your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from walls. DO NOT test pH or alkalinity for 7 days. Filter for 1 hour."
                Return sIntro

        End Select

    End Function

    ''' <summary>
    ''' Builds the sanitiser sentence for each step type. Standard names the pool's sanitiser type,
    ''' while Balance and GreenWaterBombDose use m_sSanitiserTypeName, which may hold a spa product
    ''' name. BalanceChloromines sets its own dose: 0.075 × volume of dry chlorine for the dry
    ''' chlorine types, otherwise 0.1 × volume of liquid chlorine, which is 3750 or 5000 at volume
    ''' 50000 before conversion.
    ''' </summary>
    Private Function DoSanitiser(ByVal iDoSanitiserType As DoSanitiserType) As String

        Dim sString As String
        Dim iChemicalUnit As ChemicalUnit

        Select Case iDoSanitiserType
            Case DoSanitiserType.Standard
                sString = "Add "
                sString = sString & m_sngSanitiserDose & " " & m_sSanitiserUnits & " of ''" & LCase(PoolSanitiserTypeConversion.TypeToString(m_iSanitiserType))
                sString = sString & "'' to a bucket of water and distribute around your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from the walls."
                Return sString

            Case DoSanitiserType.BalanceChloromines
                ' The dry chlorine types return from inside this If; every other type reaches the
                ' liquid chlorine wording below.
                If (Me.m_objPool.SanitiserType = PoolSanitiserType.DryChlorine Or _
                    Me.m_objPool.SanitiserType = PoolSanitiserType.StabilisedDryChlorine) Then
                    m_sngSanitiserDose = 0.075 * Me.m_iVolume
                    Call UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(m_sngSanitiserDose, iChemicalUnit, ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
                    Me.m_sSanitiserUnits = ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                    sString = "Add " & m_sngSanitiserDose & " " & m_sSanitiserUnits & " of ''" & m_sSanitiserTypeName
                    sString = sString & "'' to a bucket of water and distribute around your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from the walls. Filter for 1 hour."
                    Return sString
                End If
                m_sngSanitiserDose = 0.1 * Me.m_iVolume
                Call UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(m_sngSanitiserDose, iChemicalUnit, ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
                Me.m_sSanitiserUnits = ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
                sString = "Add " & m_sngSanitiserDose & " " & m_sSanitiserUnits & " of ''liquid chlorine'' to a bucket of water and distribute around your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from the walls. Filter for 1 hour."
                Return sString

            Case DoSanitiserType.Balance
                ' Spa wording adds the product straight into the spa; pool wording spreads it from
                ' a bucket away from the walls.
                If m_objPool.Type = PoolType.Spa Then
                    sString = "Add "
                    sString = sString & m_sngSanitiserDose & " " & m_sSanitiserUnits & " of ''" & m_sSanitiserTypeName
                    sString = sString & "'' into the spa and filter for 1 hour."
                Else
                    sString = "Add "
                    sString = sString & m_sngSanitiserDose & " " & m_sSanitiserUnits & " of ''" & m_sSanitiserTypeName
                    sString = sString & "'' to a bucket of water and distribute around your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from the walls. Filter for 1 hour."
                End If
                Return sString

            Case DoSanitiserType.GreenWaterBombDose
                If m_objPool.Type = PoolType.Spa Then
                    sString = "Add "
                    sString = sString & m_sngSanitiserDose & " " & m_sSanitiserUnits & " of ''" & LCase(m_sSanitiserTypeName)
                    sString = sString & "'' into the spa and filter for 1 hour."
                Else
                    sString = "Add "
                    sString = sString & m_sngSanitiserDose & " " & m_sSanitiserUnits & " of ''" & LCase(m_sSanitiserTypeName)
                    sString = sString & "'' to a bucket of water and distribute around your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from the walls. Filter for 1 hour."
                End If
                Return sString

            Case DoSanitiserType.GreenWallsOrPoolSuperDose
                ' The super dose is worded as dry only for the two dry chlorine types, matching
                ' the form chosen in CalculateSanitiserDose. Every other type is worded as liquid
                ' chlorine.
                If (Me.m_objPool.SanitiserType = PoolSanitiserType.DryChlorine Or _
                    Me.m_objPool.SanitiserType = PoolSanitiserType.StabilisedDryChlorine) Then
                    sString = "SUPER DOSE: Add "
                    sString = sString & m_sngSanitiserSuperDose & " " & m_sSanitiserSuperDoseUnits & " of ''" & LCase(PoolSanitiserTypeConversion.TypeToString(m_iSanitiserType))
                    sString = sString & "'' to a bucket of water and pour directly into your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from the walls."
                    Return sString
                End If
                sString = "SUPER DOSE: Add " & m_sngSanitiserSuperDose & " " & m_sSanitiserSuperDoseUnits
                sString = sString & " of ''liquid chlorine'' directly into your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " away from the walls."
                Return sString

        End Select

    End Function

    ''' <summary>
    ''' A single DAY 2 sentence carrying the stabiliser dose and units.
    ''' </summary>
    Private Function DoStabiliser(ByVal iDoStabiliserType As DoStabiliserType) As String

        Dim sString As String

        Select Case iDoStabiliserType
            Case DoStabiliserType.Balance
                sString = "DAY 2: Clean filter first if due.  Remove pump and skimmer baskets (and resecure pump lid). Turn pump on and sprinkle " & m_sngStabiliserDose & " " & m_sStabiliserUnits & "  of ''pool stabiliser'' VERY SLOWLY down your skimmer box with your filtration system running on ''filter''. Turn pump off after 2 minutes, replace pump and skimmer baskets and turn pump back on. DO NOT backwash or clean your filter within 3 days."
                Return sString
        End Select

    End Function

    ''' <summary>
    ''' With a salt chlorinator, a note on cleaning the salt cell is added and the days phrase
    ''' becomes weeks.
    ''' </summary>
    Private Function DoCalcium(ByVal iDoCalciumType As DoCalciumType) As String

        Dim sString As String
        Dim sString1 As String

        Select Case iDoCalciumType

            Case DoCalciumType.Balance
                sString1 = "DAY 2: "
                If m_bSaltChlorinatorPresent Then
                    sString1 = sString1 & "Clean your salt cell if necessary in an appropriate ''salt cell cleaner''. "
                End If
                If m_bSaltChlorinatorPresent Then
                    If m_sCalciumDaysString <> String.Empty Then
                        ' Cutting the four letters of "days" turns " over 3 days" into " over 3
                        ' weeks". The field itself is rewritten, so anything that later reads
                        ' m_sCalciumDaysString sees the weeks form.
                        m_sCalciumDaysString = Left(m_sCalciumDaysString, Len(m_sCalciumDaysString) - Len("days")) & "weeks"
                    End If
                End If

                sString1 = sString1 & "Add " & m_sngCalciumDose & " " & m_sCalciumUnits & " of ''water hardener'' to a bucket of water and distribute around your " & PoolTypeConversion.TypeToString(m_objPool.Type) & " " & m_sCalciumDaysString & ". Filter for 1 hour. NEVER ADD TO YOUR SKIMMER BOX."
                sString = sString1
                Return sString

        End Select

    End Function

    ''' <summary>
    ''' The days phrase starts with a space and follows the pool type directly, giving for example
    ''' "into your Pool over 3 days away from the skimmer box".
    ''' </summary>
    Private Function DoSalt(ByVal iDoSaltType As DoSaltType) As String

        Dim sString As String

        Select Case iDoSaltType

            Case DoSaltType.Balance
                sString = "DAY 2: Pour " & m_sngSaltDose & " " & m_sSaltUnits & " of ''pool grade salt'' into your " & PoolTypeConversion.TypeToString(m_objPool.Type) & m_sSaltDaysString

                sString = sString & " "
                sString = sString & "away from the skimmer box. Dissolve salt by brooming the salt around (DO NOT vacuum). Filter for 1 hour."
                Return sString

        End Select

    End Function

#End Region

#Region "Graph Production"

    ''' <summary>
    ''' Draws a three-bar chart of sanitiser, pH and alkalinity around a centre ideal line and saves
    ''' it as BasicIdeals.jpg in the application folder. Each bar's height is the gap from the ideal
    ''' less 1 (less 0.1 for pH), as a share of the ideal, times half the 162-pixel graph. Readings
    ''' below the ideal draw red bars downward. Readings above draw green bars upward, except pH,
    ''' which is red either way. An exact match draws a small green marker.
    ''' </summary>
    Private Sub ProduceBasicIdealsGraph(ByVal sngSanitiserValue As Single, _
                                         ByVal sngpHValue As Single, _
                                         ByVal sngAlkalinityValue As Single, _
                                         ByVal sngSanitiserIdeal As Single, _
                                         ByVal sngpHIdeal As Single, _
                                         ByVal sngAlkalinityIdeal As Single)

        Dim objBitMapImage As New Bitmap(280, 224)
        Dim objTitleFont As Font
        Dim objStdFont As Font
        Dim objSmallFont As Font
        Dim objBlackBrush As SolidBrush
        Dim objRedBrush As SolidBrush
        Dim objGreenBrush As SolidBrush
        Dim objDrawing As System.Drawing.Graphics
        Dim objWhiteBrush As SolidBrush
        Dim bmapString As String
        Dim objPen As Pen
        Dim iHeight As Single
        Dim sngGraphHeight As Single
        Dim sngValueHeight As Single

        objDrawing = System.Drawing.Graphics.FromImage(objBitMapImage)

        objPen = New Pen(Color.Gray, 1)
        objPen.DashStyle = Drawing2D.DashStyle.Dash

        objWhiteBrush = New SolidBrush(Color.White)
        ' The whole bitmap is painted white first, so the saved JPEG has a white background.
        objDrawing.FillRectangle(objWhiteBrush, 0, 0, objBitMapImage.Width, objBitMapImage.Height)

        objTitleFont = New Font("Arial", 10, FontStyle.Underline)
        objStdFont = New Font("Arial", 8)
        objSmallFont = New Font("Arial", 7)
        objBlackBrush = New SolidBrush(Color.Black)
        objRedBrush = New SolidBrush(Color.Red)
        objGreenBrush = New SolidBrush(Color.Green)

        Dim sngIdeal1Rect, sngGraphWidth, sngSpacing As Single

        sngGraphWidth = objBitMapImage.Width
        ' The width of the word "Ideal" reserves a left margin for that label. The bars stand at a
        ' quarter, a half and three quarters of the remaining width.
        sngSpacing = objDrawing.MeasureString("Ideal", objStdFont).ToSize.Width
        sngGraphWidth = sngGraphWidth - sngSpacing
        sngSpacing = objDrawing.MeasureString("Ideal", objStdFont).ToSize.Width
        sngIdeal1Rect = sngSpacing
        ' iHeight is the title height plus 10 pixels and marks the top of the plotting area; the
        ' centre line sits 81 pixels below it.
        iHeight = objDrawing.MeasureString("Basic Ideals", objTitleFont).ToSize.Height + 10
        sngGraphHeight = 162
        bmapString = "Basic Ideals"
        objDrawing.DrawString(bmapString, objTitleFont, objBlackBrush, sngIdeal1Rect + sngGraphWidth / 2 - objDrawing.MeasureString(bmapString, objTitleFont).ToSize.Width / 2, 5)

        objDrawing.DrawLine(objPen, sngIdeal1Rect + sngGraphWidth * 0.25F, iHeight, sngIdeal1Rect + sngGraphWidth * 0.25F, iHeight + sngGraphHeight)
        If sngSanitiserValue < sngSanitiserIdeal Then
            ' Example: ideal 3 and reading 1 give (3 − 1 − 1) ÷ 3 × 81 = 27 pixels below the
            ' centre line.
            sngValueHeight = ((sngSanitiserIdeal - sngSanitiserValue - 1) / sngSanitiserIdeal) * sngGraphHeight / 2
            objDrawing.FillRectangle(objRedBrush, sngIdeal1Rect + sngGraphWidth * 0.25F - 7.5F, iHeight + sngGraphHeight / 2, 15, sngValueHeight)
            objDrawing.DrawRectangle(Pens.Blue, sngIdeal1Rect + sngGraphWidth * 0.25F - 7.5F, iHeight + sngGraphHeight / 2, 15, sngValueHeight)
        ElseIf sngSanitiserValue > sngSanitiserIdeal Then
            sngValueHeight = ((sngSanitiserValue - sngSanitiserIdeal - 1) / sngSanitiserIdeal) * sngGraphHeight / 2
            objDrawing.FillRectangle(objGreenBrush, sngIdeal1Rect + sngGraphWidth * 0.25F - 7.5F, iHeight + sngGraphHeight / 2 - sngValueHeight, 15, sngValueHeight)
            objDrawing.DrawRectangle(Pens.Blue, sngIdeal1Rect + sngGraphWidth * 0.25F - 7.5F, iHeight + sngGraphHeight / 2 - sngValueHeight, 15, sngValueHeight)
        Else
            objDrawing.FillRectangle(objGreenBrush, sngIdeal1Rect + sngGraphWidth * 0.25F - 7.5F, iHeight + sngGraphHeight / 2 - 2.5F, 15, 6)
            objDrawing.DrawRectangle(Pens.Blue, sngIdeal1Rect + sngGraphWidth * 0.25F - 7.5F, iHeight + sngGraphHeight / 2 - 2.5F, 15, 6)
        End If
        bmapString = "Sanitiser"
        objDrawing.DrawString(bmapString, objStdFont, objBlackBrush, sngIdeal1Rect + sngGraphWidth * 0.25 - objDrawing.MeasureString(bmapString, objStdFont).ToSize.Width / 2, iHeight + sngGraphHeight + 10)

        objDrawing.DrawLine(objPen, sngIdeal1Rect + sngGraphWidth * 0.5F, iHeight, sngIdeal1Rect + sngGraphWidth * 0.5F, iHeight + sngGraphHeight)

        If sngpHValue < sngpHIdeal Then
            ' Example: ideal 7.4 and reading 7.0 give (7.4 − 7.0 − 0.1) ÷ 7.4 × 81, about 3.3
            ' pixels.
            sngValueHeight = ((sngpHIdeal - sngpHValue - 0.1) / sngpHIdeal) * sngGraphHeight / 2
            objDrawing.FillRectangle(objRedBrush, sngIdeal1Rect + sngGraphWidth * 0.5F - 7.5F, iHeight + sngGraphHeight / 2, 15, sngValueHeight)
            objDrawing.DrawRectangle(Pens.Blue, sngIdeal1Rect + sngGraphWidth * 0.5F - 7.5F, iHeight + sngGraphHeight / 2, 15, sngValueHeight)
        ElseIf sngpHValue > sngpHIdeal Then
            sngValueHeight = ((sngpHValue - sngpHIdeal - 0.1) / sngpHIdeal) * sngGraphHeight / 2
            objDrawing.FillRectangle(objRedBrush, sngIdeal1Rect + sngGraphWidth * 0.5F - 7.5F, iHeight + sngGraphHeight / 2 - sngValueHeight, 15, sngValueHeight)
            objDrawing.DrawRectangle(Pens.Blue, sngIdeal1Rect + sngGraphWidth * 0.5F - 7.5F, iHeight + sngGraphHeight / 2 - sngValueHeight, 15, sngValueHeight)
        Else
            objDrawing.FillRectangle(objGreenBrush, sngIdeal1Rect + sngGraphWidth * 0.5F - 7.5F, iHeight + sngGraphHeight / 2 - 2.5F, 15, 6)
            objDrawing.DrawRectangle(Pens.Blue, sngIdeal1Rect + sngGraphWidth * 0.5F - 7.5F, iHeight + sngGraphHeight / 2 - 2.5F, 15, 6)
        End If
        bmapString = "pH"
        objDrawing.DrawString(bmapString, objStdFont, objBlackBrush, sngIdeal1Rect + sngGraphWidth * 0.5 - objDrawing.MeasureString(bmapString, objStdFont).ToSize.Width / 2, iHeight + sngGraphHeight + 10)

        objDrawing.DrawLine(objPen, sngIdeal1Rect + sngGraphWidth * 0.75F, iHeight, sngIdeal1Rect + sngGraphWidth * 0.75F, iHeight + sngGraphHeight)
        If sngAlkalinityValue < sngAlkalinityIdeal Then
            sngValueHeight = ((sngAlkalinityIdeal - sngAlkalinityValue - 1) / sngAlkalinityIdeal) * sngGraphHeight / 2
            objDrawing.FillRectangle(objRedBrush, sngIdeal1Rect + sngGraphWidth * 0.75F - 7.5F, iHeight + sngGraphHeight / 2, 15, sngValueHeight)
            objDrawing.DrawRectangle(Pens.Blue, sngIdeal1Rect + sngGraphWidth * 0.75F - 7.5F, iHeight + sngGraphHeight / 2, 15, sngValueHeight)
        ElseIf sngAlkalinityValue > sngAlkalinityIdeal Then
            sngValueHeight = ((sngAlkalinityValue - sngAlkalinityIdeal - 1) / sngAlkalinityIdeal) * sngGraphHeight / 2
            objDrawing.FillRectangle(objGreenBrush, sngIdeal1Rect + sngGraphWidth * 0.75F - 7.5F, iHeight + sngGraphHeight / 2 - sngValueHeight, 15, sngValueHeight)
            objDrawing.DrawRectangle(Pens.Blue, sngIdeal1Rect + sngGraphWidth * 0.75F - 7.5F, iHeight + sngGraphHeight / 2 - sngValueHeight, 15, sngValueHeight)
        Else
            objDrawing.FillRectangle(objGreenBrush, sngIdeal1Rect + sngGraphWidth * 0.75F - 7.5F, iHeight + sngGraphHeight / 2 - 2.5F, 15, 6)
            objDrawing.DrawRectangle(Pens.Blue, sngIdeal1Rect + sngGraphWidth * 0.75F - 7.5F, iHeight + sngGraphHeight / 2 - 2.5F, 15, 6)
        End If
        bmapString = "Alkalinity"
        objDrawing.DrawString(bmapString, objStdFont, objBlackBrush, sngIdeal1Rect + sngGraphWidth * 0.75 - objDrawing.MeasureString(bmapString, objStdFont).ToSize.Width / 2, iHeight + sngGraphHeight + 10)

        ' The label is centred on the centre line using the title-font height of the last bar
        ' label.
        objDrawing.DrawString("Ideal", objStdFont, objBlackBrush, 0, iHeight + sngGraphHeight / 2 - objDrawing.MeasureString(bmapString, objTitleFont).ToSize.Height / 2)
        objDrawing.DrawLine(Pens.Blue, sngSpacing, iHeight + sngGraphHeight / 2, sngGraphWidth, iHeight + sngGraphHeight / 2)

        ' Overwrites any earlier BasicIdeals.jpg in the application folder.
        objBitMapImage.Save(SystemFunctions.AppPathWithLastSlash() & "BasicIdeals.jpg", System.Drawing.Imaging.ImageFormat.Jpeg)

        objDrawing.Dispose()

    End Sub

    ''' <summary>
    ''' Draws three vertical scales, each from y 30 to 192: alkalinity at x 30, pH at x 92 and
    ''' calcium at x 154. The test readings are joined across them with a dashed black line and the
    ''' ideals with a solid red line. The chart is saved as WaterBalance.jpg for ReportHeader.
    ''' Alkalinity and calcium share one lookup table that maps the values 400 down to 40 onto the
    ''' scale.
    ''' </summary>
    Private Sub ProduceWaterBalanceGraph(ByVal iCalciumValue As Integer, _
                                         ByVal sngpHValue As Single, _
                                         ByVal iAlkalinityValue As Integer, _
                                         ByVal iCalciumIdeal As Integer, _
                                         ByVal sngpHIdeal As Single, _
                                         ByVal iAlkalinityIdeal As Integer)

        ' The local names are crossed at the call below, so DeterminePositionOnpHLine receives 6.8
        ' as its minimum and 8.6 as its maximum. That puts 8.6 at the top of the scale and 6.8 at
        ' the bottom.
        Dim sngpHMin As Single = 8.6
        Dim sngpHMax As Single = 6.8
        ' The pH axis steps down by this amount at each 9-pixel tick.
        Const sngpHValueStep As Double = 0.1
        Dim bmapString As String
        Dim iLineStartSpace As Integer
        Dim iCalciumPosition(10) As Integer
        Dim iAlkalinityPosition(10) As Integer

        Dim sngCurrentpHvalue As Single = 0

        Dim objBitMapImage As New Bitmap(280, 224)
        Dim objTitleFont As Font
        Dim objStdFont As Font
        Dim objSmallFont As Font
        Dim objBlackBrush As SolidBrush
        Dim objWhiteBrush As SolidBrush
        Dim objDrawing As System.Drawing.Graphics
        Dim objPenTest As Pen
        Dim objPenIdeal As Pen
        Dim iCount As Integer
        Dim iPosition As Integer
        Dim iRed As Integer

        objDrawing = System.Drawing.Graphics.FromImage(objBitMapImage)


        objPenTest = New Pen(Color.Black, 2)
        objPenIdeal = New Pen(Color.Red, 2)
        objPenTest.DashStyle = Drawing2D.DashStyle.Dash

        objWhiteBrush = New SolidBrush(Color.White)
        objDrawing.FillRectangle(objWhiteBrush, 0, 0, objBitMapImage.Width, objBitMapImage.Height)

        objTitleFont = New Font("Arial", 10, FontStyle.Underline)
        objStdFont = New Font("Arial", 8)
        objSmallFont = New Font("Arial", 7)
        objBlackBrush = New SolidBrush(Color.Black)

        bmapString = "Water Balance"
        objDrawing.DrawString(bmapString, objTitleFont, objBlackBrush, 45, 5)

        iLineStartSpace = 0

        ' Draw Alkalinity Line

        objDrawing.DrawLine(Pens.Blue, 30, 30, 30, 192)

        ' Builds two tables of 11 entries. iAlkalinityPosition holds the values 400, 364, … 40 in
        ' steps of 36. iCalciumPosition holds their y positions, which crowd towards the bottom as
        ' the running sum in iLineStartSpace grows: 192, 189, 183, 174, 162, 147, 129, 108, 85,
        ' 59, 30.
        For iCount = 0 To 10

            Select Case iCount
                Case 0
                    iAlkalinityPosition(iCount) = 400
                Case 1
                    iAlkalinityPosition(iCount) = 364
                Case 2
                    iAlkalinityPosition(iCount) = 328
                Case 3
                    iAlkalinityPosition(iCount) = 292
                Case 4
                    iAlkalinityPosition(iCount) = 256
                Case 5
                    iAlkalinityPosition(iCount) = 220
                Case 6
                    iAlkalinityPosition(iCount) = 184
                Case 7
                    iAlkalinityPosition(iCount) = 148
                Case 8
                    iAlkalinityPosition(iCount) = 112
                Case 9
                    iAlkalinityPosition(iCount) = 76
                Case 10
                    iAlkalinityPosition(iCount) = 40
            End Select

            ' Example for iCount 4: iLineStartSpace is 0 + 1 + 2 + 3 = 6, so 195 − (4 + 6) × 3 =
            ' 165, and the three tests below take off 3 more, giving 162.
            iRed = 195 - ((iCount + iLineStartSpace) * 3)

            If iCount < 10 Then iRed = iRed - 1
            If iCount < 9 Then iRed = iRed - 1
            If iCount < 8 Then iRed = iRed - 1

            iCalciumPosition(iCount) = iRed

            iLineStartSpace = iLineStartSpace + iCount

        Next

        ' The three axis names sit under the scales at y 202, below the 192 baseline.
        objDrawing.DrawString("Alkalinity", objStdFont, objBlackBrush, 10, 202)
        objDrawing.DrawString("pH", objStdFont, objBlackBrush, 85, 202)
        objDrawing.DrawString("Calcium", objStdFont, objBlackBrush, 128, 202)


        ' Draw Alkalinity Measurements

        For iCount = 1 To 6

            Select Case iCount
                Case 1
                    iRed = 80
                Case 2
                    iRed = 120
                Case 3
                    iRed = 150
                Case 4
                    iRed = 200
                Case 5
                    iRed = 250
                Case 6
                    iRed = 300
            End Select

            ' Ticks for fixed values use the same lookup as the readings, so the ticks and the
            ' lines agree. Example: 200 lies between the entries for 184 and 148, and the lookup
            ' puts it at about y 139.
            iPosition = DeterminePositionOnAlkalinityOrCalciumLine(iRed, 30, iAlkalinityPosition, iCalciumPosition)

            objDrawing.DrawLine(Pens.Blue, 25, iPosition, 35, iPosition)
            ' DrawString is given the Integer and converts it to text. The label is right-aligned
            ' against the tick and raised 5 pixels to centre it.
            objDrawing.DrawString(iRed, objSmallFont, objBlackBrush, 25 - objDrawing.MeasureString(iRed, objSmallFont).ToSize.Width, iPosition - 5)

        Next

        Dim iCalciumTestValue, iAlkalinityTestValue, iCalciumIdealValue, iAlkalinityIdealValue As Integer

        ' Alkalinity and calcium use the same tables, so equal numbers sit at equal heights on
        ' their two scales.
        iAlkalinityTestValue = DeterminePositionOnAlkalinityOrCalciumLine(iAlkalinityValue, 30, iAlkalinityPosition, iCalciumPosition)
        iAlkalinityIdealValue = DeterminePositionOnAlkalinityOrCalciumLine(iAlkalinityIdeal, 30, iAlkalinityPosition, iCalciumPosition)

        Dim ipHTestValue, ipHIdealValue As Integer

        ' Readings outside 6.8 to 8.6 clamp to the ends of the pH scale.
        ipHTestValue = DeterminePositionOnpHLine(sngpHValue, 30, sngpHMax, sngpHMin)
        ipHIdealValue = DeterminePositionOnpHLine(sngpHIdeal, 30, sngpHMax, sngpHMin)

        ' Draw Calcium Measurements

        For iCount = 1 To 5

            Select Case iCount
                Case 1
                    iRed = 100
                Case 2
                    iRed = 150
                Case 3
                    iRed = 200
                Case 4
                    iRed = 250
                Case 5
                    iRed = 300
            End Select

            iPosition = DeterminePositionOnAlkalinityOrCalciumLine(iRed, 30, iAlkalinityPosition, iCalciumPosition)

            objDrawing.DrawLine(Pens.Blue, 149, iPosition, 159, iPosition)
            objDrawing.DrawString(iRed, objSmallFont, objBlackBrush, 149 - objDrawing.MeasureString(iRed, objSmallFont).ToSize.Width, iPosition - 5)

        Next

        iCalciumTestValue = DeterminePositionOnAlkalinityOrCalciumLine(iCalciumValue, 30, iAlkalinityPosition, iCalciumPosition)
        iCalciumIdealValue = DeterminePositionOnAlkalinityOrCalciumLine(iCalciumIdeal, 30, iAlkalinityPosition, iCalciumPosition)

        ' Each line runs from the alkalinity scale to the pH scale and on to the calcium scale.
        ' When the test readings equal the ideals, the two lines meet at the same three points.
        objDrawing.DrawLine(objPenTest, 30, iAlkalinityTestValue, 92, ipHTestValue)
        objDrawing.DrawLine(objPenTest, 92, ipHTestValue, 154, iCalciumTestValue)

        objDrawing.DrawLine(objPenIdeal, 30, iAlkalinityIdealValue, 92, ipHIdealValue)
        objDrawing.DrawLine(objPenIdeal, 92, ipHIdealValue, 154, iCalciumIdealValue)

        ' Draw Alkalinity Line

        iLineStartSpace = 0

        ' Repeats the table loop only to find the y positions of the end labels: 400 lands at y
        ' 192 and 40 at y 30.
        objDrawing.DrawLine(Pens.Blue, 30, 30, 30, 192)

        For iCount = 0 To 10
            bmapString = ""
            Select Case iCount
                Case 0
                    bmapString = "400"
                Case 10
                    bmapString = "40"
            End Select

            iRed = 195 - ((iCount + iLineStartSpace) * 3)

            If iCount < 10 Then iRed = iRed - 1
            If iCount < 9 Then iRed = iRed - 1
            If iCount < 8 Then iRed = iRed - 1

            If Len(bmapString) <> 0 Then
                objDrawing.DrawLine(Pens.Blue, 25, iRed, 35, iRed)
                objDrawing.DrawString(bmapString, objSmallFont, objBlackBrush, 25 - objDrawing.MeasureString(bmapString, objSmallFont).ToSize.Width, iRed - 5)
            End If

            iLineStartSpace = iLineStartSpace + iCount
        Next

        ' Draw pH Line

        sngCurrentpHvalue = sngpHMin

        ' The pH scale starts its labels at the 8.6 value at the top.
        objDrawing.DrawLine(Pens.Blue, 92, 30, 92, 192)

        ' Ticks every 9 pixels from 30 to 192 step the pH down by 0.1 from 8.6. The labels at 30,
        ' 66, 102, 138, 174 and 192 read 8.6, 8.2, 7.8, 7.4, 7.0 and 6.8.
        For iCount = 30 To 192 Step 9
            objDrawing.DrawLine(Pens.Blue, 87, iCount, 97, iCount)
            If iCount = 30 Or iCount = 66 Or iCount = 102 Or iCount = 138 Or iCount = 174 Or iCount = 192 Then
                ' Math.Round to one decimal hides the drift from subtracting 0.1 over and over
                ' from a Single.
                objDrawing.DrawString(Math.Round(sngCurrentpHvalue, 1), objSmallFont, objBlackBrush, 87 - objDrawing.MeasureString(Math.Round(sngCurrentpHvalue, 1), objSmallFont).ToSize.Width, iCount - 5)
            End If
            sngCurrentpHvalue = sngCurrentpHvalue - sngpHValueStep
        Next

        ' Draw Calcium Line

        objDrawing.DrawLine(Pens.Blue, 154, 30, 154, 192)

        ' The calcium scale reuses the alkalinity end labels and positions, because both scales
        ' share the same table.
        iLineStartSpace = 0
        For iCount = 0 To 10
            Select Case iCount
                Case 0
                    bmapString = "400"
                Case 10
                    bmapString = "40"
                Case Else
                    bmapString = ""
            End Select

            iRed = 195 - ((iCount + iLineStartSpace) * 3)

            If iCount < 10 Then iRed = iRed - 1
            If iCount < 9 Then iRed = iRed - 1
            If iCount < 8 Then iRed = iRed - 1

            If Len(bmapString) <> 0 Then
                objDrawing.DrawLine(Pens.Blue, 149, iRed, 159, iRed)
                objDrawing.DrawString(bmapString, objSmallFont, objBlackBrush, 149 - objDrawing.MeasureString(bmapString, objSmallFont).ToSize.Width, iRed - 5)
            End If

            iLineStartSpace = iLineStartSpace + iCount
        Next

        ' Draw Notes

        objDrawing.DrawLine(objPenTest, 170, 80, 185, 80)
        objDrawing.DrawString("Test Line", objSmallFont, objBlackBrush, 190, 75)
        objDrawing.DrawLine(objPenIdeal, 170, 100, 185, 100)
        objDrawing.DrawString("Ideal Line", objSmallFont, objBlackBrush, 190, 95)
        objDrawing.DrawString("For water balance, your", objSmallFont, objBlackBrush, 170, 120)
        objDrawing.DrawString("test line should be the", objSmallFont, objBlackBrush, 170, 130)
        objDrawing.DrawString("same as the ideal line.", objSmallFont, objBlackBrush, 170, 140)

        ' Saved under the file name that ReportHeader gives the form, and overwrites the previous
        ' chart.
        objBitMapImage.Save(SystemFunctions.AppPathWithLastSlash() & "WaterBalance.jpg", System.Drawing.Imaging.ImageFormat.Jpeg)

        objDrawing.Dispose()

    End Sub

    ''' <summary>
    ''' Maps a pH to a y position at 0.1 pH per 9 pixels above the bottom of a 162-pixel scale that
    ''' starts at GraphTop. Example with GraphTop 30: pH 7.5 gives 30 + 162 − (75 − 68) × 9 = 129.
    ''' Values outside the limits clamp to the bottom or top.
    ''' </summary>
    Private Function DeterminePositionOnpHLine(ByVal sngpHValue As Single, _
                                               ByVal GraphTop As Integer, _
                                               ByVal sngpHMin As Single, _
                                               ByVal sngpHMax As Single) As Integer

        ' Below the minimum the value goes to the bottom of the scale; above the maximum it goes
        ' to the top.
        If sngpHValue < sngpHMin Then Return GraphTop + 162
        If sngpHValue > sngpHMax Then Return GraphTop
        Return GraphTop + 162 - ((sngpHValue * 10 - 68) * 9)

    End Function

    ''' <summary>
    ''' Interpolates a y position from the value table valPos and the matching y table yPos. The
    ''' loop finds the first entry below the value, then moves from that entry's y towards the next
    ''' entry's y by (value − entry) ÷ 34 of the gap between them. Example: 120 finds 112 at index
    ''' 8, (120 − 112) ÷ 34 is about 0.235, and the range is 85 − 59 = 26, so the result is 85 +
    ''' 6.1, returned as 91.
    ''' </summary>
    Private Function DeterminePositionOnAlkalinityOrCalciumLine(ByVal iValue As Integer, _
                                                                ByVal GraphTop As Integer, _
                                                                ByVal valPos() As Integer, _
                                                                ByVal yPos() As Integer) As Integer

        Dim iValueLow As Integer
        Dim iValueHigh As Integer
        Dim iCount As Integer
        Dim iRange As Integer
        Dim sngDiff As Single

        ' Readings of 40 and below clamp to the top row and readings above 400 to the bottom row,
        ' so out-of-range tests still draw inside the chart.
        If iValue <= 40 Then Return GraphTop
        If iValue > 400 Then Return GraphTop + 162

        ' Any value above 40 matches at index 10 at the latest, so iValueLow is always set.
        For iCount = 0 To 10
            If valPos(iCount) < iValue Then
                iValueLow = iCount
                Exit For
            End If
        Next

        iValueHigh = iValueLow + 1

        ' For a value above 40 and up to 76 the match is the last entry, so there is no next
        ' entry; the range becomes 0 and the position is y 30.
        If iValueHigh > yPos.GetUpperBound(0) Then iValueHigh = iValueLow

        sngDiff = iValue - valPos(iValueLow)

        sngDiff = sngDiff / 34

        iRange = yPos(iValueLow) - yPos(iValueHigh)

        ' The Single sum is converted to the Integer return value, rounding to the nearest pixel.
        Return yPos(iValueLow) + sngDiff * iRange

    End Function

#End Region

#End Region

End Class
