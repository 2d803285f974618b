' Modal dialog that asks whether the water shows osmosis or black spot algae, and if algae, how
' much of the surface it covers. Load builds the group titles, labels and button captions from two
' names fetched once when the form is built. Each answer button records its appearance, sets
' Response to Ok and closes. Cancel sets only Response. After ShowDialog returns, the caller reads
' Response and then SelectedTestWaterAppearance.
Imports ProTestBusinessDataLayer

Public Class FOsmosisConfirmation

    ''' <summary>
    ''' Left at its default, which is neither Ok nor Cancel, if the form is closed other than by its
    ''' buttons.
    ''' </summary>
    Private m_mbrResponse As MsgBoxResult
    ''' <summary>
    ''' Only the answer buttons set this, so it means something only when Response is Ok.
    ''' </summary>
    Private m_iSelectedTestWaterAppearance As TestWaterAppearance
    Private m_sOsmosisName As String = TestWaterAppearanceConversion.TypeToString(TestWaterAppearance.Osmosis)
    Private m_sBlackSpotAlgaeName As String = TestWaterAppearanceConversion.GetBlackSpotAlgaeName()

    Public ReadOnly Property Response() As MsgBoxResult
        Get
            Return m_mbrResponse
        End Get
    End Property

    Public ReadOnly Property SelectedTestWaterAppearance() As TestWaterAppearance
        Get
            Return m_iSelectedTestWaterAppearance
        End Get
    End Property

    ''' <summary>
    ''' The prefix check keeps repeated reads from doubling the name, so Load can write the result
    ''' back into the label and callers can read it again later.
    ''' </summary>
    Public ReadOnly Property GetOsmosisDesc() As String
        Get
            ' Once Load has run, the label already begins with the name.
            If Me.lblOsmosis.Text.StartsWith(m_sOsmosisName) Then Return Me.lblOsmosis.Text
            Return m_sOsmosisName + Me.lblOsmosis.Text
        End Get
    End Property

    Public ReadOnly Property GetBlackSpotAlgaeDesc() As String
        Get
            ' Same rule as the osmosis description, for the algae label.
            If Me.lblBlackSpotAlgae.Text.StartsWith(m_sBlackSpotAlgaeName) Then Return Me.lblBlackSpotAlgae.Text
            Return m_sBlackSpotAlgaeName + Me.lblBlackSpotAlgae.Text
        End Get
    End Property

    Private Sub FOsmosisConfirmation_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.gbOsmosis.Text = "Do You Have " + m_sOsmosisName + "?"
        Me.lblOsmosis.Text = GetOsmosisDesc
        Me.btnOsmosis.Text = "I Have " + m_sOsmosisName

        Me.gbBlackSpotAlgae.Text = "Do You Have " + m_sBlackSpotAlgaeName + "?"
        Me.lblBlackSpotAlgae.Text = GetBlackSpotAlgaeDesc
        ' The percentages appear only in the captions. Light, Medium and Heavy come from which
        ' handler runs.
        Me.btnBlackSpotAlgaeLight.Text = "I Have " + m_sBlackSpotAlgaeName + " Over Less Than 10% Of Surface (Light)"
        Me.btnBlackSpotAlgaeMedium.Text = "I Have " + m_sBlackSpotAlgaeName + " Over 10 to 50% Of Surface (Medium)"
        Me.btnBlackSpotAlgaeHeavy.Text = "I Have " + m_sBlackSpotAlgaeName + " Over More Than 50% Of Surface (Heavy)"

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' The selected appearance is left untouched.
        m_mbrResponse = MsgBoxResult.Cancel
        ' Closing a dialog shown with ShowDialog does not dispose it, so its Response stays readable
        ' by the caller (Hide would leave the other windows disabled under Mono).
        Me.Close()
    End Sub

    Private Sub btnOsmosis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOsmosis.Click
        ' These four handlers are the only places that set Ok.
        m_iSelectedTestWaterAppearance = TestWaterAppearance.Osmosis
        m_mbrResponse = MsgBoxResult.Ok
        Me.Close()
    End Sub

    Private Sub btnBlackSpotAlgaeLight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBlackSpotAlgaeLight.Click
        m_iSelectedTestWaterAppearance = TestWaterAppearance.BlackSpotAlgaeLight
        m_mbrResponse = MsgBoxResult.Ok
        Me.Close()
    End Sub

    Private Sub btnBlackSpotAlgaeMedium_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBlackSpotAlgaeMedium.Click
        m_iSelectedTestWaterAppearance = TestWaterAppearance.BlackSpotAlgaeMedium
        m_mbrResponse = MsgBoxResult.Ok
        Me.Close()
    End Sub

    Private Sub btnBlackSpotAlgaeHeavy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBlackSpotAlgaeHeavy.Click
        m_iSelectedTestWaterAppearance = TestWaterAppearance.BlackSpotAlgaeHeavy
        m_mbrResponse = MsgBoxResult.Ok
        Me.Close()
    End Sub

End Class
