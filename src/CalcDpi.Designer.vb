<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CalcDpi
    Inherits System.Windows.Forms.Form

    'Overrides Dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CalcDpi))
        Me.TopStrip = New System.Windows.Forms.MenuStrip()
        Me.CloseItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalculateItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnitLabel = New System.Windows.Forms.Label()
        Me.UnitBox = New System.Windows.Forms.ComboBox()
        Me.PhyHeightLabel = New System.Windows.Forms.Label()
        Me.PhyWidthLabel = New System.Windows.Forms.Label()
        Me.PixHeightLabel = New System.Windows.Forms.Label()
        Me.PixWidthLabel = New System.Windows.Forms.Label()
        Me.PhyHeightValue = New System.Windows.Forms.TextBox()
        Me.PhyWidthValue = New System.Windows.Forms.TextBox()
        Me.PixHeightValue = New System.Windows.Forms.TextBox()
        Me.PixWidthValue = New System.Windows.Forms.TextBox()
        Me.HorResLabel = New System.Windows.Forms.Label()
        Me.VerResLabel = New System.Windows.Forms.Label()
        Me.HorResValue = New System.Windows.Forms.Label()
        Me.VerResValue = New System.Windows.Forms.Label()
        Me.ResValue = New System.Windows.Forms.Label()
        Me.ResLabel = New System.Windows.Forms.Label()
        Me.TopStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'TopStrip
        '
        Me.TopStrip.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TopStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CloseItem, Me.CalculateItem})
        Me.TopStrip.Location = New System.Drawing.Point(0, 0)
        Me.TopStrip.Name = "TopStrip"
        Me.TopStrip.Size = New System.Drawing.Size(436, 24)
        Me.TopStrip.TabIndex = 1
        Me.TopStrip.Text = "MenuStrip1"
        '
        'CloseItem
        '
        Me.CloseItem.Name = "CloseItem"
        Me.CloseItem.Size = New System.Drawing.Size(55, 20)
        Me.CloseItem.Text = "&Close"
        '
        'CalculateItem
        '
        Me.CalculateItem.Name = "CalculateItem"
        Me.CalculateItem.Size = New System.Drawing.Size(143, 20)
        Me.CalculateItem.Text = "Calculate &Resolution"
        '
        'UnitLabel
        '
        Me.UnitLabel.AutoSize = True
        Me.UnitLabel.BackColor = System.Drawing.Color.Transparent
        Me.UnitLabel.Location = New System.Drawing.Point(28, 50)
        Me.UnitLabel.Name = "UnitLabel"
        Me.UnitLabel.Size = New System.Drawing.Size(130, 16)
        Me.UnitLabel.TabIndex = 2
        Me.UnitLabel.Text = "Unit for Physical size"
        '
        'UnitBox
        '
        Me.UnitBox.FormattingEnabled = True
        Me.UnitBox.Location = New System.Drawing.Point(232, 47)
        Me.UnitBox.Name = "UnitBox"
        Me.UnitBox.Size = New System.Drawing.Size(87, 24)
        Me.UnitBox.TabIndex = 4
        '
        'PhyHeightLabel
        '
        Me.PhyHeightLabel.AutoSize = True
        Me.PhyHeightLabel.BackColor = System.Drawing.Color.Transparent
        Me.PhyHeightLabel.Location = New System.Drawing.Point(28, 110)
        Me.PhyHeightLabel.Name = "PhyHeightLabel"
        Me.PhyHeightLabel.Size = New System.Drawing.Size(98, 16)
        Me.PhyHeightLabel.TabIndex = 5
        Me.PhyHeightLabel.Text = "Physical height"
        '
        'PhyWidthLabel
        '
        Me.PhyWidthLabel.AutoSize = True
        Me.PhyWidthLabel.BackColor = System.Drawing.Color.Transparent
        Me.PhyWidthLabel.Location = New System.Drawing.Point(28, 138)
        Me.PhyWidthLabel.Name = "PhyWidthLabel"
        Me.PhyWidthLabel.Size = New System.Drawing.Size(92, 16)
        Me.PhyWidthLabel.TabIndex = 6
        Me.PhyWidthLabel.Text = "Physical width"
        '
        'PixHeightLabel
        '
        Me.PixHeightLabel.AutoSize = True
        Me.PixHeightLabel.BackColor = System.Drawing.Color.Transparent
        Me.PixHeightLabel.Location = New System.Drawing.Point(28, 166)
        Me.PixHeightLabel.Name = "PixHeightLabel"
        Me.PixHeightLabel.Size = New System.Drawing.Size(91, 16)
        Me.PixHeightLabel.TabIndex = 7
        Me.PixHeightLabel.Text = "Height in pixel"
        '
        'PixWidthLabel
        '
        Me.PixWidthLabel.AutoSize = True
        Me.PixWidthLabel.BackColor = System.Drawing.Color.Transparent
        Me.PixWidthLabel.Location = New System.Drawing.Point(28, 194)
        Me.PixWidthLabel.Name = "PixWidthLabel"
        Me.PixWidthLabel.Size = New System.Drawing.Size(86, 16)
        Me.PixWidthLabel.TabIndex = 8
        Me.PixWidthLabel.Text = "Width in pixel"
        '
        'PhyHeightValue
        '
        Me.PhyHeightValue.Location = New System.Drawing.Point(232, 104)
        Me.PhyHeightValue.Name = "PhyHeightValue"
        Me.PhyHeightValue.Size = New System.Drawing.Size(168, 22)
        Me.PhyHeightValue.TabIndex = 9
        Me.PhyHeightValue.WordWrap = False
        '
        'PhyWidthValue
        '
        Me.PhyWidthValue.Location = New System.Drawing.Point(232, 132)
        Me.PhyWidthValue.Name = "PhyWidthValue"
        Me.PhyWidthValue.Size = New System.Drawing.Size(168, 22)
        Me.PhyWidthValue.TabIndex = 10
        Me.PhyWidthValue.WordWrap = False
        '
        'PixHeightValue
        '
        Me.PixHeightValue.Location = New System.Drawing.Point(232, 160)
        Me.PixHeightValue.Name = "PixHeightValue"
        Me.PixHeightValue.Size = New System.Drawing.Size(168, 22)
        Me.PixHeightValue.TabIndex = 11
        Me.PixHeightValue.WordWrap = False
        '
        'PixWidthValue
        '
        Me.PixWidthValue.Location = New System.Drawing.Point(232, 188)
        Me.PixWidthValue.Name = "PixWidthValue"
        Me.PixWidthValue.Size = New System.Drawing.Size(168, 22)
        Me.PixWidthValue.TabIndex = 12
        Me.PixWidthValue.WordWrap = False
        '
        'HorResLabel
        '
        Me.HorResLabel.AutoSize = True
        Me.HorResLabel.BackColor = System.Drawing.Color.Transparent
        Me.HorResLabel.Location = New System.Drawing.Point(28, 279)
        Me.HorResLabel.Name = "HorResLabel"
        Me.HorResLabel.Size = New System.Drawing.Size(167, 16)
        Me.HorResLabel.TabIndex = 13
        Me.HorResLabel.Text = "Horizontal resolution in DPI"
        '
        'VerResLabel
        '
        Me.VerResLabel.AutoSize = True
        Me.VerResLabel.BackColor = System.Drawing.Color.Transparent
        Me.VerResLabel.Location = New System.Drawing.Point(28, 249)
        Me.VerResLabel.Name = "VerResLabel"
        Me.VerResLabel.Size = New System.Drawing.Size(152, 16)
        Me.VerResLabel.TabIndex = 14
        Me.VerResLabel.Text = "Vertical resolution in DPI"
        '
        'HorResValue
        '
        Me.HorResValue.BackColor = System.Drawing.SystemColors.ControlLight
        Me.HorResValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.HorResValue.Location = New System.Drawing.Point(232, 275)
        Me.HorResValue.Name = "HorResValue"
        Me.HorResValue.Size = New System.Drawing.Size(168, 20)
        Me.HorResValue.TabIndex = 15
        '
        'VerResValue
        '
        Me.VerResValue.BackColor = System.Drawing.SystemColors.ControlLight
        Me.VerResValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.VerResValue.Location = New System.Drawing.Point(232, 245)
        Me.VerResValue.Name = "VerResValue"
        Me.VerResValue.Size = New System.Drawing.Size(168, 20)
        Me.VerResValue.TabIndex = 16
        '
        'ResValue
        '
        Me.ResValue.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ResValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ResValue.Location = New System.Drawing.Point(232, 326)
        Me.ResValue.Name = "ResValue"
        Me.ResValue.Size = New System.Drawing.Size(168, 20)
        Me.ResValue.TabIndex = 18
        '
        'ResLabel
        '
        Me.ResLabel.AutoSize = True
        Me.ResLabel.BackColor = System.Drawing.Color.Transparent
        Me.ResLabel.Location = New System.Drawing.Point(28, 330)
        Me.ResLabel.Name = "ResLabel"
        Me.ResLabel.Size = New System.Drawing.Size(110, 16)
        Me.ResLabel.TabIndex = 17
        Me.ResLabel.Text = "Resolution in DPI"
        '
        'CalcDpi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.BackGroundImage
        Me.ClientSize = New System.Drawing.Size(436, 403)
        Me.Controls.Add(Me.ResValue)
        Me.Controls.Add(Me.ResLabel)
        Me.Controls.Add(Me.VerResValue)
        Me.Controls.Add(Me.HorResValue)
        Me.Controls.Add(Me.VerResLabel)
        Me.Controls.Add(Me.HorResLabel)
        Me.Controls.Add(Me.PixWidthValue)
        Me.Controls.Add(Me.PixHeightValue)
        Me.Controls.Add(Me.PhyWidthValue)
        Me.Controls.Add(Me.PhyHeightValue)
        Me.Controls.Add(Me.PixWidthLabel)
        Me.Controls.Add(Me.PixHeightLabel)
        Me.Controls.Add(Me.PhyWidthLabel)
        Me.Controls.Add(Me.PhyHeightLabel)
        Me.Controls.Add(Me.UnitBox)
        Me.Controls.Add(Me.UnitLabel)
        Me.Controls.Add(Me.TopStrip)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "CalcDpi"
        Me.Text = "DpiCalc"
        Me.TopStrip.ResumeLayout(False)
        Me.TopStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TopStrip As MenuStrip
    Friend WithEvents CloseItem As ToolStripMenuItem
    Friend WithEvents CalculateItem As ToolStripMenuItem
    Friend WithEvents UnitLabel As Label
    Friend WithEvents UnitBox As ComboBox
    Friend WithEvents PhyHeightLabel As Label
    Friend WithEvents PhyWidthLabel As Label
    Friend WithEvents PixHeightLabel As Label
    Friend WithEvents PixWidthLabel As Label
    Friend WithEvents PhyHeightValue As TextBox
    Friend WithEvents PhyWidthValue As TextBox
    Friend WithEvents PixHeightValue As TextBox
    Friend WithEvents PixWidthValue As TextBox
    Friend WithEvents HorResLabel As Label
    Friend WithEvents VerResLabel As Label
    Friend WithEvents HorResValue As Label
    Friend WithEvents VerResValue As Label
    Friend WithEvents ResValue As Label
    Friend WithEvents ResLabel As Label
End Class
