' Loads, shows and checks one pool water test in a dialog, then offers the entered readings to the
' caller through read-only properties. LoadWaterTestData needs the pool id and unit measure type
' fields set first. It fetches the client's country and the pool, asks TestIdeals for the ideal
' readings, and writes each ideal to a label, an input and a track bar. It then copies an existing
' WaterTest into the inputs or sets defaults for a new test. The Load handler fills the salt list
' and runs RefreshTestType before it clears m_bLoading. btnOK_Click checks the readings in a fixed
' order and sets Response to Ok and closes only when every check passes; the caller reads the
' properties after that.
Imports ProTestBusinessDataLayer

Partial Public Class FWaterTestDetails
    Inherits System.Windows.Forms.Form

#Region " SHARED PROPERTIES "
    ''' <summary>
    ''' Holds Ok only after btnOK_Click passes every check, Cancel after the cancel button, and No
    ''' after an OK press that failed a check; before any button is pressed it holds the field's
    ''' current value.
    ''' </summary>
    Public ReadOnly Property Response() As MsgBoxResult
        Get
            Response = m_mbrResponse
        End Get
    End Property
    Public ReadOnly Property TestDate() As String
        Get
            ' The picker's DateTime is converted to a String by Visual Basic's implicit
            ' conversion, so the text follows the current culture's date and time format rather
            ' than a fixed layout.
            TestDate = dtTestDate.Value
        End Get
    End Property
    Public ReadOnly Property TestType() As WaterTestType
        Get
            ' Maps the combo's visible text back to the enum by exact, case-sensitive string
            ' match. Any other text, including an empty combo, matches no Case and the property
            ' returns the enum's default value. These four strings must stay identical to the ones
            ' LoadWaterTestData writes into the combo.
            Select Case Me.cmbTestType.Text
                Case "AquaChek SILVER Test Strips"
                    Return WaterTestType.SilverTest
                Case "AquaChek YELLOW Test Strips"
                    Return WaterTestType.YellowTest
                Case "AquaChek RED Test Strips"
                    Return WaterTestType.RedTest
                Case "Liquid Test Kit"
                    Return WaterTestType.BlackTest
            End Select
        End Get
    End Property
    Public ReadOnly Property WaterAppearance() As TestWaterAppearance
        Get
            ' Parsing is left to TestWaterAppearanceConversion, whose GetList supplies the items
            ' loaded into this combo, so the text shown here always comes from the same conversion
            ' class.
            Return TestWaterAppearanceConversion.StringToType(Me.cmbWaterAppearance.Text)
        End Get
    End Property
    Public ReadOnly Property pH() As String
        Get
            ' The reading properties return each input's Text, not its numeric Value, so the
            ' caller gets what is displayed and must do its own numeric conversion.
            pH = Me.txtpH.Text
        End Get
    End Property
    Public ReadOnly Property Sanitiser1() As String
        Get
            Sanitiser1 = Me.txtSanitiser1.Text
        End Get
    End Property
    Public ReadOnly Property Sanitiser2() As String
        Get
            Sanitiser2 = Me.txtSanitiser2.Text
        End Get
    End Property
    Public ReadOnly Property Stabiliser() As String
        Get
            Stabiliser = Me.txtStabiliser.Text
        End Get
    End Property
    Public ReadOnly Property TotalAlkalinity() As String
        Get
            TotalAlkalinity = Me.txtTotalAlkalinity.Text
        End Get
    End Property
    Public ReadOnly Property CalciumHardness() As String
        Get
            CalciumHardness = Me.txtCalciumHardness.Text
        End Get
    End Property
    Public ReadOnly Property SaltLevel() As String
        Get
            SaltLevel = Me.txtSaltLevel.Text
        End Get
    End Property
    Public ReadOnly Property Notes() As String
        Get
            Notes = Me.txtNotes.Text
        End Get
    End Property
#End Region

#Region "FORM AND CONTROL EVENT CODE"

    ''' <summary>
    ''' Fills the salt reading list and applies the current test type, and only then clears
    ''' m_bLoading, so any code that checks the flag still sees the form as loading while
    ''' RefreshTestType runs.
    ''' </summary>
    Private Sub FWaterTestDetails_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Setup Tracking
        Dim intSaltLevel As Integer
        ' The list is "0" followed by 0.2 to 8 in steps of 0.2: the loop runs 40 times, e.g. 2 /
        ' 10 gives 0.2 and 80 / 10 gives 8, so there are 41 items. The division yields a Double,
        ' and CStr formats it with the current culture's decimal separator.
        Me.cmbSaltReading.Items.Add("0")
        For intSaltLevel = 2 To 80 Step 2
            Me.cmbSaltReading.Items.Add(CStr(intSaltLevel / 10))
        Next
        Call RefreshTestType()

        m_bLoading = False

        'Set the focus on test type so pressing the up and down arrows changes this.
        Me.ActiveControl = Me.cmbTestType

    End Sub
    ''' <summary>
    ''' Pass an existing WaterTest to edit it, or leave it out to start a new test. Ideals are
    ''' written first, so in edit mode the stored readings then replace the ideal values in the
    ''' inputs while the ideal labels stay as set.
    ''' </summary>
    Public Sub LoadWaterTestData(Optional ByVal objWaterTest As WaterTest = Nothing)

        Dim lstWaterAppearance As ArrayList
        Dim iIndex As Integer
        Dim bChlorinatorsNotpHOrNature2OrOzonePresent As Boolean
        Dim bpHChlorinatorsPresent As Boolean
        Dim bPoolCleanersPresent As Boolean
        Dim bNature2OrIoniserChlorinatorsPresent As Boolean
        Dim bOzoneChlorinatorsPresent As Boolean
        Dim eSaltChlorinatorType As EquipmentType
        Dim bSaltChlorinatorPresent As Boolean
        Dim eFilterType As EquipmentType
        Dim spHChlorinatorsPresent As String
        Dim sChlorinatorsNotpHOrNature2OrOzonePresent As String
        Dim bFilterPresent As Boolean
        Dim objClientGateway As ClientGateway
        Dim objClientDetails As ClientList
        Dim objPoolDetails As Pool
        Dim objPoolGateway As PoolGateway
        Dim objTestIdeals As TestIdeals
        Dim sPoolCleanersPresent As String
        Dim sNature2OrIoniserChlorinatorsPresent As String
        Dim sngAlkalinityIdeal As Single
        Dim sngCalciumIdeal As Single
        Dim sngpHDoseWeekly As Single
        Dim spHUnitsWeekly As String
        Dim sngpHIdeal As Single
        Dim sngSaltIdeal As Single
        Dim sOzoneChlorinatorsPresent As String
        Dim sOtherEquipmentPresent As String
        Dim sngSanitiserIdeal As Single
        Dim sngStabiliserIdeal As Single
        Dim strCountry As String
        Dim bSpa As Boolean


        'Stop processing events in the estimated tracking value change events
        'Otherwise we get unexpected results
        m_bCancelWaterAppearanceSelectedIndexChanged = True

        'Setup the Water Appearance combo list
        TraceLog.Write("About To Get Water Appearance List")
        ' Appearances are added in the order GetList returns them; btnOK_Click treats a
        ' SelectedIndex of -1 as no appearance chosen.
        lstWaterAppearance = TestWaterAppearanceConversion.GetList()
        TraceLog.Write("About To Populate Water Appearance Combo")
        For iIndex = 0 To lstWaterAppearance.Count - 1
            Me.cmbWaterAppearance.Items.Add(lstWaterAppearance(iIndex))
        Next

        'Getting the country the client is in so we can tell the water test details conrol
        'whether to convert unit measure type from what ever it is (stored in DB as SI) to imperial
        'if the user has a country code of USA
        TraceLog.Write("About To Get Client Details From Client Gateway")
        ' The country comes from the first client the gateway returns and is passed to GetIdeals
        ' below.
        objClientGateway = New ClientGateway(True)
        objClientDetails = objClientGateway.GetListOfClients()
        objClientGateway = Nothing
        TraceLog.Write("Got List Of Clients From ClientGateway")
        strCountry = objClientDetails.Item(0).Country
        objClientDetails = Nothing
        TraceLog.Write("Client Country=" & strCountry)

        objPoolGateway = New PoolGateway(True)
        ' m_iPoolId must be set before this method runs, because this pool's type, sanitiser and
        ' equipment drive every ideal shown below.
        objPoolDetails = objPoolGateway.GetPoolFromId(m_iPoolId)
        objPoolGateway = Nothing
        TraceLog.Write("Got Pool Info From PoolGateway")

        ' m_iUnitMeasureType is passed to TestIdeals along with the pool, so it must also be set
        ' before this method is called.
        objTestIdeals = New TestIdeals(objPoolDetails, m_iUnitMeasureType)
        TraceLog.Write("After Initialising Test Ideals")

        ' GetIdeals gets only this flag, not the pool object, to tell a spa from a pool.
        If objPoolDetails.Type = PoolType.SPA Then
            bSpa = True
        Else
            bSpa = False
        End If
        TraceLog.Write("Is It a Spa? " & bSpa.ToString)

        ' Non-chlorine sanitisers reuse the free chlorine row. Bromine, lithium and peroxide
        ' relabel it with the sanitiser's name and hide the total chlorine row. A non-chlorine
        ' oxidiser hides both rows, and the chlorine types keep the designed layout. btnOK_Click
        ' decides which readings to check by Enabled, not Visible.
        Select Case objPoolDetails.SanitiserType
            Case PoolSanitiserType.Bromine, PoolSanitiserType.Lithium, PoolSanitiserType.Peroxide
                TraceLog.Write("Setup For PoolSanitiserType of Bromine, Lithium or Peroxide")
                Me.lblFreeChlorine.Text = PoolSanitiserTypeConversion.TypeToString(objPoolDetails.SanitiserType)
                Me.lblTotalChlorine.Visible = False
                Me.txtSanitiser2.Visible = False
                Me.lblTotalChlorineIdeal.Visible = False
            Case PoolSanitiserType.NonChlorineOxidiser
                TraceLog.Write("Setup For PoolSanitiserType of NonChlorineOxidiser")
                Me.lblFreeChlorine.Visible = False
                Me.txtSanitiser1.Visible = False
                Me.lblFreeChlorineIdeal.Visible = False
                Me.lblTotalChlorine.Visible = False
                Me.txtSanitiser2.Visible = False
                Me.lblTotalChlorineIdeal.Visible = False
            Case PoolSanitiserType.DryChlorine, PoolSanitiserType.StabilisedDryChlorine, PoolSanitiserType.LiquidChlorine
                TraceLog.Write("Setup For PoolSanitiserType of DryChlorine, StabilisedDryChlorine or LiquidChlorine")
        End Select
        TraceLog.Write("Finished Setup For PoolSanitiserType")

        'Get the Test Ideals (Sanitiser Levels)
        objTestIdeals.GetFilterAndChlorinatorAndSaltIdeal(bFilterPresent, _
                                                          eFilterType, _
                                                          bSaltChlorinatorPresent, _
                                                          eSaltChlorinatorType, _
                                                          sngSaltIdeal, _
                                                          sChlorinatorsNotpHOrNature2OrOzonePresent, _
                                                          bChlorinatorsNotpHOrNature2OrOzonePresent, _
                                                          spHChlorinatorsPresent, _
                                                          bpHChlorinatorsPresent, _
                                                          sPoolCleanersPresent, _
                                                          bPoolCleanersPresent, _
                                                          sNature2OrIoniserChlorinatorsPresent, _
                                                          bNature2OrIoniserChlorinatorsPresent, _
                                                          sOzoneChlorinatorsPresent, _
                                                          bOzoneChlorinatorsPresent, _
                                                          sOtherEquipmentPresent)

        'Get all current Enterprise values
        TraceLog.Write("Getting Test Ideals")
        ' This runs after GetFilterAndChlorinatorAndSaltIdeal, and sngSaltIdeal is passed to both calls.
        ' Keep the order.
        objTestIdeals.GetIdeals(strCountry, sngSaltIdeal, sngpHIdeal, sngSanitiserIdeal, sngAlkalinityIdeal, sngCalciumIdeal, sngStabiliserIdeal, sngpHDoseWeekly, spHUnitsWeekly, bSpa)

        'Shut down TestIdeals object as we're now done with it
        objTestIdeals = Nothing

        'Write Ideal Enterprise data to the screen
        TraceLog.Write("Got Ideals - Writing Them To Window")
        ' Each ideal is written three ways: as label text with its unit, as the input's Decimal
        ' value, and as a scaled track bar position.
        lblTotalAlkalinityIdeal.Text = sngAlkalinityIdeal.ToString & " ppm"
        txtTotalAlkalinity.Value = CDec(sngAlkalinityIdeal)
        ' CInt rounds to the nearest whole number, with halves going to the even one; for example
        ' an ideal of 120 ppm gives 120 / 24 = 5.
        Me.TrackAlkalinity.Value = CInt(sngAlkalinityIdeal / 24) 'Set track bar valve to 0-240 range
        lblCalciumHardnessIdeal.Text = sngCalciumIdeal.ToString & " ppm"
        txtCalciumHardness.Value = CDec(sngCalciumIdeal)
        ' For example an ideal of 250 ppm gives 250 / 50 = 5.
        Me.TrackCalcium.Value = CInt(sngCalciumIdeal / 50) 'Set track bar valve to 0-48 range
        lblpHIdeal.Text = sngpHIdeal.ToString
        txtpH.Value = CDec(sngpHIdeal)
        ' For example a pH ideal of 7.4 gives 7.4 / 1.85 = 4.
        Me.TrackPH.Value = CInt(sngpHIdeal / 1.85) 'Set Track Bar Value To 0-11 Range
        lblFreeChlorineIdeal.Text = sngSanitiserIdeal.ToString & " ppm"
        txtSanitiser1.Value = CDec(sngSanitiserIdeal)
        ' The position is the ideal doubled, so 1.5 ppm gives 3. Total chlorine below uses the
        ' same ideal and the same scale, so both rows start equal.
        Me.TrackFreeChlorine.Value = CInt(sngSanitiserIdeal * 2) 'Set track bar valve to 0-24 range
        lblTotalChlorineIdeal.Text = sngSanitiserIdeal.ToString & " ppm"
        txtSanitiser2.Value = CDec(sngSanitiserIdeal)
        Me.TrackTotalChlorine.Value = CInt(sngSanitiserIdeal * 2) 'Set track bar valve to 0-24 range
        lblStabiliserIdeal.Text = sngStabiliserIdeal.ToString & " ppm"
        txtStabiliser.Value = CDec(sngStabiliserIdeal)
        ' For example an ideal of 40 ppm gives 40 / 10 = 4.
        Me.TrackStabiliser.Value = CInt(sngStabiliserIdeal / 10) 'Set track bar valve to 0-22 range
        ' The salt ideal is shown as a percentage.
        lblSaltIdeal.Text = sngSaltIdeal.ToString & " %"
        txtSaltLevel.Value = CDec(sngSaltIdeal)
        ' Salt sets no track bar here; UpdateSaltGraph is called after the salt input is set, so
        ' it runs with the ideal salt level already in place.
        Call UpdateSaltGraph()

        'Shutdown all objects
        TraceLog.Write("Cleaning Up TestIdeal and Pool Objects")
        objTestIdeals = Nothing
        objPoolDetails = Nothing

        'If an object was passed in we want to load all the water info
        'for the edited object so they can view their changes on the screne
        TraceLog.Write("Was A Water Test Object Passed In?")
        ' Edit path: the stored readings overwrite the ideals in the inputs, the test type is
        ' selected, and then the tracking is redrawn from the loaded values.
        If Not objWaterTest Is Nothing Then
            'Adding an edit to a water test
            TraceLog.Write("A Water Test Object Was Passed In")
            Me.Text = "Edit Water Test"

            'Write out water test data to the screen
            TraceLog.Write("Write Out Details From Existing Water To Window")
            With objWaterTest
                TraceLog.Write("  Test Date")
                Me.dtTestDate.Value = .TestDate

                TraceLog.Write("  Water Appearance")
                ' The stored enum goes through TypeToString, the reverse of the StringToType call
                ' in the WaterAppearance property.
                Me.cmbWaterAppearance.Text = TestWaterAppearanceConversion.TypeToString(.WaterAppearance)

                TraceLog.Write("  pH")
                ' Each stored reading is converted with CDec so it can be assigned to the input's
                ' Decimal Value.
                Me.txtpH.Value = CDec(.pH)

                TraceLog.Write("  Sanitiser1")
                Me.txtSanitiser1.Value = CDec(.Sanitiser1)

                TraceLog.Write("  Sanitiser2")
                Me.txtSanitiser2.Value = CDec(.Sanitiser2)

                TraceLog.Write("  Stabiliser")
                Me.txtStabiliser.Value = CDec(.Stabiliser)

                TraceLog.Write("  Total Alkalinity")
                Me.txtTotalAlkalinity.Value = CDec(.TotalAlkalinity)

                TraceLog.Write("  Calcium Hardness")
                Me.txtCalciumHardness.Value = CDec(.CalciumHardness)

                TraceLog.Write("  Salt Level")
                Me.txtSaltLevel.Value = CDec(.SaltLevel)

                TraceLog.Write("  Notes")
                Me.txtNotes.Text = .Notes

                'This triggers an update of the US imperial alkalinity value on the screen
                Select Case .TestType
                    ' Index and text are set together. The positions used are 1 for silver, 2 for
                    ' yellow, 3 for red and 4 for the liquid kit, and each text matches what the
                    ' TestType property parses back. A TestType outside these four leaves the
                    ' combo as it was.
                    Case WaterTestType.BlackTest
                        Me.cmbTestType.SelectedIndex = 4
                        Me.cmbTestType.Text = "Liquid Test Kit"
                    Case WaterTestType.RedTest
                        Me.cmbTestType.SelectedIndex = 3
                        Me.cmbTestType.Text = "AquaChek RED Test Strips"
                    Case WaterTestType.SilverTest
                        Me.cmbTestType.SelectedIndex = 1
                        Me.cmbTestType.Text = "AquaChek SILVER Test Strips"
                    Case WaterTestType.YellowTest
                        Me.cmbTestType.SelectedIndex = 2
                        Me.cmbTestType.Text = "AquaChek YELLOW Test Strips"
                End Select
                ' RefreshTestType runs after the selection whether or not any Case matched.
                Call RefreshTestType()
            End With

            'Redraw tracking
            TraceLog.Write("Do txtSanitiser2_ValueChanged")
            ' The ValueChanged handlers are called directly, with this form as sender, because
            ' assigning a Value equal to the current one raises no event; this way every tracking
            ' display reflects the loaded readings.
            Call txtSanitiser2_ValueChanged(Me, New System.EventArgs)
            TraceLog.Write("Do txtStabiliser_ValueChanged")
            Call txtStabiliser_ValueChanged(Me, New System.EventArgs)
            TraceLog.Write("Do txtCalciumHardness_ValueChanged")
            Call txtCalciumHardness_ValueChanged(Me, New System.EventArgs)
            TraceLog.Write("Do txtSaltLevel_ValueChanged")
            Call txtSaltLevel_ValueChanged(Me, New System.EventArgs)
            TraceLog.Write("Do txtSanitiser1_ValueChanged")
            Call txtSanitiser1_ValueChanged(Me, New System.EventArgs)
            TraceLog.Write("Do txtpH_ValueChanged")
            Call txtpH_ValueChanged(Me, New System.EventArgs)
            TraceLog.Write("Do txtTotalAlkalinity_ValueChanged")
            Call txtTotalAlkalinity_ValueChanged(Me, New System.EventArgs)

        Else
            'Doing a new water test
            TraceLog.Write("No Water Test Object Passed In - New Water Test")
            ' A new test defaults to the current date and time and to yellow strips at index 2,
            ' matching the text the TestType property expects.
            Me.dtTestDate.Value = Now()
            Me.cmbTestType.SelectedIndex = 2
            Me.cmbTestType.Text = "AquaChek YELLOW Test Strips"

            'This triggers an update of the US imperial alkalinity value on the screen
            Call RefreshTestType()

        End If

        'Indicate that we've finished water test control changes in order to allow
        'cmbWaterAppearance_SelectedIndexChanged processing to proceed.
        m_bCancelWaterAppearanceSelectedIndexChanged = False
        TraceLog.Write("Finished Load Water Test Data")

    End Sub
    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, which shows a message, focuses
    ''' that input and leaves Response as No so the dialog stays open. pH, free chlorine and total
    ''' alkalinity are always checked. Total chlorine, stabiliser, calcium hardness and salt are
    ''' checked only while their inputs are enabled, so SetForBasicWaterTest and DisableAll change
    ''' which readings are required.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        m_mbrResponse = MsgBoxResult.No
        ' The appearance is checked first, so an empty appearance is reported even when the
        ' numeric readings are also missing.
        If Me.cmbWaterAppearance.SelectedIndex = -1 Then
            MsgBox("Please select the water appearance.", MsgBoxStyle.Exclamation, "Select Water Appearance")
            Me.cmbWaterAppearance.Focus()
        ElseIf Len(Trim(Me.txtpH.Text)) = 0 Then
            MsgBox("Please enter the pH.", MsgBoxStyle.Exclamation, "Enter pH")
            Me.txtpH.Focus()
        ElseIf CDec(CSng(Me.txtpH.Text)) < Me.txtpH.Minimum Or CDec(CSng(Me.txtpH.Text)) > Me.txtpH.Maximum Then
            MsgBox("Please enter a pH between " & Me.txtpH.Minimum & " and " & Me.txtpH.Maximum & " values.", MsgBoxStyle.Exclamation, "Enter pH Between Values")
            Me.txtpH.Focus()
        ElseIf Len(Trim(Me.txtSanitiser1.Text)) = 0 Then
            MsgBox("Please enter the free chlorine.", MsgBoxStyle.Exclamation, "Enter Free Chlorine")
            Me.txtSanitiser1.Focus()
        ElseIf CDec(CSng(Me.txtSanitiser1.Text)) < Me.txtSanitiser1.Minimum Or CDec(CSng(Me.txtSanitiser1.Text)) > Me.txtSanitiser1.Maximum Then
            MsgBox("Please enter free chlorine between " & Me.txtSanitiser1.Minimum & " and " & Me.txtSanitiser1.Maximum & " values.", MsgBoxStyle.Exclamation, "Enter Free Chlorine Between Values")
            Me.txtSanitiser1.Focus()
        ElseIf Len(Trim(Me.txtSanitiser2.Text)) = 0 And Me.txtSanitiser2.Enabled = True Then
            MsgBox("Please enter the total chlorine.", MsgBoxStyle.Exclamation, "Enter Total Chlorine")
            Me.txtSanitiser2.Focus()
        ElseIf Me.txtSanitiser2.Enabled = True And (CDec(CSng(Me.txtSanitiser2.Text)) < Me.txtSanitiser2.Minimum Or CDec(CSng(Me.txtSanitiser2.Text)) > Me.txtSanitiser2.Maximum) Then
            MsgBox("Please enter total chlorine between " & Me.txtSanitiser2.Minimum & " and " & Me.txtSanitiser2.Maximum & " values.", MsgBoxStyle.Exclamation, "Enter Total Chlorine Between Values")
            Me.txtSanitiser2.Focus()
        ElseIf Len(Trim(Me.txtStabiliser.Text)) = 0 And Me.txtStabiliser.Enabled = True Then
            MsgBox("Please enter the stabiliser.", MsgBoxStyle.Exclamation, "Enter Stabiliser")
            Me.txtStabiliser.Focus()
        ElseIf Me.txtStabiliser.Enabled = True And (CDec(CSng(Me.txtStabiliser.Text)) < Me.txtStabiliser.Minimum Or CDec(CSng(Me.txtStabiliser.Text)) > Me.txtStabiliser.Maximum) Then
            MsgBox("Please enter stabiliser between " & Me.txtStabiliser.Minimum & " and " & Me.txtStabiliser.Maximum & " values.", MsgBoxStyle.Exclamation, "Enter Stabiliser Between Values")
            Me.txtStabiliser.Focus()
        ElseIf Len(Trim(Me.txtTotalAlkalinity.Text)) = 0 Then
            MsgBox("Please enter the total alkalinity.", MsgBoxStyle.Exclamation, "Enter Total Alkalinity")
            Me.txtTotalAlkalinity.Focus()
        ElseIf CDec(CSng(Me.txtTotalAlkalinity.Text)) < Me.txtTotalAlkalinity.Minimum Or CDec(CSng(Me.txtTotalAlkalinity.Text)) > Me.txtTotalAlkalinity.Maximum Then
            MsgBox("Please enter total alkalinity between " & Me.txtTotalAlkalinity.Minimum & " and " & Me.txtTotalAlkalinity.Maximum & " values.", MsgBoxStyle.Exclamation, "Enter Total Alkalinity Between Values")
            Me.txtTotalAlkalinity.Focus()
        ElseIf Len(Trim(Me.txtCalciumHardness.Text)) = 0 And Me.txtCalciumHardness.Enabled = True Then
            MsgBox("Please enter the calcium hardness.", MsgBoxStyle.Exclamation, "Enter Calcium Hardness")
            Me.txtCalciumHardness.Focus()
        ElseIf Me.txtCalciumHardness.Enabled = True And (CDec(CSng(Me.txtCalciumHardness.Text)) < Me.txtCalciumHardness.Minimum Or CDec(CSng(Me.txtCalciumHardness.Text)) > Me.txtCalciumHardness.Maximum) Then
            MsgBox("Please enter calcium hardness between " & Me.txtCalciumHardness.Minimum & " and " & Me.txtCalciumHardness.Maximum & " values.", MsgBoxStyle.Exclamation, "Enter Calcium Hardness Between Values")
            Me.txtCalciumHardness.Focus()
        ElseIf Len(Trim(Me.txtSaltLevel.Text)) = 0 And Me.txtSaltLevel.Enabled = True Then
            MsgBox("Please enter the salt level.", MsgBoxStyle.Exclamation, "Enter Salt Level")
            Me.txtSaltLevel.Focus()
        ElseIf Me.txtSaltLevel.Enabled = True And (CDec(CSng(Me.txtSaltLevel.Text)) < Me.txtSaltLevel.Minimum Or CDec(CSng(Me.txtSaltLevel.Text)) > Me.txtSaltLevel.Maximum) Then
            MsgBox("Please enter salt level between " & Me.txtSaltLevel.Minimum & " and " & Me.txtSaltLevel.Maximum & " values.", MsgBoxStyle.Exclamation, "Enter Salt Level Between Values")
            Me.txtSaltLevel.Focus()
        Else
            ' Ok is set only here, after the last check has passed.
            m_mbrResponse = MsgBoxResult.Ok
            ' Closing a dialog shown with ShowDialog does not dispose it, so the caller can still read
            ' the properties after this (Hide would leave the other windows disabled under Mono).
            Me.Close()
        End If
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel closes without any checks; the caller tells it apart from Ok through Response.
        m_mbrResponse = MsgBoxResult.Cancel
        Me.Close()
    End Sub
#End Region

    'Disables the controls not required for a "Basic" water test
    Private Sub SetForBasicWaterTest()
        ' Disabling these four rows also removes them from btnOK_Click's required checks, because
        ' those checks test Enabled.
        Me.lblStabiliser.Enabled = False
        Me.txtStabiliser.Enabled = False
        Me.lblStabiliserIdeal.Enabled = False
        Me.lblTotalChlorine.Enabled = False
        Me.txtSanitiser2.Enabled = False
        Me.lblTotalChlorineIdeal.Enabled = False
        Me.lblCalciumHardness.Enabled = False
        Me.txtCalciumHardness.Enabled = False
        Me.lblCalciumHardnessIdeal.Enabled = False
        Me.lblSaltLevel.Enabled = False
        Me.txtSaltLevel.Enabled = False
        Me.lblSaltIdeal.Enabled = False

        TraceLog.Write("Do SaltPics")
        Call SaltPics(False)

        ' Of the four test pictures, the three strip pictures are shown and the liquid kit's is
        ' hidden.
        Me.pbAC_Silver.Visible = True
        Me.pbAC_Yellow.Visible = True
        Me.pbAC_Red.Visible = True
        Me.pbLiqTest.Visible = False

        'Show Salt Level Ideal By Default
        TraceLog.Write("Show Salt Ideal")
        ' This replaces the salt ideal label set by LoadWaterTestData with m_sngSaltLevel as a
        ' percentage, or with the text Not Salt when m_bSaltPool is False.
        If m_bSaltPool Then
            lblSaltIdeal.Text = m_sngSaltLevel & " %"
        Else
            lblSaltIdeal.Text = "Not Salt"
        End If


        'Redraw tracking
        TraceLog.Write("Do txtStabiliser_ValueChanged")
        ' The redraw handlers get a new Object as sender, so they must not rely on the sender
        ' being this form or one of its controls.
        Call txtStabiliser_ValueChanged(New Object, New System.EventArgs)
        TraceLog.Write("Do txtTotalAlkalinity_ValueChanged")
        Call txtTotalAlkalinity_ValueChanged(New Object, New System.EventArgs)
        TraceLog.Write("Do txtpH_ValueChanged")
        Call txtpH_ValueChanged(New Object, New System.EventArgs)
        TraceLog.Write("Do txtSanitiser1_ValueChanged")
        Call txtSanitiser1_ValueChanged(New Object, New System.EventArgs)
        TraceLog.Write("Do txtSanitiser2_ValueChanged")
        Call txtSanitiser2_ValueChanged(New Object, New System.EventArgs)
        TraceLog.Write("Do txtCalciumHardness_ValueChanged")
        Call txtCalciumHardness_ValueChanged(New Object, New System.EventArgs)

    End Sub
    ''' <summary>
    ''' Hides all four test pictures and disables every reading row, including pH, free chlorine and
    ''' total alkalinity. It enables nothing, so the code that follows must re-enable the rows it
    ''' needs.
    ''' </summary>
    Private Sub DisableAll()

        Me.pbAC_Silver.Visible = False
        Me.pbAC_Yellow.Visible = False
        Me.pbAC_Red.Visible = False
        Me.pbLiqTest.Visible = False

        Me.txtStabiliser.Enabled = False
        Me.lblStabiliser.Enabled = False
        Me.lblStabiliserIdeal.Enabled = False

        Me.txtTotalAlkalinity.Enabled = False
        Me.lblTotalAlkalinity.Enabled = False
        Me.lblTotalAlkalinityIdeal.Enabled = False

        Me.txtpH.Enabled = False
        Me.lblpH.Enabled = False
        Me.lblpHIdeal.Enabled = False

        Me.txtSanitiser1.Enabled = False
        Me.lblFreeChlorine.Enabled = False
        Me.lblFreeChlorineIdeal.Enabled = False

        Me.txtSanitiser2.Enabled = False
        Me.lblTotalChlorine.Enabled = False
        Me.lblTotalChlorineIdeal.Enabled = False

        Me.txtCalciumHardness.Enabled = False
        Me.lblCalciumHardness.Enabled = False
        Me.lblCalciumHardnessIdeal.Enabled = False

        Me.txtSaltLevel.Enabled = False
        Me.lblSaltLevel.Enabled = False
        Me.lblSaltIdeal.Enabled = False
    End Sub

End Class
