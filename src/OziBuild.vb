''' <summary>
''' Converts a georeferenced MAP text file into the key=value content of a JPR file, through a menu
''' workflow that enables each step only after the previous one has run. SelectItem_Click reads the
''' file into GeoData. ExtractItem_Click cuts it into rows numbered from 1, splits chosen rows into
''' comma fields with SplitLine, and fills JprData, the boundary points and the reference points.
''' BuildJprContent turns that shared state into text in JprDataBox, and SaveItem_Click writes that
''' box's text to JprFile. The DPI and scale boxes are linked through ds and rebuild the text
''' whenever either one changes.
''' </summary>
Public Class OziBuild
    'The data as extracted from the mapfile.
    Public MapFile As FileNameStructure
    'The data to be written to the JPR file
    Public JprFile As FileNameStructure
    'The image file specified in the Ozi file.
    Public ImageFile As FileNameStructure
    'The raw georeference data.  
    Public GeoData As String
    Public GeoDataLen As Integer
    ''' <summary>
    ''' Rows of the MAP file, numbered from 1. ExtractItem_Click replaces this array with one sized
    ''' to the file, so the declared bound only matters before the first extraction.
    ''' </summary>
    Public GeoDataLine(60) As String
    ''' <summary>
    ''' Highest row index filled in GeoDataLine; the scans for keyed rows run from row 41 up to this
    ''' value.
    ''' </summary>
    Public GeoDataLineCount As Integer
    ''' <summary>
    ''' Comma fields of the row last passed to SplitLine, numbered from 1. Every SplitLine call
    ''' overwrites all of them, so callers must read the fields before splitting another row.
    ''' </summary>
    Public GeoDataLineField(20) As String
    'JPR FILE 
    Public JprData As JprStructure
    ''' <summary>
    ''' Calibration points taken from row 10 onward, indexed from 1 and redimensioned to
    ''' ReferencePointCounter during extraction; a point with Valid = 0 is usable.
    ''' </summary>
    Public ReferencePoint(3) As Coordinate
    ''' <summary>
    ''' ReferencePointCounter counts the calibration rows that were read; ValidReferencePoints
    ''' counts only those with both degree fields filled.
    ''' </summary>
    Public ReferencePointCounter As Integer
    Public ValidReferencePoints As Integer
    ''' <summary>
    ''' Boundary points, indexed 1 to VertexPointNoted after extraction. Valid gets 1 added for a
    ''' missing lon/lat pair and 2 for a missing x/y pair, so 0 means complete and 3 means both
    ''' pairs were missing.
    ''' </summary>
    Public VertexPoint(4) As Coordinate
    ''' <summary>
    ''' Point count declared by the MMPNUM row. Below 3, boundary processing is skipped and
    ''' ValidVertexPoints stays 0.
    ''' </summary>
    Public VertexPointNoted As Integer
    Public ValidVertexPoints As Integer
    Public VertexMax As Integer
    Public VertexPointLLCounter As Integer
    Public VertexPointXYCounter As Integer
    ''' <summary>
    ''' Sets up the form and disables every step item and group, so the workflow can only go forward
    ''' in order. It ends by calling SelectItem_Click, so the file dialog opens as soon as the form
    ''' loads.
    ''' </summary>
    Private Sub OziBuild_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Tooltip1 = New ToolTip With {
            .AutoPopDelay = 5000,
            .InitialDelay = 1000,
            .ReshowDelay = 500,
            .ShowAlways = True
        }
        Tooltip1.SetToolTip(TopStrip, "The workflow: 1. Select a file, 2. extract the data, 3. build the JPR-file and 4. Save the JPR-file.")
        Tooltip1.SetToolTip(GeoDataBox, "Content of Ozi MAP-file.")
        Tooltip1.SetToolTip(ExtractDataBox, "Comment on and extracted data from Ozi MAP-file.")
        Tooltip1.SetToolTip(JprDataBox, "Content for JPR-file.")
        'Initialisation
        FileValue.Text = ""
        GeoDataBox.Text = ""
        ExtractDataBox.Text = ""
        JprDataBox.Text = ""
        'Add data to the ComboBoxes
        'DPI
        DpiBox.Items.Add("72")
        DpiBox.Items.Add("96")
        DpiBox.Items.Add("100")
        DpiBox.Items.Add("127")
        DpiBox.Items.Add("150")
        DpiBox.Items.Add("200")
        DpiBox.Items.Add("254")
        DpiBox.Items.Add("300")
        DpiBox.Items.Add("508")
        ' Default DPI; together with ds it sets the scale on the first build.
        DpiBox.Text = "254"
        'Scale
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
        ' StartMenu stays disabled while this form is open; OziBuild_Closing enables it again.
        StartMenu.Enabled = False
        Me.Text = AppName & " - Build JPR-file from Ozi MAP-file"
        ExtractItem.Enabled = False
        BuildItem.Enabled = False
        SaveItem.Enabled = False
        SelectGroup.Enabled = False
        ExtractGroup.Enabled = False
        JprGroup.Enabled = False
        PrintItem.Enabled = False
        SelectItem_Click(sender, e)
    End Sub
    Private Sub CloseItem_Click(sender As Object, e As EventArgs) Handles CloseItem.Click
        Me.Close()
    End Sub
    Private Sub OziBuild_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Re-enables the menu form that OziBuild_Load disabled, however this form is closed.
        StartMenu.Enabled = True
    End Sub
    ''' <summary>
    ''' Clears all results and step items before the dialog appears, so a cancelled choice leaves an
    ''' empty form where only Select can be used. On success it only reads the text; parsing waits
    ''' for ExtractItem_Click.
    ''' </summary>
    Private Sub SelectItem_Click(sender As Object, e As EventArgs) Handles SelectItem.Click
        Dim FileFinder As OpenFileDialog = New OpenFileDialog
        FileValue.Text = ""
        GeoDataBox.Text = ""
        ExtractDataBox.Text = ""
        JprDataBox.Text = ""
        SelectGroup.Enabled = True
        ExtractGroup.Enabled = False
        JprGroup.Enabled = False
        ExtractItem.Enabled = False
        BuildItem.Enabled = False
        SaveItem.Enabled = False
        ' Image sizes are zeroed so that no values from a previously chosen file remain.
        ImageWidth = 0
        ImageHeight = 0
        ImageDiagonal = 0
        GeoData = ""
        JprData = ClearJprData()
        With FileFinder
            .Filter = "Ozi MAP-file(*.map)|*.map"
            .Multiselect = False
        End With
        If FileFinder.ShowDialog() <> DialogResult.OK Then
            'File Selection Fault
            FileValue.Text = ""
            MsgBox("No file was selected!", vbExclamation, AppName & " - Warning")
            ExtractItem.Enabled = False
            BuildItem.Enabled = False
            SaveItem.Enabled = False
            FileValue.Text = ""
            PrintItem.Enabled = False
            Return
        End If
        'Let's get the details of the map
        MapFile = SplitFileName(FileFinder.FileName)
        FileValue.Text = MapFile.LongName
        ' Read the Ozi MAP-file.
        GeoData = My.Computer.FileSystem.ReadAllText(FileFinder.FileName)
        GeoDataBox.Text = GeoData
        SelectGroup.Enabled = True
        GeoDataBox.Select()
        GeoDataBox.DeselectAll()
        ExtractItem.Enabled = True
        ExtractItem.Select()
        PrintItem.Enabled = True
    End Sub
    ''' <summary>
    ''' Parses GeoData into JprData and the two point arrays, and writes a readable report to
    ''' ExtractDataBox. Fields are found by fixed rows: 2 name, 3 image path, 5 datum, 9 projection,
    ''' 10 onward calibration points, 40 projection parameters, and keyed rows from 41 on. Build is
    ''' enabled at the end even when the report lists missing data.
    ''' </summary>
    Private Sub ExtractItem_Click(sender As Object, e As EventArgs) Handles ExtractItem.Click
        Dim Counter As Integer
        Dim ImageFileExt As String
        'Test whether the file was made with OziExplorer
        If InStr(GeoData, "OziExplorer") = 0 Then
            'Test on Ozi file fault
            ExtractDataBox.Text = ExtractDataBox.Text & "The file " & MapFile.LongName & " wasn't created with or for OziExplorer."
            ExtractItem.Enabled = False
            Exit Sub
        End If

        ' The report and the JPR box are cleared only after the marker check passes.
        ExtractDataBox.Text = ""
        JprDataBox.Text = "" 'JPR file
        JprGroup.Enabled = False
        BuildItem.Enabled = False
        SaveItem.Enabled = False
        JprData = ClearJprData()
        'Split the GeoData per line
        Dim Lines As String() = Split(GeoData, EndLine)
        GeoDataLineCount = Lines.Length - 1
        ReDim GeoDataLine(GeoDataLineCount)
        For Counter = 0 To GeoDataLineCount - 1
            GeoDataLine(Counter + 1) = Lines(Counter)
        Next
        '1st group of 2 rows
        JprData.nm = LCase(GeoDataLine(2))
        ExtractDataBox.Text = ExtractDataBox.Text & "nm (map name) = " & JprData.nm & EndLine
        ' Row 3 holds the image path as written in the MAP file.
        ImageFile = SplitFileName(GeoDataLine(3))
        ImageFileExt = LCase(ImageFile.Ext)
        'In case of OziExplorer map
        If My.Computer.FileSystem.FileExists(ImageFile.LongName) Then
            JprFile = SplitFileName(ImageFile.Path & ImageFile.ShortName & ".jpr")
        Else
            JprFile = SplitFileName(MapFile.Path & ImageFile.ShortName & ".jpr")
        End If
        ' Only png gets no extra note. Every other type keeps its lowercase extension in it, so
        ' BuildJprContent later adds a conversion advice line.
        Select Case ImageFileExt 'The extension in lower case
            Case "tif", "tiff"
                JprData.it = "tif"
                ExtractDataBox.Text = ExtractDataBox.Text & "it (image type) = " & JprData.it & ". This image map must be convereted to png." & EndLine
            Case "png"
                JprData.it = "png"
                ExtractDataBox.Text = ExtractDataBox.Text & "it (image type) = " & JprData.it & EndLine
            Case "ozf2", "ozfx3"
                JprData.it = ImageFileExt
                ExtractDataBox.Text = ExtractDataBox.Text & "it (image type) = " & JprData.it & ". This OziExplorer map must be convereted to png." & EndLine
            Case "gif", "bmp", "jpg"
                JprData.it = ImageFileExt
                ExtractDataBox.Text = ExtractDataBox.Text & "it (image type) = " & JprData.it & ". This image file must be convereted to png." & EndLine
            Case Else
                JprData.it = ImageFileExt
                ExtractDataBox.Text = ExtractDataBox.Text & "it (image type) = " & JprData.it & ". This image type isn't supported." & EndLine
        End Select
        'The boundary: Determine if all cornerpoints are valid are on the same line (MPP points preferred)
        'First: Determine how many corners were defined in the Ozi-file
        VertexPointNoted = 0
        ' All boundary counters are reset, so extracting the same file again doesn't add to the
        ' previous counts.
        VertexPointLLCounter = 0
        VertexPointXYCounter = 0
        ValidVertexPoints = 0
        ' Every keyed row from 41 on is scanned; if MMPNUM appears more than once, the last one
        ' wins.
        For Counter = 41 To GeoDataLineCount
            SplitLine(GeoDataLine(Counter))
            If LCase(GeoDataLineField(1)) = "mmpnum" Then
                VertexPointNoted = CInt(Val(GeoDataLineField(2)))
            End If
        Next
        If VertexPointNoted < 3 Then
            ExtractDataBox.Text = ExtractDataBox.Text & "Number of boundary points is to less to construct a boundary" & EndLine
        Else
            ' Index 0 stays unused, so the point numbers in field 2 index the array directly.
            ReDim VertexPoint(VertexPointNoted)
            For Counter = 1 To VertexPointNoted
                VertexPoint(Counter) = ClearCoordinate()
            Next Counter
            'Second: Get the corners location in Long Lat (mmpll)
            For Counter = 41 To GeoDataLineCount
                SplitLine(GeoDataLine(Counter))
                ' Rows whose point number is above VertexPointNoted are ignored. An empty lon or
                ' lat adds 1 to Valid and leaves that point's coordinates as ClearCoordinate set
                ' them.
                If LCase(GeoDataLineField(1)) = "mmpll" And Val(GeoDataLineField(2)) <= VertexPointNoted Then
                    If Trim(GeoDataLineField(3)) = "" Or Trim(GeoDataLineField(4)) = "" Then
                        VertexPoint(CInt(Val(GeoDataLineField(2)))).Valid += 1
                    Else
                        VertexPoint(CInt(Val(GeoDataLineField(2)))).lon = CStr(Val(GeoDataLineField(3)))
                        VertexPoint(CInt(Val(GeoDataLineField(2)))).lat = CStr(Val(GeoDataLineField(4)))
                    End If
                End If
                'Determine the position in XY (mmpxy)
                If LCase(GeoDataLineField(1)) = "mmpxy" And Val(GeoDataLineField(2)) <= VertexPointNoted Then
                    VertexPointXYCounter += 1
                    ' Same check for the pixel position, but it adds 2, so a point missing both
                    ' pairs ends with Valid = 3.
                    If Trim(GeoDataLineField(3)) = "" Or Trim(GeoDataLineField(4)) = "" Then
                        VertexPoint(CInt(Val(GeoDataLineField(2)))).Valid += 2
                    Else
                        VertexPoint(CInt(Val(GeoDataLineField(2)))).x = CStr(Val(GeoDataLineField(3)))
                        VertexPoint(CInt(Val(GeoDataLineField(2)))).y = CStr(Val(GeoDataLineField(4)))
                    End If
                End If
            Next
            ' Only points with Valid = 0 are counted, so one incomplete point makes the count
            ' differ from VertexPointNoted and the boundary is reported as inconclusive.
            ' BuildJprContent still writes the complete points if at least 3 remain.
            For Counter = 1 To VertexPointNoted
                If VertexPoint(Counter).Valid = 0 Then
                    ValidVertexPoints += 1
                End If
            Next
            If VertexPointNoted <> ValidVertexPoints Then 'Check if all boundary points are calculated
                ExtractDataBox.Text = ExtractDataBox.Text & "Amount of boundary points is inconclusive! No boundary can be constructed." & EndLine
            Else
                ExtractDataBox.Text = ExtractDataBox.Text & "A boundary with " & VertexPointNoted & " points can be constructed." & EndLine
            End If
        End If
        'The calibration points
        ReferencePointCounter = 0
        For Counter = 10 To 39
            SplitLine(GeoDataLine(Counter))
            If Trim(GeoDataLineField(3)) <> "" Then
                ReferencePointCounter += 1
            Else
                Exit For
            End If
        Next
        'Let's create the reference points
        ReDim ReferencePoint(ReferencePointCounter)
        ' Each slot is reset so that Valid starts from the ClearCoordinate value before marks are
        ' added.
        For Counter = 1 To ReferencePointCounter
            ReferencePoint(Counter) = ClearCoordinate()
        Next
        ValidReferencePoints = 0
        ' Reference point k comes from row 9 + k. It is valid only when both degree fields, 7 and
        ' 10, are filled; x and y come from fields 3 and 4 without a separate check.
        For Counter = 10 To (9 + ReferencePointCounter)
            SplitLine(GeoDataLine(Counter))
            'Check whether all values are present
            If Trim(GeoDataLineField(7)) <> "" And Trim(GeoDataLineField(10)) <> "" Then
                'Determine coordinates
                ReferencePoint(Counter - 9).x = CStr(Val(GeoDataLineField(3)))
                ReferencePoint(Counter - 9).y = CStr(Val(GeoDataLineField(4)))
                'Determine latitude and longitude
                ReferencePoint(Counter - 9).lat = CStr(Val(GeoDataLineField(7)) + (Val(GeoDataLineField(8)) / 60))
                ' Latitude is degrees plus minutes/60, negated for S: fields 52, 30, S give 52 +
                ' 30/60 = 52.5, then -52.5.
                If Trim(LCase(GeoDataLineField(9))) = "s" Then
                    ReferencePoint(Counter - 9).lat = CStr(CDbl(ReferencePoint(Counter - 9).lat) * -1)
                End If
                ReferencePoint(Counter - 9).lon = CStr(Val(GeoDataLineField(10)) + (Val(GeoDataLineField(11)) / 60))
                ' Longitude works the same way, negated for W: fields 4, 54, W give -4.9.
                If Trim(LCase(GeoDataLineField(12))) = "w" Then
                    ReferencePoint(Counter - 9).lon = CStr(CDbl(ReferencePoint(Counter - 9).lon) * -1)
                End If
                ValidReferencePoints += 1
            Else
                ReferencePoint(Counter - 9).Valid += 1
            End If
        Next
        'Let's score this
        If ValidReferencePoints < 3 Then
            ' Only reports which source BuildJprContent can use; the actual choice happens there
            ' by comparing the valid counts.
            If ValidVertexPoints >= 3 Then
                ExtractDataBox.Text = ExtractDataBox.Text & ValidReferencePoints & " usable reference points were found (must be at least 3). " & VertexPointNoted & " boundary points will be used for calibration." & EndLine
            Else
                ExtractDataBox.Text = ExtractDataBox.Text & "Calibration isn't possible, neither with reference points nor with boundary points." & EndLine
            End If
        Else
            ExtractDataBox.Text = ExtractDataBox.Text & "Calibration is possible with  " & ValidReferencePoints & " reference points." & EndLine
        End If
        ' ds is read from MM1B rows, and the last one wins. It drives the DPI/scale conversion in
        ' BuildJprContent.
        For Counter = 41 To GeoDataLineCount
            SplitLine(GeoDataLine(Counter))
            'Determine what's the dotsize of the image as measured in centimetre.
            If LCase(GeoDataLineField(1)) = "mm1b" Then
                JprData.ds = Val(GeoDataLineField(2))
                ExtractDataBox.Text = ExtractDataBox.Text & "ds (dotsize) = " & CommaToDot(CStr(Math.Round(JprData.ds, 5))) & " (Not a JPR-file variable)" & EndLine
            End If
        Next
        'Datum Name and Shift Parameters
        SplitLine(GeoDataLine(5))
        ' In row 5, field 1 is the datum name, trimmed and lowercased before TranslateDatum.
        ' Fields 3 and 4 become st and sn, kept as text.
        JprData.dm = Trim(LCase(GeoDataLineField(1)))
        JprData.dm = CStr(TranslateDatum(JprData.dm))
        JprData.st = Trim(GeoDataLineField(3))
        JprData.sn = Trim(GeoDataLineField(4))
        ExtractDataBox.Text = ExtractDataBox.Text & "dm (datum) = " & JprData.dm & EndLine
        ExtractDataBox.Text = ExtractDataBox.Text & "st (datum shift latitude) = " & JprData.st & EndLine
        ExtractDataBox.Text = ExtractDataBox.Text & "sn (datum shift longitude) = " & JprData.sn & EndLine
        'Zone (if applicable)
        SplitLine(GeoDataLine(10))
        ' The zone is field 14 of row 10, the first calibration row. The suffix depends on the
        ' first boundary point's latitude read above: 52.5 gives 't', while 0 or below gives 'j'.
        JprData.zn = Trim(GeoDataLineField(14))
        If JprData.zn <> "" Then
            'Determine North or South zone
            If Val(VertexPoint(1).lat) > 0 Then
                JprData.zn &= "t"
            Else
                JprData.zn &= "j"
            End If
        End If
        'Projection
        SplitLine(GeoDataLine(9))
        ' The zone must be known before this call because TranslateProjection receives it. The
        ' Select Case blocks here and in BuildJprContent match the result against fixed lowercase
        ' names; anything else falls to Case Else.
        JprData.pr = LCase(GeoDataLineField(2))
        JprData.pr = CStr(TranslateProjection(JprData.pr, JprData.zn))
        'Projection data (in 1 row)
        SplitLine(GeoDataLine(40))
        ' Row 40 parameters are taken by position, not in field order: pp comes from field 3 and
        ' p1 from field 2, while p3 comes from field 6 and p4 from field 5.
        JprData.pp = Trim(GeoDataLineField(3))
        JprData.p1 = Trim(GeoDataLineField(2))
        JprData.p2 = Trim(GeoDataLineField(4))
        JprData.p3 = Trim(GeoDataLineField(6))
        JprData.p4 = Trim(GeoDataLineField(5))
        JprData.p5 = Trim(GeoDataLineField(7))
        JprData.p6 = Trim(GeoDataLineField(8))
        ' Each known projection lists only the parameters it uses and warns when one of them is
        ' empty; the unknown case lists all of them.
        Select Case JprData.pr
            Case "mercator"
                ExtractDataBox.Text = ExtractDataBox.Text & "pr (projection) = " & JprData.pr & EndLine &
                                            "p1 (latitude of the origin) = " & JprData.p1 & EndLine
                If JprData.p1 = "" Then
                    ExtractDataBox.Text = ExtractDataBox.Text & "The projection data are incomplete." & EndLine
                End If
            Case "transverse mercator"
                ExtractDataBox.Text = ExtractDataBox.Text & "pr (projection) = " & JprData.pr & EndLine &
                                            "pp (central meridian) = " & JprData.pp & EndLine &
                                            "p1 (latitude of the origin) = " & JprData.p1 & EndLine &
                                            "p2 (Scalefactor) = " & JprData.p2 & EndLine &
                                            "p3 (False Northing) = " & JprData.p3 & EndLine &
                                            "p4 (False Easting) = " & JprData.p4 & EndLine
                If JprData.pp = "" Or JprData.p1 = "" _
                    Or JprData.p2 = "" Or JprData.p3 = "" Or JprData.p4 = "" Then
                    ExtractDataBox.Text = ExtractDataBox.Text & "The projection data are incomplete." & EndLine
                End If
            Case "utm"
                ExtractDataBox.Text = ExtractDataBox.Text & "pr (projection) = " & JprData.pr & EndLine &
                                            "zn (zone) = " & JprData.zn & EndLine
                If JprData.zn = "" Then
                    ExtractDataBox.Text = ExtractDataBox.Text & "The projection data are incomplete" & EndLine
                End If
            Case "lambert conformal conic"
                ExtractDataBox.Text = ExtractDataBox.Text & "pr (projection) = " & JprData.pr & EndLine &
                                            "pp (central meridian) = " & JprData.pp & EndLine &
                                            "p1 (latitude of the origin) = " & JprData.p1 & EndLine &
                                            "p5 (First standard parallel) = " & JprData.p5 & EndLine &
                                            "p6 (Second standard parallel) = " & JprData.p6 & EndLine
                If JprData.pp = "" Or JprData.p1 = "" Or JprData.p5 = "" Or JprData.p6 = "" Then
                    ExtractDataBox.Text = ExtractDataBox.Text & "The projection data are incomplete" & EndLine
                End If
            Case Else
                ExtractDataBox.Text = ExtractDataBox.Text & "pr (projection) = " & JprData.pr & ". This projection is not supported." & EndLine &
                                            "pp (central meridian) = " & JprData.pp & EndLine &
                                            "p1 (latitude of the origin) = " & JprData.p1 & EndLine &
                                            "p2 (Scalefactor) = " & JprData.p2 & EndLine &
                                            "p3 (False Northing) = " & JprData.p3 & EndLine &
                                            "p4 (False Easting) = " & JprData.p4 & EndLine &
                                            "p5 (First standard parallel) = " & JprData.p5 & EndLine &
                                            "p6 (Second standard parallel) = " & JprData.p6 & EndLine
        End Select
        ' Build is enabled even when the report above contains warnings.
        ExtractGroup.Enabled = True
        ExtractDataBox.Select()
        ExtractDataBox.DeselectAll()
        BuildItem.Enabled = True
        BuildItem.Select()
    End Sub
    ''' <summary>
    ''' The first build uses the 'ini' trigger, so the scale is derived from the current DPI and
    ''' ScaleBox is overwritten.
    ''' </summary>
    Private Sub BuildItem_Click(sender As Object, e As EventArgs) Handles BuildItem.Click
        JprDataBox.Text = CStr(BuildJprContent("ini"))
        JprGroup.Enabled = True
        JprDataBox.Select()
        JprDataBox.DeselectAll()
        SaveItem.Enabled = True
        SaveItem.Select()
    End Sub
    ''' <summary>
    ''' Returns the JPR text built from JprData and both point arrays; lines starting with // are
    ''' notes inside the file. Trigger picks the direction of the DPI/scale link: 'ini' and 'dpi'
    ''' derive sc from the DPI box, 'scale' derives sr from the scale box, and any other value
    ''' reuses the stored sr and sc.
    ''' </summary>
    Private Function BuildJprContent(Trigger As String)
        Dim Content As String
        Dim CounterCalibration, Counter As Integer
        'main parameters
        Content = "//This file was created using DORDATRA " & Version & " (Maps for Memory Map) by www.mapbuilder.example" & EndLine &
                    "nm=" & JprData.nm & EndLine &
                    "dm=" & JprData.dm & EndLine &
                    "st=" & JprData.st & EndLine &
                    "sn=" & JprData.sn & EndLine &
                    "pr=" & JprData.pr & EndLine
        'Projection data
        Select Case JprData.pr
            Case "utm"
                Content = Content & "zn=" & JprData.zn & EndLine
            Case "mercator"
                Content = Content & "p1=" & JprData.p1 & EndLine
            Case "transverse mercator"
                Content = Content & "pp=" & JprData.pp & EndLine &
                                    "p1=" & JprData.p1 & EndLine &
                                    "p2=" & JprData.p2 & EndLine &
                                    "p3=" & JprData.p3 & EndLine &
                                    "p4=" & JprData.p4 & EndLine
            Case "lambert conformal conic"
                Content = Content & "pp=" & JprData.pp & EndLine &
                                    "p1=" & JprData.p1 & EndLine &
                                    "p5=" & JprData.p5 & EndLine &
                                    "p6=" & JprData.p6 & EndLine
            Case Else
                Content = Content & "//This projection is not supported by Maps for Memory-Map (DORDATRA), please check en edit 'p-data'" & EndLine &
                                    "pp=" & JprData.pp & EndLine &
                                    "p1=" & JprData.p1 & EndLine &
                                    "p2=" & JprData.p2 & EndLine &
                                    "p3=" & JprData.p3 & EndLine &
                                    "p4=" & JprData.p4 & EndLine &
                                    "p5=" & JprData.p5 & EndLine &
                                    "p6=" & JprData.p6 & EndLine
        End Select
        Select Case Trigger
            Case "ini"
                ' sc = Int(sr / 2.54 * 100 * ds). With 254 DPI and ds 5: 254 / 2.54 = 100, times
                ' 100 times 5 gives 50000.
                JprData.sr = Val(DpiBox.Text)
                JprData.sc = Int(JprData.sr / 2.54 * 100 * JprData.ds)
                ScaleBox.Text = CStr(JprData.sc)
            Case "dpi"
                JprData.sr = Val(DpiBox.Text)
                JprData.sc = Int(JprData.sr / 2.54 * 100 * JprData.ds)
                ScaleBox.Text = CStr(JprData.sc)
            Case "scale"
                ' Inverse of the above: scale 50000 with ds 5 gives Int(50000 * 2.54 / 500) = 254.
                ' Int truncates, so scale 40000 gives 203.2, stored as 203.
                JprData.sc = Val(ScaleBox.Text)
                JprData.sr = Int(JprData.sc * 2.54 / (JprData.ds * 100))
                DpiBox.Text = CStr(JprData.sr)
        End Select
        Content = Content & "sr=" & CStr(JprData.sr) & EndLine &
                            "sc=1:" & CStr(JprData.sc) & EndLine
        If JprData.it <> "png" Then
            Content = Content & "//You are advised to convert the image to PNG and edit this JPR file (it=png)." & EndLine
        End If
        Content = Content & "it=" & JprData.it & EndLine
        ' Points are written only when one source has at least 3 valid points. Boundary points win
        ' only with strictly more valid points than reference points: 4 against 4 uses the
        ' reference points, 5 against 4 the boundary points.
        If ValidVertexPoints < 3 And ValidReferencePoints < 3 Then
            Content = Content & "//The chart can not calibrated because there aren’t enough points available." & EndLine
        Else
            If ValidVertexPoints > ValidReferencePoints Then
                Content = Content & "//The boundary points were use for calibration." & EndLine
                CounterCalibration = 0
                ' rp entries are numbered over the valid points only, so skipped points leave no
                ' gaps; each entry holds lat, lon, then pixel x, y.
                For Counter = 1 To VertexPointNoted
                    If VertexPoint(Counter).Valid = 0 Then
                        CounterCalibration += 1
                        Content = Content & "rp" & CStr(CounterCalibration) & "=" & CommaToDot(VertexPoint(Counter).lat) & "," & CommaToDot(VertexPoint(Counter).lon) & "," & VertexPoint(Counter).x & "," & VertexPoint(Counter).y & EndLine
                    End If
                Next
            Else
                Content = Content & "//The reference points were use for calibration." & EndLine
                CounterCalibration = 0
                For Counter = 1 To ReferencePointCounter
                    If ReferencePoint(Counter).Valid = 0 Then
                        CounterCalibration += 1
                        Content = Content & "rp" & CStr(CounterCalibration) & "=" & CommaToDot(ReferencePoint(Counter).lat) & "," & CommaToDot(ReferencePoint(Counter).lon) & "," & ReferencePoint(Counter).x & "," & ReferencePoint(Counter).y & EndLine
                    End If
                Next
            End If
        End If
        ' The boundary
        If ValidVertexPoints < 3 Then
            ' No boundary because not enough boundary points
            Content = Content & "//The boundary couldn't established because there aren’t enough points available." & EndLine
        Else
            ' The boundary is written from the valid boundary points whichever source was used for
            ' calibration, and the vp entries are again numbered over valid points only.
            CounterCalibration = 0
            For Counter = 1 To VertexPointNoted
                If VertexPoint(Counter).Valid = 0 Then
                    CounterCalibration += 1
                    Content = Content & "vp" & CStr(CounterCalibration) & "=" & VertexPoint(Counter).x & "," & VertexPoint(Counter).y & EndLine
                End If
            Next
        End If
        Return Content
    End Function
    ''' <summary>
    ''' Writes the visible JprDataBox text, so manual edits in the box are saved as well. An
    ''' existing file is overwritten only after Yes, with No as the default button; WriteAllText
    ''' with False replaces the file's content.
    ''' </summary>
    Private Sub SaveItem_Click(sender As Object, e As EventArgs) Handles SaveItem.Click
        Dim Reply As Integer
        If My.Computer.FileSystem.FileExists(JprFile.LongName) Then
            Reply = MsgBox("JPR-file allready exits. Overwrite?", vbYesNo + vbQuestion + vbDefaultButton2, "Warning")
            If Reply = vbYes Then
                My.Computer.FileSystem.WriteAllText(JprFile.LongName, JprDataBox.Text, False)
            End If
        Else
            My.Computer.FileSystem.WriteAllText(JprFile.LongName, JprDataBox.Text, False)
        End If
    End Sub
    ''' <summary>
    ''' Also runs on SelectedValueChanged. Nothing happens before the first build or while the box
    ''' still equals the stored sr. A rebuild from the scale side writes CStr(sr) here, so this
    ''' check keeps that write from triggering a second rebuild.
    ''' </summary>
    Private Sub DpiBox_LostFocus(sender As Object, e As EventArgs) Handles DpiBox.LostFocus, DpiBox.SelectedValueChanged
        If JprDataBox.Text <> "" Then
            If JprData.sr <> Val(DpiBox.Text) Then
                JprDataBox.Text = CStr(BuildJprContent("dpi"))
                SaveItem.Select()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter applies a typed DPI at once without leaving the box, with the same guards as
    ''' DpiBox_LostFocus.
    ''' </summary>
    Private Sub DpiBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DpiBox.KeyPress
        If JprDataBox.Text <> "" And e.KeyChar = vbCr Then
            If JprData.sr <> Val(DpiBox.Text) Then
                JprDataBox.Text = CStr(BuildJprContent("dpi"))
                SaveItem.Select()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Mirror of DpiBox_LostFocus for the scale: rebuilding with 'scale' recomputes sr and writes
    ''' it into DpiBox.
    ''' </summary>
    Private Sub ScaleBox_LostFocus(sender As Object, e As EventArgs) Handles ScaleBox.LostFocus, ScaleBox.SelectedValueChanged
        If JprDataBox.Text <> "" Then
            If JprData.sc <> Val(ScaleBox.Text) Then
                JprDataBox.Text = CStr(BuildJprContent("scale"))
                SaveItem.Select()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter applies a typed scale at once, with the same guards as ScaleBox_LostFocus.
    ''' </summary>
    Private Sub ScaleBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ScaleBox.KeyPress
        If JprDataBox.Text <> "" And e.KeyChar = vbCr Then
            If JprData.sc <> Val(ScaleBox.Text) Then
                JprDataBox.Text = CStr(BuildJprContent("scale"))
                SaveItem.Select()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Splits LineText on commas into GeoDataLineField(1), (2) and so on, keeping spaces, which is
    ''' why callers use Trim. All 21 slots are cleared first. Empty fields stay empty strings:
    ''' 'a,,b' gives 'a', '' and 'b', and a trailing comma only moves on to a further, empty field.
    ''' </summary>
    Private Sub SplitLine(LineText As String)
        Dim LineCounter As Integer
        Dim LineFieldCounter As Integer
        Dim Characters As String
        'Empty the stringarray
        For LineCounter = 0 To 20
            GeoDataLineField(LineCounter) = ""
        Next
        'Fill the stringarray based on ","
        LineFieldCounter = 1
        LineCounter = 1
        Do Until (LineCounter > Len(LineText))
            ' The inner loop reads characters up to and including the next comma, or to the end of
            ' the text; only a comma moves on to the next field.
            Do
                Characters = Mid(LineText, LineCounter, 1)
                If Characters <> "," Then
                    GeoDataLineField(LineFieldCounter) &= Characters
                End If
                LineCounter += 1
            Loop Until Characters = "," Or LineCounter > Len(LineText)
            If Characters = "," Then
                LineFieldCounter += 1
            End If
        Loop
    End Sub
    ''' <summary>
    ''' Each of the three print items sends one box's text to StartMenu.PrintContent, always in
    ''' GeoDataBox's font, with the orientation taken from LandscapeItem.
    ''' </summary>
    Private Sub PrintDataItem_Click(sender As Object, e As EventArgs) Handles PrintDataItem.Click
        StartMenu.PrintContent(GeoDataBox.Text, GeoDataBox.Font, LandscapeItem.Checked)
    End Sub

    Private Sub ExtractedDataItem_Click(sender As Object, e As EventArgs) Handles ExtractedDataItem.Click
        StartMenu.PrintContent(ExtractDataBox.Text, GeoDataBox.Font, LandscapeItem.Checked)
    End Sub

    Private Sub JprDataItem_Click(sender As Object, e As EventArgs) Handles JprDataItem.Click
        StartMenu.PrintContent(JprDataBox.Text, GeoDataBox.Font, LandscapeItem.Checked)
    End Sub

    ''' <summary>
    ''' Runs when the print menu is clicked and enables the extracted-data and JPR items only when
    ''' their boxes hold non-blank text; the MAP-data item is left as it is.
    ''' </summary>
    Private Sub PrintItem_Click(sender As Object, e As EventArgs) Handles PrintItem.Click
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
