<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JprEdit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(JprEdit))
        Me.TopStrip = New System.Windows.Forms.MenuStrip()
        Me.CloseItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DiscardItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LandscapeItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintDataItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RetrieveItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataBox = New System.Windows.Forms.TextBox()
        Me.FileValue = New System.Windows.Forms.Label()
        Me.FileLabel = New System.Windows.Forms.Label()
        Me.JprInfoBox = New System.Windows.Forms.TextBox()
        Me.DataBoxLabel = New System.Windows.Forms.Label()
        Me.JprInfoBoxLabel = New System.Windows.Forms.Label()
        Me.TopStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'TopStrip
        '
        Me.TopStrip.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TopStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CloseItem, Me.SelectItem, Me.SaveItem, Me.DiscardItem, Me.PrintItem, Me.RetrieveItem})
        Me.TopStrip.Location = New System.Drawing.Point(0, 0)
        Me.TopStrip.Name = "TopStrip"
        Me.TopStrip.Size = New System.Drawing.Size(958, 24)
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
        Me.SelectItem.Size = New System.Drawing.Size(108, 20)
        Me.SelectItem.Text = "Select JPR-file"
        '
        'SaveItem
        '
        Me.SaveItem.Name = "SaveItem"
        Me.SaveItem.Size = New System.Drawing.Size(107, 20)
        Me.SaveItem.Text = "Save JPR-File"
        '
        'DiscardItem
        '
        Me.DiscardItem.Name = "DiscardItem"
        Me.DiscardItem.Size = New System.Drawing.Size(122, 20)
        Me.DiscardItem.Text = "Discard JPR-File"
        '
        'PrintItem
        '
        Me.PrintItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LandscapeItem, Me.PrintDataItem})
        Me.PrintItem.Name = "PrintItem"
        Me.PrintItem.Size = New System.Drawing.Size(46, 20)
        Me.PrintItem.Text = "Print"
        '
        'LandscapeItem
        '
        Me.LandscapeItem.CheckOnClick = True
        Me.LandscapeItem.Name = "LandscapeItem"
        Me.LandscapeItem.Size = New System.Drawing.Size(180, 22)
        Me.LandscapeItem.Text = "Landscape"
        '
        'PrintDataItem
        '
        Me.PrintDataItem.Name = "PrintDataItem"
        Me.PrintDataItem.Size = New System.Drawing.Size(180, 22)
        Me.PrintDataItem.Text = "Print file content"
        '
        'RetrieveItem
        '
        Me.RetrieveItem.Name = "RetrieveItem"
        Me.RetrieveItem.Size = New System.Drawing.Size(119, 20)
        Me.RetrieveItem.Text = "Retrieve backup"
        '
        'DataBox
        '
        Me.DataBox.BackColor = System.Drawing.SystemColors.Window
        Me.DataBox.Font = New System.Drawing.Font("Consolas", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataBox.Location = New System.Drawing.Point(20, 96)
        Me.DataBox.Multiline = True
        Me.DataBox.Name = "DataBox"
        Me.DataBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataBox.Size = New System.Drawing.Size(921, 277)
        Me.DataBox.TabIndex = 15
        Me.DataBox.Text = "Text JPR-file"
        '
        'FileValue
        '
        Me.FileValue.BackColor = System.Drawing.SystemColors.ControlLight
        Me.FileValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FileValue.Location = New System.Drawing.Point(155, 39)
        Me.FileValue.Name = "FileValue"
        Me.FileValue.Size = New System.Drawing.Size(786, 20)
        Me.FileValue.TabIndex = 14
        '
        'FileLabel
        '
        Me.FileLabel.AutoSize = True
        Me.FileLabel.BackColor = System.Drawing.Color.Transparent
        Me.FileLabel.Location = New System.Drawing.Point(17, 39)
        Me.FileLabel.Name = "FileLabel"
        Me.FileLabel.Size = New System.Drawing.Size(92, 16)
        Me.FileLabel.TabIndex = 13
        Me.FileLabel.Text = "JPR-file name"
        '
        'JprInfoBox
        '
        Me.JprInfoBox.BackColor = System.Drawing.SystemColors.ControlLight
        Me.JprInfoBox.Font = New System.Drawing.Font("Consolas", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.JprInfoBox.Location = New System.Drawing.Point(20, 411)
        Me.JprInfoBox.Multiline = True
        Me.JprInfoBox.Name = "JprInfoBox"
        Me.JprInfoBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.JprInfoBox.Size = New System.Drawing.Size(921, 277)
        Me.JprInfoBox.TabIndex = 16
        Me.JprInfoBox.Text = "Text JPR information"
        '
        'DataBoxLabel
        '
        Me.DataBoxLabel.AutoSize = True
        Me.DataBoxLabel.BackColor = System.Drawing.Color.Transparent
        Me.DataBoxLabel.Location = New System.Drawing.Point(17, 77)
        Me.DataBoxLabel.Name = "DataBoxLabel"
        Me.DataBoxLabel.Size = New System.Drawing.Size(101, 16)
        Me.DataBoxLabel.TabIndex = 17
        Me.DataBoxLabel.Text = "JPR-file content"
        '
        'JprInfoBoxLabel
        '
        Me.JprInfoBoxLabel.AutoSize = True
        Me.JprInfoBoxLabel.BackColor = System.Drawing.Color.Transparent
        Me.JprInfoBoxLabel.Location = New System.Drawing.Point(17, 392)
        Me.JprInfoBoxLabel.Name = "JprInfoBoxLabel"
        Me.JprInfoBoxLabel.Size = New System.Drawing.Size(102, 16)
        Me.JprInfoBoxLabel.TabIndex = 18
        Me.JprInfoBoxLabel.Text = "JPR information"
        '
        'JprEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.BackGroundImage
        Me.ClientSize = New System.Drawing.Size(958, 721)
        Me.Controls.Add(Me.JprInfoBoxLabel)
        Me.Controls.Add(Me.DataBoxLabel)
        Me.Controls.Add(Me.JprInfoBox)
        Me.Controls.Add(Me.DataBox)
        Me.Controls.Add(Me.FileValue)
        Me.Controls.Add(Me.FileLabel)
        Me.Controls.Add(Me.TopStrip)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "JprEdit"
        Me.Text = "JprEdit"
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
    Friend WithEvents SaveItem As ToolStripMenuItem
    Friend WithEvents JprInfoBox As TextBox
    Friend WithEvents DataBoxLabel As Label
    Friend WithEvents JprInfoBoxLabel As Label
    Friend WithEvents DiscardItem As ToolStripMenuItem
    Friend WithEvents RetrieveItem As ToolStripMenuItem
    Friend WithEvents PrintItem As ToolStripMenuItem
    Friend WithEvents LandscapeItem As ToolStripMenuItem
    Friend WithEvents PrintDataItem As ToolStripMenuItem
End Class
