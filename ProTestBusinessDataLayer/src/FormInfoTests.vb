''' <summary>
''' Runs form-input checks on pool volume and on how the sanitiser chemical pairs with chlorinator
''' equipment. A check that does not pass warns the user with a message box and returns False.
''' Volumes are read in the unit system given to the constructor and converted to metric before they
''' are compared. The equipment check also writes the recommended sanitiser to the pool record
''' through PoolGateway and passes it back by reference, while the chemical check only recommends.
''' </summary>
Public Class FormInfoTests

#Region "INIT"

  ''' <summary>
  ''' Unit system of the volumes passed in; it picks both the metric conversion and the unit label
  ''' shown in the warning.
  ''' </summary>
  Private m_iUnitMeasureType As UnitMeasureType

  ' Construction
  Public Sub New(ByVal iUnitMeasureType As UnitMeasureType)

    m_iUnitMeasureType = iUnitMeasureType

  End Sub

#End Region

#Region "GENERAL TESTS"

  Public Function PoolVolumeAndTypeCheckedOK(ByVal sngVolume As Single, ByVal iPoolType As PoolType) As Boolean

    Dim sngVolumeMetric As Single = PoolVolumeConversion.ConvertedVolumeToMetric(sngVolume, m_iUnitMeasureType)
    Dim sType As String

    ' Only spas are limited: a spa above 10000 in metric terms fails, and any other pool type
    ' passes at any volume. With metric units, 12000 on a Spa warns and returns False, while 8000
    ' returns True.
    If iPoolType = PoolType.Spa And sngVolumeMetric > 10000 Then

      ' The message repeats the volume as entered, so the label follows the user's system: US
      ' gallons, gallons, or litres for any other unit type.
      If m_iUnitMeasureType = UnitMeasureType.USImperial Then
        sType = sType & ChemicalUnitConversion.TypeToFullString(ChemicalUnit.USGallons)
      ElseIf m_iUnitMeasureType = UnitMeasureType.Imperial Then
        sType = sType & ChemicalUnitConversion.TypeToFullString(ChemicalUnit.Gallons)
      Else
        sType = sType & ChemicalUnitConversion.TypeToFullString(ChemicalUnit.Litres)
      End If

      MsgBox("You have entered a volume of " & CStr(sngVolume) & " " & sType & _
                    " which would usually" & ControlChars.Cr & _
                   "be considered too large for a " & LCase(PoolTypeConversion.TypeToString(PoolType.Spa)) & ".", MsgBoxStyle.Exclamation, _
                   PoolTypeConversion.TypeToString(PoolType.Spa) & " Volume Warning")

      Return False

    End If

    Return True

  End Function

#End Region

#Region "SANITISER CHEMICAL TESTS"

  Public Function EquipmentTypeSanitiserCheckedOK(ByVal iEquipmentType As EquipmentType, ByVal iPoolId As Integer, ByRef iCorrectSanitiserType As ProTestBusinessDataLayer.PoolSanitiserType) As Boolean

    ' False here means the record was changed, not that input was rejected. iCorrectSanitiserType
    ' is set only on the two False paths and is left untouched when True is returned.
    If EquipmentTypeConversion.IsItASaltChlorinator(iEquipmentType) Then

      MsgBox("The sanitiser chemical in your record will be changed to '" & PoolSanitiserTypeConversion.TypeToString(PoolSanitiserType.LiquidChlorine) & "' as this" & _
                    ControlChars.Cr & "is the recommended sanitiser for this type of chlorinator.", MsgBoxStyle.Information, "Sanitiser Chemical Changed")

      ' Update the pool
      Dim objPoolGateway As New PoolGateway(True)
      ' The sanitiser is stored as its display string from TypeToString; the gateway is built with
      ' True, so it releases itself after this one call.
      objPoolGateway.UpdateSanitiserForPool(iPoolId, PoolSanitiserTypeConversion.TypeToString(PoolSanitiserType.LiquidChlorine))
      objPoolGateway = Nothing

      ' Return the new correct value
      iCorrectSanitiserType = PoolSanitiserType.LiquidChlorine

      Return False

    ElseIf iEquipmentType = EquipmentType.ChlorinatorNature2 Or iEquipmentType = EquipmentType.ChlorinatorIoniser Or iEquipmentType = EquipmentType.ChlorinatorOzone Then

      MsgBox("The sanitiser chemical in your record will be changed to '" & PoolSanitiserTypeConversion.TypeToString(PoolSanitiserType.NonChlorineOxidiser) & "' as this" & _
                   ControlChars.Cr & "is the recommended sanitiser for this type of chlorinator.", MsgBoxStyle.Information, "Sanitiser Chemical Changed")

      ' Update the pool
      Dim objPoolGateway As New PoolGateway(True)
      objPoolGateway.UpdateSanitiserForPool(iPoolId, PoolSanitiserTypeConversion.TypeToString(PoolSanitiserType.NonChlorineOxidiser))
      objPoolGateway = Nothing

      ' Return the new correct value
      iCorrectSanitiserType = PoolSanitiserType.NonChlorineOxidiser

      Return False

    End If

    Return True

  End Function

  Public Function ChemicalTypeSanitiserCheckedOK(ByVal iPoolId As Integer, ByVal iSanitiserType As PoolSanitiserType) As Boolean

    ' Built with False so it stays open across both queries, then released explicitly.
    Dim objEquipmentGateway As New EquipmentGateway(False)
    Dim bHasSaltChlorinator As Boolean
    Dim bHasNature2OrOzoneChlorinator As Boolean
    Dim sngSaltLevel As Single

    bHasSaltChlorinator = objEquipmentGateway.DoesPoolHaveASaltChlorinator(iPoolId, sngSaltLevel)
    bHasNature2OrOzoneChlorinator = objEquipmentGateway.DoesPoolHaveANature2OrOzoneChlorinator(iPoolId)
    objEquipmentGateway.Dispose()
    objEquipmentGateway = Nothing

    ' Not applies to the whole comparison, since = binds tighter than Not. The salt test comes
    ' first, so a pool with both kinds of equipment gets only the liquid chlorine recommendation.
    If bHasSaltChlorinator And Not iSanitiserType = PoolSanitiserType.LiquidChlorine Then

      MsgBox("It is recommended that you use a liquid chlorine sanitiser with" & ControlChars.Cr & _
             " the Salt Chlorinator equipment you have selected.", MsgBoxStyle.Information, "Sanitiser Chemical Recommendation")

      Return False

    ElseIf bHasNature2OrOzoneChlorinator And Not iSanitiserType = PoolSanitiserType.NonChlorineOxidiser Then

      MsgBox("It is recommended that you use a non-chlorine sanitiser with" & ControlChars.Cr & _
             "the Nature2 or Ozone equipment you have selected.", MsgBoxStyle.Information, "Sanitiser Chemical Recommendation")

      Return False

    End If

    Return True

  End Function

#End Region

End Class ' END CLASS DEFINITION FormInfoTests
