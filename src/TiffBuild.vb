Public Class TiffBuild
    Public SourceFile As FileNameStructure
    Public JprFile As FileNameStructure
    Public GeoData As String
    Public GeoDataLen As Integer
    Public ResData As ResStructure
    Public JprData As JprStructure
    ''' <summary>
    ''' Index 0 is unused; points are 1 to 5, and vertex points are 1 to VertexAmount.
    ''' </summary>
    Public ReferencePoint(5) As Coordinate
    Public VertexPoint(4) As Coordinate
    ''' <summary>
    ''' Tracks the upper bound of VertexPoint; SplitNeatLine and ClearData change both together.
    ''' </summary>
    Public VertexAmount As Integer = 4
    Public NeatLine As String
    Public ImageData As ImageDataStructure


    Private Sub TiffBuild_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim ToolTipInfo As New ToolTip With {
            .AutoPopDelay = 5000,
            .InitialDelay = 1000,
            .ReshowDelay = 500,
            .ShowAlways = True
        }
        ToolTipInfo.SetToolTip(TopStrip, "The workflow: 1. Select a file, 2. extract the data, 3. build the JPR-file and 4. Save the JPR-file.")
        ToolTipInfo.SetToolTip(GeoDataBox, "WKT content of GeoTIFF-file.")
        ToolTipInfo.SetToolTip(FileValue, "Filename and path of selected GeoTIFF-file.")
        ToolTipInfo.SetToolTip(ExtractDataBox, "Comment on and extracted data from GeoTIFF-file.")
        ToolTipInfo.SetToolTip(JprDataBox, "Content for JPR-file.")

        FileValue.Text = ""                             'Content filename
        GeoDataBox.Text = ""                            'Extracted content GeoTIFF-file
        ExtractDataBox.Text = ""                        'Comments extracted data GeoTIFF-file
        JprDataBox.Text = ""                            'Content JPR-file
        DpiBox.Items.Add("72")                          'dpi
        DpiBox.Items.Add("96")                          'dpi
        DpiBox.Items.Add("100")                         'dpi
        DpiBox.Items.Add("127")                         'dpi                         
        DpiBox.Items.Add("150")                         'dpi
        DpiBox.Items.Add("200")                         'dpi
        DpiBox.Items.Add("254")                         'dpi
        DpiBox.Items.Add("300")                         'dpi
        DpiBox.Items.Add("508")                         'dpi
        ' 254 dpi is 100 pixels per centimetre.
        DpiBox.Text = "254"                             'Default dpi
        ScaleBox.Items.Add("12500")                     'scale
        ScaleBox.Items.Add("20000")                     'scale
        ScaleBox.Items.Add("25000")                     'scale
        ScaleBox.Items.Add("30000")                     'scale
        ScaleBox.Items.Add("33333")                     'scale
        ScaleBox.Items.Add("40000")                     'scale
        ScaleBox.Items.Add("50000")                     'scale
        ScaleBox.Items.Add("66666")                     'scale
        ScaleBox.Items.Add("100000")                    'scale
        ScaleBox.Items.Add("200000")                    'scale
        ScaleBox.Items.Add("250000")                    'scale
        ScaleBox.Items.Add("300000")                    'scale
        ScaleBox.Items.Add("500000")                    'scale
        ScaleBox.Text = "50000"                         'Default scale
        ' The main menu stays disabled while this form is open; TiffBuild_Closing enables it
        ' again.
        StartMenu.Enabled = False                       'Disable main menu
        Me.Text = AppName & " - Build JPR-file from GeoTIFF-file"       'Set text for forms menu
        ExtractItem.Enabled = False                 'Disable 'Extract data'
        BuildItem.Enabled = False                   'Disable 'Build JPR-file'
        SaveItem.Enabled = False                    'Disable 'Save JPR-file'
        SelectGroup.Enabled = False                 'Disable groups
        ExtractGroup.Enabled = False
        JprGroup.Enabled = False
        PrintItem.Enabled = False
        ' Opens the file dialog as soon as the form loads.
        SelectItem_Click(sender, e)                 'Call 'Select GeoTIFF-file'.
    End Sub

    'Close the form
    Private Sub CloseItem_Click(sender As Object, e As EventArgs) Handles CloseItem.Click
        Me.Close()
    End Sub

    'When closing the form, enable the main menu
    Private Sub TiffBuild_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        StartMenu.Enabled = True
    End Sub

    ''' <summary>
    ''' Every run clears all outputs and disables the later steps, so extraction always works on the
    ''' file just chosen.
    ''' </summary>
    Private Sub SelectItem_Click(sender As Object, e As EventArgs) Handles SelectItem.Click
        'Select a GeoTIFF-file

        FileValue.Text = ""                             'Start empty
        GeoDataBox.Text = ""                            'Output empty
        ExtractDataBox.Text = ""                        '
        JprDataBox.Text = ""                            '
        ExtractItem.Enabled = False                     'Disable 'Extract data'
        BuildItem.Enabled = False                       'Disable 'Build JPR-file'
        SaveItem.Enabled = False                   'Disable 'Save JPR-file'

        With SelectFile                                 'Settings for the common file dialog.
            .Filter = "TIFF|*.tif; *.tiff"              'Defines filter.
            .Multiselect = False                        'No multiselect.
        End With
        If SelectFile.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
            FileValue.Text = ""
            MsgBox("No file was selected!",
            vbOKOnly Or vbExclamation,
            AppName & " - Warning")
            ExtractItem.Enabled = False             'Disable 'Extract data'
            BuildItem.Enabled = False               'Disable 'Build JPR-file'
            SaveItem.Enabled = False                'Disable 'Save JPR-file'
            FileValue.Text = ""
            PrintItem.Enabled = False               'Disable Comments/Data
        Else
            SourceFile = SplitFileName(SelectFile.FileName)             'Get the info from the filename
            FileValue.Text = SourceFile.LongName                        'Shows up filename in box
            ' The JPR file gets the TIFF's name with ".jpr" in the same folder; SaveItem writes to
            ' this path.
            JprFile = SplitFileName(SourceFile.Path & SourceFile.ShortName & ".jpr")
            GeoData = WktText(SourceFile.LongName)                      'Extracts the text in gdalinfo.
            GeoDataBox.Text = GeoData                                   'Output up in box.
            ' InStr returns 0 when the text is missing; the report is still shown, but extraction
            ' stays disabled.
            If InStr(GeoData, "Coordinate System is:") = 0 Then
                MsgBox("The GeoTIFF-file doesn't contain geographic data!",
                vbOKOnly Or vbExclamation,
                AppName & " Warning")
                ExtractItem.Enabled = False         'Disable 'Extract data'
                BuildItem.Enabled = False           'Disable 'Build JPR-file'
                SaveItem.Enabled = False            'Disable 'Save JPR-file'
                ExtractGroup.Enabled = False
                JprGroup.Enabled = False
                SelectGroup.Enabled = True          'Without data, no extract data.
                GeoDataBox.Select()                 'Select text for check.
                GeoDataBox.DeselectAll()
            Else                                    'If gdalinfo is succes then -
                SelectGroup.Enabled = True          'Enable group.
                GeoDataBox.Select()                 'Select text with forcus.
                GeoDataBox.DeselectAll()            'Remove marching.
                ExtractItem.Enabled = True          'Enable 'Extract data'
                ExtractItem.Select()                '
                PrintItem.Enabled = True            'Enable Comments/Data
            End If
        End If
    End Sub

    Private Sub ExtractItem_Click(sender As Object, e As EventArgs) Handles ExtractItem.Click
        ' Eleven slots, of which blocks 0 to 8 are used.
        Dim BlockData(10) As BlockStructure                         'Struktur to determine blocks in _GeoData.text 
        Dim GeoDataLines() As String = Split(GeoData, EndLine)      'GeoData in Array
        Dim GeoDataMax As Integer = GeoDataLines.Length - 1         'Array-size
        Dim LineStr As String                                       'Var
        Dim i As Integer                                            '
        Dim j As Integer
        Dim k As Integer

        Call ClearData()                                            'Clear the data (JprData)
        ExtractDataBox.Text = ""                                    'Clear the data (_ExtractData.text)
        JprDataBox.Text = ""                                        'Clear the data (_JprData.text)
        ' Stays disabled until a build shows that ds is known.
        DpiBox.Enabled = False                                      'Make the variable inactive

        '*** Var to determine the blocks within _GeoData.txt ***
        If InStr(GeoData, "BOUNDCRS") > 0 Then
            ' Block 0 is the report header before the CRS; the image size is read from it.
            BlockData(0).FirstLine = 0                              '1. Start BOUNDCRS    
            For i = 0 To GeoDataMax
                If InStr(GeoDataLines(i), "Coordinate System is:") > 0 Then     '2. Start _GeoData     
                    BlockData(1).FirstLine = i
                    BlockData(0).LastLine = BlockData(1).FirstLine - 1
                End If
                If InStr(GeoDataLines(i), "SOURCECRS") > 0 Then            '3. Start SOURCECRS  
                    BlockData(2).FirstLine = i
                End If
                If InStr(GeoDataLines(i), "TARGETCRS") > 0 Then            '4. Start TARGETCRS
                    BlockData(3).FirstLine = i
                    BlockData(2).LastLine = BlockData(3).FirstLine - 1
                End If
                If InStr(GeoDataLines(i), "ABRIDGEDTRANSFORMATION") > 0 Then       '5. Start ABRIDGEDRANSFORMATION  
                    BlockData(4).FirstLine = i
                    BlockData(3).LastLine = BlockData(4).FirstLine - 1
                End If
                If InStr(GeoDataLines(i), "Data axis to CRS") > 0 Then      '6. Start Data axis to CRS
                    BlockData(5).FirstLine = i
                    BlockData(4).LastLine = BlockData(5).FirstLine - 1
                    BlockData(1).LastLine = BlockData(5).FirstLine - 1
                End If
                If InStr(GeoDataLines(i), "Metadata:") > 0 And InStr(GeoDataLines(i), "Structure Metadata:") = 0 Then '7. Start Metadata (Not to be confused with 'Structure Metadata:')
                    BlockData(6).FirstLine = i
                    BlockData(5).LastLine = BlockData(6).FirstLine - 1
                End If
                If InStr(GeoDataLines(i), "Corner Coordinates:") > 0 Then       '8. Start _GeoData    
                    BlockData(7).FirstLine = i
                    BlockData(6).LastLine = BlockData(7).FirstLine - 1
                End If
                If InStr(GeoDataLines(i), "Band 1 Block=") > 0 Then        '9. Start Bands  
                    BlockData(8).FirstLine = i                             '
                    BlockData(7).LastLine = BlockData(8).FirstLine - 1
                End If
            Next
            ' The bands block runs to the last line of the report.
            BlockData(8).LastLine = GeoDataMax
        Else
            ' Without BOUNDCRS, block 2 starts at "Coordinate System is:" and ends before "Data
            ' axis to CRS". The later block 2 searches therefore cover the CRS in both layouts.
            ' Blocks 1, 3 and 4 are not set here.
            BlockData(0).FirstLine = 0                             '1. Start BOUNDCRS 
            For i = 0 To GeoDataMax
                If InStr(GeoDataLines(i), "Coordinate System is:") > 0 Then     '2. Start _GeoData     
                    BlockData(2).FirstLine = i
                    BlockData(0).LastLine = BlockData(2).FirstLine - 1
                End If
                If InStr(GeoDataLines(i), "Data axis to CRS") > 0 Then      '6. Start Data axis to CRS
                    BlockData(5).FirstLine = i
                    BlockData(2).LastLine = BlockData(5).FirstLine - 1
                End If
                If InStr(GeoDataLines(i), "Metadata:") > 0 And InStr(GeoDataLines(i), "Structure Metadata:") = 0 Then '7. Start Metadata (Not to be confused with 'Structure Metadata:')
                    BlockData(6).FirstLine = i
                    BlockData(5).LastLine = BlockData(6).FirstLine - 1
                End If
                If InStr(GeoDataLines(i), "Corner Coordinates:") > 0 Then       '8. Start _GeoData    
                    BlockData(7).FirstLine = i
                    BlockData(6).LastLine = BlockData(7).FirstLine - 1
                End If
                If InStr(GeoDataLines(i), "Band 1 Block=") > 0 Then        '9. Start Bands  
                    BlockData(8).FirstLine = i                             '
                    BlockData(7).LastLine = BlockData(8).FirstLine - 1
                End If
            Next
            BlockData(8).LastLine = GeoDataMax
        End If

        '*** File name short ***
        JprData.nm = JprFile.ShortName                                  'File name without path and extention.
        ExtractDataBox.Text = ExtractDataBox.Text & "nm (chartname) = " & JprData.nm & EndLine

        '*** File type ***
        JprData.it = "tif"                                              'Not yet supported by Memory-Map
        ExtractDataBox.Text = ExtractDataBox.Text & "it (graphics type) = " & JprData.it & EndLine

        '*** Color depth ***
        ImageData = CreateImageData(SourceFile.LongName)                'Retrieve the color depth of imagefile
        JprData.cd = ImageData.ColorDepth
        If ImageData.Valid = True Then
            ExtractDataBox.Text = ExtractDataBox.Text & "The colordepth = " & JprData.cd & " (not a jpr variable)" & EndLine
            If ImageData.Usable = True Then
                ExtractDataBox.Text = ExtractDataBox.Text & "The imagefile has a propper colordepth." & EndLine
            Else
                ExtractDataBox.Text = ExtractDataBox.Text & "The colordepth must be reduced (to 8 bit/256 colors) or less to use with Memory-Map!" & EndLine
                MsgBox("The colordepth must be reduced (to 8 bit/256 colors) or less to use with Memory-Map!",
                        vbOKOnly Or vbExclamation,
                        AppName & " - Warning")
            End If
        Else
            ExtractDataBox.Text = ExtractDataBox.Text & "The colordepth couldn't retrieved form TIFF-file" & EndLine
        End If

        '*** Coordinate system ***
        For i = BlockData(2).FirstLine To BlockData(2).LastLine                                 'Search in block 2 SOURCECRS 
            ' For a line such as "CS[Cartesian,2]," this takes the text after the first "[" up to
            ' the first comma and lowercases it, giving "cartesian". The line must contain a comma
            ' after the name. A later CS line in the block overwrites an earlier one.
            If InStr(GeoDataLines(i), "CS[") > 0 Then                                           'check or keywords are 'CS['
                j = InStr(GeoDataLines(i), "[")
                JprData.gs = Strings.Right(GeoDataLines(i), Len(GeoDataLines(i)) - j)
                j = InStr(JprData.gs, ",")
                JprData.gs = LCase(Strings.Left(JprData.gs, j - 1))             'Convert to lower case
                ExtractDataBox.Text = ExtractDataBox.Text & "coordinate system = " & JprData.gs & " (not a jpr variable)" & EndLine
            End If
        Next

        '*** Coordinate system ***
        If JprData.gs = "cartesian" Then                                                                        'Look for the unit if the is cartesian
            k = 0
            For i = BlockData(2).FirstLine To BlockData(2).LastLine
                ' The unit is expected on the line right after each ORDER line; "met" matches both
                ' "metre" and "meter". gu is set only when both axes match (k = 2), and ds later
                ' falls back to ps only with gu "meter".
                If InStr(GeoDataLines(i), "ORDER[1]") > 0 And InStr(LCase(GeoDataLines(i + 1)), "met") > 0 Then
                    k = k + 1
                End If
                If InStr(GeoDataLines(i), "ORDER[2]") > 0 And InStr(LCase(GeoDataLines(i + 1)), "met") > 0 Then
                    k = k + 1
                End If
            Next
            If k = 2 Then                                                                                       'Check is both axys have a unit
                JprData.gu = "meter"
                ExtractDataBox.Text = ExtractDataBox.Text & "coordinate system unit = " & JprData.gu & " (not a jpr variable)" & EndLine
            Else
                'The units are not defined                                                                    'When the units aren't defined, then we can't deside the units.
            End If
        End If

        '*** Image width and height ***
        For i = BlockData(0).FirstLine To BlockData(0).LastLine
            If InStr(GeoDataLines(i), "Size is") > 0 Then
                ' Cuts off "Size is" (7 characters): "Size is 4000, 3000" leaves " 4000, 3000",
                ' and Val skips the leading spaces, giving 4000 and 3000.
                LineStr = Strings.Right(GeoDataLines(i), Len(GeoDataLines(i)) - 7)
                Dim SizeStr() As String = Split(LineStr, ",", 0)
                ImageWidth = Val(SizeStr(0))
                ImageHeight = Val(SizeStr(1))
            End If
        Next
        ExtractDataBox.Text = ExtractDataBox.Text & "image width = " & ImageWidth & " (not a jpr variable)" & EndLine
        ExtractDataBox.Text = ExtractDataBox.Text & "image height = " & ImageHeight & " (not a jpr variable)" & EndLine

        '*** Reference Points ***
        ReferencePoint(1).x = 0                                                         'The first variables are the simplest (upper-left), 
        ReferencePoint(1).y = 0
        ReferencePoint(2).x = ImageWidth
        ReferencePoint(2).y = 0
        ReferencePoint(3).x = ImageWidth
        ReferencePoint(3).y = ImageHeight
        ReferencePoint(4).x = 0
        ReferencePoint(4).y = ImageHeight
        ' For an odd size the centre lands on a half pixel, e.g. width 1001 gives 500.5.
        ReferencePoint(5).x = CommaToDot(ImageWidth * 0.5)
        ReferencePoint(5).y = CommaToDot(ImageHeight * 0.5)                             'Center point is only a estimation
        For i = BlockData(7).FirstLine To BlockData(7).LastLine                         'Look in _GeoData.txt in block 7 _GeoData for coordinates. 
            If InStr(GeoDataLines(i), "Upper Left") > 0 Then
                ' Corner lines look like 'Upper Left  (  500000.000, 5800000.000) (  3d 0' 0.00"E,
                ' 52d 0' 0.00"N)'. Splitting on ") (" separates the projected pair from the
                ' geographic pair. The geographic pair is read longitude first, and Mid drops the
                ' closing ")" after the latitude.
                Dim SplitStr_1() As String = Split(GeoDataLines(i), ") (", 0)
                Dim SplitStr_2() As String = Split(SplitStr_1(1), ",", 0)
                Dim SplitStr_3() As String = Split(SplitStr_1(0), "(", 0)
                Dim SplitStr_4() As String = Split(SplitStr_3(1), ",", 0)
                ReferencePoint(1).lon = CommaToDot(CvtLatLonStr(SplitStr_2(0)))
                ReferencePoint(1).lat = CommaToDot(CvtLatLonStr(Mid(SplitStr_2(1), 1, Len(SplitStr_2(1)) - 1)))
                ReferencePoint(1).east = Trim(SplitStr_4(0))
                ReferencePoint(1).north = Trim(SplitStr_4(1))
            End If
            If InStr(GeoDataLines(i), "Upper Right") > 0 Then
                Dim SplitStr_11() As String = Split(GeoDataLines(i), ") (", 0)
                Dim SplitStr_12() As String = Split(SplitStr_11(1), ",", 0)
                Dim SplitStr_13() As String = Split(SplitStr_11(0), "(", 0)
                Dim SplitStr_14() As String = Split(SplitStr_13(1), ",", 0)
                ReferencePoint(2).lon = CommaToDot(CvtLatLonStr(SplitStr_12(0)))
                ReferencePoint(2).lat = CommaToDot(CvtLatLonStr(Mid(SplitStr_12(1), 1, Len(SplitStr_12(1)) - 1)))
                ReferencePoint(2).east = Trim(SplitStr_14(0))
                ReferencePoint(2).north = Trim(SplitStr_14(1))
            End If

            If InStr(GeoDataLines(i), "Lower Right") > 0 Then
                Dim SplitStr_1() As String = Split(GeoDataLines(i), ") (", 0)
                Dim SplitStr_2() As String = Split(SplitStr_1(1), ",", 0)
                Dim SplitStr_3() As String = Split(SplitStr_1(0), "(", 0)
                Dim SplitStr_4() As String = Split(SplitStr_3(1), ",", 0)
                ReferencePoint(3).lon = CommaToDot(CvtLatLonStr(SplitStr_2(0)))
                ReferencePoint(3).lat = CommaToDot(CvtLatLonStr(Mid(SplitStr_2(1), 1, Len(SplitStr_2(1)) - 1)))
                ReferencePoint(3).east = Trim(SplitStr_4(0))
                ReferencePoint(3).north = Trim(SplitStr_4(1))
            End If

            If InStr(GeoDataLines(i), "Lower Left") > 0 Then
                Dim SplitStr_5() As String = Split(GeoDataLines(i), ") (", 0)
                Dim SplitStr_6() As String = Split(SplitStr_5(1), ",", 0)
                Dim SplitStr_7() As String = Split(SplitStr_5(0), "(", 0)
                Dim SplitStr_8() As String = Split(SplitStr_7(1), ",", 0)
                ReferencePoint(4).lon = CommaToDot(CvtLatLonStr(SplitStr_6(0)))
                ReferencePoint(4).lat = CommaToDot(CvtLatLonStr(Mid(SplitStr_6(1), 1, Len(SplitStr_6(1)) - 1)))
                ReferencePoint(4).east = Trim(SplitStr_8(0))
                ReferencePoint(4).north = Trim(SplitStr_8(1))
            End If

            If InStr(GeoDataLines(i), "Center") > 0 Then
                Dim SplitStr_9() As String = Split(GeoDataLines(i), ") (", 0)
                Dim SplitStr_10() As String = Split(SplitStr_9(1), ",", 0)
                Dim SplitStr_11() As String = Split(SplitStr_9(0), "(", 0)
                Dim SplitStr_12() As String = Split(SplitStr_11(1), ",", 0)
                ReferencePoint(5).lon = CommaToDot(CvtLatLonStr(SplitStr_10(0)))
                ReferencePoint(5).lat = CommaToDot(CvtLatLonStr(Mid(SplitStr_10(1), 1, Len(SplitStr_10(1)) - 1)))
                ReferencePoint(5).east = Trim(SplitStr_12(0))
                ReferencePoint(5).north = Trim(SplitStr_12(1))
            End If
        Next
        '*** Show Reference Points. ***
        For i = 1 To 5
            ExtractDataBox.Text = ExtractDataBox.Text &
                "rp" & i & " (Reference point " & i & ") = " &
                ReferencePoint(i).lat & ", " & ReferencePoint(i).lon & ", " &
                ReferencePoint(i).x & ", " & ReferencePoint(i).y & EndLine
        Next

        '*** Pixel size in meter ***
        If JprData.gs = "cartesian" Then
            ' PixelSize works from the projected corner values, so ps is only computed for a
            ' cartesian CS. Otherwise ps keeps its cleared value and the NEATLINE option is not
            ' offered.
            JprData.ps = PixelSize(ReferencePoint(1), ReferencePoint(2), ReferencePoint(3), ReferencePoint(4))
            ExtractDataBox.Text = ExtractDataBox.Text & "pixel size (in CS units) = " &
                CommaToDot(Math.Round(JprData.ps, 5)) & " (not a jpr variable)" & EndLine
        Else
            'Not further processed given that Memory-Map does predominately work with CS-type Cartesian. 
        End If

        '*** Vertex Points ***
        j = MsgBox("Does the map has a collar?", vbQuestion + vbYesNo + vbDefaultButton2, "Question")
        If j = vbNo Then                                                    'Map has no collar. 
            Call RpToVp()                                                   'Reference Point = Vertex Point.
        Else
            ' The NEATLINE is only offered when pixels can be measured: NeatToVertex divides by
            ' ps, so a cartesian CS and ps above zero are required.
            If InStr(GeoData, "NEATLINE=POLYGON") > 0 And JprData.gs = "cartesian" And JprData.ps > 0 Then

                j = MsgBox("The file " & SourceFile.LongName & "contains a usable NEATLINE to construct a boundary. May it be used?", vbQuestion + vbYesNo, "Question")
                If j = vbYes Then                                           'Use the NEATLINE. 
                    ' The NEATLINE line is searched only within the Metadata block.
                    For i = BlockData(6).FirstLine To BlockData(6).LastLine '
                        If InStr(GeoDataLines(i), "NEATLINE=POLYGON") > 0 Then      'Check if NEATLINE is available 
                            NeatLine = Trim(GeoDataLines(i))                        'If yes, neatline assign to variable
                        End If
                    Next
                    Call SplitNeatLine()                                            'Reformat the NEATLINE points into vertexpoint
                    Call NeatToVertex()
                    '*** Show Boundary Points 
                    For i = 1 To VertexPoint.Length - 1
                        ExtractDataBox.Text = ExtractDataBox.Text & "vp" & i & " (boundary point " & i & ") = " & VertexPoint(i).x & ", " & VertexPoint(i).y & EndLine
                    Next
                Else
                    ExtractDataBox.Text = ExtractDataBox.Text & "Boundary was constructed based on image outline." & EndLine
                    Call RpToVp()
                End If
            Else
                ExtractDataBox.Text = ExtractDataBox.Text & "Boundary was constructed based on image outline." & EndLine
                Call RpToVp()                                                                              'Reference Point = Vertex Point (Rectangular map).
            End If
        End If

        '*** Resolution and paper scale ***
        For i = BlockData(5).FirstLine To BlockData(6).LastLine                                                                 'Looking in _GeoData.txt within block 5 
            If InStr(GeoDataLines(i), "TIFFTAG_RESOLUTIONUNIT") > 0 Then
                Dim ResUnitStr() As String = Split(GeoDataLines(i), "=", 0)
                ' Only the first character after "=" is read, so "2 (pixels/inch)" gives 2. In
                ' TIFF, unit 2 is inch and 3 is centimetre.
                ResData.ResolutionUnit = Val(Strings.Left(ResUnitStr(1), 1))
            End If
            If InStr(GeoDataLines(i), "TIFFTAG_XRESOLUTION") > 0 Then
                Dim ResUnitStr() As String = Split(GeoDataLines(i), "=", 0)
                ResData.ResolutionX = Val(ResUnitStr(1))
            End If
            If InStr(GeoDataLines(i), "TIFFTAG_YRESOLUTION") > 0 Then
                Dim ResUnitStr() As String = Split(GeoDataLines(i), "=", 0)
                ResData.ResolutionY = Val(ResUnitStr(1))
            End If
            If InStr(GeoDataLines(i), "Pixel Size =") > 0 Then
                ' For "Pixel Size = (5.000000000000000,-5.000000000000000)" the text after "(" is
                ' split at the comma, and the closing ")" is cut from Y. Abs removes the negative
                ' Y step of a north-up image.
                Dim NewStr() As String = Split(GeoDataLines(i), "(", 0)
                Dim PixelSizeParams() As String = Split(NewStr(1), ",", 0)
                ResData.PixelSizeX = Math.Abs(Val(PixelSizeParams(0)))
                ResData.PixelSizeY = Math.Abs(Val(Strings.Left(PixelSizeParams(1), Len(PixelSizeParams(1)) - 1)))
            End If
        Next

        '*** Scale based in pillar 2 ResolutionUnit in data 5  ***
        If (ResData.ResolutionX > 0 And ResData.ResolutionY > 0) And ResData.ResolutionX = ResData.ResolutionY Then                         'If a positive numeric value between pillar 3 and 4 within a line
            Select Case ResData.ResolutionUnit
                Case 2
                    JprData.sr = Math.Round(ResData.ResolutionX)
                    ExtractDataBox.Text = ExtractDataBox.Text & "sr (resolution) = " & JprData.sr & EndLine
                    ' Seeds DpiBox, which the later "ini" build reads back as sr.
                    DpiBox.Text = JprData.sr
                Case 3
                    ' Unit 3 gives pixels per centimetre; times 2.54 gives dpi, e.g. 100 px/cm
                    ' gives 254.
                    JprData.sr = Math.Round(2.54 * ResData.ResolutionX)
                    ExtractDataBox.Text = ExtractDataBox.Text & "sr (resolution) = " & JprData.sr & EndLine
                    DpiBox.Text = JprData.sr
                Case Else
                    ExtractDataBox.Text = ExtractDataBox.Text & "sr (resolution) couldn't retrieved. Data were missing or inconsitent." & EndLine
            End Select
        Else
            ExtractDataBox.Text = ExtractDataBox.Text & "sr (resolution) couldn't retrieved. Data were missing or inconsitent." & EndLine
        End If

        '*** Search the pixel size in meter ***
        If (ResData.PixelSizeX > 0 And ResData.PixelSizeY > 0) And ResData.PixelSizeX = ResData.PixelSizeY Then            'If geotiff type projection, retrieve pixel size.
            JprData.ds = ResData.PixelSizeX
            ExtractDataBox.Text = ExtractDataBox.Text & "pixel size (in meter) = " &
                CommaToDot(Math.Round(JprData.ds, 5)) & " (not a jpr variable)" & EndLine
        Else
            If JprData.gs = "cartesian" And JprData.gu = "meter" Then            ''If cartesian type projection, then PixelSize = DistancePerPixel
                JprData.ds = JprData.ps
                ExtractDataBox.Text = ExtractDataBox.Text & "pixel size (in meter) = " &
                    CommaToDot(Math.Round(JprData.ds, 5)) & " (not a jpr variable)" & EndLine
            Else
                JprData.ds = 0
            End If
        End If

        '*** Search in '_GeoData.txt' for datam projection, stepparallel and central meridian ***
        For i = BlockData(2).FirstLine To BlockData(2).LastLine                         'Search in 'GeoData.text' between lines (Block 2 = SorceCRS 
            '*** Look for DATUM and its value ***
            If InStr(GeoDataLines(i), "DATUM") > 0 Then         '*** DATUM ***
                ' For 'DATUM["World Geodetic System 1984",' the part after the first "[" is
                ' '"World Geodetic System 1984",'. Mid from 2 with length minus 3 drops the
                ' opening quote and the closing quote and comma. METHOD lines are cut the same
                ' way.
                Dim NewStr() As String = Split(GeoDataLines(i), "[", 0)
                JprData.dm = Mid(NewStr(1), 2, Len(NewStr(1)) - 3)
                JprData.dm = TranslateDatum(JprData.dm)
                ExtractDataBox.Text = ExtractDataBox.Text & "dm (datum) = " & JprData.dm & EndLine
            End If
            '*** Look for the projection ***
            If InStr(GeoDataLines(i), "METHOD") > 0 Then           '*** PROJECTION ***
                Dim NewStr() As String = Split(GeoDataLines(i), "[", 0)
                JprData.pr = Mid(NewStr(1), 2, Len(NewStr(1)) - 3)
            End If
            '*** Look for the central meridian, following the stepparallel and the scale factor at origin ***
            If InStr(GeoDataLines(i), "Longitude of natural origin") > 0 Then       '*** CENTRAL MERIDIAN/LONGITUDE OF ORIGIN ***
                j = InStr(GeoDataLines(i), ",")
                ' For 'PARAMETER["Longitude of natural origin",3,' this takes everything after the
                ' first comma and drops the last character, giving "3". The line must end with the
                ' comma after the value.
                JprData.pp = Mid(GeoDataLines(i), j + 1, Len(GeoDataLines(i)) - j - 1)
                ExtractDataBox.Text = ExtractDataBox.Text & "pp (central meridian/Longitude of origin) = " & JprData.pp & EndLine
            End If
            If InStr(GeoDataLines(i), "Latitude of natural origin") > 0 Then      '*** LATITUDE OF ORIGIN ***
                j = InStr(GeoDataLines(i), ",")
                JprData.p1 = Mid(GeoDataLines(i), j + 1, Len(GeoDataLines(i)) - j - 1)
                ExtractDataBox.Text = ExtractDataBox.Text & "p1 (Latitude of origin) = " & JprData.p1 & EndLine
            End If
            If InStr(GeoDataLines(i), "Scale factor at natural origin") > 0 Then       '*** SCALE AT ORIGIN***
                j = InStr(GeoDataLines(i), ",")
                JprData.p2 = Mid(GeoDataLines(i), j + 1, Len(GeoDataLines(i)) - j - 1)
                ExtractDataBox.Text = ExtractDataBox.Text & "p2 (scale factor at origin) = " & JprData.p2 & EndLine
            End If
            If InStr(GeoDataLines(i), "False northing") > 0 Then            '*** FALSE NORTING ***
                j = InStr(GeoDataLines(i), ",")
                JprData.p3 = Mid(GeoDataLines(i), j + 1, Len(GeoDataLines(i)) - j - 1)
                ExtractDataBox.Text = ExtractDataBox.Text & "p3 (false northing) = " & JprData.p3 & EndLine
            End If
            If InStr(GeoDataLines(i), "False easting") > 0 Then          '*** FALSE EASTING ***
                j = InStr(GeoDataLines(i), ",")
                JprData.p4 = Mid(GeoDataLines(i), j + 1, Len(GeoDataLines(i)) - j - 1)
                ExtractDataBox.Text = ExtractDataBox.Text & "p4 (false easting) = " & JprData.p4 & EndLine
            End If
            If InStr(GeoDataLines(i), "Latitude of 1st standard parallel") > 0 Then      '*** STANDARD PARALLEL 1
                j = InStr(GeoDataLines(i), ",")
                JprData.p5 = Mid(GeoDataLines(i), j + 1, Len(GeoDataLines(i)) - j - 1)
                ExtractDataBox.Text = ExtractDataBox.Text & "p5 (standard parallel 1) = " & JprData.p5 & EndLine
            End If
            If InStr(GeoDataLines(i), "Latitude of 2nd standard parallel") > 0 Then       '*** STANDARD PARALLEL 2
                j = InStr(GeoDataLines(i), ",")
                JprData.p6 = Mid(GeoDataLines(i), j + 1, Len(GeoDataLines(i)) - j - 1)
                ExtractDataBox.Text = ExtractDataBox.Text & "p6 (standard parallel 2) = " & JprData.p6 & EndLine
            End If
            ' The zone text is the four characters after "UTM zone". " 31N" trims to "31N". For a
            ' one-digit zone, ' 5N"' ends in the closing quote, so a "0" is prefixed to give
            ' "05N". The third character then picks the hemisphere suffix.
            If (InStr(GeoDataLines(i), "UTM zone") > 0) And (InStr(GeoDataLines(i), "CONVERSION") > 0) Then    '*** UTM ZONE ***
                j = InStr(GeoDataLines(i), "UTM zone")
                LineStr = Mid(GeoDataLines(i), j + 8, 4)
                If Strings.Right(LineStr, 1) = C34 Then
                    LineStr = "0" & Mid(LineStr, 2, 2)
                Else
                    LineStr = Trim(LineStr)
                End If
                JprData.zn = LineStr
                Select Case Mid(JprData.zn, 3, 1)
                    Case "N", "n"
                        JprData.zn = Mid(JprData.zn, 1, 2) & "t"
                    Case "S", "s"
                        JprData.zn = Mid(JprData.zn, 1, 2) & "j"
                    ' Without an N or S letter, the hemisphere follows the sign of the centre
                    ' latitude.
                    Case Else
                        If Val(CommaToDot(ReferencePoint(5).lat)) >= 0 Then
                            JprData.zn = Mid(JprData.zn, 1, 2) & "t"
                        Else
                            JprData.zn = Mid(JprData.zn, 1, 2) & "j"
                        End If
                End Select
                ExtractDataBox.Text = ExtractDataBox.Text & "zn (UTM zone) = " & JprData.zn & EndLine
            End If
        Next
        ' Runs after the loop because it also needs zn, which is only set inside the loop.
        JprData.pr = TranslateProjection(JprData.pr, JprData.zn)            'Translate the projection into Memory-Map terms
        ExtractDataBox.Text = ExtractDataBox.Text & "pr (projection) = " & JprData.pr & EndLine
        ExtractGroup.Enabled = True                                         'Data has extracted, enable groups for Tiff and Extracteddata
        ExtractDataBox.Select()                                             'Select text with focus.
        ExtractDataBox.DeselectAll()                                        'Remove marching.
        BuildItem.Enabled = True                                            'Enable 'Build JPR-file'
        BuildItem.Select()                                                  'Select the build var
        SaveItem.Enabled = False                                            'Disable 'Save JPR-file'
    End Sub

    Private Sub BuildItem_Click(sender As Object, e As EventArgs) Handles BuildItem.Click
        ' DpiBox is only usable when ds is known, since converting between sr and sc needs it.
        If JprData.ds > 0 Then                                                  'Enable the var 
            DpiBox.Enabled = True
        Else
            DpiBox.Enabled = False
        End If
        JprDataBox.Text = BuildJprContent("ini")                                'Build jpr-data
        JprGroup.Enabled = True                                                 'Data has extracted, enable groups for Tiff and Extracteddata
        JprDataBox.Select()                                                     'Select text with focus.
        JprDataBox.DeselectAll()                                                'Remove marching.
        SaveItem.Enabled = True                                                 'Enable 'Save JPR-file'
        SaveItem.Select()                                                       'Select the var
    End Sub

    ''' <summary>
    ''' Trigger sets the direction of the sr and sc calculation. "ini" and "dpi" take sr from
    ''' DpiBox; "scale" takes sc from ScaleBox.
    ''' </summary>
    Private Function BuildJprContent(Trigger)                                   'Function to build jpr data
        Dim JprContent As String                                                'Var
        Dim i As Integer                                                        '

        JprContent = "//This file was created using DORDATRA " & Version & " (Maps for Memory Map) by www.mapmaker.example" & EndLine
        JprContent = JprContent & "nm=" & JprData.nm & EndLine                  'Determine name
        ' Only these four datum names are written as dm. Any other value becomes a comment line,
        ' so no unsupported datum reaches the file.
        Select Case JprData.dm
            Case "wgs84", "nad27", "nad83", "osgb"                              'Determine datum
                JprContent = JprContent & "dm=" & JprData.dm & EndLine
            Case "nodata"
                JprContent = JprContent & "//no datum (dm) was found." & EndLine
            Case Else
                JprContent = JprContent & "//found datum (dm) " & JprData.dm & " isnt supported." & EndLine
        End Select
        JprContent = JprContent & "st=0" & EndLine & "sn=0" & EndLine           'Delete references in C64
        JprContent = JprContent & "pr=" & JprData.pr & EndLine                  'Determine projection (DORDATRA)
        Select Case JprData.pr                                                  'Parameters for different projections 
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
            ' An unknown projection gets every parameter so they can be edited by hand.
            Case Else
                JprContent = JprContent & "//This projection is not supported by Maps for Memory-Map (DORDATRA), please check en edit 'p-data'" & EndLine &
                    "pp=" & JprData.pp & EndLine &
                    "p1=" & JprData.p1 & EndLine &
                    "p2=" & JprData.p2 & EndLine &
                    "p3=" & JprData.p3 & EndLine &
                    "p4=" & JprData.p4 & EndLine &
                    "p5=" & JprData.p5 & EndLine &
                    "p6=" & JprData.p6 & EndLine
        End Select
        ' sr and sc are only written when ds is known. With ds 0 both lines are left out.
        If JprData.ds > 0 Then                                         'Determine scale (sr/sc) if the projection is cartesian
            Select Case Trigger
                ' BuildItem_Click always passes "ini", and the DPI handlers rebuild through
                ' BuildItem_Click. So a DPI change takes this branch and reads DpiBox just as
                ' "dpi" would. Extraction may have set DpiBox from the TIFF resolution tags;
                ' otherwise it holds the 254 default or the user's value.
                Case "ini"                                                          'When a new file is selected
                    JprData.sr = Val(DpiBox.Text)                                   'SR is determined by the value select in the box by default = 254
                    ' Scale from resolution: sr/2.54 is pixels per paper centimetre, times 100 is
                    ' per paper metre, times ds ground metres per pixel. Example: 254 dpi and ds 5
                    ' give 254/2.54*100*5 = 50000, written as sc=1:50000. Int drops any fraction.
                    JprData.sc = Int(JprData.sr / 2.54 * 100 * JprData.ds)          'SC can now be calculated as SR is known
                    ' Writing the result back keeps ScaleBox equal to sc, so the ScaleBox handlers
                    ' see no change and do not rebuild again.
                    ScaleBox.Text = JprData.sc
                Case "dpi"                                                          'Dpi-box lost focus
                    JprData.sr = Val(DpiBox.Text)                                   'SR is take from the box
                    JprData.sc = Int(JprData.sr / 2.54 * 100 * JprData.ds)          'SC can now be calculated as SR is known
                    ScaleBox.Text = JprData.sc
                Case "scale"                                                        'Scale-box lost focus
                    JprData.sc = Val(ScaleBox.Text)                                 'SC is take from the box
                    ' The inverse: 50000*2.54/(5*100) = 254 dpi. Int truncates, so for a scale
                    ' that matches no whole DPI, the written sr does not reproduce sc exactly.
                    JprData.sr = Int(JprData.sc * 2.54 / (JprData.ds * 100))        'SR can now be calculated as SC is known
                    ' Same for DpiBox: it now equals sr, so the DPI handlers do not fire a
                    ' rebuild.
                    DpiBox.Text = JprData.sr
            End Select
            JprContent = JprContent & "sr=" & JprData.sr & EndLine
            JprContent = JprContent & "sc=1:" & JprData.sc & EndLine
        End If
        ' it is always "tif" at this point, so this advice line is always written.
        If JprData.it <> "png" Then                                         'Reminder to convert TIFF in PNG 
            JprContent = JprContent & "//You are advised to convert the image to PNG and edit this JPR file (it=png)." & EndLine
        End If
        JprContent = JprContent & "it=" & JprData.it & EndLine                  '
        If ImageData.Valid = True And ImageData.Usable = False Then
            JprContent = JprContent & "//The colordepth is incompatible with Memory-Map. Please convert to 8 bit/256 colors of less." & EndLine
        End If
        ' Each rp line is latitude, longitude, pixel x, pixel y. Index 0 is skipped in both loops.
        For i = 1 To 5                                                              'Add the five reference points
            JprContent = JprContent & "rp" & i & "=" & CommaToDot(ReferencePoint(i).lat) & "," & CommaToDot(ReferencePoint(i).lon) & "," & ReferencePoint(i).x & "," & ReferencePoint(i).y & EndLine
        Next
        For i = 1 To VertexPoint.Length - 1                                         'Add the boundary points
            JprContent = JprContent & "vp" & i & "=" & VertexPoint(i).x & "," & VertexPoint(i).y & EndLine
        Next
        Return JprContent
    End Function

    Private Sub ClearData()                 'Function to clear struct data.
        Dim i As Integer                    '

        JprData = ClearJprData()            'Make sure, start with an cleared dataset.
        ResData = ClearResolution()
        For i = 1 To 5
            ReferencePoint(i) = ClearCoordinate()
        Next
        ' The clearing loop runs before the ReDim, so VertexAmount still matches the current
        ' array, which may be larger after a NEATLINE. The ReDim then restores four vertex slots
        ' for RpToVp.
        For i = 1 To VertexAmount
            VertexPoint(i) = ClearCoordinate()
        Next
        ReDim VertexPoint(4)
        VertexAmount = 4

    End Sub

    ''' <summary>
    ''' Parses a WKT polygon such as "NEATLINE=POLYGON ((x1 y1,x2 y2,x3 y3,x4 y4,x1 y1))". The last
    ''' entry repeats the first point to close the ring and carries the "))", so it is dropped: five
    ''' entries give VertexAmount 4.
    ''' </summary>
    Private Sub SplitNeatLine()
        Dim i As Integer
        Dim SplitNewStr() As String = Split(NeatLine, "((")
        Dim SplitNewPoint() As String = Split(SplitNewStr(1), ",")

        ' VertexAmount must equal the new upper bound, because ClearData and the display loops run
        ' up to it.
        VertexAmount = SplitNewPoint.Length - 1
        ReDim VertexPoint(VertexAmount)
        For i = 0 To VertexAmount - 1
            ' Each point must be "east north" with one space and no space after the comma,
            ' otherwise the fields shift and PointStr(0) is empty.
            Dim PointStr() As String = Split(SplitNewPoint(i), " ")
            VertexPoint(i + 1).east = PointStr(0)
            VertexPoint(i + 1).north = PointStr(1)
        Next
    End Sub

    ''' <summary>
    ''' Converts the NEATLINE map coordinates into pixel positions measured from the upper-left
    ''' corner. Each vertex's distance from reference point 1 is divided by ps, so ps must be above
    ''' zero, which the caller checks. Worked example for a north-up map, where the top edge has
    ''' deltaY 0 and so TopEdgeAngle is 0: a vertex 100 east and 50 south of the corner with ps 1 gives
    ''' deltaP 111.8, angle -0.4636, alpha 0.4636, so x 100 and y 50. Negating the angle turns map
    ''' northings, which grow upward, into image rows, which grow downward.
    ''' </summary>
    Private Sub NeatToVertex()

        ' The tilt of the image's top edge, from reference point 1 to 2, in map units.
        Dim deltaX As Double = Val(ReferencePoint(2).east) - Val(ReferencePoint(1).east)        'Calculate side length x-direction
        Dim deltaY As Double = Val(ReferencePoint(2).north) - Val(ReferencePoint(1).north)      'Calculate side length y-direction
        Dim deltaP As Double = (deltaX ^ 2 + deltaY ^ 2) ^ 0.5                                  'Calculate siede length image corner point P0-P1
        Dim SinA As Double = deltaY / deltaP                                                    'Determine Sin based on deltaP and deltaY
        Dim AsinA As Double = Math.Asin(SinA)                                                   'Angle P0-P1
        Dim TopEdgeAngle As Double = AsinA                                                             'Angle P0-P1, added back
        Dim PixelDistance As Double = JprData.ps                                                'PixelDistance (ps) should be defined 
        Dim i As Integer
        For i = 1 To VertexPoint.Length - 1
            deltaX = Val(VertexPoint(i).east) - Val(ReferencePoint(1).east)
            deltaY = Val(VertexPoint(i).north) - Val(ReferencePoint(1).north)
            deltaP = (deltaX ^ 2 + deltaY ^ 2) ^ 0.5
            SinA = deltaY / deltaP
            Dim CosA As Double = deltaX / deltaP
            ' Asin alone only gives -90 to 90 degrees. When the vertex lies west of the corner
            ' (CosA negative), the angle is mirrored to PI minus Asin so the full circle is
            ' covered.
            If CosA >= 0 Then
                AsinA = Math.Asin(SinA)
            Else
                AsinA = Math.PI - Math.Asin(SinA)
            End If
            Dim alpha As Double = (-AsinA) + TopEdgeAngle
            Dim dPixel As Double = deltaP / PixelDistance
            VertexPoint(i).x = Math.Round(dPixel * Math.Cos(alpha), 0)
            VertexPoint(i).y = Math.Round(dPixel * Math.Sin(alpha), 0)
        Next
    End Sub




    ''' <summary>
    ''' Handles both leaving the box and picking a list item. The JprDataBox check skips changes
    ''' before the first build. The sr comparison skips a rebuild when nothing changed, including
    ''' when BuildJprContent itself wrote DpiBox.
    ''' </summary>
    Private Sub DpiBox_LostFocus(sender As Object, e As EventArgs) Handles DpiBox.LostFocus, DpiBox.SelectedValueChanged       'Lost focus
        If JprDataBox.Text <> "" Then                                   'Check or data is available
            If JprData.sr <> Val(DpiBox.Text) Then                      'Only changes when the new value differs
                Call BuildItem_Click(sender, e)                         'Build new jpr-data
                SaveItem.Select()
            End If
        End If
    End Sub

    Private Sub DpiBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DpiBox.KeyPress     'Enter is pressed
        If JprDataBox.Text <> "" And e.KeyChar = vbCr Then                                      'Check or data is available            
            If JprData.sr <> Val(DpiBox.Text) Then                                                  'Only changes when the new value differs
                JprData.sr = Val(DpiBox.Text)                                                       'Set the value
                Call BuildItem_Click(sender, e)                                                     'Build new jpr-data
                SaveItem.Select()
            End If
        End If
    End Sub

    Private Sub ScaleBox_LostFocus(sender As Object, e As EventArgs) Handles ScaleBox.LostFocus, ScaleBox.SelectedValueChanged      'Lost focus
        If JprDataBox.Text <> "" Then                                               'Check or data is available
            If JprData.sc <> Val(ScaleBox.Text) Then                                'Only changes when the new value differs
                ' The "scale" build derives sr from the entered scale and writes it into DpiBox.
                JprDataBox.Text = BuildJprContent("scale")                          'Build new jpr-data
                SaveItem.Select()
            End If
        End If
    End Sub

    Private Sub ScaleBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ScaleBox.KeyPress       'Enter is pressed
        If JprDataBox.Text <> "" And e.KeyChar = vbCr Then                                              'Check or data is available 
            If JprData.sc <> Val(ScaleBox.Text) Then                                                        'Only changes when the new value differs
                JprDataBox.Text = BuildJprContent("scale")                                                  'Build new jpr-data
                SaveItem.Select()
            End If
        End If
    End Sub

    Private Sub SaveItem_Click(sender As Object, e As EventArgs) Handles SaveItem.Click        'Save the jpr-file
        ' The default answer is No, so an existing file is kept unless overwriting is confirmed.
        ' WriteAllText with append False replaces the whole file.
        If My.Computer.FileSystem.FileExists(JprFile.LongName) Then     'Check if the file exists.
            Dim Value As Integer
            Value = MsgBox("JPR-file allready exits. Overwrite?", vbQuestion + vbYesNo + vbDefaultButton2, "Warning")
            If Value = vbYes Then
                My.Computer.FileSystem.WriteAllText(JprFile.LongName, JprDataBox.Text, False)
            End If
        Else
            My.Computer.FileSystem.WriteAllText(JprFile.LongName, JprDataBox.Text, False)
        End If
    End Sub

    ''' <summary>
    ''' Copies whole coordinates, so the vertex points take the corner pixel positions. It is only
    ''' reached after ClearData and without SplitNeatLine, so VertexAmount is 4 and stays within the
    ''' five reference points.
    ''' </summary>
    Private Sub RpToVp()                        'Set the reference points as boundary points
        For i As Integer = 1 To VertexAmount
            VertexPoint(i) = ReferencePoint(i)
            ExtractDataBox.Text = ExtractDataBox.Text &
                    "vp" & i & " (Vertex point " & i & ") = " &
                    CommaToDot(VertexPoint(i).x) & ", " & CommaToDot(VertexPoint(i).y) & EndLine
        Next
    End Sub

    Private Sub PrintDataItem_Click(sender As Object, e As EventArgs) Handles PrintDataItem.Click           'Print from   
        Call StartMenu.PrintContent(GeoDataBox.Text, GeoDataBox.Font, LandscapeItem.Checked)
    End Sub

    Private Sub PrintDataNoClrItem_Click(sender As Object, e As EventArgs) Handles PrintDataNoClrItem.Click         'Print from TIFF-file until the color data starts
        Dim TiffFileLines() As String = Split(GeoDataBox.Text, EndLine)                                             '
        Dim i As Integer                                                                                            '
        Dim PrintNoClr As String

        PrintNoClr = ""                                                                                             'Format for the printfunction
        For i = 0 To TiffFileLines.Count - 1                                                                        'Extract text from the TIFF-file until the color data starts (Band)
            ' Copying stops at the first line that starts with "band " in any case. Every later
            ' line is left out, even lines that are not band data.
            If LCase(Strings.Left(TiffFileLines(i), 5)) <> "band " Then                                             'Lcase = use lowercase
                PrintNoClr = PrintNoClr & TiffFileLines(i) & EndLine
            Else
                Exit For
            End If
        Next
        Call StartMenu.PrintContent(PrintNoClr, GeoDataBox.Font, LandscapeItem.Checked)                             'Print the text

    End Sub

    Private Sub ExtractedDataItem_Click(sender As Object, e As EventArgs) Handles ExtractedDataItem.Click       'Print the 'Extracted data' in the 'extractbox'
        Call StartMenu.PrintContent(ExtractDataBox.Text, GeoDataBox.Font, LandscapeItem.Checked)                    '
    End Sub

    Private Sub JprDataItem_Click(sender As Object, e As EventArgs) Handles JprDataItem.Click               'Print the 'Jpr data' in the 'Jprbox'           
        Call StartMenu.PrintContent(JprDataBox.Text, GeoDataBox.Font, LandscapeItem.Checked)
    End Sub

    ''' <summary>
    ''' Runs when the Print menu opens, so the sub-items follow the boxes' current text.
    ''' </summary>
    Private Sub PrintItem_Click(sender As Object, e As EventArgs) Handles PrintItem.Click
        If Trim(ExtractDataBox.Text) = "" Then      'Enable 'Extracted data' in the Print Menu when available
            ExtractedDataItem.Enabled = False
        Else
            ExtractedDataItem.Enabled = True
        End If

        If Trim(JprDataBox.Text) = "" Then           'Enable 'Jpr data' in the Print Menu when available
            JprDataItem.Enabled = False
        Else
            JprDataItem.Enabled = True
        End If
    End Sub

End Class
