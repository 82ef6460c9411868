<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConvOzi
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConvOzi))
        Me.TopStrip = New System.Windows.Forms.MenuStrip()
        Me.CloseItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConvertItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BottomStrip = New System.Windows.Forms.StatusStrip()
        Me.GdalVersion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MapFileValue = New System.Windows.Forms.Label()
        Me.MapFileLabel = New System.Windows.Forms.Label()
        Me.CommentBox = New System.Windows.Forms.TextBox()
        Me.CommentLabel = New System.Windows.Forms.Label()
        Me.TargetFileValue = New System.Windows.Forms.Label()
        Me.TargetFileLabel = New System.Windows.Forms.Label()
        Me.TopStrip.SuspendLayout()
        Me.BottomStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'TopStrip
        '
        Me.TopStrip.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TopStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CloseItem, Me.SelectItem, Me.ConvertItem})
        Me.TopStrip.Location = New System.Drawing.Point(0, 0)
        Me.TopStrip.Name = "TopStrip"
        Me.TopStrip.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.TopStrip.Size = New System.Drawing.Size(953, 24)
        Me.TopStrip.TabIndex = 4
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
        'ConvertItem
        '
        Me.ConvertItem.Name = "ConvertItem"
        Me.ConvertItem.Size = New System.Drawing.Size(109, 20)
        Me.ConvertItem.Text = "Convert &Ozi-file"
        '
        'BottomStrip
        '
        Me.BottomStrip.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BottomStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GdalVersion})
        Me.BottomStrip.Location = New System.Drawing.Point(0, 381)
        Me.BottomStrip.Name = "BottomStrip"
        Me.BottomStrip.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.BottomStrip.Size = New System.Drawing.Size(953, 22)
        Me.BottomStrip.TabIndex = 5
        Me.BottomStrip.Text = "StatusStrip1"
        '
        'GdalVersion
        '
        Me.GdalVersion.Name = "GdalVersion"
        Me.GdalVersion.Size = New System.Drawing.Size(91, 17)
        Me.GdalVersion.Text = "GDAL version"
        '
        'MapFileValue
        '
        Me.MapFileValue.BackColor = System.Drawing.SystemColors.ControlLight
        Me.MapFileValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MapFileValue.Location = New System.Drawing.Point(150, 45)
        Me.MapFileValue.Name = "MapFileValue"
        Me.MapFileValue.Size = New System.Drawing.Size(786, 20)
        Me.MapFileValue.TabIndex = 16
        '
        'MapFileLabel
        '
        Me.MapFileLabel.AutoSize = True
        Me.MapFileLabel.BackColor = System.Drawing.Color.Transparent
        Me.MapFileLabel.Location = New System.Drawing.Point(12, 45)
        Me.MapFileLabel.Name = "MapFileLabel"
        Me.MapFileLabel.Size = New System.Drawing.Size(117, 16)
        Me.MapFileLabel.TabIndex = 15
        Me.MapFileLabel.Text = "Ozi MAP-file name"
        '
        'CommentBox
        '
        Me.CommentBox.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CommentBox.Font = New System.Drawing.Font("Consolas", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommentBox.Location = New System.Drawing.Point(15, 102)
        Me.CommentBox.Multiline = True
        Me.CommentBox.Name = "CommentBox"
        Me.CommentBox.ReadOnly = True
        Me.CommentBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.CommentBox.Size = New System.Drawing.Size(921, 223)
        Me.CommentBox.TabIndex = 17
        Me.CommentBox.Text = "Comment"
        '
        'CommentLabel
        '
        Me.CommentLabel.AutoSize = True
        Me.CommentLabel.BackColor = System.Drawing.Color.Transparent
        Me.CommentLabel.Location = New System.Drawing.Point(12, 83)
        Me.CommentLabel.Name = "CommentLabel"
        Me.CommentLabel.Size = New System.Drawing.Size(204, 16)
        Me.CommentLabel.TabIndex = 18
        Me.CommentLabel.Text = "Comments on coversion process"
        '
        'TargetFileValue
        '
        Me.TargetFileValue.BackColor = System.Drawing.SystemColors.ControlLight
        Me.TargetFileValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TargetFileValue.Location = New System.Drawing.Point(150, 347)
        Me.TargetFileValue.Name = "TargetFileValue"
        Me.TargetFileValue.Size = New System.Drawing.Size(786, 20)
        Me.TargetFileValue.TabIndex = 20
        '
        'TargetFileLabel
        '
        Me.TargetFileLabel.AutoSize = True
        Me.TargetFileLabel.BackColor = System.Drawing.Color.Transparent
        Me.TargetFileLabel.Location = New System.Drawing.Point(12, 347)
        Me.TargetFileLabel.Name = "TargetFileLabel"
        Me.TargetFileLabel.Size = New System.Drawing.Size(95, 16)
        Me.TargetFileLabel.TabIndex = 19
        Me.TargetFileLabel.Text = "PNG-file name"
        '
        'ConvOzi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.DORDATRA.My.Resources.Resources.BackGroundImage
        Me.ClientSize = New System.Drawing.Size(953, 403)
        Me.Controls.Add(Me.TargetFileValue)
        Me.Controls.Add(Me.TargetFileLabel)
        Me.Controls.Add(Me.CommentLabel)
        Me.Controls.Add(Me.CommentBox)
        Me.Controls.Add(Me.MapFileValue)
        Me.Controls.Add(Me.MapFileLabel)
        Me.Controls.Add(Me.BottomStrip)
        Me.Controls.Add(Me.TopStrip)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ConvOzi"
        Me.Text = "ConvOzi"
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
    Friend WithEvents ConvertItem As ToolStripMenuItem
    Friend WithEvents BottomStrip As StatusStrip
    Friend WithEvents GdalVersion As ToolStripStatusLabel
    Friend WithEvents MapFileValue As Label
    Friend WithEvents MapFileLabel As Label
    Friend WithEvents CommentBox As TextBox
    Friend WithEvents CommentLabel As Label
    Friend WithEvents TargetFileValue As Label
    Friend WithEvents TargetFileLabel As Label
End Class
