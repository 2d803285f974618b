' Sets up the reading inputs of the water test form and keeps them in step with the chosen test
' kit. RefreshTestType reads the kit name from cmbTestType and enables the text boxes and labels
' that kit measures. It then shows and stacks the kit's reading panels, captions and colours the
' test group, sets the salt controls from m_bSaltPool, and calls each reading's value-changed
' handler in turn. Clicking a picture box writes that box's Tag into the matching reading; the
' calcium click also remaps the value for the liquid kit. A salt value change goes through
' UpdateSaltGraph, which turns the raw reading into a 0 to 10 level for the combo, the track bar
' and HighlightUpTo.
Imports ProTestBusinessDataLayer

Partial Public Class FWaterTestDetails
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebuilds the reading area for the kit named in cmbTestType. The match is on the exact combo
    ''' text. A list entry whose text differs falls through every case: the controls stay as
    ''' DisableAll left them, and the panel positions and group caption keep their previous values.
    ''' </summary>
    Private Sub RefreshTestType()
        ' DisableAll runs first, so each case only switches on what its kit reads. A control that
        ' a case does not mention keeps the state DisableAll gave it.
        DisableAll()

        Select Case cmbTestType.Text

            ' The silver strips and the liquid kit read all six values. Their cases differ only in
            ' picture, caption and colour.
            Case "AquaChek SILVER Test Strips"
                pbAC_Silver.Visible = True
                txtStabiliser.Enabled = True
                lblStabiliser.Enabled = True
                lblStabiliserIdeal.Enabled = True
                txtTotalAlkalinity.Enabled = True
                lblTotalAlkalinity.Enabled = True
                lblTotalAlkalinityIdeal.Enabled = True
                txtpH.Enabled = True
                lblpH.Enabled = True
                lblpHIdeal.Enabled = True
                txtSanitiser1.Enabled = True
                lblFreeChlorine.Enabled = True
                lblFreeChlorineIdeal.Enabled = True
                txtSanitiser2.Enabled = True
                lblTotalChlorine.Enabled = True
                lblTotalChlorineIdeal.Enabled = True
                txtCalciumHardness.Enabled = True
                lblCalciumHardness.Enabled = True
                lblCalciumHardnessIdeal.Enabled = True

                pnlStabiliser.Visible = True
                pnlAlkalinity.Visible = True
                pnlTotalChlorine.Visible = True
                pnlFreeChlorine.Visible = True
                pnlCalcium.Visible = True
                pnlPH.Visible = True

                ' These Top values set the on-screen order from 68 down to 332: stabiliser,
                ' alkalinity, pH, free chlorine, total chlorine, calcium.
                pnlStabiliser.Top = 68
                pnlAlkalinity.Top = 120
                pnlPH.Top = 172
                pnlFreeChlorine.Top = 224
                pnlTotalChlorine.Top = 280
                pnlCalcium.Top = 332

                grpTest.Text = "AquaCHECK - SILVER"
                grpTest.BackColor = Color.Silver

            ' Yellow strips read four values. Stabiliser and total chlorine panels are hidden, and
            ' txtSanitiser2 is not enabled here.
            Case "AquaChek YELLOW Test Strips"
                pbAC_Yellow.Visible = True
                ' Stabiliser is switched off explicitly here. The red case leaves it in whatever
                ' state DisableAll set.
                txtStabiliser.Enabled = False
                lblStabiliser.Enabled = False
                lblStabiliserIdeal.Enabled = False
                txtTotalAlkalinity.Enabled = True
                lblTotalAlkalinity.Enabled = True
                lblTotalAlkalinityIdeal.Enabled = True
                txtCalciumHardness.Enabled = True
                lblCalciumHardness.Enabled = True
                lblCalciumHardnessIdeal.Enabled = True
                txtpH.Enabled = True
                lblpH.Enabled = True
                lblpHIdeal.Enabled = True
                txtSanitiser1.Enabled = True
                lblFreeChlorine.Enabled = True
                lblFreeChlorineIdeal.Enabled = True
                pnlStabiliser.Visible = False
                pnlAlkalinity.Visible = True
                pnlTotalChlorine.Visible = False
                pnlFreeChlorine.Visible = True
                pnlCalcium.Visible = True
                pnlPH.Visible = True

                ' The four remaining panels take the lower four slots in a different order from
                ' the full kits: calcium at 172, free chlorine, alkalinity, then pH at 332.
                pnlCalcium.Top = 172
                pnlFreeChlorine.Top = 224
                pnlAlkalinity.Top = 280
                pnlPH.Top = 332

                grpTest.Text = "AquaCHECK - YELLOW"
                grpTest.BackColor = Color.Yellow

            ' Red strips use the same readings and panel layout as yellow. Only the picture,
            ' caption and colour differ.
            Case "AquaChek RED Test Strips"
                pbAC_Red.Visible = True
                txtTotalAlkalinity.Enabled = True
                lblTotalAlkalinity.Enabled = True
                lblTotalAlkalinityIdeal.Enabled = True
                txtpH.Enabled = True
                lblpH.Enabled = True
                lblpHIdeal.Enabled = True
                txtSanitiser1.Enabled = True
                lblFreeChlorine.Enabled = True
                lblFreeChlorineIdeal.Enabled = True
                txtCalciumHardness.Enabled = True
                lblCalciumHardness.Enabled = True
                lblCalciumHardnessIdeal.Enabled = True
                pnlStabiliser.Visible = False
                pnlAlkalinity.Visible = True
                pnlTotalChlorine.Visible = False
                pnlFreeChlorine.Visible = True
                pnlCalcium.Visible = True
                pnlPH.Visible = True

                pnlCalcium.Top = 172
                pnlFreeChlorine.Top = 224
                pnlAlkalinity.Top = 280
                pnlPH.Top = 332

                grpTest.Text = "AquaCHECK - RED"
                grpTest.BackColor = Color.Red

            ' The liquid kit uses the same six readings and stacking as the silver strips.
            Case "Liquid Test Kit"
                pbLiqTest.Visible = True
                txtStabiliser.Enabled = True
                lblStabiliser.Enabled = True
                lblStabiliserIdeal.Enabled = True
                txtTotalAlkalinity.Enabled = True
                lblTotalAlkalinity.Enabled = True
                lblTotalAlkalinityIdeal.Enabled = True
                txtpH.Enabled = True
                lblpH.Enabled = True
                lblpHIdeal.Enabled = True
                txtSanitiser1.Enabled = True
                lblFreeChlorine.Enabled = True
                lblFreeChlorineIdeal.Enabled = True
                txtSanitiser2.Enabled = True
                lblTotalChlorine.Enabled = True
                lblTotalChlorineIdeal.Enabled = True
                txtCalciumHardness.Enabled = True
                lblCalciumHardness.Enabled = True
                lblCalciumHardnessIdeal.Enabled = True

                pnlStabiliser.Visible = True
                pnlAlkalinity.Visible = True
                pnlTotalChlorine.Visible = True
                pnlFreeChlorine.Visible = True
                pnlCalcium.Visible = True
                pnlPH.Visible = True

                pnlStabiliser.Top = 68
                pnlAlkalinity.Top = 120
                pnlPH.Top = 172
                pnlFreeChlorine.Top = 224
                pnlTotalChlorine.Top = 280
                pnlCalcium.Top = 332

                grpTest.Text = "Liquid Test Kits"
                grpTest.BackColor = Color.Tan

        End Select
        'set the salt stuff
        TraceLog.Write("Do SaltPics")
        SaltPics(False)
        TraceLog.Write("Show Salt Ideal")
        ' Refresh repaints the form at once, so the layout changes above are drawn before the salt
        ' setup and handler calls below run.
        Me.Refresh()

        ' Salt pools get an enabled salt input and an ideal label built from m_sngSaltLevel. For
        ' example, 0.5 shows as "0.5 %", using the current culture's decimal separator. Other
        ' pools get a disabled salt input and the text "Not Salt".
        If m_bSaltPool Then
            SaltPics(True)
            lblSaltLevel.Enabled = True
            txtSaltLevel.Enabled = True
            lblSaltIdeal.Enabled = True
            lblSaltIdeal.Text = CType(CType(m_sngSaltLevel, Single), String) & " %"
            ' The handler is called directly, not left to the event. ValueChanged is not raised
            ' when the value is unchanged, and this call still brings the salt graph into line
            ' with the current reading.
            txtSaltLevel_ValueChanged(New Object, New System.EventArgs)
        Else
            SaltPics(False)
            lblSaltLevel.Enabled = False
            txtSaltLevel.Enabled = False
            lblSaltIdeal.Enabled = False
            lblSaltIdeal.Text = "Not Salt"
        End If

        ' Each reading handler is called directly with a new Object as sender and empty event
        ' args, so none of them may rely on the sender. The order is stabiliser, alkalinity, pH,
        ' free chlorine, total chlorine, calcium. A trace line before each call marks progress in
        ' the log.
        TraceLog.Write("Do txtStabiliser_ValueChanged")
        'set the stabiliser stuff
        txtStabiliser_ValueChanged(New Object, New System.EventArgs)
        TraceLog.Write("Do txtTotalAlkalinity_ValueChanged")
        'set the total alkalinity stuff
        txtTotalAlkalinity_ValueChanged(New Object, New System.EventArgs)
        TraceLog.Write("Do txtpH_ValueChanged")
        'set the pH
        txtpH_ValueChanged(New Object, New System.EventArgs)
        TraceLog.Write("Do txtSanitiser1_ValueChanged")
        'set the sanitisers
        txtSanitiser1_ValueChanged(New Object, New System.EventArgs)
        TraceLog.Write("Do txtSanitiser2_ValueChanged")
        txtSanitiser2_ValueChanged(New Object, New System.EventArgs)
        TraceLog.Write("Do txtCalciumHardness_ValueChanged")
        'set the calcium hardness stuff
        txtCalciumHardness_ValueChanged(New Object, New System.EventArgs)
    End Sub

    ''' <summary>
    ''' Enables the stabiliser, total chlorine and calcium inputs, then rebuilds through
    ''' RefreshTestType. The enables run before RefreshTestType's own DisableAll and kit case, so
    ''' for any control those touch, the kit case decides the final state.
    ''' </summary>
    Private Sub SetForAdvancedWaterTest()

        lblStabiliser.Enabled = True
        txtStabiliser.Enabled = True
        lblStabiliserIdeal.Enabled = True
        lblTotalChlorine.Enabled = True
        txtSanitiser2.Enabled = True
        lblTotalChlorineIdeal.Enabled = True
        lblCalciumHardness.Enabled = True
        txtCalciumHardness.Enabled = True
        lblCalciumHardnessIdeal.Enabled = True

        RefreshTestType()

        ' This salt block and the handler sequence below repeat those at the end of
        ' RefreshTestType. Each therefore runs twice per call, the last time here. When changing
        ' the salt setup, change both places together.
        TraceLog.Write("Setup Salt Level")
        If m_bSaltPool Then
            SaltPics(True)
            lblSaltLevel.Enabled = True
            txtSaltLevel.Enabled = True
            lblSaltIdeal.Enabled = True
            lblSaltIdeal.Text = CType(CType(m_sngSaltLevel, Single), String) & " %"
            txtSaltLevel_ValueChanged(New Object, New System.EventArgs)
        Else
            SaltPics(False)
            lblSaltLevel.Enabled = False
            txtSaltLevel.Enabled = False
            lblSaltIdeal.Enabled = False
            lblSaltIdeal.Text = "Not Salt"
        End If

        TraceLog.Write("Do txtStabiliser_ValueChanged")
        'set the stabiliser stuff
        txtStabiliser_ValueChanged(New Object, New System.EventArgs)
        TraceLog.Write("Do txtTotalAlkalinity_ValueChanged")
        'set the total alkalinity stuff
        txtTotalAlkalinity_ValueChanged(New Object, New System.EventArgs)
        TraceLog.Write("Do txtpH_ValueChanged")
        'set the pH
        txtpH_ValueChanged(New Object, New System.EventArgs)
        TraceLog.Write("Do txtSanitiser1_ValueChanged")
        'set the sanitisers
        txtSanitiser1_ValueChanged(New Object, New System.EventArgs)
        TraceLog.Write("Do txtSanitiser2_ValueChanged")
        txtSanitiser2_ValueChanged(New Object, New System.EventArgs)
        TraceLog.Write("Do txtCalciumHardness_ValueChanged")
        'set the calcium hardness stuff
        txtCalciumHardness_ValueChanged(New Object, New System.EventArgs)


    End Sub

    Private Sub SaltPics(ByVal bShow As Boolean)

    End Sub

    Private Sub optAdvanced_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' m_bLoading stops a layout rebuild while the form is still being filled in.
        If m_bLoading Then Exit Sub
        RefreshTestType()
    End Sub

    Private Sub txtStabiliser_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStabiliser.ValueChanged
    End Sub

    ''' <summary>
    ''' Focus followed by Select over the whole text length highlights the value on entry, so typing
    ''' replaces it instead of inserting into it. The other Enter handlers below follow the same
    ''' pattern.
    ''' </summary>
    Private Sub txtStabiliser_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStabiliser.Enter
        txtStabiliser.Focus()
        txtStabiliser.Select(0, txtStabiliser.Text.Length)
    End Sub

    Private Sub txtTotalAlkalinity_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTotalAlkalinity.ValueChanged
    End Sub

    Private Sub txtTotalAlkalinity_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTotalAlkalinity.Enter
        txtTotalAlkalinity.Focus()
        txtTotalAlkalinity.Select(0, txtTotalAlkalinity.Text.Length)
    End Sub

    Private Sub txtpH_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpH.Enter
        txtpH.Focus()
        txtpH.Select(0, txtpH.Text.Length)
    End Sub

    Private Sub txtSanitiser1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSanitiser1.Enter
        txtSanitiser1.Focus()
        txtSanitiser1.Select(0, txtSanitiser1.Text.Length)
    End Sub

    Private Sub txtSanitiser2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSanitiser2.Enter
        txtSanitiser2.Focus()
        txtSanitiser2.Select(0, txtSanitiser2.Text.Length)
    End Sub

    Private Sub txtNotes_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNotes.Enter
        ' SelectAll gives the notes box the same whole-text selection on entry.
        txtNotes.SelectAll()
    End Sub

    Private Sub txtSaltLevel_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSaltLevel.Enter
        txtSaltLevel.Focus()
        txtSaltLevel.Select(0, txtSaltLevel.Text.Length)
    End Sub

    Private Sub txtCalciumHardness_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCalciumHardness.Enter
        txtCalciumHardness.Focus()
        txtCalciumHardness.Select(0, txtCalciumHardness.Text.Length)
    End Sub

    Private Sub cmbWaterAppearance_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbWaterAppearance.SelectedIndexChanged
        ' The flag is raised while this handler sets the combo text itself. The nested call then
        ' returns at once instead of offering the dialog again.
        If m_bCancelWaterAppearanceSelectedIndexChanged Then Exit Sub
        If (m_iPoolSurface = PoolSurface.FibreGlass) Then
            ' The osmosis dialog is offered only on a fibreglass surface and only for the three black
            ' spot algae appearances. If it is not closed with Ok, the appearance stays as picked.
            If cmbWaterAppearance.Text = ProTestBusinessDataLayer.TestWaterAppearanceConversion.TypeToString(TestWaterAppearance.BlackSpotAlgaeLight) Or _
               cmbWaterAppearance.Text = ProTestBusinessDataLayer.TestWaterAppearanceConversion.TypeToString(TestWaterAppearance.BlackSpotAlgaeMedium) Or _
               cmbWaterAppearance.Text = ProTestBusinessDataLayer.TestWaterAppearanceConversion.TypeToString(TestWaterAppearance.BlackSpotAlgaeHeavy) Then
                ' A new confirmation dialog is made for each qualifying pick. Its Response and
                ' SelectedTestWaterAppearance are read only after ShowDialog returns.
                Dim dlg As New FOsmosisConfirmation
                dlg.ShowDialog()
                If (dlg.Response = MsgBoxResult.Ok) Then
                    ' Setting Text below raises SelectedIndexChanged again. The flag makes that
                    ' nested call exit, and it is cleared straight afterwards so later user picks
                    ' are handled.
                    m_bCancelWaterAppearanceSelectedIndexChanged = True
                    cmbWaterAppearance.Text = ProTestBusinessDataLayer.TestWaterAppearanceConversion.TypeToString(dlg.SelectedTestWaterAppearance)
                    m_bCancelWaterAppearanceSelectedIndexChanged = False
                End If
                ' A form shown with ShowDialog is not disposed when it closes. It is disposed here
                ' whether or not Ok was chosen.
                dlg.Dispose()
                dlg = Nothing
            End If
        End If
    End Sub

    Private Sub BoxTicked(ByVal ClickType As String, ByVal sender As Object)
        Select Case cmbTestType.Text

            Case "AquaChek SILVER Test Strips"

            Case "AquaChek YELLOW Test Strips"

            Case "AquaChek RED Test Strips"

            Case "Liquid Test Kit"

        End Select
    End Sub

    ''' <summary>
    ''' For the liquid kit only, remaps a ticked calcium hardness box value to the value stored. The
    ''' strip kits leave the value as written.
    ''' </summary>
    Private Sub AdjustTickBoxResult()
        Select Case cmbTestType.Text
            Case "AquaChek SILVER Test Strips"
            Case "AquaChek YELLOW Test Strips"
            Case "AquaChek RED Test Strips"
            Case "Liquid Test Kit"
                ' Only one case matches per call, so a remapped value is not mapped again. For
                ' example, 500 becomes 250 and stays 250 rather than going on to 200. Values
                ' outside the five listed, such as 300, are left unchanged.
                Select Case txtCalciumHardness.Value
                    Case 1000
                        txtCalciumHardness.Value = 300
                    Case 500
                        txtCalciumHardness.Value = 250
                    Case 250
                        txtCalciumHardness.Value = 200
                    Case 100
                        txtCalciumHardness.Value = 150
                    Case 0
                        txtCalciumHardness.Value = 100
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' The order matters: BoxTicked and ClickCalHardBox get the clicked box, then its Tag becomes
    ''' the value, then AdjustTickBoxResult remaps it. A Tag of 1000 briefly sets 1000 and then 300,
    ''' and ValueChanged is raised for each change. The Tag is converted implicitly, so it must hold
    ''' a number.
    ''' </summary>
    Private Sub pbCalHard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        BoxTicked("CalciumClick", sender)
        ClickCalHardBox(CType(sender, PictureBox))
        txtCalciumHardness.Value = CType(sender, PictureBox).Tag
        AdjustTickBoxResult()
    End Sub

    Private Sub ClickCalHardBox(ByRef pic As PictureBox)
    End Sub

    Private Sub pbTotChl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The remaining click handlers follow the same pattern: pass the box to its click routine,
        ' then write its Tag into the matching reading with no remapping.
        ClickTotChlBox(CType(sender, PictureBox))
        txtSanitiser2.Value = CType(sender, PictureBox).Tag
    End Sub

    Private Sub ClickTotChlBox(ByRef pic As PictureBox)
    End Sub

    Private Sub pbFreeChl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ClickFreeChlBox(CType(sender, PictureBox))
        txtSanitiser1.Value = CType(sender, PictureBox).Tag
    End Sub

    Private Sub ClickFreeChlBox(ByRef pic As PictureBox)
    End Sub

    Private Sub pbpH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ClickpHBox(CType(sender, PictureBox))
        txtpH.Value = CType(sender, PictureBox).Tag
    End Sub

    Private Sub ClickpHBox(ByRef pic As PictureBox)
    End Sub

    Private Sub pbTotAlk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ClickTotAlkBox(CType(sender, PictureBox))
        txtTotalAlkalinity.Value = CType(sender, PictureBox).Tag
    End Sub

    Private Sub ClickTotAlkBox(ByRef pic As PictureBox)
    End Sub

    Private Sub pbStab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ClickStabBox(CType(sender, PictureBox))
        txtStabiliser.Value = CType(sender, PictureBox).Tag
    End Sub

    Private Sub ClickStabBox(ByRef pic As PictureBox)
    End Sub

    Private Sub txtCalciumHardness_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        txtCalciumHardness.ValueChanged
    End Sub

    Private Sub txtpH_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtpH.ValueChanged
    End Sub

    Private Sub txtSanitiser1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSanitiser1.ValueChanged
        Select Case cmbTestType.Text
            Case "AquaChek SILVER Test Strips"
            Case "AquaChek YELLOW Test Strips"
            Case "AquaChek RED Test Strips"
            Case "Liquid Test Kit"
        End Select
    End Sub

    Private Sub txtSanitiser2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSanitiser2.ValueChanged
    End Sub

    ''' <summary>
    ''' Every salt value change, including the direct calls from the setup code, redraws the salt
    ''' level through UpdateSaltGraph.
    ''' </summary>
    Private Sub txtSaltLevel_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSaltLevel.ValueChanged
        UpdateSaltGraph()
    End Sub

    ''' <summary>
    ''' Maps the raw salt reading to a level string in 0.2 steps from "0" to "10". That level drives
    ''' the highlight, the reading combo and the track bar together.
    ''' </summary>
    Private Sub UpdateSaltGraph()
        Dim sngReading As Single
        Dim index As Integer
        Dim strSaltLevel As String
        ' The Decimal-style value is converted to Single so it compares against the Single
        ' literals in the bands below.
        sngReading = CType(txtSaltLevel.Value, Single)
        strSaltLevel = "0"
        ' index is not read inside the loop, so every pass picks the same string. The loop exits
        ' early only for a zero reading or one above 1.58; any other reading runs all 52 passes
        ' with the same result.
        For index = 0 To 102 Step 2
            Select Case sngReading
                ' Zero is tested before the first band, so an exact 0 gives "0". A negative
                ' reading fails this case but matches the next one and gives "0.2".
                Case 0
                    strSaltLevel = "0"
                    Exit For
                ' The bands rise in order and the first match wins. For a reading of 0.2, every
                ' band up to 0.199 fails and 0.218 matches, giving "4".
                Case Is <= 0.003F
                    strSaltLevel = "0.2"
                Case Is <= 0.006F
                    strSaltLevel = "0.4"
                Case Is <= 0.009F
                    strSaltLevel = "0.6"
                Case Is <= 0.016F
                    strSaltLevel = "0.8"
                Case Is <= 0.025F
                    strSaltLevel = "1"
                Case Is <= 0.031F
                    strSaltLevel = "1.2"
                Case Is <= 0.042F
                    strSaltLevel = "1.4"
                Case Is <= 0.051F
                    strSaltLevel = "1.6"
                Case Is <= 0.06F
                    strSaltLevel = "1.8"
                Case Is <= 0.07F
                    strSaltLevel = "2"
                Case Is <= 0.08F
                    strSaltLevel = "2.2"
                Case Is <= 0.092F
                    strSaltLevel = "2.4"
                Case Is <= 0.104F
                    strSaltLevel = "2.6"
                Case Is <= 0.118F
                    strSaltLevel = "2.8"
                Case Is <= 0.132F
                    strSaltLevel = "3"
                Case Is <= 0.147F
                    strSaltLevel = "3.2"
                Case Is <= 0.163F
                    strSaltLevel = "3.4"
                Case Is <= 0.18F
                    strSaltLevel = "3.6"
                Case Is <= 0.199F
                    strSaltLevel = "3.8"
                Case Is <= 0.218F
                    strSaltLevel = "4"
                Case Is <= 0.239F
                    strSaltLevel = "4.2"
                Case Is <= 0.261F
                    strSaltLevel = "4.4"
                Case Is <= 0.284F
                    strSaltLevel = "4.6"
                Case Is <= 0.308F
                    strSaltLevel = "4.8"
                Case Is <= 0.335F
                    strSaltLevel = "5"
                Case Is <= 0.363F
                    strSaltLevel = "5.2"
                Case Is <= 0.392F
                    strSaltLevel = "5.4"
                Case Is <= 0.424F
                    strSaltLevel = "5.6"
                Case Is <= 0.458F
                    strSaltLevel = "5.8"
                Case Is <= 0.495F
                    strSaltLevel = "6"
                Case Is <= 0.535F
                    strSaltLevel = "6.2"
                Case Is <= 0.578F
                    strSaltLevel = "6.4"
                Case Is <= 0.625F
                    strSaltLevel = "6.6"
                Case Is <= 0.677F
                    strSaltLevel = "6.8"
                Case Is <= 0.734F
                    strSaltLevel = "7"
                Case Is <= 0.78F
                    strSaltLevel = "7.2"
                Case Is <= 0.835F
                    strSaltLevel = "7.4"
                Case Is <= 0.885F
                    strSaltLevel = "7.6"
                Case Is <= 0.935F
                    strSaltLevel = "7.8"
                Case Is <= 0.99F
                    strSaltLevel = "8"
                Case Is <= 1.04F
                    strSaltLevel = "8.2"
                Case Is <= 1.1F
                    strSaltLevel = "8.4"
                Case Is <= 1.15F
                    strSaltLevel = "8.6"
                Case Is <= 1.21F
                    strSaltLevel = "8.8"
                Case Is <= 1.27F
                    strSaltLevel = "9"
                Case Is <= 1.34F
                    strSaltLevel = "9.2"
                Case Is <= 1.4F
                    strSaltLevel = "9.4"
                Case Is <= 1.46F
                    strSaltLevel = "9.6"
                Case Is <= 1.515F
                    strSaltLevel = "9.8"
                Case Is <= 1.58F
                    strSaltLevel = "10"
                ' Any reading above the top band is capped at "10", the same level as readings
                ' from 1.516 to 1.58.
                Case Is > 1.58F
                    strSaltLevel = "10"
                    Exit For
            End Select
        Next index
        ' Val turns the chosen string back into a number, such as 4 for "4", for HighlightUpTo and
        ' the track bar.
        HighlightUpTo(Val(strSaltLevel))
        cmbSaltReading.Text = strSaltLevel
        ' The track bar value is the level times ten, so "1.6" sets 16 and "10" sets 100. Each
        ' level string must stay numeric for Val, which reads the point whatever the culture.
        TrackSalt.Value = CType(Val(strSaltLevel) * 10, Integer)
    End Sub

    ''' <summary>
    ''' Leaving a reading calls its value-changed handler once more, whether or not the value
    ''' changed. Each Leave handler below does the same for its own reading.
    ''' </summary>
    Private Sub txtStabiliser_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        txtStabiliser_ValueChanged(sender, e)
    End Sub

    Private Sub txtTotalAlkalinity_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTotalAlkalinity.Leave
        txtTotalAlkalinity_ValueChanged(sender, e)
    End Sub

    Private Sub txtpH_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtpH.Leave
        txtpH_ValueChanged(sender, e)
    End Sub

    Private Sub txtSanitiser1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSanitiser1.Leave
        txtSanitiser1_ValueChanged(sender, e)
    End Sub

    Private Sub txtSanitiser2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSanitiser2.Leave
        txtSanitiser2_ValueChanged(sender, e)
    End Sub

    Private Sub txtCalciumHardness_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCalciumHardness.Leave
        txtCalciumHardness_ValueChanged(sender, e)
    End Sub

End Class
