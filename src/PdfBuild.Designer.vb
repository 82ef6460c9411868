<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PdfBuild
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PdfBuild))
        Me.TopStrip = New System.Windows.Forms.MenuStrip()
        Me.CloseItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtractItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BuildItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LandscapeItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintDataItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintDataNoClrItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtractedDataItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.JprDataItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.JprGroup = New System.Windows.Forms.GroupBox()
        Me.ScaleLabel = New System.Windows.Forms.Label()
        Me.ScaleBox = New System.Windows.Forms.ComboBox()
        Me.DpiBox = New System.Windows.Forms.ComboBox()
        Me.DpiLabel = New System.Windows.Forms.Label()
        Me.JprDataBox = New System.Windows.Forms.TextBox()
        Me.ExtractGroup = New System.Windows.Forms.GroupBox()
        Me.ExtractDataBox = New System.Windows.Forms.TextBox()
        Me.SelectGroup = New System.Windows.Forms.GroupBox()
        Me.FileLabel = New System.Windows.Forms.Label()
        Me.GeoDataBox = New System.Windows.Forms.TextBox()
        Me.FileValue = New System.Windows.Forms.Label()
        Me.TopStrip.SuspendLayout()
        Me.JprGroup.SuspendLayout()
        Me.ExtractGroup.SuspendLayout()
        Me.SelectGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'TopStrip
        '
        Me.TopStrip.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TopStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CloseItem, Me.SelectItem, Me.ExtractItem, Me.BuildItem, Me.SaveItem, Me.PrintItem})
        Me.TopStrip.Location = New System.Drawing.Point(0, 0)
        Me.TopStrip.Name = "TopStrip"
        Me.TopStrip.Size = New System.Drawing.Size(948, 24)
        Me.TopStrip.TabIndex = 2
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
        Me.SelectItem.Size = New System.Drawing.Size(135, 20)
        Me.SelectItem.Text = "&Select GeoPDF-file"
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
        Me.PrintItem.CheckOnClick = True
        Me.PrintItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LandscapeItem, Me.PrintDataItem, Me.PrintDataNoClrItem, Me.ExtractedDataItem, Me.JprDataItem})
        Me.PrintItem.Name = "PrintItem"
        Me.PrintItem.Size = New System.Drawing.Size(76, 20)
        Me.PrintItem.Text = "Print data"
        '
        'LandscapeItem
        '
        Me.LandscapeItem.CheckOnClick = True
        Me.LandscapeItem.Name = "LandscapeItem"
        Me.LandscapeItem.Size = New System.Drawing.Size(288, 22)
        Me.LandscapeItem.Text = "Landscape"
        '
        'PrintDataItem
        '
        Me.PrintDataItem.Name = "PrintDataItem"
        Me.PrintDataItem.Size = New System.Drawing.Size(288, 22)
        Me.PrintDataItem.Text = "Data from PDF-file"
        '
        'PrintDataNoClrItem
        '
        Me.PrintDataNoClrItem.Name = "PrintDataNoClrItem"
        Me.PrintDataNoClrItem.Size = New System.Drawing.Size(288, 22)
        Me.PrintDataNoClrItem.Text = "Data from PDF-file without colordata"
        '
        'ExtractedDataItem
        '
        Me.ExtractedDataItem.Name = "ExtractedDataItem"
        Me.ExtractedDataItem.Size = New System.Drawing.Size(288, 22)
        Me.ExtractedDataItem.Text = "Extracted data"
        '
        'JprDataItem
        '
        Me.JprDataItem.Name = "JprDataItem"
        Me.JprDataItem.Size = New System.Drawing.Size(288, 22)
        Me.JprDataItem.Text = "JPR-data"
        '
        'JprGroup
        '
        Me.JprGroup.BackColor = System.Drawing.SystemColors.ControlLight
        Me.JprGroup.Controls.Add(Me.ScaleLabel)
        Me.JprGroup.Controls.Add(Me.ScaleBox)
        Me.JprGroup.Controls.Add(Me.DpiBox)
        Me.JprGroup.Controls.Add(Me.DpiLabel)
        Me.JprGroup.Controls.Add(Me.JprDataBox)
        Me.JprGroup.Location = New System.Drawing.Point(12, 576)
        Me.JprGroup.Name = "JprGroup"
        Me.JprGroup.Size = New System.Drawing.Size(927, 265)
        Me.JprGroup.TabIndex = 21
        Me.JprGroup.TabStop = False
        Me.JprGroup.Text = "JPR data"
        '
        'ScaleLabel
        '
        Me.ScaleLabel.AutoSize = True
        Me.ScaleLabel.Location = New System.Drawing.Point(488, 20)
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
        'ExtractGroup
        '
        Me.ExtractGroup.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ExtractGroup.Controls.Add(Me.ExtractDataBox)
        Me.ExtractGroup.Location = New System.Drawing.Point(12, 319)
        Me.ExtractGroup.Name = "ExtractGroup"
        Me.ExtractGroup.Size = New System.Drawing.Size(927, 241)
        Me.ExtractGroup.TabIndex = 20
        Me.ExtractGroup.TabStop = False
        Me.ExtractGroup.Text = "Extracted data"
        '
        'ExtractDataBox
        '
        Me.ExtractDataBox.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ExtractDataBox.Font = New System.Drawing.Font("Consolas", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExtractDataBox.Location = New System.Drawing.Point(18, 35)
        Me.ExtractDataBox.Multiline = True
        Me.ExtractDataBox.Name = "ExtractDataBox"
        Me.ExtractDataBox.ReadOnly = True
        Me.ExtractDataBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ExtractDataBox.Size = New System.Drawing.Size(885, 200)
        Me.ExtractDataBox.TabIndex = 12
        Me.ExtractDataBox.Text = "Extracted data"
        '
        'SelectGroup
        '
        Me.SelectGroup.BackColor = System.Drawing.SystemColors.ControlLight
        Me.SelectGroup.Controls.Add(Me.FileLabel)
        Me.SelectGroup.Controls.Add(Me.GeoDataBox)
        Me.SelectGroup.Controls.Add(Me.FileValue)
        Me.SelectGroup.Location = New System.Drawing.Point(12, 40)
        Me.SelectGroup.Name = "SelectGroup"
        Me.SelectGroup.Size = New System.Drawing.Size(927, 260)
        Me.SelectGroup.TabIndex = 19
        Me.SelectGroup.TabStop = False
        Me.SelectGroup.Text = "Selected File"
        '
        'FileLabel
        '
        Me.FileLabel.AutoSize = True
        Me.FileLabel.BackColor = System.Drawing.Color.Transparent
        Me.FileLabel.Location = New System.Drawing.Point(15, 20)
        Me.FileLabel.Name = "FileLabel"
        Me.FileLabel.Size = New System.Drawing.Size(119, 16)
        Me.FileLabel.TabIndex = 10
        Me.FileLabel.Text = "GeoPDF-file name"
        '
        'GeoDataBox
        '
        Me.GeoDataBox.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GeoDataBox.Font = New System.Drawing.Font("Consolas", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GeoDataBox.Location = New System.Drawing.Point(20, 45)
        Me.GeoDataBox.Multiline = True
        Me.GeoDataBox.Name = "GeoDataBox"
        Me.GeoDataBox.ReadOnly = True
        Me.GeoDataBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GeoDataBox.Size = New System.Drawing.Size(885, 200)
        Me.GeoDataBox.TabIndex = 12
        Me.GeoDataBox.Text = "Text GeoPDF-file"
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
        'PdfBuild
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.BackGroundImage
        Me.ClientSize = New System.Drawing.Size(948, 850)
        Me.Controls.Add(Me.JprGroup)
        Me.Controls.Add(Me.ExtractGroup)
        Me.Controls.Add(Me.SelectGroup)
        Me.Controls.Add(Me.TopStrip)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "PdfBuild"
        Me.Text = "PdfBuild"
        Me.TopStrip.ResumeLayout(False)
        Me.TopStrip.PerformLayout()
        Me.JprGroup.ResumeLayout(False)
        Me.JprGroup.PerformLayout()
        Me.ExtractGroup.ResumeLayout(False)
        Me.ExtractGroup.PerformLayout()
        Me.SelectGroup.ResumeLayout(False)
        Me.SelectGroup.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TopStrip As MenuStrip
    Friend WithEvents CloseItem As ToolStripMenuItem
    Friend WithEvents SelectItem As ToolStripMenuItem
    Friend WithEvents ExtractItem As ToolStripMenuItem
    Friend WithEvents BuildItem As ToolStripMenuItem
    Friend WithEvents SaveItem As ToolStripMenuItem
    Friend WithEvents JprGroup As GroupBox
    Friend WithEvents DpiBox As ComboBox
    Friend WithEvents DpiLabel As Label
    Friend WithEvents JprDataBox As TextBox
    Friend WithEvents ExtractGroup As GroupBox
    Friend WithEvents ExtractDataBox As TextBox
    Friend WithEvents SelectGroup As GroupBox
    Friend WithEvents FileLabel As Label
    Friend WithEvents GeoDataBox As TextBox
    Friend WithEvents FileValue As Label
    Friend WithEvents PrintItem As ToolStripMenuItem
    Friend WithEvents LandscapeItem As ToolStripMenuItem
    Friend WithEvents PrintDataItem As ToolStripMenuItem
    Friend WithEvents PrintDataNoClrItem As ToolStripMenuItem
    Friend WithEvents ExtractedDataItem As ToolStripMenuItem
    Friend WithEvents JprDataItem As ToolStripMenuItem
    Friend WithEvents ScaleLabel As Label
    Friend WithEvents ScaleBox As ComboBox
End Class
