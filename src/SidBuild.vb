' Builds the text of a JPR calibration file from the coordinate report of a SID image and saves it
' next to the source. Control follows the menu order select, extract, build, save.
' SelectItem_Click loads the report into GeoData. ExtractItem_Click splits the report into
' marker-delimited blocks and fills JprData, ReferencePoint and VertexPoint. BuildJprContent turns
' those fields into the text shown in JprDataBox. Each step enables the next menu item only when
' it succeeds, so later handlers rely on the state that earlier ones left in the public fields,
' and the DPI and scale boxes re-run BuildJprContent to keep resolution and scale consistent.
Imports System.ComponentModel

Public Class SidBuild

    'Datatypes
    Public SourceFile As FileNameStructure
    ''' <summary>
    ''' Target path, always the source folder and short name with a .jpr extension; it is set in
    ''' SelectItem_Click and written by SaveItem_Click.
    ''' </summary>
    Public JprFile As FileNameStructure
    ''' <summary>
    ''' Image with the same short name as the source, or the value from ClearFileName when none of
    ''' the probed extensions exists.
    ''' </summary>
    Public ImageFile As FileNameStructure
    ''' <summary>
    ''' Report text returned by WktText for the source file; ExtractItem_Click splits it on EndLine
    ''' and searches it for fixed marker strings.
    ''' </summary>
    Public GeoData As String
    Public GeoDataLen As Integer
    Public ResData As ResStructure
    ''' <summary>
    ''' Values for the output file, filled by ExtractItem_Click and read by BuildJprContent, which
    ''' also rewrites sr and sc.
    ''' </summary>
    Public JprData As JprStructure
    ''' <summary>
    ''' Index 0 is not used. Slots 1 to 4 pair the pixel corners upper left, upper right, lower
    ''' right and lower left with their map coordinates, and slot 5 is the centre.
    ''' </summary>
    Public ReferencePoint(5) As Coordinate
    ''' <summary>
    ''' Slots 1 to VertexAmount copy the first reference points. BuildJprContent writes every slot
    ''' from 1 to the upper bound, so that bound has to stay equal to VertexAmount.
    ''' </summary>
    Public VertexPoint(4) As Coordinate
    Public VertexAmount As Integer = 4
    Public NeatLine As String
    ''' <summary>
    ''' Result of CreateImageData for ImageFile. Its Exists, Valid and Usable flags decide whether
    ''' the image may replace the SID values and whether a colour depth warning is written.
    ''' </summary>
    Public ImageData As ImageDataStructure

    ''' <summary>
    ''' Sets up tooltips and the list defaults and disables every workflow step and the start menu.
    ''' It then opens the file dialog straight away, so the form starts at step one.
    ''' </summary>
    Private Sub SidBuild_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim ToolTip As ToolTip
        ToolTip = New ToolTip()
        ToolTip.AutoPopDelay = 5000
        ToolTip.InitialDelay = 1000
        ToolTip.ReshowDelay = 500
        ToolTip.ShowAlways = True

        ToolTip.SetToolTip(TopStrip, "The workflow: 1. Select a file, " &
                                    "2. extract the data, 3. build the JPR-file " &
                                     "and 4. Save the JPR-file.")

        ToolTip.SetToolTip(GeoDataBox, "WKT content of MrSID-file.")
        ToolTip.SetToolTip(FileValue, "Filename and path of selected MrSID-file.")
        ToolTip.SetToolTip(ExtractDataBox, "Comment on and extracted data from MrSID-file.")
        ToolTip.SetToolTip(JprDataBox, "Content for JPR-file.")

        FileValue.Text = ""
        GeoDataBox.Text = ""
        ExtractDataBox.Text = ""
        JprDataBox.Text = ""

        ' Preset resolutions, with 254 as the default. BuildJprContent reads this box with Val, so
        ' text that is not numeric counts as 0.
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

        ' Preset scale denominators, with 50000 as the default; the box holds only the number, and
        ' BuildJprContent adds the 1: prefix when it writes the line.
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

        ' The start menu stays disabled while this form is open and is enabled again in
        ' SidBuild_Closing.
        StartMenu.Enabled = False
        Me.Text = AppName & " - Build JPR-file from MrSID-file"

        ExtractItem.Enabled = False
        BuildItem.Enabled = False
        SaveItem.Enabled = False
        SelectGroup.Enabled = False
        ExtractGroup.Enabled = False
        JprGroup.Enabled = False
        PrintItem.Enabled = False

        ' Passing the load arguments on lets the selection run as if the menu item had been
        ' clicked.
        SelectItem_Click(sender, e)

    End Sub

    Private Sub CloseItem_Click(sender As Object, e As EventArgs) _
        Handles CloseItem.Click

        Me.Close()

    End Sub

    Private Sub SidBuild_Closing(sender As Object, e As CancelEventArgs) _
        Handles Me.Closing

        StartMenu.Enabled = True

    End Sub


    'MAIN-Operations

    Private Sub SelectItem_Click(sender As Object, e As EventArgs) _
        Handles SelectItem.Click

        ' All boxes are cleared and extract, build and save are disabled first, so a cancelled or
        ' failed selection never shows results from an earlier file.
        FileValue.Text = ""
        GeoDataBox.Text = ""
        ExtractDataBox.Text = ""
        JprDataBox.Text = ""

        ExtractItem.Enabled = False
        BuildItem.Enabled = False
        SaveItem.Enabled = False

        'Select the file
        With SelectFile
            .Filter = "MrSID-file (*.sid)|*.sid"
            .Multiselect = False
        End With

        ' Cancelling returns before any field changes, so SourceFile, GeoData and JprData keep the
        ' values of the previous file while the boxes stay empty.
        If SelectFile.ShowDialog <> DialogResult.OK Then
            FileValue.Text = ""
            MsgBox("No file was selected!", vbExclamation, AppName & " - Warning")
            ExtractItem.Enabled = False
            BuildItem.Enabled = False
            SaveItem.Enabled = False
            FileValue.Text = ""
            PrintItem.Enabled = False
            Exit Sub
        End If

        'Read the selected file

        SourceFile = SplitFileName(SelectFile.FileName)
        FileValue.Text = SourceFile.LongName
        GeoData = WktText(SourceFile.LongName)
        GeoDataBox.Text = GeoData
        ' The JPR file goes next to the source with the same short name and a .jpr extension.
        JprFile = SplitFileName(SourceFile.Path & SourceFile.ShortName & ".jpr")
        ' ImageFile is reset first, so that when none of the probes below finds a file it holds
        ' the cleared value and not the image of an earlier selection.
        ImageFile = ClearFileName()

        ' The probes run in the order png, tif, tiff, and each hit overwrites ImageFile, so the
        ' last match wins; for example, a.png and a.tiff together select a.tiff.
        Dim FileSearchName As String
        FileSearchName = SourceFile.Path & SourceFile.ShortName & ".png"
        If My.Computer.FileSystem.FileExists(FileSearchName) Then ImageFile = SplitFileName(FileSearchName)

        FileSearchName = SourceFile.Path & SourceFile.ShortName & ".tif"
        If My.Computer.FileSystem.FileExists(FileSearchName) Then ImageFile = SplitFileName(FileSearchName)

        FileSearchName = SourceFile.Path & SourceFile.ShortName & ".tiff"
        If My.Computer.FileSystem.FileExists(FileSearchName) Then ImageFile = SplitFileName(FileSearchName)

        ' ExtractItem_Click uses the same marker to start its CRS block. Without it there is
        ' nothing to extract, so extraction stays disabled and the report is only shown.
        If InStr(GeoData, "Coordinate System is:") = 0 Then
            MsgBox("The MrSID-file doesn't contain geographic data!",
               vbExclamation, AppName & " - Warning")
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

    End Sub

    ''' <summary>
    ''' Parses the report in stages. It first records the first and last line of each
    ''' marker-delimited block, then reads each value only inside its own block, so a keyword that
    ''' also appears elsewhere in the report is ignored. Every value found is echoed into
    ''' ExtractDataBox. The handler ends by enabling Build and disabling Save, so a file can only be
    ''' saved after BuildJprContent has run on the new data.
    ''' </summary>
    Private Sub ExtractItem_Click(sender As Object, e As EventArgs) _
        Handles ExtractItem.Click

        ' Slots 0 to 8 are used: 0 is the header, 1 the coordinate system, 2 the CRS read for
        ' datum and projection, 3 the target CRS, 4 the transformation, 5 the axis mapping, 6 the
        ' metadata, 7 the corner coordinates and 8 the band data.
        Dim BlockData(10) As BlockStructure

        Dim Position, MeterAxes As Integer
        Dim SizeString, ZoneString As String
        Dim YesOrNo As Integer

        'Create a list of usable lines from the WKT text in variable 'GeoData'

        Dim DataList() As String
        ' DataList is indexed from 0, and ListNumber is its last index, which closes the final
        ' block.
        DataList = Split(GeoData, EndLine)
        Dim ListNumber As Integer = DataList.Length - 1

        'Start extract

        ClearData()
        ExtractDataBox.Text = ""
        JprDataBox.Text = ""
        ' DPI editing stays off until BuildItem_Click decides whether a scale can be computed.
        DpiBox.Enabled = False

        'Create range/ segments on lines of the DataList
        'PARENT CRS (BOUNDCRS) is always before TARGET CRS (geographic)
        'TARGET CRS is generally before HEADER (Structure Metadata)
        '       PJM is geographic or has no datum so not usable
        '       PJM is a simple projection and has no datum so not usable
        '       Spectial CRS-tie is in ABRIDGED coordinatetransformation and not usable
        '       PJM is defined by user and defined as AXISEPSG-code which equeals to another standard
        '       PJM is geographic3D and units aren't uniform
        '       PJM is geographic3D and wraps the dateline
        '       PJM is extremely complex

        'Determine if the Data contains a BOUND CRS or not (simple crs)
        If InStr(GeoData, "BOUNDCRS") > 0 Then
            ' A block starts at its marker line and ends one line before the next marker. Each
            ' marker therefore sets its own FirstLine and the LastLine of the block before it. If
            ' a marker occurs on several lines, the last occurrence wins, because every match
            ' overwrites. With a bound CRS, block 2 starts at SOURCECRS, so datum and projection
            ' are read from the source CRS.
            With BlockData(0)
                .FirstLine = 0
                For IndexCnt = 0 To ListNumber
                    If InStr(DataList(IndexCnt), "Coordinate System is:") > 0 Then
                        BlockData(1).FirstLine = IndexCnt
                        .LastLine = BlockData(1).FirstLine - 1
                    End If
                    If InStr(DataList(IndexCnt), "SOURCECRS") > 0 Then
                        BlockData(2).FirstLine = IndexCnt
                    End If
                    If InStr(DataList(IndexCnt), "TARGETCRS") > 0 Then
                        BlockData(3).FirstLine = IndexCnt
                        BlockData(2).LastLine = BlockData(3).FirstLine - 1
                    End If
                    If InStr(DataList(IndexCnt), "ABRIDGEDTRANSFORMATION") > 0 Then
                        BlockData(4).FirstLine = IndexCnt
                        BlockData(3).LastLine = BlockData(4).FirstLine - 1
                    End If
                    If InStr(DataList(IndexCnt), "Data axis to CRS") > 0 Then
                        BlockData(5).FirstLine = IndexCnt
                        BlockData(4).LastLine = BlockData(5).FirstLine - 1
                        ' Block 1 covers the whole CRS description, including source, target and
                        ' transformation, up to the axis mapping line.
                        BlockData(1).LastLine = BlockData(5).FirstLine - 1
                    End If
                    'The greater then in the next IF is necesary to remove 'False Positives'
                    If InStr(DataList(IndexCnt), "Metadata:") > 0 And InStr(DataList(IndexCnt), "Structure Metadata:") = 0 Then
                        ' The second test skips lines containing 'Structure Metadata:', which
                        ' would otherwise also match 'Metadata:' and move the start of block 6 to
                        ' the wrong line.
                        BlockData(6).FirstLine = IndexCnt
                        BlockData(5).LastLine = BlockData(6).FirstLine - 1
                    End If
                    If InStr(DataList(IndexCnt), "Corner Coordinates:") > 0 Then
                        BlockData(7).FirstLine = IndexCnt
                        BlockData(6).LastLine = BlockData(7).FirstLine - 1
                    End If
                    If InStr(DataList(IndexCnt), "Band 1 Block=") > 0 Then
                        BlockData(8).FirstLine = IndexCnt
                        BlockData(7).LastLine = BlockData(8).FirstLine - 1
                    End If
                Next
            End With
            BlockData(8).LastLine = ListNumber
        Else 'Has a simple crs (no BOUNDCRS)
            ' Without a bound CRS, the CRS begins right at 'Coordinate System is:' and is stored
            ' as block 2, so every later read of block 2 works for both layouts; blocks 1, 3 and 4
            ' are not set here.
            With BlockData(0)
                .FirstLine = 0
                For IndexCnt = 0 To ListNumber
                    If InStr(DataList(IndexCnt), "Coordinate System is:") > 0 Then
                        BlockData(2).FirstLine = IndexCnt
                        .LastLine = BlockData(2).FirstLine - 1
                    End If
                    If InStr(DataList(IndexCnt), "Data axis to CRS") > 0 Then
                        BlockData(5).FirstLine = IndexCnt
                        BlockData(2).LastLine = BlockData(5).FirstLine - 1
                    End If
                    'The greater then in the next IF is necesary to remove 'False Positives'
                    If InStr(DataList(IndexCnt), "Metadata:") > 0 And InStr(DataList(IndexCnt), "Structure Metadata:") = 0 Then
                        BlockData(6).FirstLine = IndexCnt
                        BlockData(5).LastLine = BlockData(6).FirstLine - 1
                    End If
                    If InStr(DataList(IndexCnt), "Corner Coordinates:") > 0 Then
                        BlockData(7).FirstLine = IndexCnt
                        BlockData(6).LastLine = BlockData(7).FirstLine - 1
                    End If
                    If InStr(DataList(IndexCnt), "Band 1 Block=") > 0 Then
                        BlockData(8).FirstLine = IndexCnt
                        BlockData(7).LastLine = BlockData(8).FirstLine - 1
                    End If
                Next
            End With
            BlockData(8).LastLine = ListNumber
        End If

        'General data

        JprData.nm = JprFile.ShortName
        ' The chart name is the short name that the source and the JPR file share.
        ExtractDataBox.Text = ExtractDataBox.Text & "nm (chartname) = " & JprData.nm & EndLine

        ' The graphics type defaults to sid and is replaced by the image extension only when the
        ' user accepts the image below; the resolution source is chosen later from this value.
        JprData.it = "sid"

        ' Image properties are read for whatever ImageFile holds, and the branches below act on
        ' its Exists, Valid and Usable flags.
        ImageData = CreateImageData(ImageFile.LongName)

        ' An image is present and has data
        If ImageData.Exists = True Then
            If ImageData.Valid = False Then
                ExtractDataBox.Text = ExtractDataBox.Text & "A corresponding imagefile (" & ImageFile.LongName & _
                    ") is to large to extract data." & EndLine
            Else
                ' Yes is the default button. Choosing No keeps sid as the graphics type and the
                ' SID metadata as the resolution source.
                YesOrNo = MsgBox("A corresponding imagefile (" & ImageFile.LongName & ") exits." & _
                                " Use data from this file?",
                    vbQuestion + vbYesNo + vbDefaultButton1, AppName & " - Question")
                'Use data from the image when present
                If YesOrNo = vbYes Then
                    ExtractDataBox.Text = ExtractDataBox.Text & "The corresponding imagefile will be used (" &
                        ImageFile.Name & ")." & EndLine
                    JprData.it = ImageFile.Ext
                    JprData.cd = ImageData.ColorDepth
                    If ImageData.Usable = False Then
                        ExtractDataBox.Text = ExtractDataBox.Text & "The colordepth `(" &
                            JprData.cd & ") isn't compatible with Memory-Map" & EndLine
                    End If
                End If
            End If
        End If
        ExtractDataBox.Text = ExtractDataBox.Text & "it (graphics type) = " & JprData.it & EndLine

        ' Check if a PNG is needed
        If ImageFile.Ext <> "png" Then
            ' This note depends on the image extension, not on JprData.it, so it also appears when
            ' the SID itself is kept.
            ExtractDataBox.Text = ExtractDataBox.Text & "The imagefile must be converted to a PNG-file." & EndLine
        End If

        ' Coordinate system type from a CS line of block 2. For 'CS[Cartesian,2],' the text after
        ' the first '[' is 'Cartesian,2],', which is cut at its first comma and lowercased to
        ' 'cartesian'. A later CS line in the block overwrites an earlier one.
        For IndexCnt = BlockData(2).FirstLine To BlockData(2).LastLine
            If InStr(DataList(IndexCnt), "CS[") > 0 Then
                'Extract coordinatesystem (gs)
                Position = InStr(DataList(IndexCnt), "[")
                JprData.gs = Microsoft.VisualBasic.Right(DataList(IndexCnt),
                    Microsoft.VisualBasic.Len(DataList(IndexCnt)) - Position)
                Position = InStr(JprData.gs, ",")
                JprData.gs = LCase(Microsoft.VisualBasic.Left(JprData.gs, Position - 1))
                ExtractDataBox.Text = ExtractDataBox.Text & "coordinate system = " & JprData.gs & " (not a jpr variable)" & EndLine
            End If
        Next

        'Cartesian
        If JprData.gs = "cartesian" Then
            'Extract Cartesian units (gu)
            MeterAxes = 0
            ' Counts the axes whose ORDER line is followed by a line containing 'met' in any case,
            ' such as a metre length unit. Only when both axis 1 and axis 2 match is the unit set
            ' to meter, and that unit later gates the scale computation.
            For IndexCnt = BlockData(2).FirstLine To BlockData(2).LastLine
                If InStr(DataList(IndexCnt), "ORDER[1]") > 0 And
                InStr(LCase(DataList(IndexCnt + 1)), "met") > 0 Then
                    MeterAxes = MeterAxes + 1
                End If
                If InStr(DataList(IndexCnt), "ORDER[2]") > 0 And
                InStr(LCase(DataList(IndexCnt + 1)), "met") > 0 Then
                    MeterAxes = MeterAxes + 1
                End If
            Next
            If MeterAxes = 2 Then
                JprData.gu = "meter"
                ExtractDataBox.Text = ExtractDataBox.Text & "coordinate system unit = " & JprData.gu & " (not a jpr variable)" & EndLine
            End If
        End If


        ' 'Size is' is read from the header block, and the first seven characters are dropped.
        ' 'Size is 8000, 6000' leaves ' 8000, 6000', and Val of the two comma parts gives width
        ' 8000 and height 6000. Without such a line, both sizes keep whatever values they had.
        For IndexCnt = BlockData(0).FirstLine To BlockData(0).LastLine
            If InStr(DataList(IndexCnt), "Size is") > 0 Then
                'Extract image width/height from text
                'This information is USUALLY in the extracted WKT data (TIF/PNG can't be open in for example WORD)
                SizeString = Microsoft.VisualBasic.Right(DataList(IndexCnt),
                    Microsoft.VisualBasic.Len(DataList(IndexCnt)) - 7)
                Dim SplitArray() As String = Split(SizeString, ",")
                ImageWidth = Val(SplitArray(0))
                ImageHeight = Val(SplitArray(1))
            End If
        Next

        ExtractDataBox.Text = ExtractDataBox.Text & "image width = " & ImageWidth & " (not a jpr variable)" & EndLine
        ExtractDataBox.Text = ExtractDataBox.Text & "image height = " & ImageHeight & " (not a jpr variable)" & EndLine

        'Coordinates and Reference points
        ReferencePoint(1).x = 0
        ' Pixel positions follow the corner order used below: 1 is (0,0), 2 is (width,0), 3 is
        ' (width,height), 4 is (0,height) and 5 is the centre. A 1000 by 800 image gives (500,400)
        ' for point 5.
        ReferencePoint(1).y = 0
        ReferencePoint(2).x = ImageWidth
        ReferencePoint(2).y = 0
        ReferencePoint(3).x = ImageWidth
        ReferencePoint(3).y = ImageHeight
        ReferencePoint(4).x = 0
        ReferencePoint(4).y = ImageHeight
        ReferencePoint(5).x = CommaToDot(ImageWidth * 0.5)
        ReferencePoint(5).y = CommaToDot(ImageHeight * 0.5)

        ' Each corner line holds projected and then geographic coordinates in two bracket groups.
        ' Splitting on ') (' separates them. The second part splits on ',' into longitude and
        ' latitude, and Mid cuts the trailing ')' from the latitude. The first part splits on '('
        ' and then ',' into easting and northing. For example, 'Upper Left (100.0, 200.0) (5d0'E,
        ' 52d0'N)' gives east 100.0, north 200.0, lon 5d0'E and lat 52d0'N before CvtLatLonStr.
        For IndexCnt = BlockData(7).FirstLine To BlockData(7).LastLine
            'corner coordinates
            If InStr(DataList(IndexCnt), "Upper Left") > 0 Then
                Dim LINESPLIT1() As String
                Dim LINESPLIT2() As String
                Dim LINESPLIT3() As String
                Dim LINESPLIT4() As String ' East,North
                LINESPLIT1 = Split(DataList(IndexCnt), ") (")
                LINESPLIT2 = Split(LINESPLIT1(1), ",")
                LINESPLIT3 = Split(LINESPLIT1(0), "(")
                LINESPLIT4 = Split(LINESPLIT3(1), ",")
                ReferencePoint(1).lon = CommaToDot(CvtLatLonStr(LINESPLIT2(0)))
                ReferencePoint(1).lat = CommaToDot(CvtLatLonStr(Mid(LINESPLIT2(1), 1, Microsoft.VisualBasic.Len(LINESPLIT2(1)) - 1)))
                ReferencePoint(1).east = Trim(LINESPLIT4(0))
                ReferencePoint(1).north = Trim(LINESPLIT4(1))
            End If
            If InStr(DataList(IndexCnt), "Upper Right") > 0 Then
                Dim LINESPLIT1() As String
                Dim LINESPLIT2() As String
                Dim LINESPLIT3() As String
                Dim LINESPLIT4() As String ' East,North
                LINESPLIT1 = Split(DataList(IndexCnt), ") (")
                LINESPLIT2 = Split(LINESPLIT1(1), ",")
                LINESPLIT3 = Split(LINESPLIT1(0), "(")
                LINESPLIT4 = Split(LINESPLIT3(1), ",")
                ReferencePoint(2).lon = CommaToDot(CvtLatLonStr(LINESPLIT2(0)))
                ReferencePoint(2).lat = CommaToDot(CvtLatLonStr(Mid(LINESPLIT2(1), 1, Microsoft.VisualBasic.Len(LINESPLIT2(1)) - 1)))
                ReferencePoint(2).east = Trim(LINESPLIT4(0))
                ReferencePoint(2).north = Trim(LINESPLIT4(1))
            End If
            If InStr(DataList(IndexCnt), "Lower Right") > 0 Then
                Dim LINESPLIT1() As String
                Dim LINESPLIT2() As String
                Dim LINESPLIT3() As String
                Dim LINESPLIT4() As String ' East,North
                LINESPLIT1 = Split(DataList(IndexCnt), ") (")
                LINESPLIT2 = Split(LINESPLIT1(1), ",")
                LINESPLIT3 = Split(LINESPLIT1(0), "(")
                LINESPLIT4 = Split(LINESPLIT3(1), ",")
                ReferencePoint(3).lon = CommaToDot(CvtLatLonStr(LINESPLIT2(0)))
                ReferencePoint(3).lat = CommaToDot(CvtLatLonStr(Mid(LINESPLIT2(1), 1, Microsoft.VisualBasic.Len(LINESPLIT2(1)) - 1)))
                ReferencePoint(3).east = Trim(LINESPLIT4(0))
                ReferencePoint(3).north = Trim(LINESPLIT4(1))
            End If
            If InStr(DataList(IndexCnt), "Lower Left") > 0 Then
                Dim LINESPLIT1() As String
                Dim LINESPLIT2() As String
                Dim LINESPLIT3() As String
                Dim LINESPLIT4() As String ' East,North
                LINESPLIT1 = Split(DataList(IndexCnt), ") (")
                LINESPLIT2 = Split(LINESPLIT1(1), ",")
                LINESPLIT3 = Split(LINESPLIT1(0), "(")
                LINESPLIT4 = Split(LINESPLIT3(1), ",")
                ReferencePoint(4).lon = CommaToDot(CvtLatLonStr(LINESPLIT2(0)))
                ReferencePoint(4).lat = CommaToDot(CvtLatLonStr(Mid(LINESPLIT2(1), 1, Microsoft.VisualBasic.Len(LINESPLIT2(1)) - 1)))
                ReferencePoint(4).east = Trim(LINESPLIT4(0))
                ReferencePoint(4).north = Trim(LINESPLIT4(1))
            End If
            ' The centre line fills point 5, whose latitude later decides the UTM hemisphere when
            ' the zone text has no N or S.
            If InStr(DataList(IndexCnt), "Center") > 0 Then
                Dim LINESPLIT1() As String
                Dim LINESPLIT2() As String
                Dim LINESPLIT3() As String
                Dim LINESPLIT4() As String ' East,North
                LINESPLIT1 = Split(DataList(IndexCnt), ") (")
                LINESPLIT2 = Split(LINESPLIT1(1), ",")
                LINESPLIT3 = Split(LINESPLIT1(0), "(")
                LINESPLIT4 = Split(LINESPLIT3(1), ",")
                ReferencePoint(5).lon = CommaToDot(CvtLatLonStr(LINESPLIT2(0)))
                ReferencePoint(5).lat = CommaToDot(CvtLatLonStr(Mid(LINESPLIT2(1), 1, Microsoft.VisualBasic.Len(LINESPLIT2(1)) - 1)))
                ReferencePoint(5).east = Trim(LINESPLIT4(0))
                ReferencePoint(5).north = Trim(LINESPLIT4(1))
            End If
        Next

        ' Each point is listed as lat, lon, x, y, the same order BuildJprContent uses for the rp
        ' lines.
        For IndexCnt = 1 To 5
            ExtractDataBox.Text = ExtractDataBox.Text & "rp" & IndexCnt & " (Reference point " &
                IndexCnt & ") = " & ReferencePoint(IndexCnt).lat & ", " & ReferencePoint(IndexCnt).lon &
                ", " & ReferencePoint(IndexCnt).x & ", " & ReferencePoint(IndexCnt).y & EndLine
        Next

        ' PixelSize receives the four corner points. It runs only for cartesian systems, and its
        ' result becomes ds when the unit is meter.
        If JprData.gs = "cartesian" Then
            'Calculate pixelsize (ps) in cartesian units (if cartesian)
            JprData.ps = PixelSize(ReferencePoint(1), ReferencePoint(2), ReferencePoint(3), ReferencePoint(4))
            ExtractDataBox.Text = ExtractDataBox.Text & "pixel size (in CS units) = " &
                JprData.ps & " (not a jpr variable)" & EndLine
        End If

        'Create vertex

        'Create vertex Array from Reference Points
        For IndexCnt = 1 To VertexAmount
            ' Vertices are copies of corner points 1 to 4 with their pixel positions, so they
            ' outline the whole image.
            VertexPoint(IndexCnt) = ReferencePoint(IndexCnt)
            ExtractDataBox.Text = ExtractDataBox.Text & "vp" & IndexCnt & " (Vertex point " &
                IndexCnt & ") = " & CommaToDot(VertexPoint(IndexCnt).x) &
                ", " & CommaToDot(VertexPoint(IndexCnt).y) & EndLine
        Next

        'Calculate resolution
        If JprData.it = "sid" Then
            'Extract resolution from SID/WKT (sr)
            For IndexCnt = BlockData(6).FirstLine To BlockData(6).LastLine
                ' Resolution from a metadata line containing 'DPI': a line ending in 'DPI=300'
                ' gives 300 after the '='. A later matching line overwrites an earlier one. The
                ' value also goes into DpiBox, which is where BuildJprContent reads it.
                If InStr(DataList(IndexCnt), "DPI") > 0 Then
                    Dim SplitString() As String
                    SplitString = Split(DataList(IndexCnt), "=")
                    JprData.sr = CDbl(SplitString(1))
                    ExtractDataBox.Text = ExtractDataBox.Text & "sr (resolution from SID) = " & JprData.sr & EndLine
                    DpiBox.Text = JprData.sr
                End If
            Next
        Else
            'Extract resolution from image
            Dim ResolutionX As Single 'Dots per inch
            Dim ResolutionY As Single 'Dots per inch
            ' An image resolution is used only when X and Y agree and are not zero. For example,
            ' 300 and 300 give sr 300, while 0 and 300 leave sr unset.
            ResolutionX = ImageData.ResolutionX
            ResolutionY = ImageData.ResolutionY
            'For iJP2 X is zero (0)!!!
            If ResolutionX = ResolutionY And Not ResolutionX = Nothing Then
                JprData.sr = Math.Round(ResolutionX) 'dpi
                ExtractDataBox.Text = ExtractDataBox.Text & "sr (resolution from image) = " & JprData.sr & EndLine
                DpiBox.Text = JprData.sr
            End If
        End If
        ' Reached when neither branch above stored a resolution after ClearData reset it.
        If JprData.sr = Nothing Then
            ExtractDataBox.Text = ExtractDataBox.Text & "sr (resolution) couldn't retrieved." & EndLine
        End If

        'Coordinate system, Datum and Projection
        If JprData.gs = "cartesian" And JprData.gu = "meter" Then
            'Determine MM scale (ds) (if CS-units are in meters)
            JprData.ds = JprData.ps
            ' Here ds is the pixel size in metres, for example 2 for 2 m pixels; the line shows it
            ' rounded to five decimals.
            ExtractDataBox.Text = ExtractDataBox.Text & "pixel size (in meter) = " &
                CommaToDot(Math.Round(JprData.ds, 5)) & " (not a jpr variable)" & EndLine
        Else
            ' Any other unit leaves ds unset, and BuildJprContent treats that as not positive: the
            ' DPI box stays disabled and no sc line is written.
            JprData.ds = Nothing
        End If

        'Extract Datum
        For IndexCnt = BlockData(2).FirstLine To BlockData(2).LastLine
            ' Datum from a DATUM line. The text after the first '[' starts with a quote and ends
            ' with a quote and a comma. Mid from position 2 with the length minus 3 strips both
            ' ends, so a 10-character part keeps characters 2 to 8. The name is then passed to
            ' TranslateDatum.
            If InStr(DataList(IndexCnt), "DATUM") > 0 Then
                'Datum
                Dim SplitString() As String
                SplitString = Split(DataList(IndexCnt), "[")
                JprData.dm = Mid(SplitString(1), 2, Microsoft.VisualBasic.Len(SplitString(1)) - 3)
                JprData.dm = TranslateDatum(JprData.dm)
                ExtractDataBox.Text = ExtractDataBox.Text & "dm (datum) = " & JprData.dm & EndLine
            End If
            ' The method name is taken the same way but is translated only after the loop, once
            ' the UTM zone is known.
            If InStr(DataList(IndexCnt), "METHOD") > 0 Then
                'Projection (pr)
                Dim SplitString() As String
                SplitString = Split(DataList(IndexCnt), "[")
                JprData.pr = Mid(SplitString(1), 2, Microsoft.VisualBasic.Len(SplitString(1)) - 3)
            End If

            ' Parameter values are everything after the first comma except the last character. For
            ' example, 'PARAMETER["False easting",500000,' yields 500000.
            If InStr(DataList(IndexCnt), "Longitude of natural origin") > 0 Then
                'Central Meridian or Longitude of origin (pp)
                Position = InStr(DataList(IndexCnt), ",")
                JprData.pp = Mid(DataList(IndexCnt),
                    Position + 1, Microsoft.VisualBasic.Len(DataList(IndexCnt)) - Position - 1)
                ExtractDataBox.Text = ExtractDataBox.Text & "pp (central meridian/Longitude of origin) = " & JprData.pp & EndLine
            End If
            If InStr(DataList(IndexCnt), "Latitude of natural origin") > 0 Then
                'latitude of origin (p1)
                Position = InStr(DataList(IndexCnt), ",")
                JprData.p1 = Mid(DataList(IndexCnt),
                    Position + 1, Microsoft.VisualBasic.Len(DataList(IndexCnt)) - Position - 1)
                ExtractDataBox.Text = ExtractDataBox.Text & "p1 (Latitude of origin) = " & JprData.p1 & EndLine
            End If

            If InStr(DataList(IndexCnt), "Scale factor at natural origin") > 0 Then
                'scale factor at origin (p2)
                Position = InStr(DataList(IndexCnt), ",")
                JprData.p2 = Mid(DataList(IndexCnt),
                    Position + 1, Microsoft.VisualBasic.Len(DataList(IndexCnt)) - Position - 1)
                ExtractDataBox.Text = ExtractDataBox.Text & "p2 (scale factor at origin) = " & JprData.p2 & EndLine
            End If

            If InStr(DataList(IndexCnt), "False northing") > 0 Then
                'false northing (p3)
                Position = InStr(DataList(IndexCnt), ",")
                JprData.p3 = Mid(DataList(IndexCnt),
                    Position + 1, Microsoft.VisualBasic.Len(DataList(IndexCnt)) - Position - 1)
                ExtractDataBox.Text = ExtractDataBox.Text & "p3 (false northing) = " & JprData.p3 & EndLine
            End If

            If InStr(DataList(IndexCnt), "False easting") > 0 Then
                'false easting (p4)
                Position = InStr(DataList(IndexCnt), ",")
                JprData.p4 = Mid(DataList(IndexCnt),
                    Position + 1, Microsoft.VisualBasic.Len(DataList(IndexCnt)) - Position - 1)
                ExtractDataBox.Text = ExtractDataBox.Text & "p4 (false easting) = " & JprData.p4 & EndLine
            End If

            ' The standard parallels are written only for lambert conformal conic or for a
            ' projection that is not in the supported list.
            If InStr(DataList(IndexCnt), "Latitude of 1st standard parallel") > 0 Then
                'standard parallel 1 (p5)
                Position = InStr(DataList(IndexCnt), ",")
                JprData.p5 = Mid(DataList(IndexCnt),
                    Position + 1, Microsoft.VisualBasic.Len(DataList(IndexCnt)) - Position - 1)
                ExtractDataBox.Text = ExtractDataBox.Text & "p5 (standard parallel 1) = " & JprData.p5 & EndLine
            End If

            If InStr(DataList(IndexCnt), "Latitude of 2nd standard parallel") > 0 Then
                'standard parallel 2 (p6)
                Position = InStr(DataList(IndexCnt), ",")
                JprData.p6 = Mid(DataList(IndexCnt),
                    Position + 1, Microsoft.VisualBasic.Len(DataList(IndexCnt)) - Position - 1)
                ExtractDataBox.Text = ExtractDataBox.Text & "p6 (standard parallel 2) = " & JprData.p6 & EndLine
            End If


            'Determine UTM zone (znLLD)
            'northern is indicated by an "N" iso "t" (needs to be an N/n also)
            'southern is indicated by an "S" iso "t" (needs to be an S/s also)    
            'When none of the above is present, latitude of the center determines the suffix

            If InStr(DataList(IndexCnt), "UTM zone") > 0 And InStr(DataList(IndexCnt), "CONVERSION") > 0 Then
                ' The zone text is the four characters after 'UTM zone', starting with the space
                ' that follows it: 'UTM zone 31N' gives ' 31N', which Trim turns into '31N'. With
                ' a one-digit zone, the fourth character is the one after the suffix. When that
                ' character equals C34, characters 2 and 3 are kept behind a leading '0', so ' 5N'
                ' plus that character becomes '05N'.
                Position = InStr(DataList(IndexCnt), "UTM zone")
                ZoneString = Mid(DataList(IndexCnt),
                    Position + 8, 4)
                If Microsoft.VisualBasic.Right(ZoneString, 1) = C34 Then
                    ZoneString = "0" & Mid(ZoneString, 2, 2)
                Else
                    ZoneString = Trim(ZoneString)
                End If
                JprData.zn = ZoneString

                ' The third character is the hemisphere letter and is rewritten to the suffix used
                ' in the zone value: N becomes t and S becomes j, so '31N' gives '31t'. Without a
                ' letter, a centre latitude of 0 or more gives t, and a negative one gives j.
                Select Case Microsoft.VisualBasic.Mid(JprData.zn, 3, 1)
                    Case "N", "n"
                        JprData.zn = Microsoft.VisualBasic.Mid(JprData.zn, 1, 2) & "t"
                    Case "S", "s"
                        JprData.zn = Microsoft.VisualBasic.Mid(JprData.zn, 1, 2) & "j"
                    Case Else
                        If Microsoft.VisualBasic.Val(CommaToDot(ReferencePoint(5).lat)) >= 0 Then
                            JprData.zn = Microsoft.VisualBasic.Mid(JprData.zn, 1, 2) & "t"
                        Else
                            JprData.zn = Microsoft.VisualBasic.Mid(JprData.zn, 1, 2) & "j"
                        End If
                End Select

                ExtractDataBox.Text = ExtractDataBox.Text & "zn (UTM zone) = " & JprData.zn & EndLine

            End If

        Next
        ' Translation runs once after the loop because it needs both the method name and the zone.
        ' When no METHOD line was found, it receives the pr left by ClearData.
        JprData.pr = TranslateProjection(JprData.pr, JprData.zn)
        ExtractDataBox.Text = ExtractDataBox.Text & "pr (projection) = " & JprData.pr & EndLine

        ExtractGroup.Enabled = True
        ExtractDataBox.Select()
        ExtractDataBox.DeselectAll()
        BuildItem.Enabled = True
        BuildItem.Select()
        ' Save stays disabled until BuildItem_Click has produced the file text from this
        ' extraction.
        SaveItem.Enabled = False

    End Sub

    Private Sub BuildItem_Click(sender As Object, e As EventArgs) _
        Handles BuildItem.Click

        ' DPI editing is enabled only when a metre pixel size exists, because only then can
        ' resolution and scale be converted into each other.
        If JprData.ds > 0 Then
            DpiBox.Enabled = True
        Else
            DpiBox.Enabled = False
        End If
        JprDataBox.Text = BuildJprContent("ini")
        JprGroup.Enabled = True
        JprDataBox.Select()
        JprDataBox.DeselectAll()
        SaveItem.Enabled = True
        SaveItem.Select()

    End Sub

    'DOUBLE use, CAN change Datatypes
    Private Function BuildJprContent(ByVal Trigger As String)

        'This function can create TWO jobs:
        'Complete Jprcontent used in 'buildItem' and 'saveitem'
        'A partial <or complete> jprcontent from inputted DPI or Scale. This is only partial
        'datatypes are CHANGED in this function. SC/SR datatypes

        'There are THREE (3) triggers:
        '   "ini" is a complete SID-to-JPR Buildtrigger, an initial buildtrigger
        '   "dpi" is a partial JPR-buildtrigger that rebuilds SC from SR
        '   "scale" is a partial JPR-buildtrigger that rebuilds SR from SC

        Dim IndexCnt As Integer
        Dim JprContent As String

        ' The text is assembled in a fixed order: header, name, datum, projection and its
        ' parameters, resolution and scale, graphics type, reference points and vertex points.
        JprContent = "//This file was created using DORDATRA " & Version &
            " (Maps for Memory Map) by www.mapsoftware.example" & EndLine &
            "nm=" & JprData.nm & EndLine

        'Determine datum (dm)
        Select Case JprData.dm
            ' Only these four datum names are written as a dm line; an empty name or any other
            ' name produces a comment line instead.
            Case "wgs84", "nad27", "nad83", "osgb"
                JprContent = JprContent & "dm=" & JprData.dm & EndLine
            Case ""
                JprContent = JprContent & "//no datum (dm) was found." & EndLine
            Case Else
                JprContent = JprContent & "//found datum (dm) " & JprData.dm & " isnt supported." & EndLine
        End Select

        ' st and sn are always written as 0.
        JprContent = JprContent & "st=0" & EndLine &
            "sn=0" & EndLine &
            "pr=" & JprData.pr & EndLine

        'Determine projection

        Select Case JprData.pr
            ' Each projection writes only the parameters it uses. utm writes the zone, mercator
            ' writes p1, transverse mercator writes pp and p1 to p4, and lambert conformal conic
            ' writes pp, p1, p5 and p6. Anything else gets all seven parameters plus a comment
            ' asking for a check.
            Case "utm"
                JprContent = JprContent & "zn=" & JprData.zn & EndLine
            Case "mercator"
                JprContent = JprContent & "p1=" & JprData.p1 & EndLine
            Case "transverse mercator"
                JprContent = JprContent & "pp=" & JprData.pp & EndLine &
                "p1=" & JprData.p1 & EndLine &
                "p2=" & JprData.p2 & EndLine &
                "p3=" & JprData.p3 & EndLine &
                "p4=" & JprData.p4 & EndLine
            Case "lambert conformal conic"
                JprContent = JprContent & "pp=" & JprData.pp & EndLine &
                "p1=" & JprData.p1 & EndLine &
                "p5=" & JprData.p5 & EndLine &
                "p6=" & JprData.p6 & EndLine
            Case Else
                JprContent = JprContent &
                "//This projection is not supported by Maps for Memory-Map (DORDATRA)," &
                " please check and edit 'p-data'" & EndLine &
                "pp=" & JprData.pp & EndLine &
                "p1=" & JprData.p1 & EndLine &
                "p2=" & JprData.p2 & EndLine &
                "p3=" & JprData.p3 & EndLine &
                "p4=" & JprData.p4 & EndLine &
            "p5=" & JprData.p5 & EndLine &
            "p6=" & JprData.p6 & EndLine
        End Select

        ' Scale arithmetic: pixels per cm is sr / 2.54, and sc = Int(pixels per cm * 100 * ds). So
        ' sr 254 with ds 2 gives 100 * 100 * 2 = 20000. The scale trigger inverts this: Int(20000
        ' * 2.54 / (2 * 100)) = 254. Int truncates, so for example 20001 gives 254, which maps
        ' back to 20000.
        If JprData.ds > 0 Then
            'Determine resolution /scale
            Select Case Trigger

                ' The ini and dpi triggers read DpiBox and rewrite ScaleBox, while the scale
                ' trigger reads ScaleBox and rewrites DpiBox. Each box is set to the value just
                ' stored, so the box handlers see sr and sc equal to the box text and do not
                ' rebuild again.
                Case "ini"
                    JprData.sr = Val(DpiBox.Text) 'Initial, from SID, or from DOMINANT image
                    JprData.sc = Int((JprData.sr / 2.54) * 100 * JprData.ds) '2.54 cm/inch
                    ScaleBox.Text = JprData.sc

                Case "dpi"
                    JprData.sr = Val(DpiBox.Text) 'Reset resolution because DPI is adjusted
                    JprData.sc = Int((JprData.sr / 2.54) * 100 * JprData.ds) '2.54 cm/inch
                    ScaleBox.Text = JprData.sc

                Case "scale"
                    JprData.sc = Val(ScaleBox.Text) 'Reset scale becaue Scale is adjusted
                    JprData.sr = Int((JprData.sc * 2.54) / (JprData.ds * 100)) '2.54 cm/inch, * 100 is (M->)CM
                    DpiBox.Text = JprData.sr

            End Select

            JprContent = JprContent &
            "sr=" & JprData.sr & EndLine &
            "sc=1:" & JprData.sc & EndLine
        Else
            ' Without a positive ds, only the stored sr is written and there is no scale line at
            ' all.
            JprContent = JprContent &
                "sr=" & JprData.sr & EndLine
        End If

        ' Any graphics type other than png gets an advice comment before the it line.
        If JprData.it <> "png" Then
            JprContent = JprContent & "//You are advised to convert the image" &
                " to PNG and edit this JPR file (it=png)." & EndLine
        End If
        JprContent = JprContent & "it=" & JprData.it & EndLine

        ' ImageData is set whether or not the image was accepted, so this warning can also appear
        ' when the SID is kept.
        If ImageData.Valid = True And ImageData.Usable = False Then
            JprContent = JprContent & "//The colordepth is incompatible with Memory-Map. " &
                "Please convert to 8 bit/256 colors of less." & EndLine
        End If

        'Add reference points (rp) NOT in a datatype

        For IndexCnt = 1 To 5
            ' Geographic values pass through CommaToDot, while pixel positions are written as
            ' stored.
            JprContent = JprContent & "rp" & IndexCnt & "=" & CommaToDot(ReferencePoint(IndexCnt).lat) & "," & CommaToDot(ReferencePoint(IndexCnt).lon) & "," & ReferencePoint(IndexCnt).x & "," & ReferencePoint(IndexCnt).y & EndLine
        Next

        'Add vertex points (vp) to JPR file (not required) NOT in a datatype

        For IndexCnt = 1 To VertexPoint.Length - 1
            ' The loop runs to the array bound, so after ClearData dimensions the array to 4 it
            ' writes vp1 to vp4.
            JprContent = JprContent & "vp" & IndexCnt & "=" & VertexPoint(IndexCnt).x & "," & VertexPoint(IndexCnt).y & EndLine
        Next

        ' Assigning to the function name returns the text. Along the way the function has also
        ' changed JprData.sr, JprData.sc and one of the two boxes.
        BuildJprContent = JprContent

    End Function

    ''' <summary>
    ''' Resets every extraction result. The ReDim at the end recreates VertexPoint with slots 0 to
    ''' 4, so its upper bound stays 4 for the vp loop in BuildJprContent.
    ''' </summary>
    Private Sub ClearData()

        'Reset all data
        JprData = Common.ClearJprData
        ResData = Common.ClearResolution
        For IndexCnt = 1 To 5
            ReferencePoint(IndexCnt) = Common.ClearCoordinate
        Next
        For IndexCnt = 1 To VertexAmount
            VertexPoint(IndexCnt) = Common.ClearCoordinate
        Next
        ReDim VertexPoint(4)

    End Sub

    Private Sub DpiBox_LostFocus(sender As Object, e As EventArgs) _
        Handles DpiBox.LostFocus, DpiBox.SelectedValueChanged

        ' Nothing is rebuilt before BuildItem_Click has filled the JPR box. After that, a rebuild
        ' happens only when the box value differs from the stored sr, so a focus change without an
        ' edit leaves the text alone.
        If JprDataBox.Text = "" Then Exit Sub
        If JprData.sr <> Val(DpiBox.Text) Then
            JprDataBox.Text = BuildJprContent("dpi")
            SaveItem.Select()
        End If

    End Sub

    Private Sub DpiBox_KeyPress(sender As Object, e As KeyPressEventArgs) _
        Handles DpiBox.KeyPress

        If JprDataBox.Text = "" Then Exit Sub
        ' Enter applies the value at once. sr is stored first, and the dpi trigger reads it from
        ' the box again.
        If e.KeyChar = vbCr Then
            If JprData.sr <> Val(DpiBox.Text) Then
                JprData.sr = Val(DpiBox.Text)
                JprDataBox.Text = BuildJprContent("dpi")
                SaveItem.Select()
            End If
        End If

    End Sub

    Private Sub ScaleBox_LostFocus(sender As Object, e As EventArgs) _
        Handles ScaleBox.LostFocus, ScaleBox.SelectedValueChanged

        If JprDataBox.Text = "" Then Exit Sub
        ' Same pattern for the scale: a changed value recomputes sr from sc through the scale
        ' trigger.
        If JprData.sc <> Val(ScaleBox.Text) Then
            JprDataBox.Text = BuildJprContent("scale")
            SaveItem.Select()
        End If

    End Sub

    Private Sub ScaleBox_KeyPress(sender As Object, e As KeyPressEventArgs) _
        Handles ScaleBox.KeyPress

        If JprDataBox.Text = "" Then Exit Sub
        ' Enter applies a new scale without leaving the box.
        If e.KeyChar = vbCr Then
            If JprData.sc <> Val(ScaleBox.Text) Then
                JprDataBox.Text = BuildJprContent("scale")
                SaveItem.Select()
            End If
        End If

    End Sub

    Private Sub SaveItem_Click(sender As Object, e As EventArgs) _
    Handles SaveItem.Click

        ' An existing file is replaced only after a Yes, and No is the default button.
        ' WriteAllText with append set to False replaces the whole file.
        If My.Computer.FileSystem.FileExists(JprFile.LongName) = True Then
            Dim YesOrNo As Integer
            YesOrNo = MsgBox("JPR-file allready exits. Overwrite?",
            vbQuestion + vbYesNo + vbDefaultButton2, "Warning")
            If YesOrNo = vbYes Then
                My.Computer.FileSystem.WriteAllText(JprFile.LongName, JprDataBox.Text, False)
            End If
        Else
            My.Computer.FileSystem.WriteAllText(JprFile.LongName, JprDataBox.Text, False)
        End If

    End Sub

    Private Sub PrintDataItem_Click(sender As Object, e As EventArgs) _
        Handles PrintDataItem.Click

        ' Printing goes through StartMenu.PrintContent, with the orientation taken from
        ' LandscapeItem.
        StartMenu.PrintContent(GeoDataBox.Text, GeoDataBox.Font, LandscapeItem.Checked)

    End Sub

    Private Sub PrintDataNoClrItem_Click(sender As Object, e As EventArgs) _
        Handles PrintDataNoClrItem.Click

        Dim DataList() As String
        Dim IndexCnt As Integer
        Dim Lines As String = ""

        ' Keeps the lines before the first one whose first five characters are 'band ' in any
        ' case, so that line and every line after it are left out of the print.
        DataList = Split(GeoDataBox.Text, EndLine)

        For IndexCnt = 0 To DataList.Count - 1
            If LCase(Microsoft.VisualBasic.Left(DataList(IndexCnt), 5)) <> "band " Then
                Lines = Lines & DataList(IndexCnt) & EndLine
            Else
                Exit For
            End If
        Next

        StartMenu.PrintContent(Lines, GeoDataBox.Font, LandscapeItem.Checked)

    End Sub

    Private Sub ExtractedDataItem_Click(sender As Object, e As EventArgs) _
        Handles ExtractedDataItem.Click

        StartMenu.PrintContent(ExtractDataBox.Text, GeoDataBox.Font, LandscapeItem.Checked)

    End Sub

    Private Sub JprDataItem_Click(sender As Object, e As EventArgs) _
        Handles JprDataItem.Click

        StartMenu.PrintContent(JprDataBox.Text, GeoDataBox.Font, LandscapeItem.Checked)

    End Sub

    Private Sub PrintItem_Click(sender As Object, e As EventArgs) _
        Handles PrintItem.Click

        ' The print submenu offers the extracted data and the JPR text only when those boxes hold
        ' text that is not blank.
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
