<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SidConv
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SidConv))
        Me.TopStrip = New System.Windows.Forms.MenuStrip()
        Me.CloseItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConvertItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BottomStrip = New System.Windows.Forms.StatusStrip()
        Me.GdalVersion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TargetFileValue = New System.Windows.Forms.Label()
        Me.TargetFileLabel = New System.Windows.Forms.Label()
        Me.CommentLabel = New System.Windows.Forms.Label()
        Me.CommentBox = New System.Windows.Forms.TextBox()
        Me.SourceFileValue = New System.Windows.Forms.Label()
        Me.SourceFileLabel = New System.Windows.Forms.Label()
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
        Me.TopStrip.TabIndex = 5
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
        'ConvertItem
        '
        Me.ConvertItem.Name = "ConvertItem"
        Me.ConvertItem.Size = New System.Drawing.Size(127, 20)
        Me.ConvertItem.Text = "Convert &MrSID-file"
        '
        'BottomStrip
        '
        Me.BottomStrip.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BottomStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GdalVersion})
        Me.BottomStrip.Location = New System.Drawing.Point(0, 381)
        Me.BottomStrip.Name = "BottomStrip"
        Me.BottomStrip.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.BottomStrip.Size = New System.Drawing.Size(953, 22)
        Me.BottomStrip.TabIndex = 6
        Me.BottomStrip.Text = "StatusStrip1"
        '
        'GdalVersion
        '
        Me.GdalVersion.Name = "GdalVersion"
        Me.GdalVersion.Size = New System.Drawing.Size(91, 17)
        Me.GdalVersion.Text = "GDAL version"
        '
        'TargetFileValue
        '
        Me.TargetFileValue.BackColor = System.Drawing.SystemColors.ControlLight
        Me.TargetFileValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TargetFileValue.Location = New System.Drawing.Point(152, 342)
        Me.TargetFileValue.Name = "TargetFileValue"
        Me.TargetFileValue.Size = New System.Drawing.Size(786, 20)
        Me.TargetFileValue.TabIndex = 26
        '
        'TargetFileLabel
        '
        Me.TargetFileLabel.AutoSize = True
        Me.TargetFileLabel.BackColor = System.Drawing.Color.Transparent
        Me.TargetFileLabel.Location = New System.Drawing.Point(14, 342)
        Me.TargetFileLabel.Name = "TargetFileLabel"
        Me.TargetFileLabel.Size = New System.Drawing.Size(95, 16)
        Me.TargetFileLabel.TabIndex = 25
        Me.TargetFileLabel.Text = "PNG-file name"
        '
        'CommentLabel
        '
        Me.CommentLabel.AutoSize = True
        Me.CommentLabel.BackColor = System.Drawing.Color.Transparent
        Me.CommentLabel.Location = New System.Drawing.Point(14, 78)
        Me.CommentLabel.Name = "CommentLabel"
        Me.CommentLabel.Size = New System.Drawing.Size(204, 16)
        Me.CommentLabel.TabIndex = 24
        Me.CommentLabel.Text = "Comments on coversion process"
        '
        'CommentBox
        '
        Me.CommentBox.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CommentBox.Font = New System.Drawing.Font("Consolas", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommentBox.Location = New System.Drawing.Point(17, 97)
        Me.CommentBox.Multiline = True
        Me.CommentBox.Name = "CommentBox"
        Me.CommentBox.ReadOnly = True
        Me.CommentBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.CommentBox.Size = New System.Drawing.Size(921, 223)
        Me.CommentBox.TabIndex = 23
        Me.CommentBox.Text = "Comment"
        '
        'SourceFileValue
        '
        Me.SourceFileValue.BackColor = System.Drawing.SystemColors.ControlLight
        Me.SourceFileValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SourceFileValue.Location = New System.Drawing.Point(152, 40)
        Me.SourceFileValue.Name = "SourceFileValue"
        Me.SourceFileValue.Size = New System.Drawing.Size(786, 20)
        Me.SourceFileValue.TabIndex = 22
        '
        'SourceFileLabel
        '
        Me.SourceFileLabel.AutoSize = True
        Me.SourceFileLabel.BackColor = System.Drawing.Color.Transparent
        Me.SourceFileLabel.Location = New System.Drawing.Point(14, 40)
        Me.SourceFileLabel.Name = "SourceFileLabel"
        Me.SourceFileLabel.Size = New System.Drawing.Size(103, 16)
        Me.SourceFileLabel.TabIndex = 21
        Me.SourceFileLabel.Text = "MrSID-file name"
        '
        'SidConv
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.BackGroundImage
        Me.ClientSize = New System.Drawing.Size(953, 403)
        Me.Controls.Add(Me.TargetFileValue)
        Me.Controls.Add(Me.TargetFileLabel)
        Me.Controls.Add(Me.CommentLabel)
        Me.Controls.Add(Me.CommentBox)
        Me.Controls.Add(Me.SourceFileValue)
        Me.Controls.Add(Me.SourceFileLabel)
        Me.Controls.Add(Me.BottomStrip)
        Me.Controls.Add(Me.TopStrip)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "SidConv"
        Me.Text = "SidConv"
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
    Friend WithEvents TargetFileValue As Label
    Friend WithEvents TargetFileLabel As Label
    Friend WithEvents CommentLabel As Label
    Friend WithEvents CommentBox As TextBox
    Friend WithEvents SourceFileValue As Label
    Friend WithEvents SourceFileLabel As Label
End Class
