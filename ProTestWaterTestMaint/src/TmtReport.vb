Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' The treatment report: its header section, the three tables it is bound to and the formula
''' fields FTreatmentReport fills.
''' </summary>
Public Class TmtReport
    Inherits ReportClass

    ''' <summary>
    ''' Created with the report and never replaced, since the property is read-only; callers change
    ''' the format of this one Section, such as whether it is suppressed, rather than assign a new
    ''' one.
    ''' </summary>
    Public ReadOnly Property Section1 As New Section

    Public Sub New()
        ' The report's tables are later looked up and bound by these three names, so a table
        ' renamed in the data must be renamed here too.
        For Each sTable As String In New String() {"TreatmentProgram", "MaintenanceProgram", "TmtRptSettings"}
            Database.Tables.Add(New Table(sTable))
        Next
        ' Every formula field the report shows must be registered here, because a field left out
        ' of this list can't be looked up by name and so can't be filled.
        For Each sFormula As String In New String() {"sReportTitle", "sName", "sAddress1", "sAddress2", "sPoolDetails1", "sPoolDetails2", _
            "sSanitiserEquipment", "sOtherEquipment", "sSanitiserType", "sAcidType", "sTestDetails", _
            "sAppearance", "sSeason", "sMaintenanceProgramTitle", "sStabiliserLabel", "sStabiliserValue", _
            "sStabiliserIdeal", "sTotalAlkalinityLabel", "sTotalAlkalinityValue", "sTotalAlkalinityIdeal", _
            "spHLabel", "spHValue", "spHIdeal", "sSanitiser1Label", "sSanitiser1Value", "sSanitiser1Ideal", _
            "sSanitiser2Label", "sSanitiser2Value", "sSanitiser2Ideal", "sCalciumHardnessLabel", _
            "sCalciumHardnessValue", "sCalciumHardnessIdeal", "sSaltLevelLabel", "sSaltValue", "sSaltIdeal"}
            DataDefinition.FormulaFields.Add(New FormulaFieldDefinition(sFormula))
        Next
    End Sub

End Class
