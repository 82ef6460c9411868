Imports System.Drawing.Imaging
Imports System.IO

Public Class InfoTests

    <Theory>
    <InlineData(GetType(OziInfo), "area.map", "GeoDataBox", "OziExplorer Map Data File Version 2.2|Area|C:\maps\area.png")>
    <InlineData(GetType(JprInfo), "area.jpr", "DataBox", "nm=area|dm=wgs84")>
    Public Sub TextInformationWindowsShowTheFile(Window As Type, Name As String, Box As String, Lines As String)
        ' Each Lines entry becomes one CRLF-ended line of a file in its own new folder.
        Dim FileName = WriteLines(NewFolder() & Name, Lines.Split("|"c))
        ' The path is queued for the file dialog that the window opens on Show.
        Answer(FileName)
        Dim Info As Form = Activator.CreateInstance(Window)
        Info.Show()
        Assert.Equal(FileName, Part(Info, "FileValue").Text)
        ' The box must show the whole file unchanged, including its CRLF line ends.
        Assert.Equal(File.ReadAllText(FileName), Part(Info, Box).Text)
        Assert.True(Part(Info, "PrintItem").Enabled)
        Info.Close()
    End Sub

    <Fact>
    Public Sub ImageInfoPassesIndexedColoursAndFlagsTheRest()
        Dim Folder = NewFolder()
        ' One bitmap has an 8-bit palette and the other has 24-bit colour, which are the two cases
        ' the window tells apart.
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
        ' Black text and no message box mean that the indexed image is accepted.
        Assert.Equal(Color.Black, Part(Window, "ColorDepthValue").ForeColor)
        Assert.Empty(Messages)

        ' "OK" closes the colour-depth warning that this image raises.
        Answer(Folder & "rgb.png", "OK")
        Click(Window, "SelectItem")
        Assert.Equal("Format24bppRgb", Part(Window, "ColorDepthValue").Text)
        Assert.Equal(Color.Red, Part(Window, "ColorDepthValue").ForeColor)
        Assert.StartsWith("The image doesn't have the propper colordepth", Messages.Single())

        Answer(Folder & "broken.png", "OK")
        Click(Window, "SelectItem")
        Assert.Equal("", Part(Window, "ImageSizeValue").Text)
        ' The file holds the ten characters "no picture", so its size shows as 10.
        Assert.Equal("10", Part(Window, "FileSizeValue").Text)
        Assert.Equal(Color.Red, Part(Window, "FileSizeValue").ForeColor)
        Assert.EndsWith("is too large to process!", Messages.Single())
        Window.Close()
    End Sub

End Class
