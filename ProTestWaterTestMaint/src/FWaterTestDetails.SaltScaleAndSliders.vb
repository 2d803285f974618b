' Handles the salt-reading and slider inputs of the water test details form, turning a chosen
' position into a numeric test value. A salt reading can come from the salt slider, the reading
' combo box or a clicked scale picture. The slider and the combo selection both end in
' UpdateSaltScale, which looks up the matching salt level text. A picture click also walks the
' fifty scale spots, building each spot's control names and finding them among the form's
' controls. Each of the other sliders maps positions 1 to 10 onto an evenly spaced range and
' writes the result straight into its input control.
Imports System.Convert
Imports VB = Microsoft.VisualBasic

Imports DataAccessLayer
Imports ProTESTBusinessDataLayer

Partial Public Class FWaterTestDetails
    Inherits System.Windows.Forms.Form

#Region "Salt Water Controls"

    ''' <summary>
    ''' When focus leaves the salt level box, the same handling as a value change runs again.
    ''' </summary>
    Private Sub txtSaltLevel_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSaltLevel.Leave
        txtSaltLevel_ValueChanged(sender, e)
    End Sub

    Private Sub pic88White_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Shows the normal spot picture and hides its white counterpart. Both pictures are passed by
    ''' reference but only their Visible flags change.
    ''' </summary>
    Private Sub DehighlightSaltHotSpot(ByRef pic As PictureBox, ByRef picWhite As PictureBox)
        pic.Visible = True
        picWhite.Visible = False
    End Sub
    Private Sub TestSaltSpot(ByVal sngHighlightValue As Single, ByVal sngSpotValue As Single, ByRef pic As PictureBox, ByRef picWhite As PictureBox)
    End Sub
    ''' <summary>
    ''' Searches only the form's own top-level Controls collection, so a picture inside a panel or
    ''' group box is not found. The first control whose Name matches exactly is returned. With no
    ''' match the loop ends and the function returns Nothing, its default result.
    ''' </summary>
    Private Function GetPictureBox(ByVal sControlName As String) As PictureBox
        Dim iLoop As Integer
        For iLoop = 0 To Controls.Count - 1
            If Controls.Item(iLoop).Name = sControlName Then
                GetPictureBox = Controls.Item(iLoop)
                Exit Function
            End If
        Next
    End Function

    ''' <summary>
    ''' Visits the fifty scale spots in order from the lowest reading to the highest, passing each
    ''' spot's reading and pictures along with the chosen reading.
    ''' </summary>
    Private Sub HighlightUpTo(ByVal sngSaltHotSpotIndex As Single)
        Dim iLoop As Integer
        For iLoop = 1 To 50
            Dim iTargetReading As Integer
            ' Readings are held as whole tenths to keep the names exact. For example, iLoop 3
            ' gives 6, which stands for 0.6.
            iTargetReading = iLoop * 2       '0.2 to 10 in 0.2 increments

            Dim sSuffix As String
            ' Values below 10 are padded to two digits so the names line up with the controls. For
            ' example, 6 becomes "06", giving "pic06" and "pic06White", while 24 gives "pic24".
            If iTargetReading < 10 Then
                sSuffix = "0" & iTargetReading
            Else
                sSuffix = iTargetReading
            End If

            Dim pic As PictureBox
            Dim picWhite As PictureBox
            pic = GetPictureBox("pic" & sSuffix)
            picWhite = GetPictureBox("pic" & sSuffix & "White")

            ' Dividing by 10 turns the tenths back into the reading, such as 6 into 0.6, so it can
            ' be compared with the highlight value.
            TestSaltSpot(sngSaltHotSpotIndex, iTargetReading / 10, pic, picWhite)
        Next
    End Sub
    ''' <summary>
    ''' Expects sender to be a PictureBox whose Tag holds its reading as text convertible to Single.
    ''' The reading is copied into the combo box first, then the scale spots are walked up to it.
    ''' </summary>
    Private Sub picSalt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim pic As PictureBox
        pic = sender
        cmbSaltReading.Text = CSng(pic.Tag)
        HighlightUpTo(CSng(pic.Tag))
    End Sub

    Private Sub cmbSaltReading_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSaltReading.SelectedIndexChanged
        'A salt reading has been selected in the combobox.  Calculate what salt volume this equates to...
        UpdateSaltScale()
    End Sub
    ''' <summary>
    ''' Maps the combo text to a salt level by exact string match. The text must therefore look like
    ''' "1" or "2.4", not "1.0". Any text with no case, such as an empty string, "0" or "2.3",
    ''' leaves txtSaltLevel holding its previous value.
    ''' </summary>
    Private Sub UpdateSaltScale()
        'Trye mapping salt
        With txtSaltLevel
            Select Case cmbSaltReading.Text
                Case ("0.2")
                    .Text = "0.003"
                Case ("0.4")
                    .Text = "0.006"
                Case ("0.6")
                    .Text = "0.009"
                Case ("0.8")
                    .Text = "0.016"
                Case ("1")
                    .Text = "0.025"
                Case ("1.2")
                    .Text = "0.031"
                Case ("1.4")
                    .Text = "0.042"
                Case ("1.6")
                    .Text = "0.051"
                Case ("1.8")
                    .Text = "0.06"
                Case ("2")
                    .Text = "0.07"
                Case ("2.2")
                    .Text = "0.08"
                Case ("2.4")
                    .Text = "0.092"
                Case ("2.6")
                    .Text = "0.104"
                Case ("2.8")
                    .Text = "0.118"
                Case ("3")
                    .Text = "0.132"
                Case ("3.2")
                    .Text = "0.147"
                Case ("3.4")
                    .Text = "0.163"
                Case ("3.6")
                    .Text = "0.18"
                Case ("3.8")
                    .Text = "0.199"
                Case ("4")
                    .Text = "0.218"
                Case ("4.2")
                    .Text = "0.239"
                Case ("4.4")
                    .Text = "0.261"
                Case ("4.6")
                    .Text = "0.284"
                Case ("4.8")
                    .Text = "0.308"
                Case ("5")
                    .Text = "0.335"
                Case ("5.2")
                    .Text = "0.363"
                Case ("5.4")
                    .Text = "0.392"
                Case ("5.6")
                    .Text = "0.424"
                Case ("5.8")
                    .Text = "0.458"
                Case ("6")
                    .Text = "0.495"
                Case ("6.2")
                    .Text = "0.535"
                Case ("6.4")
                    .Text = "0.578"
                Case ("6.6")
                    .Text = "0.625"
                Case ("6.8")
                    .Text = "0.677"
                Case ("7")
                    .Text = "0.734"
                Case ("7.2")
                    .Text = "0.78"
                Case ("7.4")
                    .Text = "0.835"
                Case ("7.6")
                    .Text = "0.885"
                Case ("7.8")
                    .Text = "0.935"
                ' Every reading from 8 up to 10 gives the same top level of 0.99.
                Case "8", "8.2", "8.4", "8.6", "8.8", "9", "9.2", "9.4", "9.6", "9.8", "10"
                    .Text = "0.99"
            End Select
        End With
    End Sub

#End Region
    Private Sub cmbTestType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTestType.SelectedIndexChanged
        RefreshTestType()
    End Sub

    Private Sub txtSanitiser2_StyleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSanitiser2.StyleChanged

    End Sub

    Private Sub pbAC_Red_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAC_Red.Click

    End Sub

    Private Sub pbAC_Silver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAC_Silver.Click

    End Sub

    Private Sub lblBlankTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub pbLiqTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbLiqTest.Click

    End Sub

    Private Sub pbAC_Yellow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAC_Yellow.Click

    End Sub


    ''' <summary>
    ''' Slider position n gives a pH of 6.0 plus 0.2 times n. For example, position 5 gives 7.0. A
    ''' position outside 1 to 10 leaves the pH unchanged.
    ''' </summary>
    Private Sub TrackPH_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackPH.Scroll
        Select Case TrackPH.Value
            Case 1
                txtpH.Value = 6.2
            Case 2
                txtpH.Value = 6.4
            Case 3
                txtpH.Value = 6.6
            Case 4
                txtpH.Value = 6.8
            Case 5
                txtpH.Value = 7
            Case 6
                txtpH.Value = 7.2
            Case 7
                txtpH.Value = 7.4
            Case 8
                txtpH.Value = 7.6
            Case 9
                txtpH.Value = 7.8
            Case 10
                txtpH.Value = 8

        End Select

    End Sub

    ''' <summary>
    ''' Position n gives a stabiliser value of 10 times n, so the range is 10 to 100.
    ''' </summary>
    Private Sub TrackStabiliser_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackStabiliser.Scroll
        Select Case TrackStabiliser.Value
            Case 1
                txtStabiliser.Value = 10
            Case 2
                txtStabiliser.Value = 20
            Case 3
                txtStabiliser.Value = 30
            Case 4
                txtStabiliser.Value = 40
            Case 5
                txtStabiliser.Value = 50
            Case 6
                txtStabiliser.Value = 60
            Case 7
                txtStabiliser.Value = 70
            Case 8
                txtStabiliser.Value = 80
            Case 9
                txtStabiliser.Value = 90
            Case 10
                txtStabiliser.Value = 100
        End Select
    End Sub

    ''' <summary>
    ''' Position n gives a total alkalinity of 40 plus 20 times n. For example, position 1 gives 60
    ''' and position 10 gives 240.
    ''' </summary>
    Private Sub TrackAlkalinity_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackAlkalinity.Scroll
        Select Case TrackAlkalinity.Value
            Case 1
                txtTotalAlkalinity.Value = 60
            Case 2
                txtTotalAlkalinity.Value = 80
            Case 3
                txtTotalAlkalinity.Value = 100
            Case 4
                txtTotalAlkalinity.Value = 120
            Case 5
                txtTotalAlkalinity.Value = 140
            Case 6
                txtTotalAlkalinity.Value = 160
            Case 7
                txtTotalAlkalinity.Value = 180
            Case 8
                txtTotalAlkalinity.Value = 200
            Case 9
                txtTotalAlkalinity.Value = 220
            Case 10
                txtTotalAlkalinity.Value = 240
        End Select
    End Sub

    ''' <summary>
    ''' Position n gives a free chlorine value in txtSanitiser1 of 0.5 times n, from 0.5 to 5.
    ''' </summary>
    Private Sub TrackFreeChlorine_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackFreeChlorine.Scroll
        Select Case TrackFreeChlorine.Value
            Case 1
                txtSanitiser1.Value = 0.5
            Case 2
                txtSanitiser1.Value = 1
            Case 3
                txtSanitiser1.Value = 1.5
            Case 4
                txtSanitiser1.Value = 2
            Case 5
                txtSanitiser1.Value = 2.5
            Case 6
                txtSanitiser1.Value = 3
            Case 7
                txtSanitiser1.Value = 3.5
            Case 8
                txtSanitiser1.Value = 4
            Case 9
                txtSanitiser1.Value = 4.5
            Case 10
                txtSanitiser1.Value = 5
        End Select

    End Sub

    ''' <summary>
    ''' Uses the same 0.5-step scale as free chlorine, but writes the result into txtSanitiser2.
    ''' </summary>
    Private Sub TrackTotalChlorine_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackTotalChlorine.Scroll
        Select Case TrackTotalChlorine.Value
            Case 1
                txtSanitiser2.Value = 0.5
            Case 2
                txtSanitiser2.Value = 1
            Case 3
                txtSanitiser2.Value = 1.5
            Case 4
                txtSanitiser2.Value = 2
            Case 5
                txtSanitiser2.Value = 2.5
            Case 6
                txtSanitiser2.Value = 3
            Case 7
                txtSanitiser2.Value = 3.5
            Case 8
                txtSanitiser2.Value = 4
            Case 9
                txtSanitiser2.Value = 4.5
            Case 10
                txtSanitiser2.Value = 5
        End Select

    End Sub

    ''' <summary>
    ''' Position n gives a calcium hardness of 50 times n, from 50 to 500.
    ''' </summary>
    Private Sub TrackCalcium_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackCalcium.Scroll
        Select Case TrackCalcium.Value
            Case 1
                txtCalciumHardness.Value = 50
            Case 2
                txtCalciumHardness.Value = 100
            Case 3
                txtCalciumHardness.Value = 150
            Case 4
                txtCalciumHardness.Value = 200
            Case 5
                txtCalciumHardness.Value = 250
            Case 6
                txtCalciumHardness.Value = 300
            Case 7
                txtCalciumHardness.Value = 350
            Case 8
                txtCalciumHardness.Value = 400
            Case 9
                txtCalciumHardness.Value = 450
            Case 10
                txtCalciumHardness.Value = 500
        End Select

    End Sub

    ''' <summary>
    ''' The slider value is read as tenths. For example, 24 becomes "2.4", which UpdateSaltScale
    ''' maps to 0.092. An odd value such as 23 gives "2.3", which matches no case, so the salt level
    ''' is left as it was.
    ''' </summary>
    Private Sub TrackSalt_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackSalt.Scroll
        cmbSaltReading.Text = TrackSalt.Value / 10
        UpdateSaltScale()
    End Sub
End Class
