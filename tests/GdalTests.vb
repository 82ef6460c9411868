Imports System.IO

''' <summary>
''' The windows that run GDAL, through stubs/OSGeo4W.bat over Debian's gdal-bin, on 4 x 3 maps of
''' 100 metre pixels that gdal_translate makes from a text grid.
''' </summary>
Public Class GdalTests

    ''' <summary>
    ''' xUnit makes a new instance of the class for each test, so every test gets its own empty
    ''' folder, and the files one test writes never meet another's.
    ''' </summary>
    Private ReadOnly Folder As String = NewFolder()

    Public Sub New()
        ' The stub batch file sits four folders above the test binaries. Setting BatFile here lets
        ' the windows find GDAL without reading a stored ini file.
        BatFile = SplitFileName(Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/OSGeo4W.bat")))
        ' An ASCII grid of 4 columns and 3 rows. Its lower left corner is at easting 500000,
        ' northing 5700000, and each cell is 100 m, so the top edge lies at northing 5700300.
        WriteLines(Folder & "grid.asc", "ncols 4", "nrows 3", "xllcorner 500000", "yllcorner 5700000", "cellsize 100", "1 2 3 4", "5 6 7 8", "9 10 11 12")
    End Sub

    ''' <summary>
    ''' Options go after the default -a_srs EPSG:32632. Because of that, the -a_srs EPSG:32605 in
    ''' OneDigitUtmZoneIsPadded replaces the default, as that test's zone 05 expects. Without -of,
    ''' the output is GeoTIFF.
    ''' </summary>
    Private Function MakeMap(Name As String, Options As String, Optional Source As String = "grid.asc") As String
        Using Translate = Process.Start(New ProcessStartInfo("gdal_translate", "-q -ot Byte -a_srs EPSG:32632 " & Options & " " & Source & " " & Name) With {.UseShellExecute = False, .WorkingDirectory = Folder})
            ' Waits for gdal_translate so that the map exists before a window's file dialog is
            ' answered with its path.
            Translate.WaitForExit()
        End Using
        Return Folder & Name
    End Function

    <Theory>
    <InlineData(GetType(PdfInfo), "area.pdf", "PDF")>
    <InlineData(GetType(TiffInfo), "area.tif", "GTiff")>
    <InlineData(GetType(SidInfo), "area.sid", "GTiff")>
    Public Sub InformationWindowsShowTheReportAndTheGdalVersion(Window As Type, Name As String, Format As String)
        ' The map's path is the queued reply for the file dialog that the window opens when it is
        ' shown.
        Answer(MakeMap(Name, "-of " & Format))
        Dim Info As Form = Activator.CreateInstance(Window)
        Info.Show()
        ' The report holds the well-known-text of the spatial reference, whose UTM zone 32N
        ' conversion comes from EPSG:32632.
        Assert.Contains("CONVERSION[""UTM zone 32N""," & EndLine, Part(Info, "GeoDataBox").Text)
        Assert.Matches("^Used GDAL version: GDAL \d+\.\d+\.\d+, released \d{4}/\d{2}/\d{2}$", Part(Info, "GdalVersion").Text)
        Info.Close()
    End Sub

    <Theory>
    <InlineData(GetType(PdfBuild), "area.pdf", "PDF", "No")>
    <InlineData(GetType(TiffBuild), "area.tif", "GTiff", "OK|No")>
    <InlineData(GetType(SidBuild), "area.sid", "GTiff", "")>
    Public Sub BuildWindowsSaveAJprBesideTheMap(Window As Type, Name As String, Format As String, Replies As String)
        Dim Builder As Form = Activator.CreateInstance(Window)
        ' The map path comes first in the replies, then the window's answers in order. The
        ' SidBuild row has an empty Replies string, so it queues one empty reply after the path.
        Build(Builder, (MakeMap(Name, "-of " & Format) & "|" & Replies).Split("|"c))
        Click(Builder, "SaveItem")
        Builder.Close()

        Dim Jpr = File.ReadAllLines(Folder & "area.jpr")
        Assert.Equal({"nm=area", "pr=utm", "zn=32t"}, Jpr.Where(Function(Line) Line.StartsWith("nm=") Or Line.StartsWith("pr=") Or Line.StartsWith("zn=")))
        ' Pixel 0,0 lies at easting 500000, which is the false easting on zone 32's central
        ' meridian of 9°E, so rp1 and rp4 have longitude 9.000000. The corners run clockwise from
        ' the top left over the 4 x 3 pixels, and rp5 is the centre at pixel 2,1.5.
        Assert.Equal({"rp1=51.453881,9.000000,0,0", "rp2=51.453881,9.005756,4,0", "rp3=51.451183,9.005756,4,3", "rp4=51.451183,9.000000,0,3", "rp5=51.452531,9.002878,2,1.5",
                      "vp1=0,0", "vp2=4,0", "vp3=4,3", "vp4=0,3"}, Jpr.Where(Function(Line) Line.StartsWith("rp") Or Line.StartsWith("vp")))
    End Sub

    <Fact>
    Public Sub PngBesideTheGeoPdfIsUsedWhenTheUserAgrees()
        Dim Map = MakeMap("area.pdf", "-of PDF")
        MakeMap("area.png", "-of PNG")
        ' "Yes" answers the question about the PNG found beside the GeoPDF; "No" answers the box
        ' that follows.
        Dim Jpr = Build(New PdfBuild, Map, "Yes", "No")
        Assert.StartsWith("A corresponding imagefile (" & Folder & "area.png) exits.", Messages.First())
        Assert.Contains("it=png" & EndLine, Jpr)
    End Sub

    <Fact>
    Public Sub OneDigitUtmZoneIsPadded()
        ' The map is written without -of, so it is a GeoTIFF in zone 5. The zn value pads the zone
        ' number to two digits.
        File.Move(MakeMap("area.tif", "-a_srs EPSG:32605"), Folder & "zone.tif")
        Dim Jpr = Build(New TiffBuild, Folder & "zone.tif", "OK", "No")
        Assert.Contains("pr=utm" & EndLine & "zn=05t" & EndLine, Jpr)
    End Sub

    ''' <summary>
    ''' The map turned by the angle whose cosine is 0.8, its top edge rising to the east.
    ''' </summary>
    <Theory>
    <InlineData(GetType(PdfBuild), "area.pdf", "-of PDF -co", "Yes|Yes")>
    <InlineData(GetType(TiffBuild), "area.tif", "-of GTiff -mo", "OK|Yes|Yes")>
    Public Sub CollarBoundaryComesFromTheNeatlineOfATurnedMap(Window As Type, Name As String, Options As String, Replies As String)
        ' The geotransform maps column c and row r to easting 500000 + 80c + 60r and northing
        ' 5700300 + 60c − 80r. Each pixel is still 100 m wide, since the square root of 80² + 60²
        ' is 100, and it is turned by the angle whose cosine is 80/100.
        File.WriteAllText(Folder & "turned.vrt", "<VRTDataset rasterXSize=""4"" rasterYSize=""3""><GeoTransform>500000, 80, 60, 5700300, 60, -80</GeoTransform>" &
                          "<VRTRasterBand dataType=""Byte"" band=""1""><SimpleSource><SourceFilename>grid.asc</SourceFilename></SimpleSource></VRTRasterBand></VRTDataset>")
        ' Solving the geotransform for the neatline corners gives pixels. For example, 500140 =
        ' 500000 + 80c + 60r and 5700280 = 5700300 + 60c − 80r give c = 1, r = 1. The other
        ' corners give 1,2, then 3,2, then 3,1, which are the vp lines asserted below.
        Dim Map = MakeMap(Name, Options & " ""NEATLINE=POLYGON ((500140 5700280,500200 5700200,500360 5700320,500300 5700400,500140 5700280))""", "turned.vrt")
        Dim Jpr = Build(Activator.CreateInstance(Window), (Map & "|" & Replies).Split("|"c))
        Assert.EndsWith("vp1=1,1" & EndLine & "vp2=1,2" & EndLine & "vp3=3,2" & EndLine & "vp4=3,1" & EndLine, Jpr)
    End Sub

    <Fact>
    Public Sub DpiAndScaleRecomputeEachOther()
        Dim Window As New PdfBuild
        Dim Jpr = Build(Window, MakeMap("area.pdf", "-of PDF"), "No")
        ' At 72 dpi, a 100 m pixel is 0.0254/72 m on paper. The scale is then 100 × 72 / 0.0254 ≈
        ' 283464.57, and the JPR keeps 283464.
        Assert.Contains("sr=72" & EndLine & "sc=1:283464" & EndLine, Jpr)
        Part(Window, "ScaleBox").SelectedItem = "500000"
        ' Scale 1:500000 puts a 100 m pixel at 0.0002 m on paper, and 0.0254 / 0.0002 = 127 dpi.
        Assert.Equal("127", Part(Window, "DpiBox").Text)
        Part(Window, "DpiBox").SelectedItem = "254"
        ' At 254 dpi, a pixel is 0.0001 m on paper, so 100 / 0.0001 gives 1:1000000.
        Assert.Equal("1000000", Part(Window, "ScaleBox").Text)
        Assert.Contains("sr=254" & EndLine & "sc=1:1000000" & EndLine, Part(Window, "JprDataBox").Text)
        Window.Close()
    End Sub

    <Fact>
    Public Sub ConvertOziWritesThePngOfTheOzfBesideTheMap()
        ' A PNG renamed to .ozf2 is the picture that the conversion reads.
        File.Move(MakeMap("area.png", "-of PNG"), Folder & "area.ozf2")
        ' The MAP names the image under a Windows folder, yet the check below expects the PNG in
        ' Folder, beside the MAP file.
        Dim MapFile = WriteLines(Folder & "area.map", MapBuildTests.MapLines("Area", "C:\maps\area.ozf2", "Mercator", MapBuildTests.ThreePoints, 4).ToArray())
        Answer(MapFile)
        Dim Window As New ConvOzi
        Window.Show()
        Click(Window, "ConvertItem")
        Assert.Contains("PNG-File (area.png) from area.ozf2 was created.", Part(Window, "CommentBox").Text)
        Assert.Equal(New Size(4, 3), Image.FromFile(Folder & "area.png").Size)

        ' A ten-byte text file that is not a picture makes the conversion fail.
        File.WriteAllText(Folder & "broken.ozf2", "no map")
        Answer(WriteLines(Folder & "broken.map", MapBuildTests.MapLines("Broken", "C:\maps\broken.ozf2", "Mercator", MapBuildTests.ThreePoints, 4).ToArray()))
        ' SelectItem opens the file dialog, which takes the broken MAP queued just above.
        Click(Window, "SelectItem")
        Click(Window, "ConvertItem")
        Assert.EndsWith("PNG-File (broken.png) from broken.ozf2 wasn't created." & EndLine, Part(Window, "CommentBox").Text)
        Window.Close()
    End Sub

    <Fact>
    Public Sub ConvertMrSidWritesThePng()
        ' The -ot UInt16 option comes after the default -ot Byte, so this source has 16-bit
        ' samples.
        Answer(MakeMap("area.sid", "-of GTiff -ot UInt16"))
        Dim Window As New SidConv
        Window.Show()
        Click(Window, "ConvertItem")
        Assert.Equal(New Size(4, 3), Image.FromFile(Folder & "area.png").Size)

        File.WriteAllText(Folder & "broken.sid", "no map")
        Answer(Folder & "broken.sid")
        Click(Window, "SelectItem")
        Click(Window, "ConvertItem")
        Assert.EndsWith("PNG-File (broken.png) from broken.sid wasn't created." & EndLine, Part(Window, "CommentBox").Text)
        Window.Close()
    End Sub

End Class
