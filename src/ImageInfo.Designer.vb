<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImageInfo
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImageInfo))
        Me.TopStrip = New System.Windows.Forms.MenuStrip()
        Me.CloseItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileNameLabel = New System.Windows.Forms.Label()
        Me.ImageSizeLabel = New System.Windows.Forms.Label()
        Me.ResolutionLabel = New System.Windows.Forms.Label()
        Me.ColorDepthLabel = New System.Windows.Forms.Label()
        Me.FileNameValue = New System.Windows.Forms.Label()
        Me.ImageSizeValue = New System.Windows.Forms.Label()
        Me.ResolutionValue = New System.Windows.Forms.Label()
        Me.ColorDepthValue = New System.Windows.Forms.Label()
        Me.FileSizeValue = New System.Windows.Forms.Label()
        Me.FileSizeLabel = New System.Windows.Forms.Label()
        Me.ImageBox = New System.Windows.Forms.PictureBox()
        Me.TopStrip.SuspendLayout()
        CType(Me.ImageBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TopStrip
        '
        Me.TopStrip.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TopStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CloseItem, Me.SelectItem})
        Me.TopStrip.Location = New System.Drawing.Point(0, 0)
        Me.TopStrip.Name = "TopStrip"
        Me.TopStrip.Size = New System.Drawing.Size(1108, 24)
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
        Me.SelectItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SelectItem.Name = "SelectItem"
        Me.SelectItem.Size = New System.Drawing.Size(99, 20)
        Me.SelectItem.Text = "&Select image"
        '
        'FileNameLabel
        '
        Me.FileNameLabel.AutoSize = True
        Me.FileNameLabel.BackColor = System.Drawing.Color.Transparent
        Me.FileNameLabel.Location = New System.Drawing.Point(12, 45)
        Me.FileNameLabel.Name = "FileNameLabel"
        Me.FileNameLabel.Size = New System.Drawing.Size(103, 16)
        Me.FileNameLabel.TabIndex = 1
        Me.FileNameLabel.Text = "Image file name"
        '
        'ImageSizeLabel
        '
        Me.ImageSizeLabel.AutoSize = True
        Me.ImageSizeLabel.BackColor = System.Drawing.Color.Transparent
        Me.ImageSizeLabel.Location = New System.Drawing.Point(12, 135)
        Me.ImageSizeLabel.Name = "ImageSizeLabel"
        Me.ImageSizeLabel.Size = New System.Drawing.Size(157, 16)
        Me.ImageSizeLabel.TabIndex = 3
        Me.ImageSizeLabel.Text = "Size in pixel width, height)"
        '
        'ResolutionLabel
        '
        Me.ResolutionLabel.AutoSize = True
        Me.ResolutionLabel.BackColor = System.Drawing.Color.Transparent
        Me.ResolutionLabel.Location = New System.Drawing.Point(12, 190)
        Me.ResolutionLabel.Name = "ResolutionLabel"
        Me.ResolutionLabel.Size = New System.Drawing.Size(165, 16)
        Me.ResolutionLabel.TabIndex = 4
        Me.ResolutionLabel.Text = "Resolution in DPI (hor, ver)"
        '
        'ColorDepthLabel
        '
        Me.ColorDepthLabel.AutoSize = True
        Me.ColorDepthLabel.BackColor = System.Drawing.Color.Transparent
        Me.ColorDepthLabel.ForeColor = System.Drawing.Color.Black
        Me.ColorDepthLabel.Location = New System.Drawing.Point(12, 245)
        Me.ColorDepthLabel.Name = "ColorDepthLabel"
        Me.ColorDepthLabel.Size = New System.Drawing.Size(74, 16)
        Me.ColorDepthLabel.TabIndex = 5
        Me.ColorDepthLabel.Text = "Colordepth"
        '
        'FileNameValue
        '
        Me.FileNameValue.BackColor = System.Drawing.SystemColors.ControlLight
        Me.FileNameValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FileNameValue.Location = New System.Drawing.Point(183, 41)
        Me.FileNameValue.Name = "FileNameValue"
        Me.FileNameValue.Size = New System.Drawing.Size(786, 20)
        Me.FileNameValue.TabIndex = 6
        '
        'ImageSizeValue
        '
        Me.ImageSizeValue.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ImageSizeValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ImageSizeValue.Location = New System.Drawing.Point(15, 155)
        Me.ImageSizeValue.Name = "ImageSizeValue"
        Me.ImageSizeValue.Size = New System.Drawing.Size(139, 20)
        Me.ImageSizeValue.TabIndex = 7
        '
        'ResolutionValue
        '
        Me.ResolutionValue.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ResolutionValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ResolutionValue.Location = New System.Drawing.Point(15, 210)
        Me.ResolutionValue.Name = "ResolutionValue"
        Me.ResolutionValue.Size = New System.Drawing.Size(139, 20)
        Me.ResolutionValue.TabIndex = 8
        '
        'ColorDepthValue
        '
        Me.ColorDepthValue.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ColorDepthValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ColorDepthValue.Location = New System.Drawing.Point(12, 265)
        Me.ColorDepthValue.Name = "ColorDepthValue"
        Me.ColorDepthValue.Size = New System.Drawing.Size(139, 20)
        Me.ColorDepthValue.TabIndex = 9
        '
        'FileSizeValue
        '
        Me.FileSizeValue.BackColor = System.Drawing.SystemColors.ControlLight
        Me.FileSizeValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FileSizeValue.Location = New System.Drawing.Point(15, 100)
        Me.FileSizeValue.Name = "FileSizeValue"
        Me.FileSizeValue.Size = New System.Drawing.Size(139, 20)
        Me.FileSizeValue.TabIndex = 11
        '
        'FileSizeLabel
        '
        Me.FileSizeLabel.AutoSize = True
        Me.FileSizeLabel.BackColor = System.Drawing.Color.Transparent
        Me.FileSizeLabel.Location = New System.Drawing.Point(12, 80)
        Me.FileSizeLabel.Name = "FileSizeLabel"
        Me.FileSizeLabel.Size = New System.Drawing.Size(99, 16)
        Me.FileSizeLabel.TabIndex = 10
        Me.FileSizeLabel.Text = "File size in byte"
        '
        'ImageBox
        '
        Me.ImageBox.Location = New System.Drawing.Point(183, 80)
        Me.ImageBox.Name = "ImageBox"
        Me.ImageBox.Size = New System.Drawing.Size(904, 492)
        Me.ImageBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.ImageBox.TabIndex = 12
        Me.ImageBox.TabStop = False
        '
        'ImageInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BackgroundImage = Global.DORDATRA.My.Resources.Resources.BackGroundImage
        Me.ClientSize = New System.Drawing.Size(1108, 602)
        Me.Controls.Add(Me.ImageBox)
        Me.Controls.Add(Me.FileSizeValue)
        Me.Controls.Add(Me.FileSizeLabel)
        Me.Controls.Add(Me.ColorDepthValue)
        Me.Controls.Add(Me.ResolutionValue)
        Me.Controls.Add(Me.ImageSizeValue)
        Me.Controls.Add(Me.FileNameValue)
        Me.Controls.Add(Me.ColorDepthLabel)
        Me.Controls.Add(Me.ResolutionLabel)
        Me.Controls.Add(Me.ImageSizeLabel)
        Me.Controls.Add(Me.FileNameLabel)
        Me.Controls.Add(Me.TopStrip)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.TopStrip
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ImageInfo"
        Me.Text = "ImageInfo"
        Me.TopStrip.ResumeLayout(False)
        Me.TopStrip.PerformLayout()
        CType(Me.ImageBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TopStrip As MenuStrip
    Friend WithEvents SelectItem As ToolStripMenuItem
    Friend WithEvents CloseItem As ToolStripMenuItem
    Friend WithEvents FileNameLabel As Label
    Friend WithEvents ImageSizeLabel As Label
    Friend WithEvents ResolutionLabel As Label
    Friend WithEvents ColorDepthLabel As Label
    Friend WithEvents FileNameValue As Label
    Friend WithEvents ImageSizeValue As Label
    Friend WithEvents ResolutionValue As Label
    Friend WithEvents ColorDepthValue As Label
    Friend WithEvents FileSizeValue As Label
    Friend WithEvents FileSizeLabel As Label
    Friend WithEvents ImageBox As PictureBox
End Class
