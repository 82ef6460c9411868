<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class JprInfo
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(JprInfo))
        Me.TopStrip = New System.Windows.Forms.MenuStrip()
        Me.CloseItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LandscapeItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintDataItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataBox = New System.Windows.Forms.TextBox()
        Me.FileValue = New System.Windows.Forms.Label()
        Me.FileLabel = New System.Windows.Forms.Label()
        Me.TopStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'TopStrip
        '
        Me.TopStrip.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TopStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CloseItem, Me.SelectItem, Me.PrintItem})
        Me.TopStrip.Location = New System.Drawing.Point(0, 0)
        Me.TopStrip.Name = "TopStrip"
        Me.TopStrip.Size = New System.Drawing.Size(958, 24)
        Me.TopStrip.TabIndex = 1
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
        Me.SelectItem.Size = New System.Drawing.Size(108, 20)
        Me.SelectItem.Text = "Select JPR-file"
        '
        'PrintItem
        '
        Me.PrintItem.CheckOnClick = True
        Me.PrintItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LandscapeItem, Me.PrintDataItem})
        Me.PrintItem.Name = "PrintItem"
        Me.PrintItem.Size = New System.Drawing.Size(96, 20)
        Me.PrintItem.Text = "Print JPR-file"
        '
        'LandscapeItem
        '
        Me.LandscapeItem.CheckOnClick = True
        Me.LandscapeItem.Name = "LandscapeItem"
        Me.LandscapeItem.Size = New System.Drawing.Size(162, 22)
        Me.LandscapeItem.Text = "Landscape"
        '
        'PrintDataItem
        '
        Me.PrintDataItem.Name = "PrintDataItem"
        Me.PrintDataItem.Size = New System.Drawing.Size(162, 22)
        Me.PrintDataItem.Text = "Print JPR-data"
        '
        'DataBox
        '
        Me.DataBox.BackColor = System.Drawing.SystemColors.ControlLight
        Me.DataBox.Font = New System.Drawing.Font("Consolas", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataBox.Location = New System.Drawing.Point(20, 79)
        Me.DataBox.Multiline = True
        Me.DataBox.Name = "DataBox"
        Me.DataBox.ReadOnly = True
        Me.DataBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataBox.Size = New System.Drawing.Size(921, 456)
        Me.DataBox.TabIndex = 12
        Me.DataBox.Text = "Text JPR-file"
        '
        'FileValue
        '
        Me.FileValue.BackColor = System.Drawing.SystemColors.ControlLight
        Me.FileValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FileValue.Location = New System.Drawing.Point(155, 39)
        Me.FileValue.Name = "FileValue"
        Me.FileValue.Size = New System.Drawing.Size(786, 20)
        Me.FileValue.TabIndex = 11
        '
        'FileLabel
        '
        Me.FileLabel.AutoSize = True
        Me.FileLabel.BackColor = System.Drawing.Color.Transparent
        Me.FileLabel.Location = New System.Drawing.Point(17, 39)
        Me.FileLabel.Name = "FileLabel"
        Me.FileLabel.Size = New System.Drawing.Size(92, 16)
        Me.FileLabel.TabIndex = 10
        Me.FileLabel.Text = "JPR-file name"
        '
        'JprInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.BackGroundImage
        Me.ClientSize = New System.Drawing.Size(958, 559)
        Me.Controls.Add(Me.DataBox)
        Me.Controls.Add(Me.FileValue)
        Me.Controls.Add(Me.FileLabel)
        Me.Controls.Add(Me.TopStrip)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "JprInfo"
        Me.Text = "JprInfo"
        Me.TopStrip.ResumeLayout(False)
        Me.TopStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TopStrip As MenuStrip
    Friend WithEvents CloseItem As ToolStripMenuItem
    Friend WithEvents SelectItem As ToolStripMenuItem
    Friend WithEvents DataBox As TextBox
    Friend WithEvents FileValue As Label
    Friend WithEvents FileLabel As Label
    Friend WithEvents PrintItem As ToolStripMenuItem
    Friend WithEvents LandscapeItem As ToolStripMenuItem
    Friend WithEvents PrintDataItem As ToolStripMenuItem
End Class
