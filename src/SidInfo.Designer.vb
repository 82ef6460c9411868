<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SidInfo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SidInfo))
        Me.TopStrip = New System.Windows.Forms.MenuStrip()
        Me.CloseItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LandscapeItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintDataItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintDataNoClrItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BottomStrip = New System.Windows.Forms.StatusStrip()
        Me.GdalVersion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GeoDataBox = New System.Windows.Forms.TextBox()
        Me.FileValue = New System.Windows.Forms.Label()
        Me.FileLabel = New System.Windows.Forms.Label()
        Me.TopStrip.SuspendLayout()
        Me.BottomStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'TopStrip
        '
        Me.TopStrip.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TopStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CloseItem, Me.SelectItem, Me.PrintItem})
        Me.TopStrip.Location = New System.Drawing.Point(0, 0)
        Me.TopStrip.Name = "TopStrip"
        Me.TopStrip.Size = New System.Drawing.Size(952, 24)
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
        Me.SelectItem.Size = New System.Drawing.Size(119, 20)
        Me.SelectItem.Text = "&Select MrSID-file"
        '
        'PrintItem
        '
        Me.PrintItem.CheckOnClick = True
        Me.PrintItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LandscapeItem, Me.PrintDataItem, Me.PrintDataNoClrItem})
        Me.PrintItem.Name = "PrintItem"
        Me.PrintItem.Size = New System.Drawing.Size(46, 20)
        Me.PrintItem.Text = "Print"
        '
        'LandscapeItem
        '
        Me.LandscapeItem.CheckOnClick = True
        Me.LandscapeItem.Name = "LandscapeItem"
        Me.LandscapeItem.Size = New System.Drawing.Size(315, 22)
        Me.LandscapeItem.Text = "Landscape"
        '
        'PrintDataItem
        '
        Me.PrintDataItem.Name = "PrintDataItem"
        Me.PrintDataItem.Size = New System.Drawing.Size(315, 22)
        Me.PrintDataItem.Text = "Print data from PDF-file"
        '
        'PrintDataNoClrItem
        '
        Me.PrintDataNoClrItem.Name = "PrintDataNoClrItem"
        Me.PrintDataNoClrItem.Size = New System.Drawing.Size(315, 22)
        Me.PrintDataNoClrItem.Text = "Print data from PDF-file without colordata"
        '
        'BottomStrip
        '
        Me.BottomStrip.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BottomStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GdalVersion})
        Me.BottomStrip.Location = New System.Drawing.Point(0, 559)
        Me.BottomStrip.Name = "BottomStrip"
        Me.BottomStrip.Size = New System.Drawing.Size(952, 22)
        Me.BottomStrip.TabIndex = 3
        Me.BottomStrip.Text = "StatusStrip1"
        '
        'GdalVersion
        '
        Me.GdalVersion.Name = "GdalVersion"
        Me.GdalVersion.Size = New System.Drawing.Size(91, 17)
        Me.GdalVersion.Text = "GDAL version"
        '
        'GeoDataBox
        '
        Me.GeoDataBox.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GeoDataBox.Font = New System.Drawing.Font("Consolas", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GeoDataBox.Location = New System.Drawing.Point(17, 82)
        Me.GeoDataBox.Multiline = True
        Me.GeoDataBox.Name = "GeoDataBox"
        Me.GeoDataBox.ReadOnly = True
        Me.GeoDataBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GeoDataBox.Size = New System.Drawing.Size(921, 456)
        Me.GeoDataBox.TabIndex = 18
        Me.GeoDataBox.Text = "WKT"
        '
        'FileValue
        '
        Me.FileValue.BackColor = System.Drawing.SystemColors.ControlLight
        Me.FileValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FileValue.Location = New System.Drawing.Point(152, 42)
        Me.FileValue.Name = "FileValue"
        Me.FileValue.Size = New System.Drawing.Size(786, 20)
        Me.FileValue.TabIndex = 17
        '
        'FileLabel
        '
        Me.FileLabel.AutoSize = True
        Me.FileLabel.BackColor = System.Drawing.Color.Transparent
        Me.FileLabel.Location = New System.Drawing.Point(14, 42)
        Me.FileLabel.Name = "FileLabel"
        Me.FileLabel.Size = New System.Drawing.Size(119, 16)
        Me.FileLabel.TabIndex = 16
        Me.FileLabel.Text = "GeoPDF-file name"
        '
        'SidInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.BackGroundImage
        Me.ClientSize = New System.Drawing.Size(952, 581)
        Me.Controls.Add(Me.GeoDataBox)
        Me.Controls.Add(Me.FileValue)
        Me.Controls.Add(Me.FileLabel)
        Me.Controls.Add(Me.BottomStrip)
        Me.Controls.Add(Me.TopStrip)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "SidInfo"
        Me.Text = "SIDInfo"
        Me.TopStrip.ResumeLayout(False)
        Me.TopStrip.PerformLayout()
        Me.BottomStrip.ResumeLayout(False)
        Me.BottomStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TopStrip As MenuStrip
    Friend WithEvents CloseItem As ToolStripMenuItem
    Friend WithEvents SelectItem As ToolStripMenuItem
    Friend WithEvents BottomStrip As StatusStrip
    Friend WithEvents GdalVersion As ToolStripStatusLabel
    Friend WithEvents GeoDataBox As TextBox
    Friend WithEvents FileValue As Label
    Friend WithEvents FileLabel As Label
    Friend WithEvents PrintItem As ToolStripMenuItem
    Friend WithEvents LandscapeItem As ToolStripMenuItem
    Friend WithEvents PrintDataItem As ToolStripMenuItem
    Friend WithEvents PrintDataNoClrItem As ToolStripMenuItem
End Class
