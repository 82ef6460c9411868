<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class StartMenu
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StartMenu))
        Me.TopStrip = New System.Windows.Forms.MenuStrip()
        Me.FileItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IniItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DashFile = New System.Windows.Forms.ToolStripSeparator()
        Me.EndItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoPdfItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoTifItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoMrSidItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DashInfo = New System.Windows.Forms.ToolStripSeparator()
        Me.InfoOziItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InfoImageItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DashJpr = New System.Windows.Forms.ToolStripSeparator()
        Me.InfoJprItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BuildItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Pdf2JprItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Tiff2JprItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MrSid2JprItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DashBuild = New System.Windows.Forms.ToolStripSeparator()
        Me.Map2JprItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mobac2JprItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalcDpiItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConvOziItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConvMrSidItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditJprItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Disclaimer = New System.Windows.Forms.Label()
        Me.BottomStrip = New System.Windows.Forms.StatusStrip()
        Me.OsGeoPath = New System.Windows.Forms.ToolStripStatusLabel()
        Me.PrintString = New System.Drawing.Printing.PrintDocument()
        Me.TopStrip.SuspendLayout()
        Me.BottomStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'TopStrip
        '
        Me.TopStrip.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TopStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileItem, Me.InfoItem, Me.BuildItem, Me.ToolsItem})
        Me.TopStrip.Location = New System.Drawing.Point(0, 0)
        Me.TopStrip.Name = "TopStrip"
        Me.TopStrip.Padding = New System.Windows.Forms.Padding(8, 3, 0, 3)
        Me.TopStrip.Size = New System.Drawing.Size(1067, 26)
        Me.TopStrip.TabIndex = 0
        Me.TopStrip.Text = "MenuStrip1"
        '
        'FileItem
        '
        Me.FileItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IniItem, Me.DashFile, Me.EndItem})
        Me.FileItem.Name = "FileItem"
        Me.FileItem.Size = New System.Drawing.Size(42, 20)
        Me.FileItem.Text = "&File"
        '
        'IniItem
        '
        Me.IniItem.Name = "IniItem"
        Me.IniItem.Size = New System.Drawing.Size(192, 22)
        Me.IniItem.Text = "Find &OSGeo4W.bat"
        '
        'DashFile
        '
        Me.DashFile.Name = "DashFile"
        Me.DashFile.Size = New System.Drawing.Size(189, 6)
        '
        'EndItem
        '
        Me.EndItem.Name = "EndItem"
        Me.EndItem.Size = New System.Drawing.Size(192, 22)
        Me.EndItem.Text = "&End"
        '
        'InfoItem
        '
        Me.InfoItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InfoPdfItem, Me.InfoTifItem, Me.InfoMrSidItem, Me.DashInfo, Me.InfoOziItem, Me.InfoImageItem, Me.DashJpr, Me.InfoJprItem})
        Me.InfoItem.Name = "InfoItem"
        Me.InfoItem.Size = New System.Drawing.Size(85, 20)
        Me.InfoItem.Text = "&Information"
        '
        'InfoPdfItem
        '
        Me.InfoPdfItem.Name = "InfoPdfItem"
        Me.InfoPdfItem.Size = New System.Drawing.Size(169, 22)
        Me.InfoPdfItem.Text = "Geo&PDF-file"
        '
        'InfoTifItem
        '
        Me.InfoTifItem.Name = "InfoTifItem"
        Me.InfoTifItem.Size = New System.Drawing.Size(169, 22)
        Me.InfoTifItem.Text = "GeoTIFF-file"
        '
        'InfoMrSidItem
        '
        Me.InfoMrSidItem.Name = "InfoMrSidItem"
        Me.InfoMrSidItem.Size = New System.Drawing.Size(169, 22)
        Me.InfoMrSidItem.Text = "MrSID-file"
        '
        'DashInfo
        '
        Me.DashInfo.Name = "DashInfo"
        Me.DashInfo.Size = New System.Drawing.Size(166, 6)
        '
        'InfoOziItem
        '
        Me.InfoOziItem.Name = "InfoOziItem"
        Me.InfoOziItem.Size = New System.Drawing.Size(169, 22)
        Me.InfoOziItem.Text = "Ozi Explorer-file"
        '
        'InfoImageItem
        '
        Me.InfoImageItem.Name = "InfoImageItem"
        Me.InfoImageItem.Size = New System.Drawing.Size(169, 22)
        Me.InfoImageItem.Text = "Image-file"
        '
        'DashJpr
        '
        Me.DashJpr.Name = "DashJpr"
        Me.DashJpr.Size = New System.Drawing.Size(166, 6)
        '
        'InfoJprItem
        '
        Me.InfoJprItem.Name = "InfoJprItem"
        Me.InfoJprItem.Size = New System.Drawing.Size(169, 22)
        Me.InfoJprItem.Text = "JPR-file"
        '
        'BuildItem
        '
        Me.BuildItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Pdf2JprItem, Me.Tiff2JprItem, Me.MrSid2JprItem, Me.DashBuild, Me.Map2JprItem, Me.Mobac2JprItem})
        Me.BuildItem.Name = "BuildItem"
        Me.BuildItem.Size = New System.Drawing.Size(100, 20)
        Me.BuildItem.Text = "&Build JPR-file"
        '
        'Pdf2JprItem
        '
        Me.Pdf2JprItem.Name = "Pdf2JprItem"
        Me.Pdf2JprItem.Size = New System.Drawing.Size(208, 22)
        Me.Pdf2JprItem.Text = "From GeoPDF-file"
        '
        'Tiff2JprItem
        '
        Me.Tiff2JprItem.Name = "Tiff2JprItem"
        Me.Tiff2JprItem.Size = New System.Drawing.Size(208, 22)
        Me.Tiff2JprItem.Text = "From GeoTIFF-file"
        '
        'MrSid2JprItem
        '
        Me.MrSid2JprItem.Name = "MrSid2JprItem"
        Me.MrSid2JprItem.Size = New System.Drawing.Size(208, 22)
        Me.MrSid2JprItem.Text = "From MrSID-File"
        '
        'DashBuild
        '
        Me.DashBuild.Name = "DashBuild"
        Me.DashBuild.Size = New System.Drawing.Size(205, 6)
        '
        'Map2JprItem
        '
        Me.Map2JprItem.Name = "Map2JprItem"
        Me.Map2JprItem.Size = New System.Drawing.Size(208, 22)
        Me.Map2JprItem.Text = "From Ozi MAP-file"
        '
        'Mobac2JprItem
        '
        Me.Mobac2JprItem.Name = "Mobac2JprItem"
        Me.Mobac2JprItem.Size = New System.Drawing.Size(208, 22)
        Me.Mobac2JprItem.Text = "From Mobac Map-File"
        '
        'ToolsItem
        '
        Me.ToolsItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CalcDpiItem, Me.ConvOziItem, Me.ConvMrSidItem, Me.EditJprItem})
        Me.ToolsItem.Name = "ToolsItem"
        Me.ToolsItem.Size = New System.Drawing.Size(55, 20)
        Me.ToolsItem.Text = "&Tools"
        '
        'CalcDpiItem
        '
        Me.CalcDpiItem.Name = "CalcDpiItem"
        Me.CalcDpiItem.Size = New System.Drawing.Size(231, 22)
        Me.CalcDpiItem.Text = "Calculate DPI"
        '
        'ConvOziItem
        '
        Me.ConvOziItem.Name = "ConvOziItem"
        Me.ConvOziItem.Size = New System.Drawing.Size(231, 22)
        Me.ConvOziItem.Text = "Convert OZF2/OZFX3-files"
        '
        'ConvMrSidItem
        '
        Me.ConvMrSidItem.Name = "ConvMrSidItem"
        Me.ConvMrSidItem.Size = New System.Drawing.Size(231, 22)
        Me.ConvMrSidItem.Text = "Convert MrSID-files"
        '
        'EditJprItem
        '
        Me.EditJprItem.Name = "EditJprItem"
        Me.EditJprItem.Size = New System.Drawing.Size(231, 22)
        Me.EditJprItem.Text = "Edit JPR-file"
        '
        'Disclaimer
        '
        Me.Disclaimer.BackColor = System.Drawing.Color.Transparent
        Me.Disclaimer.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Disclaimer.Location = New System.Drawing.Point(13, 55)
        Me.Disclaimer.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Disclaimer.Name = "Disclaimer"
        Me.Disclaimer.Padding = New System.Windows.Forms.Padding(10)
        Me.Disclaimer.Size = New System.Drawing.Size(1041, 466)
        Me.Disclaimer.TabIndex = 1
        Me.Disclaimer.Text = "Disclaimer"
        Me.Disclaimer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BottomStrip
        '
        Me.BottomStrip.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BottomStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OsGeoPath})
        Me.BottomStrip.Location = New System.Drawing.Point(0, 532)
        Me.BottomStrip.Name = "BottomStrip"
        Me.BottomStrip.Padding = New System.Windows.Forms.Padding(2, 0, 19, 0)
        Me.BottomStrip.Size = New System.Drawing.Size(1067, 22)
        Me.BottomStrip.TabIndex = 2
        Me.BottomStrip.Text = "StatusStrip1"
        '
        'OsGeoPath
        '
        Me.OsGeoPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OsGeoPath.Name = "OsGeoPath"
        Me.OsGeoPath.Size = New System.Drawing.Size(73, 17)
        Me.OsGeoPath.Text = "OSGeo4W"
        '
        'PrintString
        '
        '
        'StartMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Global.DORDATRA.My.Resources.Resources.BackGroundImage
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(1067, 554)
        Me.Controls.Add(Me.BottomStrip)
        Me.Controls.Add(Me.Disclaimer)
        Me.Controls.Add(Me.TopStrip)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.TopStrip
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "StartMenu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DORDATRA"
        Me.TopStrip.ResumeLayout(False)
        Me.TopStrip.PerformLayout()
        Me.BottomStrip.ResumeLayout(False)
        Me.BottomStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TopStrip As MenuStrip
    Friend WithEvents FileItem As ToolStripMenuItem
    Friend WithEvents IniItem As ToolStripMenuItem
    Friend WithEvents EndItem As ToolStripMenuItem
    Friend WithEvents DashFile As ToolStripSeparator
    Friend WithEvents InfoItem As ToolStripMenuItem
    Friend WithEvents InfoPdfItem As ToolStripMenuItem
    Friend WithEvents InfoTifItem As ToolStripMenuItem
    Friend WithEvents InfoOziItem As ToolStripMenuItem
    Friend WithEvents InfoImageItem As ToolStripMenuItem
    Friend WithEvents BuildItem As ToolStripMenuItem
    Friend WithEvents Map2JprItem As ToolStripMenuItem
    Friend WithEvents Mobac2JprItem As ToolStripMenuItem
    Friend WithEvents Pdf2JprItem As ToolStripMenuItem
    Friend WithEvents Tiff2JprItem As ToolStripMenuItem
    Friend WithEvents Disclaimer As Label
    Friend WithEvents BottomStrip As StatusStrip
    Friend WithEvents OsGeoPath As ToolStripStatusLabel
    Friend WithEvents ToolsItem As ToolStripMenuItem
    Friend WithEvents CalcDpiItem As ToolStripMenuItem
    Friend WithEvents ConvOziItem As ToolStripMenuItem
    Friend WithEvents DashInfo As ToolStripSeparator
    Friend WithEvents DashBuild As ToolStripSeparator
    Friend WithEvents InfoMrSidItem As ToolStripMenuItem
    Friend WithEvents ConvMrSidItem As ToolStripMenuItem
    Friend WithEvents DashJpr As ToolStripSeparator
    Friend WithEvents InfoJprItem As ToolStripMenuItem
    Friend WithEvents MrSid2JprItem As ToolStripMenuItem
    Friend WithEvents EditJprItem As ToolStripMenuItem
    Friend WithEvents PrintString As Printing.PrintDocument
End Class
