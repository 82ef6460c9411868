<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OziBuild
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OziBuild))
        Me.TopStrip = New System.Windows.Forms.MenuStrip()
        Me.CloseItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtractItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BuildItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LandscapeItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintDataItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtractedDataItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.JprDataItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeoDataBox = New System.Windows.Forms.TextBox()
        Me.FileValue = New System.Windows.Forms.Label()
        Me.FileLabel = New System.Windows.Forms.Label()
        Me.SelectGroup = New System.Windows.Forms.GroupBox()
        Me.ExtractGroup = New System.Windows.Forms.GroupBox()
        Me.ExtractDataBox = New System.Windows.Forms.TextBox()
        Me.JprGroup = New System.Windows.Forms.GroupBox()
        Me.ScaleLabel = New System.Windows.Forms.Label()
        Me.ScaleBox = New System.Windows.Forms.ComboBox()
        Me.DpiBox = New System.Windows.Forms.ComboBox()
        Me.DpiLabel = New System.Windows.Forms.Label()
        Me.JprDataBox = New System.Windows.Forms.TextBox()
        Me.TopStrip.SuspendLayout()
        Me.SelectGroup.SuspendLayout()
        Me.ExtractGroup.SuspendLayout()
        Me.JprGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'TopStrip
        '
        Me.TopStrip.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TopStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CloseItem, Me.SelectItem, Me.ExtractItem, Me.BuildItem, Me.SaveItem, Me.PrintItem})
        Me.TopStrip.Location = New System.Drawing.Point(0, 0)
        Me.TopStrip.Name = "TopStrip"
        Me.TopStrip.Size = New System.Drawing.Size(953, 24)
        Me.TopStrip.TabIndex = 0
        Me.TopStrip.Text = "MenuStrip1"
        '
        'CloseItem
        '
        Me.CloseItem.Name = "CloseItem"
        Me.CloseItem.Size = New System.Drawing.Size(55, 20)
        Me.CloseItem.Text = "&Close"
        '
        'SelectItem
        '
        Me.SelectItem.Name = "SelectItem"
        Me.SelectItem.Size = New System.Drawing.Size(133, 20)
        Me.SelectItem.Text = "&Select Ozi MAP-file"
        '
        'ExtractItem
        '
        Me.ExtractItem.Name = "ExtractItem"
        Me.ExtractItem.Size = New System.Drawing.Size(90, 20)
        Me.ExtractItem.Text = "&Extract data"
        '
        'BuildItem
        '
        Me.BuildItem.Name = "BuildItem"
        Me.BuildItem.Size = New System.Drawing.Size(100, 20)
        Me.BuildItem.Text = "&Build JPR-file"
        '
        'SaveItem
        '
        Me.SaveItem.Name = "SaveItem"
        Me.SaveItem.Size = New System.Drawing.Size(102, 20)
        Me.SaveItem.Text = "Save &JPR-file"
        '
        'PrintItem
        '
        Me.PrintItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LandscapeItem, Me.PrintDataItem, Me.ExtractedDataItem, Me.JprDataItem})
        Me.PrintItem.Name = "PrintItem"
        Me.PrintItem.Size = New System.Drawing.Size(76, 20)
        Me.PrintItem.Text = "Print data"
        '
        'LandscapeItem
        '
        Me.LandscapeItem.CheckOnClick = True
        Me.LandscapeItem.Name = "LandscapeItem"
        Me.LandscapeItem.Size = New System.Drawing.Size(209, 22)
        Me.LandscapeItem.Text = "Landscape"
        '
        'PrintDataItem
        '
        Me.PrintDataItem.Name = "PrintDataItem"
        Me.PrintDataItem.Size = New System.Drawing.Size(209, 22)
        Me.PrintDataItem.Text = "Data from Ozi MAP-file"
        '
        'ExtractedDataItem
        '
        Me.ExtractedDataItem.Name = "ExtractedDataItem"
        Me.ExtractedDataItem.Size = New System.Drawing.Size(209, 22)
        Me.ExtractedDataItem.Text = "Extracted data"
        '
        'JprDataItem
        '
        Me.JprDataItem.Name = "JprDataItem"
        Me.JprDataItem.Size = New System.Drawing.Size(209, 22)
        Me.JprDataItem.Text = "JPR-data"
        '
        'GeoDataBox
        '
        Me.GeoDataBox.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GeoDataBox.Font = New System.Drawing.Font("Consolas", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GeoDataBox.Location = New System.Drawing.Point(21, 45)
        Me.GeoDataBox.Multiline = True
        Me.GeoDataBox.Name = "GeoDataBox"
        Me.GeoDataBox.ReadOnly = True
        Me.GeoDataBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GeoDataBox.Size = New System.Drawing.Size(885, 200)
        Me.GeoDataBox.TabIndex = 12
        Me.GeoDataBox.Text = "Text MAP-file"
        '
        'FileValue
        '
        Me.FileValue.BackColor = System.Drawing.SystemColors.ControlLight
        Me.FileValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FileValue.Location = New System.Drawing.Point(150, 20)
        Me.FileValue.Name = "FileValue"
        Me.FileValue.Size = New System.Drawing.Size(755, 20)
        Me.FileValue.TabIndex = 11
        '
        'FileLabel
        '
        Me.FileLabel.AutoSize = True
        Me.FileLabel.BackColor = System.Drawing.Color.Transparent
        Me.FileLabel.Location = New System.Drawing.Point(15, 20)
        Me.FileLabel.Name = "FileLabel"
        Me.FileLabel.Size = New System.Drawing.Size(117, 16)
        Me.FileLabel.TabIndex = 10
        Me.FileLabel.Text = "Ozi MAP-file name"
        '
        'SelectGroup
        '
        Me.SelectGroup.BackColor = System.Drawing.SystemColors.ControlLight
        Me.SelectGroup.Controls.Add(Me.FileLabel)
        Me.SelectGroup.Controls.Add(Me.GeoDataBox)
        Me.SelectGroup.Controls.Add(Me.FileValue)
        Me.SelectGroup.Location = New System.Drawing.Point(15, 40)
        Me.SelectGroup.Name = "SelectGroup"
        Me.SelectGroup.Size = New System.Drawing.Size(927, 260)
        Me.SelectGroup.TabIndex = 13
        Me.SelectGroup.TabStop = False
        Me.SelectGroup.Text = "Selected File"
        '
        'ExtractGroup
        '
        Me.ExtractGroup.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ExtractGroup.Controls.Add(Me.ExtractDataBox)
        Me.ExtractGroup.Location = New System.Drawing.Point(15, 319)
        Me.ExtractGroup.Name = "ExtractGroup"
        Me.ExtractGroup.Size = New System.Drawing.Size(927, 241)
        Me.ExtractGroup.TabIndex = 14
        Me.ExtractGroup.TabStop = False
        Me.ExtractGroup.Text = "Extracted data"
        '
        'ExtractDataBox
        '
        Me.ExtractDataBox.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ExtractDataBox.Font = New System.Drawing.Font("Consolas", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExtractDataBox.Location = New System.Drawing.Point(20, 25)
        Me.ExtractDataBox.Multiline = True
        Me.ExtractDataBox.Name = "ExtractDataBox"
        Me.ExtractDataBox.ReadOnly = True
        Me.ExtractDataBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ExtractDataBox.Size = New System.Drawing.Size(885, 200)
        Me.ExtractDataBox.TabIndex = 12
        Me.ExtractDataBox.Text = "Extracted data"
        '
        'JprGroup
        '
        Me.JprGroup.BackColor = System.Drawing.SystemColors.ControlLight
        Me.JprGroup.Controls.Add(Me.ScaleLabel)
        Me.JprGroup.Controls.Add(Me.ScaleBox)
        Me.JprGroup.Controls.Add(Me.DpiBox)
        Me.JprGroup.Controls.Add(Me.DpiLabel)
        Me.JprGroup.Controls.Add(Me.JprDataBox)
        Me.JprGroup.Location = New System.Drawing.Point(15, 576)
        Me.JprGroup.Name = "JprGroup"
        Me.JprGroup.Size = New System.Drawing.Size(927, 265)
        Me.JprGroup.TabIndex = 15
        Me.JprGroup.TabStop = False
        Me.JprGroup.Text = "JPR data"
        '
        'ScaleLabel
        '
        Me.ScaleLabel.AutoSize = True
        Me.ScaleLabel.Location = New System.Drawing.Point(484, 20)
        Me.ScaleLabel.Name = "ScaleLabel"
        Me.ScaleLabel.Size = New System.Drawing.Size(213, 16)
        Me.ScaleLabel.TabIndex = 18
        Me.ScaleLabel.Text = "Scale to calculate resolution in DPI"
        '
        'ScaleBox
        '
        Me.ScaleBox.FormattingEnabled = True
        Me.ScaleBox.Location = New System.Drawing.Point(707, 17)
        Me.ScaleBox.Name = "ScaleBox"
        Me.ScaleBox.Size = New System.Drawing.Size(196, 24)
        Me.ScaleBox.TabIndex = 17
        '
        'DpiBox
        '
        Me.DpiBox.FormattingEnabled = True
        Me.DpiBox.Location = New System.Drawing.Point(251, 17)
        Me.DpiBox.Name = "DpiBox"
        Me.DpiBox.Size = New System.Drawing.Size(196, 24)
        Me.DpiBox.TabIndex = 14
        '
        'DpiLabel
        '
        Me.DpiLabel.AutoSize = True
        Me.DpiLabel.Location = New System.Drawing.Point(15, 20)
        Me.DpiLabel.Name = "DpiLabel"
        Me.DpiLabel.Size = New System.Drawing.Size(217, 16)
        Me.DpiLabel.TabIndex = 13
        Me.DpiLabel.Text = "Resolution in DPI to calculate scale"
        '
        'JprDataBox
        '
        Me.JprDataBox.BackColor = System.Drawing.SystemColors.ControlLight
        Me.JprDataBox.Font = New System.Drawing.Font("Consolas", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.JprDataBox.Location = New System.Drawing.Point(18, 50)
        Me.JprDataBox.Multiline = True
        Me.JprDataBox.Name = "JprDataBox"
        Me.JprDataBox.ReadOnly = True
        Me.JprDataBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.JprDataBox.Size = New System.Drawing.Size(885, 200)
        Me.JprDataBox.TabIndex = 12
        Me.JprDataBox.Text = "JPR Data"
        '
        'OziBuild
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.BackGroundImage
        Me.ClientSize = New System.Drawing.Size(953, 851)
        Me.Controls.Add(Me.JprGroup)
        Me.Controls.Add(Me.ExtractGroup)
        Me.Controls.Add(Me.SelectGroup)
        Me.Controls.Add(Me.TopStrip)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.TopStrip
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "OziBuild"
        Me.Text = "OziBuild"
        Me.TopStrip.ResumeLayout(False)
        Me.TopStrip.PerformLayout()
        Me.SelectGroup.ResumeLayout(False)
        Me.SelectGroup.PerformLayout()
        Me.ExtractGroup.ResumeLayout(False)
        Me.ExtractGroup.PerformLayout()
        Me.JprGroup.ResumeLayout(False)
        Me.JprGroup.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TopStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents CloseItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GeoDataBox As System.Windows.Forms.TextBox
    Friend WithEvents FileValue As System.Windows.Forms.Label
    Friend WithEvents FileLabel As System.Windows.Forms.Label
    Friend WithEvents SelectItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtractItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BuildItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectGroup As System.Windows.Forms.GroupBox
    Friend WithEvents SaveItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtractGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ExtractDataBox As System.Windows.Forms.TextBox
    Friend WithEvents JprGroup As System.Windows.Forms.GroupBox
    Friend WithEvents JprDataBox As System.Windows.Forms.TextBox
    Friend WithEvents DpiBox As System.Windows.Forms.ComboBox
    Friend WithEvents DpiLabel As System.Windows.Forms.Label
    Friend WithEvents PrintItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LandscapeItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintDataItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtractedDataItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents JprDataItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScaleLabel As Label
    Friend WithEvents ScaleBox As ComboBox
End Class
