Imports System.IO

Public Class MapBuildTests

    ''' <summary>
    ''' An OziExplorer MAP-file of a 400 x 300 pixel map: lines 1 to 9 the header, 10 to 39 the
    ''' calibration points (the first Points filled), 40 the projection setup, then the moving map
    ''' lines with the four corners.
    ''' </summary>
    Friend Shared Function MapLines(Title As String, ImageName As String, Projection As String, Points As String(), MmPoints As Integer) As List(Of String)
        Dim Lines As New List(Of String) From {
            "OziExplorer Map Data File Version 2.2", Title, ImageName, "1 ,Map Code,",
            "WGS 84,WGS 84,   0.0000,   0.0000,WGS 84", "Reserved 1", "Reserved 2", "Magnetic Variation,,,E",
            "Map Projection," & Projection & ",PolyCal,No,AutoCalOnly,No,BSBUseWPX,No"}
        For Number = 1 To 30
            ' The first Points.Length points are filled, and each remaining point up to Point30
            ' gets the empty template.
            Lines.Add("Point" & Format(Number, "00") & If(Number <= Points.Length, Points(Number - 1), ",xy,     ,     ,in, deg,    ,        ,N,    ,        ,E, grid,   ,           ,           ,N"))
        Next
        ' MMPNUM takes MmPoints, while four MMPXY and four MMPLL corner lines are always written.
        ' MMPXY gives pixel corners of the 400 x 300 image, and MMPLL gives longitude then
        ' latitude.
        Lines.AddRange({"Projection Setup,,,,,,,,,,", "Map Feature = MF ; Map Comment = MC     These follow if they exist",
            "Track File = TF      These follow if they exist", "Moving Map Parameters = MM?    These follow if they exist",
            "MM0,Yes", "MMPNUM," & MmPoints,
            "MMPXY,1,0,0", "MMPXY,2,400,0", "MMPXY,3,400,300", "MMPXY,4,0,300",
            "MMPLL,1,   4.250000,  52.500000", "MMPLL,2,   5.250000,  52.500000", "MMPLL,3,   5.250000,  51.750000", "MMPLL,4,   4.250000,  51.750000",
            "MM1B,2.5", "MOP,Map Open Position,0,0", "IWH,Map Image Width/Height,400,300"})
        Return Lines
    End Function

    ''' <summary>
    ''' The third point is marked S and W, so it reads as latitude −51.75 and longitude −5.25.
    ''' </summary>
    Friend Shared ReadOnly ThreePoints As String() = {
        ",xy,    0,    0,in, deg,  52, 30.0000,N,    4, 15.0000,E, grid,   ,           ,           ,N",
        ",xy,  400,    0,in, deg,  52, 30.0000,N,    5, 15.0000,E, grid,   ,           ,           ,N",
        ",xy,  400,  300,in, deg,  51, 45.0000,S,    5, 15.0000,W, grid,   ,           ,           ,N"}

    <Fact>
    Public Sub OziMapBuildsAndSavesAJprBesideIt()
        Dim Folder = NewFolder()
        Dim MapFile = WriteLines(Folder & "area.map", MapLines("Area", "C:\maps\area.png", "Mercator", ThreePoints, 4).ToArray())
        Dim Window As New OziBuild
        Build(Window, MapFile)
        Click(Window, "SaveItem")
        Window.Close()

        Dim Jpr = File.ReadAllLines(Folder & "area.jpr")
        ' Skip(1) passes over the JPR's first line. With MM1B 2.5 as metres per pixel at sr=254,
        ' the scale is 2.5 × 254 / 0.0254 = 25000.
        Assert.Equal({"nm=area", "dm=wgs84", "st=0.0000", "sn=0.0000", "pr=mercator", "p1=", "sr=254", "sc=1:25000", "it=png"}, Jpr.Skip(1).Take(9))
        ' four valid boundary points beat three reference points
        Assert.Equal({"rp1=52.5,4.25,0,0", "rp4=51.75,4.25,0,300", "vp1=0,0", "vp4=0,300"}, Jpr.Where(Function(Line) Line.StartsWith("rp1") Or Line.StartsWith("rp4") Or Line.StartsWith("vp1") Or Line.StartsWith("vp4")))
    End Sub

    <Fact>
    Public Sub OziMapWithoutBoundaryCalibratesWithReferencePoints()
        Dim Folder = NewFolder()
        ' MMPNUM 2 declares fewer boundary points than the four corners, so the build falls back
        ' to the three reference points.
        Dim Lines = MapLines("Area", "C:\maps\area.ozf2", "Transverse Mercator", ThreePoints, 2)
        ' The setup fields read: origin latitude 0, central meridian 9, scale 0.9996, false
        ' easting 500000 and false northing 100. The JPR writes them as p1, pp, p2, p4 and p3.
        Lines(Lines.IndexOf("Projection Setup,,,,,,,,,,")) = "Projection Setup,0,9,0.9996,500000,100,,,,,"
        Dim Window As New OziBuild
        Dim Jpr = Build(Window, WriteLines(Folder & "area.map", Lines.ToArray()))

        Assert.Contains("it=ozf2" & EndLine, Jpr)
        Assert.Contains("pr=transverse mercator" & EndLine & "pp=9" & EndLine & "p1=0" & EndLine & "p2=0.9996" & EndLine & "p3=100" & EndLine & "p4=500000" & EndLine, Jpr)
        Assert.Contains("p3 (False Northing) = 100" & EndLine & "p4 (False Easting) = 500000" & EndLine, Part(Window, "ExtractDataBox").Text)
        ' The S and W of the third point make both coordinates negative.
        Assert.Contains("rp3=-51.75,-5.25,400,300" & EndLine, Jpr)
        Assert.Contains("//The boundary couldn't established", Jpr)
        Assert.DoesNotContain("vp1=", Jpr)
    End Sub

    <Fact>
    Public Sub OziUtmZoneTakesTheHemisphereOfTheBoundary()
        ' Putting 32 in the grid zone field of each point gives the UTM zone.
        Dim Points = ThreePoints.Select(Function(Point) Point.Replace("grid,   ,", "grid, 32,")).ToArray()
        Dim Lines = MapLines("Area", "C:\maps\area.png", "(UTM) Universal Transverse Mercator", Points, 4)
        ' All four corners are in the northern hemisphere, and the zone is written with the "t"
        ' that the JPR expects.
        Assert.Contains("pr=utm" & EndLine & "zn=32t" & EndLine, Build(New OziBuild, WriteLines(NewFolder() & "area.map", Lines.ToArray())))

        ' a boundary point without coordinates gives no hemisphere, but the map still builds
        Lines(Lines.IndexOf("MMPLL,1,   4.250000,  52.500000")) = "MMPLL,1,,"
        Assert.Contains("pr=utm" & EndLine & "zn=32", Build(New OziBuild, WriteLines(NewFolder() & "area.map", Lines.ToArray())))
    End Sub

    <Fact>
    Public Sub OziExtractionKeepsNothingOfTheEarlierMap()
        Dim Folder = NewFolder()
        Dim Lines = MapLines("Area", "C:\maps\area.png", "Mercator", ThreePoints, 4)
        Dim Window As New OziBuild
        Build(Window, WriteLines(Folder & "first.map", Lines.ToArray()))
        ' Dropping MM1B from the second map leaves it without a scale.
        Lines.RemoveAll(Function(Line) Line.StartsWith("MM1B"))
        Answer(WriteLines(Folder & "second.map", Lines.ToArray()))
        Click(Window, "SelectItem")
        Click(Window, "ExtractItem")
        Click(Window, "BuildItem")
        ' A scale of 1:0 shows that the first map's 1:25000 was not carried over into the second
        ' extraction.
        Assert.Contains("sc=1:0" & EndLine, Part(Window, "JprDataBox").Text)
        Window.Close()
    End Sub

    <Fact>
    Public Sub MobacMapBuildsAndSavesAJprAndItsScaleFollowsTheDpi()
        Dim Folder = NewFolder()
        Dim Lines = MapLines("Tiles", "tiles.png", "Mercator", ThreePoints, 4)
        ' MM1B 2 sets 2 m per pixel.
        Lines(Lines.FindIndex(Function(Line) Line.StartsWith("MM1B"))) = "MM1B,2"
        Dim MapFile = WriteLines(Folder & "tiles.map", Lines.ToArray())
        Answer(MapFile)
        Dim Window As New MobacBuild
        Window.Show()
        Assert.Empty(Messages)
        Click(Window, "BuildItem")
        Part(Window, "ScaleBox").SelectedItem = "50000"
        ' At 1:50000, a 2 m pixel is 0.00004 m on paper, and 0.0254 / 0.00004 = 635 dpi.
        Assert.Equal("635", Part(Window, "DpiBox").Text)
        Click(Window, "SaveItem")
        Window.Close()

        Dim Jpr = File.ReadAllLines(Folder & "tiles.jpr")
        ' Unlike OziBuild, the MOBAC JPR keeps six decimals in rp. Its vp corners lie one pixel
        ' beyond the 400 x 300 MMPXY corners.
        Assert.Equal({"nm=tiles", "dm=wgs84", "st=0", "sn=0", "pr=mercator", "pp=0", "p2=1", "p3=0", "p4=0", "it=png", "sr=635", "sc=1:50000",
                      "rp1=52.500000,4.250000,0,0", "rp2=52.500000,5.250000,400,0", "rp3=51.750000,5.250000,400,300", "rp4=51.750000,4.250000,0,300",
                      "vp1=0,0", "vp2=401,0", "vp3=401,301", "vp4=0,301"}, Jpr.Skip(1))
    End Sub

    <Fact>
    Public Sub MobacRefusesAMapOfAnotherLength()
        ' A MAP file of only two lines is too short for the MOBAC layout the window expects.
        Dim MapFile = WriteLines(NewFolder() & "short.map", "OziExplorer Map Data File Version 2.2", "Short")
        Answer(MapFile, "OK")
        Dim Window As New MobacBuild
        Window.Show()
        Assert.Equal("This MAP-file wasn't created with Mobac.", Messages.Single())
        ' A refused map leaves BuildItem disabled.
        Assert.False(Part(Window, "BuildItem").Enabled)
        Window.Close()
    End Sub

End Class
