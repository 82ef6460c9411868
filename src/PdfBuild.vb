' Turns the georeferencing text of a PDF map into the key=value lines of a JPR file, in four steps
' the user runs in order: select, extract, build, save. Selecting a file fills GeoData through
' WktText and looks for a raster of the same name beside it. Extracting splits GeoData into
' labelled line blocks and fills JprData, ReferencePoint and VertexPoint; building turns those
' fields into text with BuildJprContent; saving writes the text box to JprFile. Each step's menu
' item is enabled by the step before it, so every handler relies on the public fields the previous
' one left behind. Changing DPI or scale after a build derives the other value and rebuilds the
' text.
Imports DORDATRA.Common

Public Class PdfBuild
    Public SourceFile As FileNameStructure
    Public JprFile As FileNameStructure
    Public ImageFile As FileNameStructure
    Public GeoData As String
    Public GeoDataLen As Integer
    Public ResData As ResStructure
    Public JprData As JprStructure
    ''' <summary>
    ''' Indices 1 to 5 are used: the four image corners clockwise from upper left, then the centre;
    ''' index 0 is never filled.
    ''' </summary>
    Public ReferencePoint(5) As Coordinate
    ''' <summary>
    ''' Starts with slots 1 to 4 and slot 0 unused; SplitNeatLine re-dimensions it, so later loops
    ''' use VertexPoint.Length - 1 rather than VertexAmount.
    ''' </summary>
    Public VertexPoint(4) As Coordinate
    ''' <summary>
    ''' Number of outline corners RpToVp copies; ClearData resets it to 4 and SplitNeatLine
    ''' overwrites it.
    ''' </summary>
    Public VertexAmount As Integer = 4
    ''' <summary>
    ''' Whole trimmed metadata line holding the polygon, set only when the user accepts the neatline
    ''' and then read by SplitNeatLine.
    ''' </summary>
    Public NeatLine As String
    Public ImageData As ImageDataStructure

    Private Sub PdfBuild_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Create the ToolTip and associate with the Form container.
        Dim toolTip1 As New ToolTip()

        'Set up the delays for the ToolTip.
        toolTip1.AutoPopDelay = 5000
        toolTip1.InitialDelay = 1000
        toolTip1.ReshowDelay = 500

        ' Force the ToolTip text to be displayed whether Or Not the form Is active.
        toolTip1.ShowAlways = True

        ' Set up the ToolTip text for the object.
        toolTip1.SetToolTip(TopStrip, "The workflow: 1. Select a file, 2. extract the data, 3. build the JPR-file and 4. Save the JPR-file.")
        toolTip1.SetToolTip(GeoDataBox, "WKT content of GeoPDF-file.")
        toolTip1.SetToolTip(FileValue, "Filename and path of selected GeoPDF-file.")
        toolTip1.SetToolTip(ExtractDataBox, "Comment on and extracted data from GeoPDF-file.")
        toolTip1.SetToolTip(JprDataBox, "Content for JPR-file.")

        FileValue.Text = ""
        GeoDataBox.Text = ""
        ExtractDataBox.Text = ""
        JprDataBox.Text = ""

        ' The default of 254 gives exactly 100 pixels per centimetre, the unit BuildJprContent's
        ' scale formula works in.
        DpiBox.Items.Add("72")
        DpiBox.Items.Add("96")
        DpiBox.Items.Add("100")
        DpiBox.Items.Add("127")
        DpiBox.Items.Add("150")
        DpiBox.Items.Add("200")
        DpiBox.Items.Add("254")
        DpiBox.Items.Add("300")
        DpiBox.Items.Add("508")
        DpiBox.Text = "254"

        ' A scale typed or picked here only takes effect when a pixel size in meters is known;
        ' otherwise BuildJprContent writes no sr or sc line.
        ScaleBox.Items.Add("12500")
        ScaleBox.Items.Add("20000")
        ScaleBox.Items.Add("25000")
        ScaleBox.Items.Add("30000")
        ScaleBox.Items.Add("33333")
        ScaleBox.Items.Add("40000")
        ScaleBox.Items.Add("50000")
        ScaleBox.Items.Add("66666")
        ScaleBox.Items.Add("100000")
        ScaleBox.Items.Add("200000")
        ScaleBox.Items.Add("250000")
        ScaleBox.Items.Add("300000")
        ScaleBox.Items.Add("500000")
        ScaleBox.Text = "50000"

        ' StartMenu stays disabled while this form is open and is enabled again in
        ' PdfBuild_Closing.
        StartMenu.Enabled = False


        Text = AppName & " - Build JPR-file from GeoPDF-file"

        ' Only selection is possible at first; each later item is enabled by the handler of the
        ' step before it.
        ExtractItem.Enabled = False
        BuildItem.Enabled = False
        SaveItem.Enabled = False
        SelectGroup.Enabled = False
        ExtractGroup.Enabled = False
        JprGroup.Enabled = False
        PrintItem.Enabled = False

        ' Opens the file dialog immediately, so the form starts at step 1.
        SelectItem_Click(sender, e)
    End Sub

    Private Sub CloseItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseItem.Click
        Close()
    End Sub

    Private Sub PdfBuild_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        StartMenu.Enabled = True
    End Sub

    Private Sub SelectItem_Click(sender As Object, e As EventArgs) Handles SelectItem.Click
        Dim ImageFileName As String

        ' Boxes are cleared and later steps disabled before the dialog shows, so results of a
        ' previous file are dropped even if the user then cancels.
        FileValue.Text = ""
        GeoDataBox.Text = ""
        ExtractDataBox.Text = ""
        JprDataBox.Text = ""

        ExtractItem.Enabled = False
        BuildItem.Enabled = False
        SaveItem.Enabled = False

        With SelectFile
            .Filter = "GeoPDF-file (*.pdf)|*.pdf"
            .Multiselect = False
        End With

        ' On cancel the fields from an earlier selection keep their values, but every later step
        ' stays disabled.
        If SelectFile.ShowDialog() <> DialogResult.OK Then
            FileValue.Text = ""
            MsgBox("No file was selected!", MsgBoxStyle.Exclamation, AppName & " - Warning")
            ExtractItem.Enabled = False
            BuildItem.Enabled = False
            SaveItem.Enabled = False
            FileValue.Text = ""
            PrintItem.Enabled = False
        Else
            SourceFile = SplitFileName(SelectFile.FileName)
            FileValue.Text = SourceFile.LongName
            ' GeoData keeps the full text that ExtractItem_Click later splits on EndLine; the box
            ' shows it unchanged.
            GeoData = WktText(SourceFile.LongName)
            GeoDataBox.Text = GeoData

            ' The output always lands beside the source with the same short name, so map.pdf gets
            ' map.jpr in the same folder.
            JprFile = SplitFileName(SourceFile.Path & SourceFile.ShortName & ".jpr")

            ' Checks .png, then .tif, then .tiff, each hit overwriting the one before, so with
            ' several present .tiff wins over .tif and .tif over .png; with none ImageFile stays
            ' cleared.
            ImageFile = ClearFileName()
            ImageFileName = SourceFile.Path & SourceFile.ShortName & ".png"
            If My.Computer.FileSystem.FileExists(ImageFileName) Then
                ImageFile = SplitFileName(ImageFileName)
            End If
            ImageFileName = SourceFile.Path & SourceFile.ShortName & ".tif"
            If My.Computer.FileSystem.FileExists(ImageFileName) Then
                ImageFile = SplitFileName(ImageFileName)
            End If
            ImageFileName = SourceFile.Path & SourceFile.ShortName & ".tiff"
            If My.Computer.FileSystem.FileExists(ImageFileName) Then
                ImageFile = SplitFileName(ImageFileName)
            End If

            ' This marker is the test for usable geodata and is also the line that ends the header
            ' block during extraction.
            If InStr(GeoData, "Coordinate System is:") = 0 Then
                MsgBox("The GeoPDF-file doesn't contain geographic data!", MsgBoxStyle.Exclamation, AppName & " - Warning")
                ExtractItem.Enabled = False
                BuildItem.Enabled = False
                SaveItem.Enabled = False
                ExtractGroup.Enabled = False
                JprGroup.Enabled = False
                SelectGroup.Enabled = True
                GeoDataBox.Select()
                GeoDataBox.DeselectAll()

            Else
                SelectGroup.Enabled = True
                GeoDataBox.Select()
                GeoDataBox.DeselectAll()
                ExtractItem.Enabled = True
                ExtractItem.Select()
                PrintItem.Enabled = True
            End If
        End If
    End Sub

    Private Sub ExtractItem_Click(sender As Object, e As EventArgs) Handles ExtractItem.Click
        ' Each slot holds the line range of one section of GeoData: 0 header, 1 whole CRS (bound
        ' case), 2 the CRS read below, 3 target CRS, 4 transformation, 5 axis mapping, 6 metadata,
        ' 7 corner coordinates, 8 band data; slots 9 and 10 are never set.
        Dim BlockArray(10) As BlockStructure
        Dim GeoDataStrings() As String
        Dim i, j As Integer
        Dim SizeString As String
        Dim ZoneString As String
        Dim Position, MeterAxes As Integer
        Dim xdpi, ydpi As Single
        Dim Answer As Integer

        GeoDataStrings = Split(GeoData, EndLine)
        j = GeoDataStrings.Length - 1
        ' Must run before parsing, because later code only writes a field when its marker is
        ' found, so values from a previous file would otherwise survive.
        Call ClearData()

        ExtractDataBox.Text = ""

        JprDataBox.Text = ""
        ' DPI stays locked until BuildItem_Click knows whether a metric pixel size exists.
        DpiBox.Enabled = False

        ' In the bound case each marker opens one block and closes the one before it, so block 2
        ' is the source CRS ending just before TARGETCRS.
        If InStr(GeoData, "BOUNDCRS") > 0 Then
            BlockArray(0).FirstLine = 0
            For i = 0 To j
                If InStr(GeoDataStrings(i), "Coordinate System is:") > 0 Then
                    BlockArray(1).FirstLine = i
                    BlockArray(0).LastLine = BlockArray(1).FirstLine - 1
                End If
                If InStr(GeoDataStrings(i), "SOURCECRS") > 0 Then
                    BlockArray(2).FirstLine = i
                End If
                If InStr(GeoDataStrings(i), "TARGETCRS") > 0 Then
                    BlockArray(3).FirstLine = i
                    BlockArray(2).LastLine = BlockArray(3).FirstLine - 1
                End If
                If InStr(GeoDataStrings(i), "ABRIDGEDTRANSFORMATION") > 0 Then
                    BlockArray(4).FirstLine = i
                    BlockArray(3).LastLine = BlockArray(4).FirstLine - 1
                End If
                ' This marker closes both the transformation block and the enclosing CRS block 1.
                If InStr(GeoDataStrings(i), "Data axis to CRS") > 0 Then
                    BlockArray(5).FirstLine = i
                    BlockArray(4).LastLine = BlockArray(5).FirstLine - 1
                    BlockArray(1).LastLine = BlockArray(5).FirstLine - 1
                End If
                ' The second test keeps a "Structure Metadata:" line from being taken as the start
                ' of the metadata block.
                If InStr(GeoDataStrings(i), "Metadata:") > 0 And InStr(GeoDataStrings(i), "Structure Metadata:") = 0 Then
                    BlockArray(6).FirstLine = i
                    BlockArray(5).LastLine = BlockArray(6).FirstLine - 1
                End If
                If InStr(GeoDataStrings(i), "Corner Coordinates:") > 0 Then
                    BlockArray(7).FirstLine = i
                    BlockArray(6).LastLine = BlockArray(7).FirstLine - 1
                End If
                If InStr(GeoDataStrings(i), "Band 1 Block=") > 0 Then
                    BlockArray(8).FirstLine = i
                    BlockArray(7).LastLine = BlockArray(8).FirstLine - 1
                End If
            Next
            ' The band block runs to the last line, j being the highest index of GeoDataStrings.
            BlockArray(8).LastLine = j
        Else
            ' With a single CRS it is stored as block 2, from "Coordinate System is:" to the
            ' axis-mapping line, so the block-2 lookups below serve both layouts.
            BlockArray(0).FirstLine = 0

            For i = 0 To j
                If InStr(GeoDataStrings(i), "Coordinate System is:") > 0 Then
                    BlockArray(2).FirstLine = i
                    BlockArray(0).LastLine = BlockArray(2).FirstLine - 1
                End If
                If InStr(GeoDataStrings(i), "Data axis to CRS") > 0 Then
                    BlockArray(5).FirstLine = i
                    BlockArray(2).LastLine = BlockArray(5).FirstLine - 1
                End If
                If InStr(GeoDataStrings(i), "Metadata:") > 0 And InStr(GeoDataStrings(i), "Structure Metadata:") = 0 Then
                    BlockArray(6).FirstLine = i
                    BlockArray(5).LastLine = BlockArray(6).FirstLine - 1
                End If
                If InStr(GeoDataStrings(i), "Corner Coordinates:") > 0 Then
                    BlockArray(7).FirstLine = i
                    BlockArray(6).LastLine = BlockArray(7).FirstLine - 1
                End If
                If InStr(GeoDataStrings(i), "Band 1 Block=") > 0 Then
                    BlockArray(8).FirstLine = i
                    BlockArray(7).LastLine = BlockArray(8).FirstLine - 1
                End If
            Next
            BlockArray(8).LastLine = j
        End If

        JprData.nm = JprFile.ShortName

        ExtractDataBox.Text = ExtractDataBox.Text + "nm (chartname) = " & JprData.nm & EndLine

        ' The graphics type stays "pdf" unless the user accepts a matching raster below.
        JprData.it = "pdf"

        ImageData = CreateImageData(ImageFile.LongName)
        If ImageData.Exists Then

            ' A raster that is not Valid is only reported, never used, so the type stays "pdf".
            If Not ImageData.Valid Then
                ExtractDataBox.Text = ExtractDataBox.Text + "A corresponding imagefile (" & ImageFile.LongName & ") is to large to extract data." & EndLine
            Else
                Answer = MsgBox("A corresponding imagefile (" & ImageFile.LongName & ") exits. Use data from this file?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, AppName & " - Question")
                ' Accepting makes the raster's extension the graphics type; its pixel size and
                ' resolution then replace the values read from GeoData further down.
                If Answer = MsgBoxResult.Yes Then
                    ExtractDataBox.Text = ExtractDataBox.Text + "The corresponding imagefile will be used (" & ImageFile.Name & ")." & EndLine
                    JprData.it = ImageFile.Ext
                    JprData.cd = ImageData.ColorDepth

                    If Not ImageData.Usable Then
                        ExtractDataBox.Text = ExtractDataBox.Text & "The colordepth `(" & JprData.cd & ") isn't compatible with Memory-Map" & EndLine
                    End If
                End If
            End If
        End If

        ExtractDataBox.Text = ExtractDataBox.Text + "it (graphics type) = " & JprData.it & EndLine

        ' Tests ImageFile's extension, not JprData.it, so the advice also shows when no raster
        ' exists or the user declined it.
        If Not ImageFile.Ext = "png" Then
            ExtractDataBox.Text = ExtractDataBox.Text + "The imagefile must be converted to a PNG-file." & EndLine
        End If

        ' For "CS[Cartesian,2]," the text after the first "[" is "Cartesian,2]," and the part
        ' before its first comma, lower-cased, gives "cartesian".
        For i = BlockArray(2).FirstLine To BlockArray(2).LastLine
            If InStr(GeoDataStrings(i), "CS[") > 0 Then
                Position = InStr(GeoDataStrings(i), "[")
                JprData.gs = Strings.Right(GeoDataStrings(i), Len(GeoDataStrings(i)) - Position)
                Position = InStr(JprData.gs, ",")
                JprData.gs = LCase(Strings.Left(JprData.gs, Position - 1))
                ExtractDataBox.Text = ExtractDataBox.Text + "coordinate system = " & JprData.gs & " (not a jpr variable)" & EndLine
            End If
        Next

        ' Units count as meters only when both the ORDER[1] and ORDER[2] lines are directly
        ' followed by a line containing "met", which matches "metre" and "meter"; otherwise gu
        ' stays unset and ds later becomes 0.
        If JprData.gs = "cartesian" Then
            MeterAxes = 0
            For i = BlockArray(2).FirstLine To BlockArray(2).LastLine
                If (InStr(GeoDataStrings(i), "ORDER[1]") > 0) And (InStr(LCase(GeoDataStrings(i + 1)), "met") > 0) Then
                    MeterAxes = MeterAxes + 1
                End If
                If (InStr(GeoDataStrings(i), "ORDER[2]") > 0) And (InStr(LCase(GeoDataStrings(i + 1)), "met") > 0) Then
                    MeterAxes = MeterAxes + 1
                End If
            Next
            If MeterAxes = 2 Then
                JprData.gu = "meter"
                ExtractDataBox.Text = ExtractDataBox.Text + "coordinate system unit = " & JprData.gu & " (not a jpr variable)" & EndLine
            End If
        End If


        ' "Size is 4000, 3000" loses its first 7 characters, leaving " 4000, 3000"; Val of the two
        ' comma-split parts gives 4000 and 3000.
        If JprData.it = "pdf" Then
            For i = BlockArray(0).FirstLine To BlockArray(0).LastLine
                If InStr(GeoDataStrings(i), "Size is") > 0 Then
                    SizeString = Strings.Right(GeoDataStrings(i), Len(GeoDataStrings(i)) - 7)
                    Dim SizeStrings = Split(SizeString, ",")
                    ImageWidth = Val(SizeStrings(0))
                    ImageHeight = Val(SizeStrings(1))
                End If
            Next
        Else
            ImageWidth = ImageData.PixelSizeX
            ImageHeight = ImageData.PixelSizeY
        End If

        ExtractDataBox.Text = ExtractDataBox.Text + "image width = " & ImageWidth & " (not a jpr variable)" & EndLine
        ExtractDataBox.Text = ExtractDataBox.Text + "image height = " & ImageHeight & " (not a jpr variable)" & EndLine

        ' Corner pixels run clockwise from 0,0 at the upper left, so rp3 is the lower right at
        ' width, height.
        ReferencePoint(1).x = 0 ' string
        ReferencePoint(1).y = 0 ' string
        ReferencePoint(2).x = ImageWidth    ' string
        ReferencePoint(2).y = 0 ' string
        ReferencePoint(3).x = ImageWidth    ' string
        ReferencePoint(3).y = ImageHeight   ' string
        ReferencePoint(4).x = 0 ' string
        ReferencePoint(4).y = ImageHeight   ' string

        ' Half width and height keep any fraction, e.g. a width of 4001 gives 2000.5, and pass
        ' through CommaToDot like the other decimal text written out.
        ReferencePoint(5).x = CommaToDot(CStr(ImageWidth * 0.5))
        ReferencePoint(5).y = CommaToDot(CStr(ImageHeight * 0.5))

        ' Corner lines read "Label (east, north) (lon, lat)": splitting on ") (" separates the two
        ' pairs, the first geographic item is longitude, Mid drops the closing bracket after the
        ' latitude, and the projected pair is taken after its "(" and split on the comma.
        For i = BlockArray(7).FirstLine To BlockArray(7).LastLine
            If InStr(GeoDataStrings(i), "Upper Left") > 0 Then
                Dim LeftUpper = Split(GeoDataStrings(i), ") (")
                Dim LatLon1 = Split(LeftUpper(1), ",")
                Dim EastNorth1 = Split(LeftUpper(0), "(")
                Dim EastNNorth1 = Split(EastNorth1(1), ",")
                ReferencePoint(1).lon = CommaToDot(CvtLatLonStr(LatLon1(0)))
                ReferencePoint(1).lat = CommaToDot(CvtLatLonStr(Mid(LatLon1(1), 1, Len(LatLon1(1)) - 1)))
                ReferencePoint(1).east = Trim(EastNNorth1(0))
                ReferencePoint(1).north = Trim(EastNNorth1(1))
            End If
            If InStr(GeoDataStrings(i), "Upper Right") > 0 Then
                Dim RightUpper = Split(GeoDataStrings(i), ") (")
                Dim LatLon2 = Split(RightUpper(1), ",")
                Dim EastNorth2 = Split(RightUpper(0), "(")
                Dim EastNNorth2 = Split(EastNorth2(1), ",")
                ReferencePoint(2).lon = CommaToDot(CvtLatLonStr(LatLon2(0)))
                ReferencePoint(2).lat = CommaToDot(CvtLatLonStr(Mid(LatLon2(1), 1, Len(LatLon2(1)) - 1)))
                ReferencePoint(2).east = Trim(EastNNorth2(0))
                ReferencePoint(2).north = Trim(EastNNorth2(1))
            End If
            If InStr(GeoDataStrings(i), "Lower Right") > 0 Then
                Dim RightLower = Split(GeoDataStrings(i), ") (")
                Dim LatLon3 = Split(RightLower(1), ",")
                Dim EastNorth3 = Split(RightLower(0), "(")
                Dim EastNNorth3 = Split(EastNorth3(1), ",")
                ReferencePoint(3).lon = CommaToDot(CvtLatLonStr(LatLon3(0)))
                ReferencePoint(3).lat = CommaToDot(CvtLatLonStr(Mid(LatLon3(1), 1, Len(LatLon3(1)) - 1)))
                ReferencePoint(3).east = Trim(EastNNorth3(0))
                ReferencePoint(3).north = Trim(EastNNorth3(1))
            End If
            If InStr(GeoDataStrings(i), "Lower Left") > 0 Then
                Dim LeftLower = Split(GeoDataStrings(i), ") (")
                Dim LatLon4 = Split(LeftLower(1), ",")
                Dim EastNorth4 = Split(LeftLower(0), "(")
                Dim EastNNorth4 = Split(EastNorth4(1), ",")
                ReferencePoint(4).lon = CommaToDot(CvtLatLonStr(LatLon4(0)))
                ReferencePoint(4).lat = CommaToDot(CvtLatLonStr(Mid(LatLon4(1), 1, Len(LatLon4(1)) - 1)))
                ReferencePoint(4).east = Trim(EastNNorth4(0))
                ReferencePoint(4).north = Trim(EastNNorth4(1))
            End If
            If InStr(GeoDataStrings(i), "Center") > 0 Then
                Dim Center = Split(GeoDataStrings(i), ") (")
                Dim LatLonC = Split(Center(1), ",")
                Dim EastNorthC = Split(Center(0), "(")
                Dim EastNNorthC = Split(EastNorthC(1), ",")
                ReferencePoint(5).lon = CommaToDot(CvtLatLonStr(LatLonC(0)))
                ReferencePoint(5).lat = CommaToDot(CvtLatLonStr(Mid(LatLonC(1), 1, Len(LatLonC(1)) - 1)))
                ReferencePoint(5).east = Trim(EastNNorthC(0))
                ReferencePoint(5).north = Trim(EastNNorthC(1))
            End If
        Next

        ' Shown in the same lat, lon, x, y order that BuildJprContent writes to the rp lines.
        For i = 1 To 5
            ExtractDataBox.Text = ExtractDataBox.Text + "rp" + CStr(i) + " (Reference point " & CStr(i) & ") = " & ReferencePoint(i).lat & ", " & ReferencePoint(i).lon & ", " & ReferencePoint(i).x & ", " & ReferencePoint(i).y & EndLine
        Next

        ' The pixel size is only derived for cartesian systems; elsewhere ps keeps its cleared
        ' value, which blocks both the neatline option and the scale calculation.
        If JprData.gs = "cartesian" Then
            JprData.ps = PixelSize(ReferencePoint(1), ReferencePoint(2), ReferencePoint(3), ReferencePoint(4))
            ExtractDataBox.Text = ExtractDataBox.Text + "pixel size (in CS units) = " & CommaToDot(CStr(System.Math.Round(JprData.ps, 5))) & " (not a jpr variable)" & EndLine
        End If

        ' No is the default button; No uses the image outline as the boundary.
        Answer = MsgBox("Does the map has a collar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, AppName & " - Question")

        If Answer = MsgBoxResult.No Then
            'Translate reference to vertex point
            RpToVp()
        Else

            ' The neatline is only offered with projected coordinates and a positive pixel size,
            ' because NeatToVertex measures the polygon in those units and divides by ps.
            If InStr(GeoData, "NEATLINE=POLYGON") > 0 And JprData.gs = "cartesian" And JprData.ps > 0 Then
                Answer = MsgBox("The file " & SourceFile.LongName & "contains a usable NEATLINE to construct a boundary. May it be used?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, AppName & " - Question")
                If Answer = MsgBoxResult.Yes Then
                    ' If more than one line contains the polygon, the last one wins.
                    For i = BlockArray(6).FirstLine To BlockArray(6).LastLine
                        If InStr(GeoDataStrings(i), "NEATLINE=POLYGON") > 0 Then
                            NeatLine = Trim(GeoDataStrings(i))

                        End If
                    Next
                    ' Order matters: SplitNeatLine fills east and north and resizes VertexPoint,
                    ' then NeatToVertex turns them into pixel x and y.
                    Call SplitNeatLine()
                    Call NeatToVertex()
                    For i = 1 To VertexPoint.Length - 1
                        ExtractDataBox.Text = ExtractDataBox.Text + "vp" + CStr(i) + " (Boundary point " & CStr(i) & ") = " & VertexPoint(i).x & ", " & VertexPoint(i).y & EndLine
                    Next
                Else
                    ExtractDataBox.Text = ExtractDataBox.Text & "Boundary was constructed based on image outline." & EndLine
                    Call RpToVp()
                End If
            Else
                ExtractDataBox.Text = ExtractDataBox.Text & "Boundary was constructed based on image outline." & EndLine
                Call RpToVp()
            End If

        End If

        'find resolution
        If JprData.it = "pdf" Then
            ' The part after the first "=" must convert with CDbl, e.g. "DPI=150" gives 150, and
            ' text it cannot convert raises an exception; a later matching line overrides an
            ' earlier one.
            For i = BlockArray(6).FirstLine To BlockArray(6).LastLine
                If InStr(GeoDataStrings(i), "DPI") > 0 Then
                    Dim ResolutionStrings() As String
                    ResolutionStrings = Split(GeoDataStrings(i), "=")
                    JprData.sr = CDbl(ResolutionStrings(1))
                    ExtractDataBox.Text = ExtractDataBox.Text + "sr (resolution from PDF) = " & JprData.sr & EndLine
                    DpiBox.Text = CStr(JprData.sr)
                End If
            Next
        Else
            xdpi = ImageData.ResolutionX
            ydpi = ImageData.ResolutionY

            ' A raster's resolution is used only when both axes agree and are nonzero, rounded to
            ' a whole number; otherwise sr keeps its cleared value.
            If xdpi = ydpi And xdpi <> 0 Then
                JprData.sr = System.Math.Round(CDbl(xdpi))
                ExtractDataBox.Text = ExtractDataBox.Text + "sr (resolution from image) = " & JprData.sr & EndLine
                DpiBox.Text = CStr(JprData.sr)
            End If
        End If

        If JprData.sr = 0 Then
            ExtractDataBox.Text = ExtractDataBox.Text + "sr (resolution) couldn't retrieved." & EndLine
        End If

        ' ds is the pixel size in meters and gates all DPI and scale logic in BuildJprContent; 0
        ' means unknown.
        If JprData.gs = "cartesian" And JprData.gu = "meter" Then
            JprData.ds = JprData.ps
            ExtractDataBox.Text = ExtractDataBox.Text + "pixel size (in meter) = " & CommaToDot(CStr(System.Math.Round(JprData.ds, 5))) & " (not a jpr variable)" & EndLine
        Else
            JprData.ds = 0
        End If


        ' For DATUM["World Geodetic System 1984", the part after "[" loses its first character and
        ' last two, leaving the bare name for TranslateDatum.
        For i = BlockArray(2).FirstLine To BlockArray(2).LastLine
            If InStr(GeoDataStrings(i), "DATUM") > 0 Then
                Dim DatumStrings = Split(GeoDataStrings(i), "[")
                JprData.dm = Mid(DatumStrings(1), 2, Len(DatumStrings(1)) - 3)
                JprData.dm = TranslateDatum(JprData.dm)
                ExtractDataBox.Text = ExtractDataBox.Text & "dm (datum) = " & JprData.dm & EndLine
            End If

            ' Only the raw method name is kept here; it is translated after the loop, once zn is
            ' known.
            If InStr(GeoDataStrings(i), "METHOD") > 0 Then
                Dim ProjectionStrings = Split(GeoDataStrings(i), "[")
                JprData.pr = Mid(ProjectionStrings(1), 2, Len(ProjectionStrings(1)) - 3)

            End If

            ' Each value is the text after the line's first comma minus its last character, so a
            ' line ending ",500000," gives "500000".
            If InStr(GeoDataStrings(i), "Longitude of natural origin") > 0 Then
                Position = InStr(GeoDataStrings(i), ",")
                JprData.pp = Mid(GeoDataStrings(i), Position + 1, Len(GeoDataStrings(i)) - Position - 1)
                ExtractDataBox.Text = ExtractDataBox.Text & "pp (central meridian/Longitude of origin) = " & JprData.pp & EndLine
            End If

            If InStr(GeoDataStrings(i), "Latitude of natural origin") > 0 Then
                Position = InStr(GeoDataStrings(i), ",")
                JprData.p1 = Mid(GeoDataStrings(i), Position + 1, Len(GeoDataStrings(i)) - Position - 1)
                ExtractDataBox.Text = ExtractDataBox.Text & "p1 (Latitude of origin) = " & JprData.p1 & EndLine
            End If

            If InStr(GeoDataStrings(i), "Scale factor at natural origin") > 0 Then
                Position = InStr(GeoDataStrings(i), ",")
                JprData.p2 = Mid(GeoDataStrings(i), Position + 1, Len(GeoDataStrings(i)) - Position - 1)
                ExtractDataBox.Text = ExtractDataBox.Text & "p2 (scale factor at origin) = " & JprData.p2 & EndLine
            End If

            If InStr(GeoDataStrings(i), "False northing") > 0 Then
                Position = InStr(GeoDataStrings(i), ",")
                JprData.p3 = Mid(GeoDataStrings(i), Position + 1, Len(GeoDataStrings(i)) - Position - 1)
                ExtractDataBox.Text = ExtractDataBox.Text & "p3 (false northing) = " & JprData.p3 & EndLine
            End If

            If InStr(GeoDataStrings(i), "False easting") > 0 Then
                Position = InStr(GeoDataStrings(i), ",")
                JprData.p4 = Mid(GeoDataStrings(i), Position + 1, Len(GeoDataStrings(i)) - Position - 1)
                ExtractDataBox.Text = ExtractDataBox.Text & "p4 (false easting) = " & JprData.p4 & EndLine
            End If

            If InStr(GeoDataStrings(i), "Latitude of 1st standard parallel") > 0 Then
                Position = InStr(GeoDataStrings(i), ",")
                JprData.p5 = Mid(GeoDataStrings(i), Position + 1, Len(GeoDataStrings(i)) - Position - 1)
                ExtractDataBox.Text = ExtractDataBox.Text & "p5 (standard parallel 1) = " & JprData.p5 & EndLine
            End If

            If InStr(GeoDataStrings(i), "Latitude of 2nd standard parallel") > 0 Then
                Position = InStr(GeoDataStrings(i), ",")
                JprData.p6 = Mid(GeoDataStrings(i), Position + 1, Len(GeoDataStrings(i)) - Position - 1)
                ExtractDataBox.Text = ExtractDataBox.Text + "p6 (standard parallel 2) = " & JprData.p6 & EndLine
            End If

            ' The 4 characters after "UTM zone" hold the zone, e.g. " 31N" trims to "31N"; if the
            ' fourth is C34 the zone has one digit, so " 5N" followed by C34 becomes "05N".
            If InStr(GeoDataStrings(i), "UTM zone") > 0 And InStr(GeoDataStrings(i), "CONVERSION") > 0 Then
                Position = InStr(GeoDataStrings(i), "UTM zone")
                ZoneString = Mid(GeoDataStrings(i), Position + 8, 4)
                If Strings.Right(ZoneString, 1) = C34 Then
                    ZoneString = "0" & Mid(ZoneString, 2, 2)
                Else
                    ZoneString = Trim(ZoneString)
                End If
                JprData.zn = ZoneString
                ' The third character gives the hemisphere, mapped to "t" for north and "j" for
                ' south, so "31N" becomes "31t".
                Dim zoneHemisphere As String = Mid(JprData.zn, 3, 1)
                Select Case zoneHemisphere
                    Case "N", "n"
                        JprData.zn = Mid(JprData.zn, 1, 2) & "t"
                    Case "S", "s"
                        JprData.zn = Mid(JprData.zn, 1, 2) & "j"
                    Case Else
                        ' Without an N or S the centre latitude's sign decides, a latitude of
                        ' exactly 0 counting as north.
                        If Val(CommaToDot(ReferencePoint(5).lat)) >= 0 Then
                            JprData.zn = Mid(JprData.zn, 1, 2) & "t"
                        Else
                            JprData.zn = Mid(JprData.zn, 1, 2) & "j"
                        End If
                End Select

                ExtractDataBox.Text = ExtractDataBox.Text & "zn (UTM zone) = " & JprData.zn & EndLine
            End If

        Next

        JprData.pr = TranslateProjection(JprData.pr, JprData.zn)

        ExtractDataBox.Text = ExtractDataBox.Text & "pr (projection) = " & JprData.pr & EndLine

        ExtractGroup.Enabled = True
        ExtractDataBox.Select()
        ExtractDataBox.DeselectAll()
        BuildItem.Enabled = True
        BuildItem.Select()
        SaveItem.Enabled = False
    End Sub

    Private Sub BuildItem_Click(sender As Object, e As EventArgs) Handles BuildItem.Click
        ' DPI is editable only with a metric pixel size, since only then does BuildJprContent read
        ' it.
        If JprData.ds > 0 Then
            DpiBox.Enabled = True
        Else
            DpiBox.Enabled = False
        End If
        ' CStr is needed because BuildJprContent declares no return type.
        JprDataBox.Text = CStr(BuildJprContent("ini"))
        JprGroup.Enabled = True
        JprDataBox.Select()
        JprDataBox.DeselectAll()
        SaveItem.Enabled = True
        SaveItem.Select()
    End Sub

    ''' <summary>
    ''' Trigger picks the input for the sr/sc pair: "ini" and "dpi" read DpiBox and derive the
    ''' scale, "scale" reads ScaleBox and derives the DPI, writing the derived value back to its
    ''' box.
    ''' </summary>
    Private Function BuildJprContent(Trigger As String)
        Dim JprDataString As String
        Dim i As Integer

        JprDataString = "//This file was created using DORDATRA " & Version & " (Maps for Memory Map) by www.mapbuilder.example" & EndLine
        JprDataString = JprDataString & "nm=" & JprData.nm & EndLine

        ' Only four datum names become a dm line; any other value is written as a comment line
        ' instead.
        Select Case JprData.dm
            Case "wgs84", "nad27", "nad83", "osgb"
                JprDataString = JprDataString & "dm=" & JprData.dm & EndLine
            Case "nodata"
                JprDataString = JprDataString & "//no datum (dm) was found." & EndLine
            Case Else
                JprDataString = JprDataString & "//found datum (dm) " & JprData.dm & " isnt supported." & EndLine
        End Select

        ' st and sn are always written as 0.
        JprDataString = JprDataString & "st=0" & EndLine & "sn=0" & EndLine

        JprDataString = JprDataString & "pr=" & JprData.pr & EndLine

        ' Each projection writes only its own parameters; an unrecognised one writes all seven
        ' after a warning comment so the user can edit them.
        Select Case JprData.pr
            Case "utm"
                JprDataString = JprDataString & "zn=" & JprData.zn & EndLine
            Case "mercator"
                JprDataString = JprDataString & "p1=" & JprData.p1 & EndLine
            Case "transverse mercator"
                JprDataString = JprDataString + "pp=" & JprData.pp & EndLine + "p1=" & JprData.p1 & EndLine + "p2=" & JprData.p2 & EndLine + "p3=" & JprData.p3 & EndLine + "p4=" & JprData.p4 & EndLine
            Case "lambert conformal conic"
                JprDataString = JprDataString + "pp=" & JprData.pp & EndLine + "p1=" & JprData.p1 & EndLine + "p5=" & JprData.p5 & EndLine + "p6=" & JprData.p6 & EndLine
            Case Else
                JprDataString = JprDataString + "//This projection is not supported by Maps for Memory-Map (DORDATRA), please check en edit 'p-data'" & EndLine + "pp=" & JprData.pp & EndLine + "p1=" & JprData.p1 & EndLine + "p2=" & JprData.p2 & EndLine + "p3=" & JprData.p3 & EndLine + "p4=" & JprData.p4 & EndLine + "p5=" & JprData.p5 & EndLine + "p6=" & JprData.p6 & EndLine
        End Select

        If JprData.ds > 0 Then

            Select Case Trigger
                ' With sr 254 and ds 5: 254/2.54 = 100 pixels per cm, times 100 gives 10000 per
                ' meter, times 5 gives 50000, so the file gets "sc=1:50000".
                Case "ini"
                    JprData.sr = Val(DpiBox.Text)
                    JprData.sc = Int(((JprData.sr / 2.54) * 100) * JprData.ds)
                    ScaleBox.Text = CStr(JprData.sc)
                Case "dpi"
                    JprData.sr = Val(DpiBox.Text)
                    JprData.sc = Int(((JprData.sr / 2.54) * 100) * JprData.ds)
                    ScaleBox.Text = CStr(JprData.sc)
                ' The reverse, truncated by Int: scale 33333 with ds 5 gives 33333 × 2.54 / 500 =
                ' 169.3, so sr 169.
                Case "scale"
                    JprData.sc = Val(ScaleBox.Text)
                    JprData.sr = Int(JprData.sc * 2.54 / (JprData.ds * 100))
                    DpiBox.Text = CStr(JprData.sr)
            End Select

            JprDataString = JprDataString & "sr=" & JprData.sr & EndLine
            JprDataString = JprDataString & "sc=1:" & JprData.sc & EndLine

        End If

        If Not JprData.it = "png" Then
            JprDataString = JprDataString & "//You are advised to convert the image to PNG and edit this JPR file (it=png)." & EndLine
        End If

        JprDataString = JprDataString & "it=" & JprData.it & EndLine

        ' Both flags must hold, since a raster that is not Valid never had its colour depth
        ' checked.
        If ImageData.Valid And Not ImageData.Usable Then
            JprDataString = JprDataString & "//The colordepth is incompatible with Memory-Map. Please convert to 8 bit/256 colors of less." & EndLine
        End If

        For i = 1 To 5
            ' rp lines carry lat, lon, x, y; the vp lines below carry only pixel x, y.
            JprDataString = JprDataString & "rp" & CStr(i) & "=" & CommaToDot(ReferencePoint(i).lat) & "," & CommaToDot(ReferencePoint(i).lon) & "," & ReferencePoint(i).x & "," & ReferencePoint(i).y & EndLine
        Next

        ' The array length is used because after SplitNeatLine the number of points differs from
        ' four.
        For i = 1 To VertexPoint.Length - 1
            JprDataString = JprDataString & "vp" & CStr(i) & "=" & VertexPoint(i).x & "," & VertexPoint(i).y & EndLine
        Next

        Return JprDataString
    End Function

    Private Sub SaveItem_Click(sender As Object, e As EventArgs) Handles SaveItem.Click
        Dim SaveAnswer As MsgBoxResult
        ' When no file exists SaveAnswer keeps its default value, which is neither Yes nor No, so
        ' the final branch writes without asking; the text written is JprDataBox's content,
        ' including any hand edits.
        If My.Computer.FileSystem.FileExists(JprFile.LongName) Then
            SaveAnswer = MsgBox("JPR-file allready exits. Overwrite?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Warning")
        End If
        If SaveAnswer = vbYes Then
            My.Computer.FileSystem.WriteAllText(JprFile.LongName, JprDataBox.Text, False)
        ElseIf SaveAnswer = vbNo Then
            Exit Sub
        Else
            My.Computer.FileSystem.WriteAllText(JprFile.LongName, JprDataBox.Text, False)
        End If
    End Sub

    Private Sub ClearData()
        Dim i As Integer

        JprData = ClearJprData()
        ResData = ClearResolution()

        For i = 1 To 5
            ReferencePoint(i) = ClearCoordinate()
        Next

        ' The old points are cleared first, then ReDim restores four slots in case SplitNeatLine
        ' enlarged the array for a previous file.
        For i = 1 To VertexAmount
            VertexPoint(i) = ClearCoordinate()
        Next

        ReDim VertexPoint(4)
        VertexAmount = 4

    End Sub

    Private Sub SplitNeatLine()
        Dim i As Integer
        ' For "...((x1 y1,x2 y2,x3 y3,x4 y4,x1 y1))" the part after "((" splits into 5 pairs;
        ' VertexAmount becomes 3 and slots 1 to 4 get the first four pairs, leaving out the
        ' closing pair that repeats the first.
        Dim NeatLineStrings = Split(NeatLine, "((")
        Dim NeatLineXYStrings = Split(NeatLineStrings(1), ",")

        VertexAmount = NeatLineXYStrings.Length - 2

        ReDim VertexPoint(VertexAmount + 1)
        For i = 0 To VertexAmount
            Dim NeatLineXYStrings1 = Split(NeatLineXYStrings(i), " ")
            VertexPoint(i + 1).east = NeatLineXYStrings1(0)
            VertexPoint(i + 1).north = NeatLineXYStrings1(1)
        Next
    End Sub

    ''' <summary>
    ''' Measures each polygon point from rp1 in projected units: the top image edge rp1 to rp2 gives
    ''' the map's rotation, each point's direction is taken relative to it, and the distance divided
    ''' by ps gives pixels, with rp1 as pixel origin.
    ''' </summary>
    Private Sub NeatToVertex()
        Dim c As Integer
        Dim a, b As Double
        Dim c1, sin_hoek_alfa, alfa1, alfa2, cos_alfa2, hoek_alfa, hoek_alfa_v As Double
        Dim afst, afst_pixels As Double

        'Calculate angle alfa1
        a = Val(ReferencePoint(2).east) - Val(ReferencePoint(1).east)
        ' For an unrotated map rp1 and rp2 differ only in east, so b is 0 and the rotation angle
        ' alfa1 is 0.
        b = Val(ReferencePoint(2).north) - Val(ReferencePoint(1).north)
        c1 = (a ^ 2 + b ^ 2) ^ 0.5
        sin_hoek_alfa = b / c1
        alfa1 = Math.Asin(sin_hoek_alfa)
        hoek_alfa = alfa1

        'Calculate angle alfa2
        For c = 1 To VertexPoint.Length - 1
            a = Val(VertexPoint(c).east) - Val(ReferencePoint(1).east)
            b = Val(VertexPoint(c).north) - Val(ReferencePoint(1).north)
            c1 = (a ^ 2 + b ^ 2) ^ 0.5
            sin_hoek_alfa = b / c1
            cos_alfa2 = a / c1
            ' Asin only yields -90 to 90 degrees, so points with a negative east offset are
            ' mirrored to PI - Asin to get their full direction.
            If cos_alfa2 >= 0 Then
                alfa2 = Math.Asin(sin_hoek_alfa)
            Else
                alfa2 = Math.PI - Math.Asin(sin_hoek_alfa)
            End If
            ' Example: rotation 0, point 100 east and 100 south of rp1, ps 2: distance 141.42,
            ' alfa2 -PI/4, angle PI/4, 70.71 pixels, so x = 50 and y = 50, y growing downward.
            hoek_alfa_v = -alfa2 + hoek_alfa

            afst = c1 'Distance from reference or image start point to vertex point
            afst_pixels = afst / JprData.ps
            VertexPoint(c).x = CStr(System.Math.Round(afst_pixels * System.Math.Cos(hoek_alfa_v)))
            VertexPoint(c).y = CStr(System.Math.Round(afst_pixels * System.Math.Sin(hoek_alfa_v)))

        Next
    End Sub

    Private Sub DpiBox_LostFocus(sender As Object, e As EventArgs) Handles DpiBox.LostFocus, DpiBox.SelectedValueChanged
        ' Rebuilds only after a first build has filled the JPR box and only when the value differs
        ' from sr, so a value BuildJprContent itself wrote back causes no rebuild.
        If JprDataBox.Text <> "" Then
            If JprData.sr <> Val(DpiBox.Text) Then
                JprDataBox.Text = CStr(BuildJprContent("dpi"))
                SaveItem.Select()
            End If
        End If
    End Sub

    Private Sub DpiBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DpiBox.KeyPress
        ' Enter in the box applies the new DPI at once, with the same guards as losing focus.
        If JprDataBox.Text <> "" And e.KeyChar = vbCr Then
            If JprData.sr <> Val(DpiBox.Text) Then
                JprDataBox.Text = CStr(BuildJprContent("dpi"))
                SaveItem.Select()
            End If
        End If
    End Sub

    Private Sub ScaleBox_LostFocus(sender As Object, e As EventArgs) Handles ScaleBox.LostFocus, ScaleBox.SelectedValueChanged
        ' Same guards as for DPI, comparing against sc so an unchanged or written-back scale does
        ' not rebuild.
        If JprDataBox.Text <> "" Then
            If JprData.sc <> Val(ScaleBox.Text) Then
                JprDataBox.Text = CStr(BuildJprContent("scale"))
                SaveItem.Select()
            End If
        End If
    End Sub

    Private Sub ScaleBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ScaleBox.KeyPress
        ' Enter in the box applies the new scale at once.
        If JprDataBox.Text <> "" And e.KeyChar = vbCr Then
            If JprData.sc <> Val(ScaleBox.Text) Then
                JprDataBox.Text = CStr(BuildJprContent("scale"))
                SaveItem.Select()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the whole coordinate, lat and lon included, of reference points 1 to VertexAmount, so
    ''' the boundary is the image outline in pixel corners.
    ''' </summary>
    Private Sub RpToVp()
        For i = 1 To VertexAmount
            VertexPoint(i) = ReferencePoint(i)
            ExtractDataBox.Text = ExtractDataBox.Text + "vp" + CStr(i) + " (Vertex point " & CStr(i) & ") = " & CommaToDot(VertexPoint(i).x) & ", " & CommaToDot(VertexPoint(i).y) & EndLine
        Next

    End Sub

    Private Sub PrintDataItem_Click(sender As Object, e As EventArgs) Handles PrintDataItem.Click
        StartMenu.PrintContent(GeoDataBox.Text, GeoDataBox.Font, LandscapeItem.Checked)
    End Sub

    Private Sub PrintDataNoClrItem_Click(sender As Object, e As EventArgs) Handles PrintDataNoClrItem.Click
        ' Prints GeoData up to the first line starting with "band " in any case, leaving out that
        ' line and everything after it.
        Dim Lines() As String = Split(GeoDataBox.Text, EndLine)
        Dim i As Integer
        Dim PrintText As String = ""
        For i = 0 To Lines.Count - 1
            If LCase(Strings.Left(Lines(i), 5)) <> "band " Then
                PrintText = PrintText & Lines(i) & EndLine
            Else
                Exit For
            End If
        Next

        StartMenu.PrintContent(PrintText, GeoDataBox.Font, LandscapeItem.Checked)
    End Sub

    Private Sub ExtractedDataItem_Click(sender As Object, e As EventArgs) Handles ExtractedDataItem.Click
        StartMenu.PrintContent(ExtractDataBox.Text, GeoDataBox.Font, LandscapeItem.Checked)
    End Sub

    Private Sub JprDataItem_Click(sender As Object, e As EventArgs) Handles JprDataItem.Click
        StartMenu.PrintContent(JprDataBox.Text, GeoDataBox.Font, LandscapeItem.Checked)
    End Sub

    Private Sub PrintItem_Click(sender As Object, e As EventArgs) Handles PrintItem.Click
        ' Each print sub-item is enabled only when its box has non-blank text.
        If Trim(ExtractDataBox.Text) = "" Then
            ExtractedDataItem.Enabled = False
        Else
            ExtractedDataItem.Enabled = True
        End If

        If Trim(JprDataBox.Text) = "" Then
            JprDataItem.Enabled = False
        Else
            JprDataItem.Enabled = True
        End If


    End Sub
End Class
