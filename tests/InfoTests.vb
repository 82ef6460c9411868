Imports System.Drawing.Imaging
Imports System.IO

Public Class InfoTests

    <Fact>
    Public Sub OziInfoShowsTheMapFile()
        Dim MapFile = WriteLines(NewFolder() & "area.map", "OziExplorer Map Data File Version 2.2", "Area", "C:\maps\area.png")
        Answer(MapFile)
        Dim Window As New OziInfo
        Window.Show()
        Assert.Equal(MapFile, Part(Window, "FileValue").Text)
        Assert.Equal(File.ReadAllText(MapFile), Part(Window, "GeoDataBox").Text)
        Assert.True(Part(Window, "PrintItem").Enabled)
        Window.Close()
    End Sub

    <Fact>
    Public Sub JprInfoShowsTheJprFile()
        Dim JprFile = WriteLines(NewFolder() & "area.jpr", "nm=area", "dm=wgs84")
        Answer(JprFile)
        Dim Window As New JprInfo
        Window.Show()
        Assert.Equal(File.ReadAllText(JprFile), Part(Window, "DataBox").Text)
        Assert.True(Part(Window, "PrintItem").Enabled)
        Window.Close()
    End Sub

    <Fact>
    Public Sub ImageInfoPassesIndexedColoursAndFlagsTheRest()
        Dim Folder = NewFolder()
        Using Indexed As New Bitmap(20, 10, PixelFormat.Format8bppIndexed), Rgb As New Bitmap(20, 10, PixelFormat.Format24bppRgb)
            Indexed.Save(Folder & "indexed.png", ImageFormat.Png)
            Rgb.Save(Folder & "rgb.png", ImageFormat.Png)
        End Using
        File.WriteAllText(Folder & "broken.png", "no picture")

        Answer(Folder & "indexed.png")
        Dim Window As New ImageInfo
        Window.Show()
        Assert.Equal("20, 10", Part(Window, "ImageSizeValue").Text)
        Assert.Equal("Format8bppIndexed", Part(Window, "ColorDepthValue").Text)
        Assert.Equal(Color.Black, Part(Window, "ColorDepthValue").ForeColor)
        Assert.Empty(Messages)

        Answer(Folder & "rgb.png", "OK")
        Click(Window, "SelectItem")
        Assert.Equal("Format24bppRgb", Part(Window, "ColorDepthValue").Text)
        Assert.Equal(Color.Red, Part(Window, "ColorDepthValue").ForeColor)
        Assert.StartsWith("The image doesn't have the propper colordepth", Messages.Single())

        Answer(Folder & "broken.png", "OK")
        Click(Window, "SelectItem")
        Assert.Equal("", Part(Window, "ImageSizeValue").Text)
        Assert.Equal("10", Part(Window, "FileSizeValue").Text)
        Assert.Equal(Color.Red, Part(Window, "FileSizeValue").ForeColor)
        Assert.EndsWith("is too large to process!", Messages.Single())
        Window.Close()
    End Sub

End Class
