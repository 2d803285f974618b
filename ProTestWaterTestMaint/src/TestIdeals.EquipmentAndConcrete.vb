' Works out which equipment is fitted to the current pool and sets the default water-chemistry
' targets for a concrete or fibreglass surface under a given sanitiser.
' GetFilterAndChlorinatorAndSaltIdeal reads the pool's equipment through the business data layer.
' It returns presence flags, the first filter and salt chlorinator types, that chlorinator's salt
' level, and comma-separated name lists for each category. Each Set...Ideals routine fills the pH,
' sanitiser, alkalinity, calcium, stabiliser and weekly pH dose outputs through ByRef arguments,
' and takes the salt level as input so a salt chlorinator can change the calcium target. The
' routines read the shared fields m_objPool, m_iVolume and m_iUnitMeasureType, so these must be
' set before any call.
Option Explicit On

Partial Public Class TestIdeals

#Region "Get Filter And Chlorinator And Salt Ideals"

  ''' <summary>
  ''' Scans every equipment record on the pool once and runs each through separate
  ''' EquipmentTypeConversion checks, so one record can land in more than one category list. Only
  ''' the first filter and the first salt chlorinator found set iFilterType, iSaltChlorinatorType
  ''' and sngSaltIdeal. When none is found, those outputs keep whatever the caller passed in, so
  ''' read them only when the matching presence flag is True. After the loop each list is joined
  ''' into one string, and its flag is set by whether that list is empty.
  ''' </summary>
  Public Sub GetFilterAndChlorinatorAndSaltIdeal(ByRef bFilterPresent As Boolean, ByRef iFilterType As ProTestBusinessDataLayer.EquipmentType, _
                                                 ByRef bSaltChlorinatorPresent As Boolean, ByRef iSaltChlorinatorType As ProTestBusinessDataLayer.EquipmentType, ByRef sngSaltIdeal As Single, _
                                                 ByRef sChlorinatorsNotpHOrNature2OrOzonePresent As String, ByRef bChlorinatorsNotpHOrNature2OrOzonePresent As Boolean, _
                                                 ByRef spHChlorinatorsPresent As String, ByRef bpHChlorinatorsPresent As Boolean, _
                                                 ByRef sPoolCleanersPresent As String, ByRef bPoolCleanersPresent As Boolean, _
                                                 ByRef sNature2OrIoniserChlorinatorsPresent As String, ByRef bNature2OrIoniserChlorinatorsPresent As Boolean, _
                                                 ByRef sOzoneChlorinatorsPresent As String, ByRef bOzoneChlorinatorsPresent As Boolean, _
                                                 ByRef sOtherEquipmentPresent As String)

    Dim objEquipmentList As ProTestBusinessDataLayer.EquipmentList
    Dim objEquipment As ProTestBusinessDataLayer.Equipment
    ' These flags record that the first match has been taken, so a later filter or salt
    ' chlorinator is only logged and never overwrites the type or salt outputs.
    Dim bGotFilter As Boolean = False
    Dim bGotSaltChlorinator As Boolean = False
    Dim iCount As Integer
    ' Reset for each record. The salt, non-pH, pH, Nature2/ioniser and ozone branches set it, but
    ' the filter and pool-cleaner branches do not, so filters and pool cleaners also end up in the
    ' other-equipment list.
    Dim bOtherEquipment As Boolean
    ' Each ArrayList collects TypeToString text in equipment-list order and keeps duplicates, so
    ' two records of the same type appear twice in the joined string.
    Dim alChlorinatorsNotpHOrNature2OrOzone As New ArrayList
    Dim alpHChlorinators As New ArrayList
    Dim alPoolCleaners As New ArrayList
    Dim alNature2OrIoniserChlorinators As New ArrayList
    Dim alOzoneChlorinators As New ArrayList
    Dim alOtherEquipment As New ArrayList

    ProTestBusinessDataLayer.TraceLog.Write("In GetFilterAndChlorinatorAndSaltIdeal")

    ' Only the two presence flags are cleared here; the other Boolean outputs are assigned after
    ' the loop, and the type and salt outputs are assigned only on a match.
    bFilterPresent = False
    bSaltChlorinatorPresent = False

    ProTestBusinessDataLayer.TraceLog.Write("Getting List Of Equipment For Pool = " & m_objPool.PoolId.ToString)

    'Get all equipment on pool
    With New ProTestBusinessDataLayer.EquipmentGateway(True)
      ' The gateway object lives only for this one query. Count is read straight from the returned
      ' list, so a Nothing result would raise NullReferenceException at the loop.
      objEquipmentList = .GetListOfEquipmentForPoolId(m_objPool.PoolId)
    End With

    ProTestBusinessDataLayer.TraceLog.Write("Got List Of Equipment For Pool")

    'Loop through to find whether or not pool has filter and salt chlorinator
    For iCount = 0 To objEquipmentList.Count - 1
      ' On an empty list the loop body never runs. Both presence flags then stay False, every
      ' category string is empty and every category flag is False.
      objEquipment = objEquipmentList(iCount)

      ProTestBusinessDataLayer.TraceLog.Write("Equipment Loop = " & iCount.ToString)

      ' Must be cleared per record, or a chlorinator seen earlier would keep every later record
      ' out of the other-equipment list.
      bOtherEquipment = False

      'Look for filter
      ProTestBusinessDataLayer.TraceLog.Write("Is It A Filter?")
      If ProTestBusinessDataLayer.EquipmentTypeConversion.IsItAFilter(objEquipment.Type) Then
        ProTestBusinessDataLayer.TraceLog.Write("Yes")

        ' The first filter wins; the order of the list returned by the gateway decides which one
        ' that is.
        If Not bGotFilter Then
          ProTestBusinessDataLayer.TraceLog.Write("Haven't already got filter")
          bFilterPresent = True
          iFilterType = objEquipment.Type
          bGotFilter = True
        Else
          ProTestBusinessDataLayer.TraceLog.Write("Already got filter")
        End If

      End If

      'Look for salt chlorinator
      ProTestBusinessDataLayer.TraceLog.Write("Is It A Salt Chlorinator?")
      If ProTestBusinessDataLayer.EquipmentTypeConversion.IsItASaltChlorinator(objEquipment.Type) Then
        ' Marking a salt chlorinator here keeps it out of the other-equipment list, even if none
        ' of the later chlorinator checks also match it.
        bOtherEquipment = True

        ProTestBusinessDataLayer.TraceLog.Write("Yes")

        If Not bGotSaltChlorinator Then
          ProTestBusinessDataLayer.TraceLog.Write("Haven't already got salt chlorinator")
          bSaltChlorinatorPresent = True
          iSaltChlorinatorType = objEquipment.Type

          ' The salt level of the first salt chlorinator becomes the salt ideal. The Set...Ideals
          ' routines test it with "> 0", so a zero level behaves as if no salt chlorinator were
          ' fitted.
          sngSaltIdeal = objEquipment.SaltLevel

          bGotSaltChlorinator = True
        Else
          ProTestBusinessDataLayer.TraceLog.Write("Already got salt chlorinator")
        End If

      End If

      'Look for chlorinator which is not pH, Nature2 or Ozone
      ProTestBusinessDataLayer.TraceLog.Write("Is It A Chlorinator Not pH?")
      ' This check and the ones below are separate Ifs rather than ElseIf, so a single record can
      ' be added to several lists.
      If ProTestBusinessDataLayer.EquipmentTypeConversion.IsItAChlorinatorNotpH(objEquipment.Type) Then
        ProTestBusinessDataLayer.TraceLog.Write("Yes")
        bOtherEquipment = True
        alChlorinatorsNotpHOrNature2OrOzone.Add(ProTestBusinessDataLayer.EquipmentTypeConversion.TypeToString(objEquipment.Type))
      End If

      'Look for pH chlorinator
      ProTestBusinessDataLayer.TraceLog.Write("Is It A pH Chlorinator?")
      If ProTestBusinessDataLayer.EquipmentTypeConversion.IsItApHChlorinator(objEquipment.Type) Then
        ProTestBusinessDataLayer.TraceLog.Write("Yes")
        bOtherEquipment = True
        alpHChlorinators.Add(ProTestBusinessDataLayer.EquipmentTypeConversion.TypeToString(objEquipment.Type))
      End If

      'Look for pool cleaner
      ProTestBusinessDataLayer.TraceLog.Write("Is It A Pool Cleaner?")
      If ProTestBusinessDataLayer.EquipmentTypeConversion.IsItAPoolCleaner(objEquipment.Type) Then
        ProTestBusinessDataLayer.TraceLog.Write("Yes")
        ' No bOtherEquipment here, so each pool cleaner is also listed in sOtherEquipmentPresent.
        alPoolCleaners.Add(ProTestBusinessDataLayer.EquipmentTypeConversion.TypeToString(objEquipment.Type))
      End If

      'Look for Nature2 chlorinator
      ProTestBusinessDataLayer.TraceLog.Write("Is It A Nature2 or Ioniser Chlorinator?")
      If ProTestBusinessDataLayer.EquipmentTypeConversion.IsItANature2OrIoniserChlorinator(objEquipment.Type) Then
        ProTestBusinessDataLayer.TraceLog.Write("Yes")
        bOtherEquipment = True
        alNature2OrIoniserChlorinators.Add(ProTestBusinessDataLayer.EquipmentTypeConversion.TypeToString(objEquipment.Type))
      End If

      'Look for Ozone chlorinator
      ProTestBusinessDataLayer.TraceLog.Write("Is It An Ozone Chlorinator?")
      If ProTestBusinessDataLayer.EquipmentTypeConversion.IsItAOzoneChlorinator(objEquipment.Type) Then
        ProTestBusinessDataLayer.TraceLog.Write("Yes")
        bOtherEquipment = True
        alOzoneChlorinators.Add(ProTestBusinessDataLayer.EquipmentTypeConversion.TypeToString(objEquipment.Type))
      End If

      'Look for any other equipment which should be noted
      ProTestBusinessDataLayer.TraceLog.Write("Is It Some Other Equipment?")
      ' Anything not flagged by the salt or chlorinator checks reaches this list, including
      ' filters and pool cleaners.
      If Not bOtherEquipment Then
        ProTestBusinessDataLayer.TraceLog.Write("Yes")
        alOtherEquipment.Add(ProTestBusinessDataLayer.EquipmentTypeConversion.TypeToString(objEquipment.Type))
      End If

    Next iCount

    ' Drops the references to the equipment list now that only the local ArrayLists are needed.
    objEquipment = Nothing
    objEquipmentList = Nothing

    ProTestBusinessDataLayer.TraceLog.Write("Out of Equipment Loop")

    'Build up chlorinators which are not pH, Nature2 or Ozone
    sChlorinatorsNotpHOrNature2OrOzonePresent = ""
    ' The flag comes from the list count, not from the joined text.
    If alChlorinatorsNotpHOrNature2OrOzone.Count = 0 Then
      bChlorinatorsNotpHOrNature2OrOzonePresent = False
    Else
      bChlorinatorsNotpHOrNature2OrOzonePresent = True
      For iCount = 0 To alChlorinatorsNotpHOrNature2OrOzone.Count - 1
        ' A separator is added only once the string already holds text, so ["A", "B", "C"] joins
        ' to "A, B, C" with no leading or trailing comma.
        If sChlorinatorsNotpHOrNature2OrOzonePresent <> "" Then
          sChlorinatorsNotpHOrNature2OrOzonePresent = sChlorinatorsNotpHOrNature2OrOzonePresent & ", "
        End If
        sChlorinatorsNotpHOrNature2OrOzonePresent = CStr(sChlorinatorsNotpHOrNature2OrOzonePresent & alChlorinatorsNotpHOrNature2OrOzone.Item(iCount))
      Next iCount
    End If

    ProTestBusinessDataLayer.TraceLog.Write("Written sChlorinatorsNotpHOrNature2OrOzonePresent String")

    'Build up pH chlorinator
    spHChlorinatorsPresent = ""
    ' Same join and flag rule as above, for pH chlorinators: one entry gives that name alone, two
    ' give "X, Y".
    If alpHChlorinators.Count = 0 Then
      bpHChlorinatorsPresent = False
    Else
      bpHChlorinatorsPresent = True
      For iCount = 0 To alpHChlorinators.Count - 1
        If spHChlorinatorsPresent <> "" Then
          spHChlorinatorsPresent = spHChlorinatorsPresent & ", "
        End If
        spHChlorinatorsPresent = CStr(spHChlorinatorsPresent & alpHChlorinators.Item(iCount))
      Next iCount
    End If

    ProTestBusinessDataLayer.TraceLog.Write("Written spHChlorinatorsPresent String")

    'Build up pool cleaners
    sPoolCleanersPresent = ""
    ' Same join for pool cleaners. These names are also in the other-equipment string, because the
    ' loop never marks a pool cleaner as other equipment.
    If alPoolCleaners.Count = 0 Then
      bPoolCleanersPresent = False
    Else
      bPoolCleanersPresent = True
      For iCount = 0 To alPoolCleaners.Count - 1
        If sPoolCleanersPresent <> "" Then
          sPoolCleanersPresent = sPoolCleanersPresent & ", "
        End If
        sPoolCleanersPresent = CStr(sPoolCleanersPresent & alPoolCleaners.Item(iCount))
      Next iCount
    End If

    ProTestBusinessDataLayer.TraceLog.Write("Written sPoolCleanersPresent String")

    'Build up Nature2 or Ioniser chlorinators
    sNature2OrIoniserChlorinatorsPresent = ""
    ' Same join for Nature2 and ioniser chlorinators; the flag is True as soon as one was found.
    If alNature2OrIoniserChlorinators.Count = 0 Then
      bNature2OrIoniserChlorinatorsPresent = False
    Else
      bNature2OrIoniserChlorinatorsPresent = True
      For iCount = 0 To alNature2OrIoniserChlorinators.Count - 1
        If sNature2OrIoniserChlorinatorsPresent <> "" Then
          sNature2OrIoniserChlorinatorsPresent = sNature2OrIoniserChlorinatorsPresent & ", "
        End If
        sNature2OrIoniserChlorinatorsPresent = CStr(sNature2OrIoniserChlorinatorsPresent & alNature2OrIoniserChlorinators.Item(iCount))
      Next iCount
    End If

    ProTestBusinessDataLayer.TraceLog.Write("Written sNature2OrIoniserChlorinatorsPresent String")

    'Build up Ozone chlorinators
    sOzoneChlorinatorsPresent = ""
    ' Same join for ozone chlorinators.
    If alOzoneChlorinators.Count = 0 Then
      bOzoneChlorinatorsPresent = False
    Else
      bOzoneChlorinatorsPresent = True
      For iCount = 0 To alOzoneChlorinators.Count - 1
        If sOzoneChlorinatorsPresent <> "" Then
          sOzoneChlorinatorsPresent = sOzoneChlorinatorsPresent & ", "
        End If
        sOzoneChlorinatorsPresent = CStr(sOzoneChlorinatorsPresent & alOzoneChlorinators.Item(iCount))
      Next iCount
    End If

    ProTestBusinessDataLayer.TraceLog.Write("Written sOzoneChlorinatorsPresent String")

    'Build up other equipment
    sOtherEquipmentPresent = ""
    ' Other equipment has no Boolean output; callers can only test this string, which is empty
    ' when the list is empty.
    For iCount = 0 To alOtherEquipment.Count - 1
      If sOtherEquipmentPresent <> "" Then
        sOtherEquipmentPresent = sOtherEquipmentPresent & ", "
      End If
      sOtherEquipmentPresent = CStr(sOtherEquipmentPresent & alOtherEquipment.Item(iCount))
    Next iCount

    ProTestBusinessDataLayer.TraceLog.Write("Written sOtherEquipmentPresent String")
    
  End Sub

#End Region

#Region "Set Concrete Bromine Idea"

  ''' <summary>
  ''' Concrete bromine targets: pH 7.8, alkalinity 150 and sanitiser 5 for both spa and pool. No
  ''' country group is taken and no weekly acid dose or dose units are produced. Calcium starts at
  ''' 100 for a spa and 200 for a pool; both become 150 when a salt level is present.
  ''' </summary>
  Private Sub SetConcreteBromineIdeals(ByVal sngSaltIdeal As Single, _
                                       ByRef sngpHIdealReturning As Single, _
                                       ByRef sngSanitiserIdealReturning As Single, _
                                       ByRef sngAlkalinityIdealReturning As Single, _
                                       ByRef sngCalciumIdealReturning As Single, _
                                       ByRef sngStabiliserIdealReturning As Single, _
                                       ByRef sngpHDoseWeeklyReturning As Single, _
                                       ByVal bSpa As Boolean)

    'Set up default ideal values for a Concrete Bromine pool
    If bSpa Then
      ' Spa branch: stabiliser stays 0 whether the spa is indoor or outdoor.
      sngpHIdealReturning = 7.8
      sngAlkalinityIdealReturning = 150
      sngCalciumIdealReturning = 100
      sngStabiliserIdealReturning = 0
    Else
      sngpHIdealReturning = 7.8
      sngAlkalinityIdealReturning = 150
      sngCalciumIdealReturning = 200
      sngStabiliserIdealReturning = 0
      ' Only an outdoor pool gets a stabiliser target of 50; an indoor pool keeps 0.
      If Not m_objPool.Indoor Then sngStabiliserIdealReturning = 50
    End If
    ' Set after the spa/pool branch, so the sanitiser target is 5 in both cases.
    sngSanitiserIdealReturning = 5

    'Adjust ideals if salt chlorinator on pool
    If sngSaltIdeal > 0 Then
      ' The override runs after the spa branch, so a salted spa goes up from 100 to 150 and a
      ' salted pool goes down from 200 to 150.
      sngCalciumIdealReturning = 150
    End If

    'Set up default ideal for pH acid
    sngpHDoseWeeklyReturning = 0

  End Sub

#End Region

#Region "Set Concrete Dry Chlorine Ideals"

  ''' <summary>
  ''' Concrete dry chlorine targets. pH is 7.4; alkalinity is 100 for a spa and 120 for a pool;
  ''' calcium is 100 for a spa and 250 for a pool. The sanitiser target depends on the country
  ''' group, and the weekly acid dose scales with pool volume and depends on the acid type.
  ''' </summary>
  Private Sub SetConcreteDryChlorineIdeals(ByVal iCountryGroup As Integer, _
                                           ByVal sngSaltIdeal As Single, _
                                           ByRef sngpHIdealReturning As Single, _
                                           ByRef sngSanitiserIdealReturning As Single, _
                                           ByRef sngAlkalinityIdealReturning As Single, _
                                           ByRef sngCalciumIdealReturning As Single, _
                                           ByRef sngStabiliserIdealReturning As Single, _
                                           ByRef sngpHDoseWeeklyReturning As Single, _
                                           ByRef spHUnitsWeeklyReturning As String, _
                                           ByVal bSpa As Boolean)

    Dim iChemicalUnit As ProTestBusinessDataLayer.ChemicalUnit

    'Set up default ideal values for a Concrete Dry Chlorine pool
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
      If Not m_objPool.Indoor Then sngStabiliserIdealReturning = 50
    End If
    ' There is no Case Else. For any other group value, the sanitiser output keeps the value the
    ' caller passed in.
    Select Case iCountryGroup
      Case ProTestBusinessDataLayer.CountryList.AustraliaCountryGroup
        sngSanitiserIdealReturning = 3
      Case ProTestBusinessDataLayer.CountryList.OtherCountriesGroup
        sngSanitiserIdealReturning = 1.5
    End Select

    'Adjust ideals if salt chlorinator on pool
    If sngSaltIdeal > 0 Then
      ' Applies after the spa branch as well, so a salted spa rises from 100 to 200 while a salted
      ' pool drops from 250 to 200.
      sngCalciumIdealReturning = 200
    End If

    'Set up default ideal for pH acid
    If (m_objPool.AcidType = ProTestBusinessDataLayer.PoolAcidType.DryAcid) Then
      'Calculate dose for acid
      sngpHDoseWeeklyReturning = CSng((m_iVolume / 1000) * 20)
      ' CLng rounds the raw dose to a whole number, then "\ 10" and "* 10" drop the units digit. A
      ' volume of 45000 gives 45 * 20 = 900, which stays 900; 52300 gives 1046, which ends as
      ' 1040. A raw dose below 9.5 ends as 0.
      sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
      'Set unit measure to weeklys testing bottle's smallest amount for unit of measure
      iChemicalUnit = ProTestBusinessDataLayer.ChemicalUnit.Grams
      ' The unit starts as grams and is passed with the Dry flag and the pool's unit-measure type.
      ' The abbreviation is read only after this call, so it shows the unit as it stands once the
      ' conversion has run.
      ProTestBusinessDataLayer.UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iChemicalUnit, ProTestBusinessDataLayer.ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
      spHUnitsWeeklyReturning = ProTestBusinessDataLayer.ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
    Else
      'Calculate dose for acid
      sngpHDoseWeeklyReturning = CSng((m_iVolume / 1000) * 20 * 1.35)
      ' The liquid path multiplies by 1.35 before rounding: volume 45000 gives 45 * 20 * 1.35 =
      ' 1215, which becomes 1210, against 900 on the dry path.
      sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
      'Set unit measure to weeklys testing bottle's smallest amount for unit of measure
      iChemicalUnit = ProTestBusinessDataLayer.ChemicalUnit.Grams
      ' Same conversion as the dry path except for the Liquid flag.
      ProTestBusinessDataLayer.UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iChemicalUnit, ProTestBusinessDataLayer.ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
      spHUnitsWeeklyReturning = ProTestBusinessDataLayer.ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
    End If

  End Sub

#End Region

#Region "Set Concrete StabilisedDry Chlorine Ideals"

  ''' <summary>
  ''' Concrete stabilised dry chlorine. Every target value and every dose step here is identical to
  ''' SetConcreteDryChlorineIdeals. The two are separate copies, so a change made to one is not
  ''' picked up by the other.
  ''' </summary>
  Private Sub SetConcreteStabilisedDryChlorineIdeals(ByVal iCountryGroup As Integer, _
                                                     ByVal sngSaltIdeal As Single, _
                                                     ByRef sngpHIdealReturning As Single, _
                                                     ByRef sngSanitiserIdealReturning As Single, _
                                                     ByRef sngAlkalinityIdealReturning As Single, _
                                                     ByRef sngCalciumIdealReturning As Single, _
                                                     ByRef sngStabiliserIdealReturning As Single, _
                                                     ByRef sngpHDoseWeeklyReturning As Single, _
                                                     ByRef spHUnitsWeeklyReturning As String, _
                                                     ByVal bSpa As Boolean)

    Dim iChemicalUnit As ProTestBusinessDataLayer.ChemicalUnit

    'Set up default ideal values for a Concrete Stabilised Dry Chlorine pool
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
      If Not m_objPool.Indoor Then sngStabiliserIdealReturning = 50
    End If
    ' Same country split as dry chlorine: 3 for the Australia group and 1.5 for other countries.
    ' Any other group value leaves the caller's sanitiser value untouched.
    Select Case iCountryGroup
      Case ProTestBusinessDataLayer.CountryList.AustraliaCountryGroup
        sngSanitiserIdealReturning = 3
      Case ProTestBusinessDataLayer.CountryList.OtherCountriesGroup
        sngSanitiserIdealReturning = 1.5
    End Select

    'Adjust ideals if salt chlorinator on pool
    If sngSaltIdeal > 0 Then
      ' A salted spa rises from 100 to 200, and a salted pool drops from 250 to 200.
      sngCalciumIdealReturning = 200
    End If

    'Set up default ideal for pH acid
    If (m_objPool.AcidType = ProTestBusinessDataLayer.PoolAcidType.DryAcid) Then
      'Calculate dose for acid
      sngpHDoseWeeklyReturning = CSng((m_iVolume / 1000) * 20)
      ' Rounds down to a multiple of 10 after whole-number rounding; for example, 1046 becomes
      ' 1040.
      sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
      'Set unit measure to weeklys testing bottle's smallest amount for unit of measure
      iChemicalUnit = ProTestBusinessDataLayer.ChemicalUnit.Grams
      ProTestBusinessDataLayer.UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iChemicalUnit, ProTestBusinessDataLayer.ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
      spHUnitsWeeklyReturning = ProTestBusinessDataLayer.ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
    Else
      'Calculate dose for acid
      sngpHDoseWeeklyReturning = CSng((m_iVolume / 1000) * 20 * 1.35)
      ' Liquid acid dose, 1.35 times the dry figure before rounding: volume 45000 gives 1215, then
      ' 1210.
      sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
      'Set unit measure to weeklys testing bottle's smallest amount for unit of measure
      iChemicalUnit = ProTestBusinessDataLayer.ChemicalUnit.Grams
      ProTestBusinessDataLayer.UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iChemicalUnit, ProTestBusinessDataLayer.ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
      spHUnitsWeeklyReturning = ProTestBusinessDataLayer.ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
    End If

  End Sub

#End Region

#Region "Set Concrete Ionisation Ideals"

  ''' <summary>
  ''' Concrete ionisation targets. There is no spa parameter, so spa and pool get the same values.
  ''' Sanitiser is fixed at 1, with no country group, and no weekly acid dose or units are produced.
  ''' </summary>
  Private Sub SetConcreteIonisationIdeals(ByVal sngSaltIdeal As Single, _
                                          ByRef sngpHIdealReturning As Single, _
                                          ByRef sngSanitiserIdealReturning As Single, _
                                          ByRef sngAlkalinityIdealReturning As Single, _
                                          ByRef sngCalciumIdealReturning As Single, _
                                          ByRef sngStabiliserIdealReturning As Single, _
                                          ByRef sngpHDoseWeeklyReturning As Single)

    'Set up default ideal values for a Concrete Ionisation pool
    sngpHIdealReturning = 7.4
    sngSanitiserIdealReturning = 1
    sngAlkalinityIdealReturning = 120
    sngCalciumIdealReturning = 250
    ' Calcium is 250, or 200 when a salt level is present.
    If sngSaltIdeal > 0 Then sngCalciumIdealReturning = 200
    sngStabiliserIdealReturning = 0
    ' Stabiliser is 50 for an outdoor pool and 0 indoors.
    If Not m_objPool.Indoor Then
      sngStabiliserIdealReturning = 50
    End If

    'Set up default ideal for pH acid
    sngpHDoseWeeklyReturning = 0

  End Sub

#End Region

#Region "Set Concrete Liquid Chlorine Ideals"

  ''' <summary>
  ''' Concrete liquid chlorine. The targets, country split, salt override and acid dosing match the
  ''' dry chlorine routine value for value, so changes must be made to each copy.
  ''' </summary>
  Private Sub SetConcreteLiquidChlorineIdeals(ByVal iCountryGroup As Integer, _
                                              ByVal sngSaltIdeal As Single, _
                                              ByRef sngpHIdealReturning As Single, _
                                              ByRef sngSanitiserIdealReturning As Single, _
                                              ByRef sngAlkalinityIdealReturning As Single, _
                                              ByRef sngCalciumIdealReturning As Single, _
                                              ByRef sngStabiliserIdealReturning As Single, _
                                              ByRef sngpHDoseWeeklyReturning As Single, _
                                              ByRef spHUnitsWeeklyReturning As String, _
                                              ByVal bSpa As Boolean)

    Dim iChemicalUnit As ProTestBusinessDataLayer.ChemicalUnit

    'Set up default ideal values for a Concrete Liquid Chlorine pool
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
      If Not m_objPool.Indoor Then sngStabiliserIdealReturning = 50
    End If
    ' There is no Case Else; for an unlisted group the sanitiser output is not assigned and keeps
    ' the caller's value.
    Select Case iCountryGroup
      Case ProTestBusinessDataLayer.CountryList.AustraliaCountryGroup
        sngSanitiserIdealReturning = 3
      Case ProTestBusinessDataLayer.CountryList.OtherCountriesGroup
        sngSanitiserIdealReturning = 1.5
    End Select

    'Adjust ideals if salt chlorinator on pool
    If sngSaltIdeal > 0 Then
      ' The salt override sets calcium to 200 in both branches, raising a spa's 100 and lowering a
      ' pool's 250.
      sngCalciumIdealReturning = 200
    End If

    'Set up default ideal for pH acid
    If (m_objPool.AcidType = ProTestBusinessDataLayer.PoolAcidType.DryAcid) Then
      'Calculate dose for acid
      sngpHDoseWeeklyReturning = CSng((m_iVolume / 1000) * 20)
      ' Whole-number rounding, then rounding down to tens: 900 stays 900, and 1046 becomes 1040.
      sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
      'Set unit measure to weeklys testing bottle's smallest amount for unit of measure
      iChemicalUnit = ProTestBusinessDataLayer.ChemicalUnit.Grams
      ProTestBusinessDataLayer.UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iChemicalUnit, ProTestBusinessDataLayer.ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
      spHUnitsWeeklyReturning = ProTestBusinessDataLayer.ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
    Else
      'Calculate dose for acid
      sngpHDoseWeeklyReturning = CSng((m_iVolume / 1000) * 20 * 1.35)
      ' The liquid factor of 1.35 applies before rounding: a raw 1215 becomes 1210.
      sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
      'Set unit measure to weeklys testing bottle's smallest amount for unit of measure
      iChemicalUnit = ProTestBusinessDataLayer.ChemicalUnit.Grams
      ProTestBusinessDataLayer.UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iChemicalUnit, ProTestBusinessDataLayer.ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
      spHUnitsWeeklyReturning = ProTestBusinessDataLayer.ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
    End If

  End Sub

#End Region

#Region "Set Concrete Non-ChlorineOxidiser Ideals"

  ''' <summary>
  ''' Concrete non-chlorine oxidiser. It takes the same pH, alkalinity, calcium, stabiliser and
  ''' acid-dose rules as the chlorine routines, but the sanitiser target is 0 and no country group
  ''' is taken.
  ''' </summary>
  Private Sub SetConcreteNonChlorineOxidiserIdeals(ByVal sngSaltIdeal As Single, _
                                                   ByRef sngpHIdealReturning As Single, _
                                                   ByRef sngSanitiserIdealReturning As Single, _
                                                   ByRef sngAlkalinityIdealReturning As Single, _
                                                   ByRef sngCalciumIdealReturning As Single, _
                                                   ByRef sngStabiliserIdealReturning As Single, _
                                                   ByRef sngpHDoseWeeklyReturning As Single, _
                                                   ByRef spHUnitsWeeklyReturning As String, _
                                                   ByVal bSpa As Boolean)

    Dim iChemicalUnit As ProTestBusinessDataLayer.ChemicalUnit

    'Set up default ideal values for a Concrete non-chlorine oxidiser pool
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
      If Not m_objPool.Indoor Then sngStabiliserIdealReturning = 50
    End If
    ' Fixed at 0 for both spa and pool.
    sngSanitiserIdealReturning = 0

    'Adjust ideals if salt chlorinator on pool
    If sngSaltIdeal > 0 Then
      ' A salted spa rises from 100 to 200, and a salted pool drops from 250 to 200.
      sngCalciumIdealReturning = 200
    End If

    'Set up default ideal for pH acid
    If (m_objPool.AcidType = ProTestBusinessDataLayer.PoolAcidType.DryAcid) Then
      'Calculate dose for acid
      sngpHDoseWeeklyReturning = CSng((m_iVolume / 1000) * 20)
      ' Dry acid dose rounded down to tens: volume 52300 gives 1046, then 1040.
      sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
      'Set unit measure to weeklys testing bottle's smallest amount for unit of measure
      iChemicalUnit = ProTestBusinessDataLayer.ChemicalUnit.Grams
      ProTestBusinessDataLayer.UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iChemicalUnit, ProTestBusinessDataLayer.ChemicalLiquidOrDry.Dry, m_iUnitMeasureType, True)
      spHUnitsWeeklyReturning = ProTestBusinessDataLayer.ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
    Else
      'Calculate dose for acid
      sngpHDoseWeeklyReturning = CSng((m_iVolume / 1000) * 20 * 1.35)
      ' Liquid acid dose with the 1.35 factor: volume 45000 gives 1215, then 1210.
      sngpHDoseWeeklyReturning = CSng((CLng(sngpHDoseWeeklyReturning) \ 10) * 10)
      'Set unit measure to weeklys testing bottle's smallest amount for unit of measure
      iChemicalUnit = ProTestBusinessDataLayer.ChemicalUnit.Grams
      ProTestBusinessDataLayer.UnitMeasureTypeConversion.DoseConversionFromSmallestMetricMeasure(sngpHDoseWeeklyReturning, iChemicalUnit, ProTestBusinessDataLayer.ChemicalLiquidOrDry.Liquid, m_iUnitMeasureType, True)
      spHUnitsWeeklyReturning = ProTestBusinessDataLayer.ChemicalUnitConversion.TypeToAbbrevString(iChemicalUnit)
    End If

  End Sub

#End Region

#Region "Set Concrete Lithium Ideals"

  ''' <summary>
  ''' Concrete lithium targets. There is no spa parameter, so spa and pool get the same values.
  ''' Sanitiser is fixed at 2, no weekly acid dose or units are produced, and the stabiliser target
  ''' is 0 whether the pool is indoor or outdoor.
  ''' </summary>
  Private Sub SetConcreteLithiumIdeals(ByVal sngSaltIdeal As Single, _
                                       ByRef sngpHIdealReturning As Single, _
                                       ByRef sngSanitiserIdealReturning As Single, _
                                       ByRef sngAlkalinityIdealReturning As Single, _
                                       ByRef sngCalciumIdealReturning As Single, _
                                       ByRef sngStabiliserIdealReturning As Single, _
                                       ByRef sngpHDoseWeeklyReturning As Single)

    'Set up default ideal values for a Concrete Lithium pool
    sngpHIdealReturning = 7.4
    sngSanitiserIdealReturning = 2
    sngAlkalinityIdealReturning = 120
    sngCalciumIdealReturning = 250
    ' Calcium is 250, or 200 when a salt level is present.
    If sngSaltIdeal > 0 Then sngCalciumIdealReturning = 200
    sngStabiliserIdealReturning = 0
    'This is so dosing for isolated stabiliser will be completed
    If Not m_objPool.Indoor Then
      sngStabiliserIdealReturning = 0
    End If

    'Set up default ideal for pH acid
    sngpHDoseWeeklyReturning = 0

  End Sub

#End Region

#Region "Set Concrete Ozone Ideals"

  ''' <summary>
  ''' Concrete ozone targets. pH is 7.4; alkalinity is 100 for a spa and 120 for a pool; calcium is
  ''' 100 for a spa and 250 for a pool. Sanitiser is 1, and there is no weekly acid dose.
  ''' </summary>
  Private Sub SetConcreteOzoneIdeals(ByVal sngSaltIdeal As Single, _
                                     ByRef sngpHIdealReturning As Single, _
                                     ByRef sngSanitiserIdealReturning As Single, _
                                     ByRef sngAlkalinityIdealReturning As Single, _
                                     ByRef sngCalciumIdealReturning As Single, _
                                     ByRef sngStabiliserIdealReturning As Single, _
                                     ByRef sngpHDoseWeeklyReturning As Single, _
                                     ByVal bSpa As Boolean)

    'Set up default ideal values for a Concrete Ozone pool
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
      ' The outdoor assignment writes the same 0 as the default, so the ozone stabiliser target is
      ' 0 in every case.
      If Not m_objPool.Indoor Then sngStabiliserIdealReturning = 0
    End If
    ' Set after the branch, so spa and pool share the sanitiser target of 1.
    sngSanitiserIdealReturning = 1

    'Adjust ideals if salt chlorinator on pool
    If sngSaltIdeal > 0 Then
      ' A salted spa rises from 100 to 200, and a salted pool drops from 250 to 200.
      sngCalciumIdealReturning = 200
    End If

    'Set up default ideal for pH acid
    sngpHDoseWeeklyReturning = 0

  End Sub

#End Region

#Region "Set Concrete Peroxide Ideals"

  ''' <summary>
  ''' Concrete peroxide targets. There is no spa parameter, so spa and pool get the same values: pH
  ''' 7.4, sanitiser 1, alkalinity 120 and no weekly acid dose.
  ''' </summary>
  Private Sub SetConcretePeroxideIdeals(ByVal sngSaltIdeal As Single, _
                                        ByRef sngpHIdealReturning As Single, _
                                        ByRef sngSanitiserIdealReturning As Single, _
                                        ByRef sngAlkalinityIdealReturning As Single, _
                                        ByRef sngCalciumIdealReturning As Single, _
                                        ByRef sngStabiliserIdealReturning As Single, _
                                        ByRef sngpHDoseWeeklyReturning As Single)

    'Set up default ideal values for a Concrete Peroxide pool
    sngpHIdealReturning = 7.4
    sngSanitiserIdealReturning = 1
    sngAlkalinityIdealReturning = 120
    sngCalciumIdealReturning = 250
    'Adjust ideals if salt chlorinator on pool
    If sngSaltIdeal > 0 Then
      ' Calcium is 250, or 200 when a salt level is present.
      sngCalciumIdealReturning = 200
    End If
    sngStabiliserIdealReturning = 0
    ' The outdoor assignment matches the default, so the peroxide stabiliser target is 0 indoors
    ' and outdoors.
    If Not m_objPool.Indoor Then
      sngStabiliserIdealReturning = 0
    End If

    'Set up default ideal for pH acid
    sngpHDoseWeeklyReturning = 0

  End Sub

#End Region

#Region "Set Concrete Nature2 Ideal"

  ''' <summary>
  ''' Concrete Nature2 targets. These match the ozone routine except that an outdoor pool gets a
  ''' stabiliser target of 50.
  ''' </summary>
  Private Sub SetConcreteNature2Ideals(ByVal sngSaltIdeal As Single, _
                                       ByRef sngpHIdealReturning As Single, _
                                       ByRef sngSanitiserIdealReturning As Single, _
                                       ByRef sngAlkalinityIdealReturning As Single, _
                                       ByRef sngCalciumIdealReturning As Single, _
                                       ByRef sngStabiliserIdealReturning As Single, _
                                       ByRef sngpHDoseWeeklyReturning As Single, _
                                       ByVal bSpa As Boolean)

    'Set up default ideal values for a Concrete Nature2 pool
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
      ' Only an outdoor pool gets 50; an indoor pool and every spa get 0.
      If Not m_objPool.Indoor Then sngStabiliserIdealReturning = 50
    End If
    sngSanitiserIdealReturning = 1

    'Adjust ideals if salt chlorinator on pool
    If sngSaltIdeal > 0 Then
      ' A salted spa rises from 100 to 200, and a salted pool drops from 250 to 200.
      sngCalciumIdealReturning = 200
    End If

    'Set up default ideal for pH acid
    sngpHDoseWeeklyReturning = 0

  End Sub

#End Region

#Region "Set FibreGlass Bromine Ideals"

  ''' <summary>
  ''' Fibreglass bromine targets. A spa gets pH 7.8 and alkalinity 150; a pool gets the lower pH 7
  ''' and alkalinity 90. Sanitiser is 5 in both cases, and there is no weekly acid dose.
  ''' </summary>
  Private Sub SetFibreGlassBromineIdeals(ByVal sngSaltIdeal As Single, _
                                         ByRef sngpHIdealReturning As Single, _
                                         ByRef sngSanitiserIdealReturning As Single, _
                                         ByRef sngAlkalinityIdealReturning As Single, _
                                         ByRef sngCalciumIdealReturning As Single, _
                                         ByRef sngStabiliserIdealReturning As Single, _
                                         ByRef sngpHDoseWeeklyReturning As Single, _
                                         ByVal bSpa As Boolean)

    'Set up default ideal values for a FibreGlass Bromine pool
    If bSpa Then
      sngpHIdealReturning = 7.8
      sngAlkalinityIdealReturning = 150
      sngCalciumIdealReturning = 100
      sngStabiliserIdealReturning = 0
    Else
      ' The pool branch differs from the spa branch in pH and alkalinity only; calcium is 100 in
      ' both.
      sngpHIdealReturning = 7
      sngAlkalinityIdealReturning = 90
      sngCalciumIdealReturning = 100
      sngStabiliserIdealReturning = 0
      If Not m_objPool.Indoor Then sngStabiliserIdealReturning = 50
    End If
    sngSanitiserIdealReturning = 5

    'Adjust ideals if salt chlorinator on pool
    If sngSaltIdeal > 0 Then
      ' The salt override writes the same 100 that both branches already set, so the fibreglass
      ' bromine calcium target is 100 with or without salt.
      sngCalciumIdealReturning = 100
    End If

    'Set up default ideal for pH acid
    sngpHDoseWeeklyReturning = 0

  End Sub

#End Region

End Class
