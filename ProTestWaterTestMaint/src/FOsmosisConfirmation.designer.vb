<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FOsmosisConfirmation
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FOsmosisConfirmation))
        Me.gbOsmosis = New System.Windows.Forms.GroupBox
        Me.btnOsmosis = New System.Windows.Forms.Button
        Me.lblOsmosis = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.gbBlackSpotAlgae = New System.Windows.Forms.GroupBox
        Me.btnBlackSpotAlgaeHeavy = New System.Windows.Forms.Button
        Me.btnBlackSpotAlgaeMedium = New System.Windows.Forms.Button
        Me.btnBlackSpotAlgaeLight = New System.Windows.Forms.Button
        Me.lblBlackSpotAlgae = New System.Windows.Forms.Label
        Me.gbOsmosis.SuspendLayout()
        Me.gbBlackSpotAlgae.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbOsmosis
        '
        Me.gbOsmosis.Controls.Add(Me.btnOsmosis)
        Me.gbOsmosis.Controls.Add(Me.lblOsmosis)
        Me.gbOsmosis.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbOsmosis.Location = New System.Drawing.Point(4, 4)
        Me.gbOsmosis.Name = "gbOsmosis"
        Me.gbOsmosis.Size = New System.Drawing.Size(368, 128)
        Me.gbOsmosis.TabIndex = 0
        Me.gbOsmosis.TabStop = False
        Me.gbOsmosis.Text = "Do You Have Osmosis?"
        '
        'btnOsmosis
        '
        Me.btnOsmosis.BackColor = System.Drawing.SystemColors.Control
        Me.btnOsmosis.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOsmosis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOsmosis.Location = New System.Drawing.Point(100, 96)
        Me.btnOsmosis.Name = "btnOsmosis"
        Me.btnOsmosis.Size = New System.Drawing.Size(164, 23)
        Me.btnOsmosis.TabIndex = 15
        Me.btnOsmosis.Text = "I Have Osmosis"
        '
        'lblOsmosis
        '
        Me.lblOsmosis.Location = New System.Drawing.Point(12, 20)
        Me.lblOsmosis.Name = "lblOsmosis"
        Me.lblOsmosis.Size = New System.Drawing.Size(348, 76)
        Me.lblOsmosis.TabIndex = 0
        Me.lblOsmosis.Text = " is only in fibreglass pool and spa surfaces.  It is the degradation of the gel c" & _
            "oat.  It looks like fine pinhead sized black dots (usually in vertical lines) al" & _
            "l over the surface.  It does not broom off in any way, is not raised off the surf" & _
            "ace and is not slippery."
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Location = New System.Drawing.Point(296, 328)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 15
        Me.btnCancel.Text = "Cancel"
        '
        'gbBlackSpotAlgae
        '
        Me.gbBlackSpotAlgae.Controls.Add(Me.btnBlackSpotAlgaeHeavy)
        Me.gbBlackSpotAlgae.Controls.Add(Me.btnBlackSpotAlgaeMedium)
        Me.gbBlackSpotAlgae.Controls.Add(Me.btnBlackSpotAlgaeLight)
        Me.gbBlackSpotAlgae.Controls.Add(Me.lblBlackSpotAlgae)
        Me.gbBlackSpotAlgae.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbBlackSpotAlgae.Location = New System.Drawing.Point(4, 136)
        Me.gbBlackSpotAlgae.Name = "gbBlackSpotAlgae"
        Me.gbBlackSpotAlgae.Size = New System.Drawing.Size(368, 184)
        Me.gbBlackSpotAlgae.TabIndex = 16
        Me.gbBlackSpotAlgae.TabStop = False
        Me.gbBlackSpotAlgae.Text = "Do You Have Black Spot Algae?"
        '
        'btnBlackSpotAlgaeHeavy
        '
        Me.btnBlackSpotAlgaeHeavy.BackColor = System.Drawing.SystemColors.Control
        Me.btnBlackSpotAlgaeHeavy.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBlackSpotAlgaeHeavy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBlackSpotAlgaeHeavy.Location = New System.Drawing.Point(12, 152)
        Me.btnBlackSpotAlgaeHeavy.Name = "btnBlackSpotAlgaeHeavy"
        Me.btnBlackSpotAlgaeHeavy.Size = New System.Drawing.Size(348, 23)
        Me.btnBlackSpotAlgaeHeavy.TabIndex = 17
        Me.btnBlackSpotAlgaeHeavy.Text = "I Have Black Spot Algae Over More Than 50% Of Surface (Heavy)"
        '
        'btnBlackSpotAlgaeMedium
        '
        Me.btnBlackSpotAlgaeMedium.BackColor = System.Drawing.SystemColors.Control
        Me.btnBlackSpotAlgaeMedium.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBlackSpotAlgaeMedium.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBlackSpotAlgaeMedium.Location = New System.Drawing.Point(12, 124)
        Me.btnBlackSpotAlgaeMedium.Name = "btnBlackSpotAlgaeMedium"
        Me.btnBlackSpotAlgaeMedium.Size = New System.Drawing.Size(348, 23)
        Me.btnBlackSpotAlgaeMedium.TabIndex = 16
        Me.btnBlackSpotAlgaeMedium.Text = "I Have Black Spot Algae Over 10 to 50% Of Surface (Medium)"
        '
        'btnBlackSpotAlgaeLight
        '
        Me.btnBlackSpotAlgaeLight.BackColor = System.Drawing.SystemColors.Control
        Me.btnBlackSpotAlgaeLight.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBlackSpotAlgaeLight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBlackSpotAlgaeLight.Location = New System.Drawing.Point(12, 96)
        Me.btnBlackSpotAlgaeLight.Name = "btnBlackSpotAlgaeLight"
        Me.btnBlackSpotAlgaeLight.Size = New System.Drawing.Size(348, 23)
        Me.btnBlackSpotAlgaeLight.TabIndex = 15
        Me.btnBlackSpotAlgaeLight.Text = "I Have Black Spot Algae Over Less Than 10% Of Surface (Light)"
        '
        'lblBlackSpotAlgae
        '
        Me.lblBlackSpotAlgae.Location = New System.Drawing.Point(12, 20)
        Me.lblBlackSpotAlgae.Name = "lblBlackSpotAlgae"
        Me.lblBlackSpotAlgae.Size = New System.Drawing.Size(348, 76)
        Me.lblBlackSpotAlgae.TabIndex = 0
        Me.lblBlackSpotAlgae.Text = " is common in calcium based (such as marbled or pebbled) pool and spa surfaces.  " & _
            "It is a dark green to black algae that eats into the surface.   It looks like dar" & _
            "k green to black raised pimples with a slippery surface.  Some of the algae will " & _
            "broom off the surface of the pool or spa."
        '
        'FOsmosisConfirmation
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.RoyalBlue
        Me.ClientSize = New System.Drawing.Size(378, 356)
        Me.Controls.Add(Me.gbBlackSpotAlgae)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.gbOsmosis)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.White
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FOsmosisConfirmation"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Water Appearance Confirmation"
        Me.gbOsmosis.ResumeLayout(False)
        Me.gbBlackSpotAlgae.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOsmosis As System.Windows.Forms.Button
    Friend WithEvents gbOsmosis As System.Windows.Forms.GroupBox
    Friend WithEvents lblOsmosis As System.Windows.Forms.Label
    Friend WithEvents gbBlackSpotAlgae As System.Windows.Forms.GroupBox
    Friend WithEvents lblBlackSpotAlgae As System.Windows.Forms.Label
    Friend WithEvents btnBlackSpotAlgaeLight As System.Windows.Forms.Button
    Friend WithEvents btnBlackSpotAlgaeMedium As System.Windows.Forms.Button
    Friend WithEvents btnBlackSpotAlgaeHeavy As System.Windows.Forms.Button

End Class
