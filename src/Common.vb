''' <summary>
''' Shared state and helpers for a map-image tool: splitting file names, normalising datum and
''' projection names, turning degree strings into decimals, checking georeferenced corner
''' coordinates for a consistent pixel size, wrapping text into printable pages, inspecting image
''' files, and querying GDAL through a batch file. BuildPages calls ConvertToMaxLineSize and then
''' fills the module-level PageToPrint, NumberOfPages, NumberOfLines and pointer fields for a
''' printing routine to read. CreateImageData leaves its loaded image in TempImage. UsedGdal and
''' WktText both need BatFile to be set first, and they share one temp file.
''' </summary>
Public Module Common

    ''' <summary>
    ''' Holds a single double-quote character, because the four-quote literal escapes one quote. It
    ''' wraps paths in the shell commands below so that spaces inside paths survive.
    ''' </summary>
    Public ReadOnly C34 As String = """"
    Public ReadOnly Version As String = "1.0.0"
    Public ReadOnly VersionName As String = " (Pontresina)"
    Public ReadOnly AppName As String = "Maps for Memory-Map " & Version
    Public ReadOnly EndLine As String = vbCrLf
    Public TempImage As Image
    Public SelectFile As New OpenFileDialog
    Public SelectPrinter As New PrintDialog
    ''' <summary>
    ''' Its LongName is the program run by UsedGdal and WktText, and gdalinfo.exe and its arguments
    ''' are passed to it.
    ''' </summary>
    Public BatFile As FileNameStructure
    Public ImageWidth As Long
    Public ImageHeight As Long
    Public ImageDiagonal As Double
    Public StringToPrint As String
    ''' <summary>
    ''' BuildPages sets NumberOfPages to the highest index of PageToPrint, not to a count, so pages
    ''' run from 0 to NumberOfPages inclusive.
    ''' </summary>
    Public NumberOfPages As Integer
    ''' <summary>
    ''' BuildPages uses PagePointer and LinePointer as its own loop counters, so after it returns
    ''' they hold whatever values its last iteration left.
    ''' </summary>
    Public PagePointer As Integer
    Public NumberOfLines As Integer
    Public LinePointer As Integer
    ''' <summary>
    ''' Starts with two empty slots, and BuildPages resizes it with ReDim on every call.
    ''' </summary>
    Public PageToPrint(1) As String
    Public LineInString(1) As String

    Public Structure FileNameStructure
        Public LongName As String
        Public Name As String
        Public ShortName As String
        Public Path As String
        Public Ext As String
    End Structure

    ''' <summary>
    ''' ClearJprData returns an instance with every String field empty and every Double field zero.
    ''' </summary>
    Public Structure JprStructure
        Public nm As String
        Public sc As Double
        Public sr As Double
        Public it As String
        Public dm As String
        Public st As String
        Public sn As String
        Public pr As String
        Public zn As String
        Public pp As String
        Public p1 As String
        Public p2 As String
        Public p3 As String
        Public p4 As String
        Public p5 As String
        Public p6 As String
        Public gs As String
        Public gu As String
        Public cu As String
        Public ds As Double
        Public ps As Double
        Public cd As String
    End Structure

    Public Structure BlockStructure
        Dim FirstLine As Integer
        Dim LastLine As Integer
    End Structure

    Public Structure ResStructure
        Dim ResolutionX As Single
        Dim ResolutionY As Single
        Dim ResolutionUnit As Integer
        Dim PixelSizeX As Double
        Dim PixelSizeY As Double
    End Structure

    ''' <summary>
    ''' All values are kept as text, and PixelSize reads them through Val, so blank or non-numeric
    ''' text counts as 0.
    ''' </summary>
    Public Structure Coordinate
        Dim x As String
        Dim y As String
        Dim lat As String
        Dim lon As String
        Dim east As String
        Dim north As String
        Dim Valid As Integer
    End Structure

    ''' <summary>
    ''' CreateImageData sets the three flags as steps: Exists means the file was found, Valid means
    ''' it also loaded as an image, and Usable means it is also a 1, 4 or 8 bpp indexed image.
    ''' </summary>
    Public Structure ImageDataStructure
        Public Exists As Boolean
        Public Valid As Boolean
        Public Usable As Boolean
        Public PixelSizeX As Double
        Public PixelSizeY As Double
        Public ResolutionX As Single
        Public ResolutionY As Single
        Public ColorDepth As String
    End Structure

    ''' <summary>
    ''' Splits at the last backslash or slash and then at the last dot of the name. For example,
    ''' C:\maps\a.b.tif gives Path C:\maps\ (with trailing backslash), Name a.b.tif, ShortName a.b
    ''' and Ext tif; /maps/a.b.tif gives Path /maps/ and the same Name, ShortName and Ext.
    ''' </summary>
    Public Function SplitFileName(FileNameString As String) As FileNameStructure
        Dim StringPointer As Integer
        Dim FileName As FileNameStructure
        FileName.LongName = ""
        FileName.Name = ""
        FileName.ShortName = ""
        FileName.Path = ""
        FileName.Ext = ""

        FileName.LongName = FileNameString

        ' An input with no slash or backslash leaves Path empty and treats the whole string as
        ' Name.
        If InStr(FileNameString, "\") > 0 Or InStr(FileNameString, "/") > 0 Then

            ' The InStr test above guarantees a separator, so the loop exits on it before reaching
            ' position 0, which Mid would reject.
            For StringPointer = Len(FileNameString) To 0 Step -1
                If Mid(FileNameString, StringPointer, 1) = "\" Or Mid(FileNameString, StringPointer, 1) = "/" Then
                    FileName.Path = Mid(FileNameString, 1, StringPointer)
                    FileName.Name = Mid(FileNameString, StringPointer + 1, Len(FileNameString) - StringPointer)
                    Exit For
                End If
            Next StringPointer
        Else
            FileName.Name = FileNameString
        End If

        ' A name with no dot gives an empty Ext. A leading dot such as ".tif" gives an empty
        ' ShortName, and a trailing dot such as "a." gives ShortName "a" with an empty Ext.
        If InStr(FileName.Name, ".") > 0 Then

            For StringPointer = Len(FileName.Name) To 0 Step -1
                If Mid(FileName.Name, StringPointer, 1) = "." Then
                    FileName.ShortName = Mid(FileName.Name, 1, StringPointer - 1)
                    FileName.Ext = Mid(FileName.Name, StringPointer + 1, Len(FileName.Name) - StringPointer)
                    Exit For
                End If
            Next StringPointer
        Else
            FileName.ShortName = FileName.Name
        End If

        SplitFileName = FileName

    End Function

    ''' <summary>
    ''' Trims and lower-cases the input, then maps known aliases to one of four keys; ETRS89, the
    ''' ITRF names and GDA94 all map to "wgs84". An unknown name comes back trimmed and lower-cased.
    ''' No return type is declared, so the result is an Object holding a String.
    ''' </summary>
    Public Function TranslateDatum(ByVal Datum As String)

        Datum = Trim(LCase(Datum))

        Select Case Datum
            Case "north american 1927 (canada mean)", "north american 1927", "north american datum 1927", "nad27", "nad 27", "north american 1927 (continental us)", "nad27 canada", "nad27 conus"
                TranslateDatum = "nad27"
            Case "north american 1983", "north american datum 1983", "nad83", "nad 83"
                TranslateDatum = "nad83"
            Case "wgs84", "wgs 84", "world geodetic system 1984", "etrs89", "etrs 89", "european terrestrial reference system 1989", "itrf92", "itrf 92", "itrf2008", "itrf 2008", "gda94", "gda 94", "geocentric datum of australia 1994"
                TranslateDatum = "wgs84"
            Case "osgb", "osgb 1936", "osgb1936", "osgb36", "osgb 36"
                TranslateDatum = "osgb"
            Case Else
                TranslateDatum = Datum
        End Select

    End Function

    ''' <summary>
    ''' Only lower-cases, without trimming, so " utm" with a leading space falls through to Case
    ''' Else unchanged. Transverse Mercator turns into "utm" whenever a zone is given: ("Transverse
    ''' Mercator", "32") gives "utm", while ("tmerc", "") gives "transverse mercator".
    ''' </summary>
    Public Function TranslateProjection(ByVal Projection As String, ByVal Zone As String)

        Projection = LCase(Projection)

        Select Case Projection
            Case "merc", "mercator", "popular visualisation pseudo mercator"
                TranslateProjection = "mercator"
            Case "tmerc", "transverse mercator"
                If Zone <> "" Then TranslateProjection = "utm" Else TranslateProjection = "transverse mercator"
            Case "lambert conformal conic", "lambert", "lambert cc", "lambert conic conformal (2sp)"
                TranslateProjection = "lambert conformal conic"
            Case "(utm) universal transverse mercator", "utm", "universal transverse mercator"
                TranslateProjection = "utm"
            Case Else
                TranslateProjection = Projection
        End Select

    End Function

    ''' <summary>
    ''' Returns an empty FileNameStructure as an Object, for resetting a variable before it is
    ''' reused.
    ''' </summary>
    Public Function ClearFileName()

        Dim FN As FileNameStructure
        FN.LongName = ""
        FN.Name = ""
        FN.ShortName = ""
        FN.Path = ""
        FN.Ext = ""
        ClearFileName = FN

    End Function

    ''' <summary>
    ''' Returns a ResStructure with every field zero.
    ''' </summary>
    Public Function ClearResolution()

        Dim Res As ResStructure
        Res.ResolutionX = 0
        Res.ResolutionY = 0
        Res.ResolutionUnit = 0
        Res.PixelSizeX = 0
        Res.PixelSizeY = 0

        ClearResolution = Res

    End Function

    ''' <summary>
    ''' Returns a Coordinate with every text field empty and Valid set to 0.
    ''' </summary>
    Public Function ClearCoordinate()

        Dim Coor As Coordinate

        Coor.x = ""
        Coor.y = ""
        Coor.lat = ""
        Coor.lon = ""
        Coor.east = ""
        Coor.north = ""
        Coor.Valid = 0
        ClearCoordinate = Coor

    End Function

    Public Function ClearJprData()
        Dim JprData As New JprStructure
        JprData.nm = ""
        JprData.it = ""
        JprData.sc = 0
        JprData.sr = 0
        JprData.ds = 0
        JprData.ps = 0
        JprData.dm = ""
        JprData.st = ""
        JprData.sn = ""
        JprData.pr = ""
        JprData.zn = ""
        JprData.pp = ""
        JprData.p1 = ""
        JprData.p2 = ""
        JprData.p3 = ""
        JprData.p4 = ""
        JprData.p5 = ""
        JprData.p6 = ""
        JprData.gs = ""
        JprData.gu = ""
        JprData.cu = ""
        JprData.cd = ""
        ClearJprData = JprData
    End Function

    ''' <summary>
    ''' Copies the text one character at a time, putting a dot in place of each comma, so "12,5"
    ''' becomes "12.5". Empty input returns "".
    ''' </summary>
    Public Function CommaToDot(CommaString As String) As String

        Dim Pointer As Integer
        CommaToDot = ""

        For Pointer = 1 To Len(CommaString)
            If Mid(CommaString, Pointer, 1) <> "," Then CommaToDot = CommaToDot & Mid(CommaString, Pointer, 1) Else CommaToDot = CommaToDot & "."
        Next Pointer

    End Function

    ''' <summary>
    ''' Expects degrees ended by "d", minutes by a single quote and seconds by a double quote,
    ''' followed by exactly one hemisphere letter. For example, 47d30'36"N gives 47 + 30/60 +
    ''' 36/3600 = 47.510000. "S" or "W" makes the result negative. Any other remainder, including "
    ''' N" with a leading space, leaves NorthEast at 0, so the result is 0.000000. Every marker must
    ''' be present, because if InStr returns 0, Mid is given a length of -1.
    ''' </summary>
    Public Function CvtLatLonStr(ByVal LatLonStr As String) As String

        Dim PointerPosition As Integer
        Dim TempString As String
        Dim TempValue As String
        Dim Degree As Double
        Dim Minutes As Double
        Dim Seconds As Double
        Dim NorthEast As Double

        TempString = LatLonStr

        PointerPosition = InStr(TempString, "d")
        TempValue = Trim(Mid(TempString, 1, PointerPosition - 1))
        Degree = Val(TempValue)

        TempString = Mid(TempString, PointerPosition + 1, Len(TempString) - PointerPosition)

        PointerPosition = InStr(TempString, "'")
        TempValue = Trim(Mid(TempString, 1, PointerPosition - 1))
        Minutes = Val(TempValue)

        TempString = Mid(TempString, PointerPosition + 1, Len(TempString) - PointerPosition)

        PointerPosition = InStr(TempString, """")
        TempValue = Trim(Mid(TempString, 1, PointerPosition - 1))
        Seconds = Val(TempValue)

        TempValue = Mid(TempString, PointerPosition + 1, Len(TempString) - PointerPosition)

        If TempValue <> "W" AndAlso TempValue <> "S" Then
            If TempValue = "N" OrElse TempValue = "E" Then NorthEast = 1
        Else
            NorthEast = -1
        End If

        CvtLatLonStr = Format((Degree + Minutes / 60 + Seconds / 3600) * NorthEast, "0.000000")

    End Function

    ''' <summary>
    ''' Treats BottomRight.x and .y as the pixel width and height, with the top-left pixel at 0,0.
    ''' It divides each ground edge length and the top-left to bottom-right diagonal by the matching
    ''' pixel length, then averages the four edge factors. It returns 0 if any of the five factors,
    ''' the diagonal included, differs from that average by more than 0.5%. Example: x=1000, y=500,
    ''' edges 2000 and 1000 give factors of 2, and the diagonal 2236.07/1118.03 also gives 2, so the
    ''' result is 2. If the top edge is 2020 instead, the average is 2.005, the top edge is off by
    ''' 0.75%, and the result is 0.
    ''' </summary>
    Public Function PixelSize(ByVal TopLeft As Coordinate, ByVal TopRight As Coordinate, ByVal BottomRight As Coordinate, ByVal BottomLeft As Coordinate) As Double

        Dim Side(4) As Double
        Dim Factor(4) As Double
        Dim Average As Double
        Dim BottomRightX As Double
        Dim BottomRightY As Double
        Dim Diagonal As Double

        BottomRightX = Val(BottomRight.x)
        BottomRightY = Val(BottomRight.y)

        ' This is the pixel-space diagonal, which is compared with the ground diagonal Side(0) to
        ' catch corners that are not square.
        Diagonal = (BottomRightX ^ 2 + BottomRightY ^ 2) ^ 0.5

        Side(1) = ((Val(TopLeft.east) - Val(TopRight.east)) ^ 2 + (Val(TopLeft.north) - Val(TopRight.north)) ^ 2) ^ 0.5
        Side(2) = ((Val(TopRight.east) - Val(BottomRight.east)) ^ 2 + (Val(TopRight.north) - Val(BottomRight.north)) ^ 2) ^ 0.5
        Side(3) = ((Val(BottomRight.east) - Val(BottomLeft.east)) ^ 2 + (Val(BottomRight.north) - Val(BottomLeft.north)) ^ 2) ^ 0.5
        Side(4) = ((Val(BottomLeft.east) - Val(TopLeft.east)) ^ 2 + (Val(BottomLeft.north) - Val(TopLeft.north)) ^ 2) ^ 0.5
        Side(0) = ((Val(TopLeft.east) - Val(BottomRight.east)) ^ 2 + (Val(TopLeft.north) - Val(BottomRight.north)) ^ 2) ^ 0.5

        Factor(1) = (Side(1) / BottomRightX)
        Factor(2) = (Side(2) / BottomRightY)
        Factor(3) = (Side(3) / BottomRightX)
        Factor(4) = (Side(4) / BottomRightY)
        Factor(0) = (Side(0) / Diagonal)

        Average = (Factor(1) + Factor(2) + Factor(3) + Factor(4)) / 4

        If Math.Abs((Factor(1) - Average) / Average) > 0.005 Or Math.Abs((Factor(2) - Average) / Average) > 0.005 Or Math.Abs((Factor(3) - Average) / Average) > 0.005 Or Math.Abs((Factor(4) - Average) / Average) > 0.005 Or Math.Abs((Factor(0) - Average) / Average) > 0.005 Then Average = 0

        PixelSize = Average

    End Function

    ''' <summary>
    ''' Splits the text on CRLF and breaks each line longer than the maximum at the last space or
    ''' comma within its first MaxNumberOfCharacters characters. The space or comma stays at the end
    ''' of the piece. If neither appears, the line is cut hard at the limit. Every piece, including
    ''' empty source lines, is followed by EndLine. Example with a maximum of 10: "alpha beta gamma"
    ''' becomes "alpha " and "beta gamma".
    ''' </summary>
    Public Function ConvertToMaxLineSize(ByVal SourceString As String, ByVal MaxNumberOfCharacters As Integer) As String

        Dim ProcessString As String
        Dim OutString As String = ""
        Dim WorkString As String = ""
        Dim Pointer As Integer

        Dim CollectionOfLines() As String = Split(SourceString, EndLine)
        Dim NumberOfLines As Integer = CollectionOfLines.Count - 1
        Dim LineCounter As Integer = -1

        ' The loop keeps going until the last source line has been read and the remainder of the
        ' current line is used up.
        While (LineCounter <> NumberOfLines Or WorkString <> "")

            If WorkString = "" Then
                LineCounter = LineCounter + 1
                WorkString = CollectionOfLines(LineCounter)
            End If

            If Len(WorkString) > MaxNumberOfCharacters Then

                ProcessString = Left(WorkString, MaxNumberOfCharacters)

                If InStr(ProcessString, " ") > 0 Or InStr(ProcessString, ",") > 0 Then

                    For Pointer = Len(ProcessString) To 0 Step -1

                        If Mid(ProcessString, Pointer, 1) = " " Or Mid(ProcessString, Pointer, 1) = "," Then Exit For

                    Next Pointer

                    ProcessString = Left(ProcessString, Pointer)

                Else

                    ProcessString = Left(WorkString, MaxNumberOfCharacters)

                End If

                ' Whatever is left after the cut is processed on the next pass before another
                ' source line is read.
                WorkString = Right(WorkString, Len(WorkString) - Len(ProcessString))

            Else

                ProcessString = WorkString
                WorkString = ""

            End If

            OutString = OutString & ProcessString & EndLine

        End While

        Return OutString

    End Function

    Public Sub BuildPages(ByVal SourceString As String, ByVal MaxCharsPerLine As Integer, ByVal MaxLinesPerPage As Integer)

        SourceString = ConvertToMaxLineSize(SourceString, MaxCharsPerLine)

        Dim CollectionOfLines() As String = Split(SourceString, EndLine)
        NumberOfLines = CollectionOfLines.Count - 1

        NumberOfPages = NumberOfLines \ MaxLinesPerPage
        ReDim PageToPrint(NumberOfPages)

        For LinePointer = 0 To NumberOfLines

            PagePointer = LinePointer \ MaxLinesPerPage

            ' The first line of each page replaces the slot's contents instead of appending to
            ' them.
            If LinePointer Mod MaxLinesPerPage = 0 Then
                PageToPrint(PagePointer) = CollectionOfLines(LinePointer) & EndLine
            Else
                PageToPrint(PagePointer) = PageToPrint(PagePointer) & CollectionOfLines(LinePointer) & EndLine
            End If

        Next LinePointer

    End Sub

    ''' <summary>
    ''' A missing file returns all flags False without trying to open it. Otherwise it loads the
    ''' image and copies its width and height in pixels, its resolution and the PixelFormat name.
    ''' PixelFormat names that are not 1, 4 or 8 bpp indexed leave Usable False.
    ''' </summary>
    Public Function CreateImageData(ImageFileName As String) As ImageDataStructure

        Dim ImageDataTemp As ImageDataStructure

        If My.Computer.FileSystem.FileExists(ImageFileName) = False Then
            ImageDataTemp.Exists = False
            ImageDataTemp.Valid = False
            ImageDataTemp.Usable = False
            ImageDataTemp.PixelSizeX = 0
            ImageDataTemp.PixelSizeY = 0
            ImageDataTemp.ResolutionX = 0
            ImageDataTemp.ResolutionY = 0
            ImageDataTemp.ColorDepth = ""
            Return ImageDataTemp
        End If

        ' From here on, any error, whether from loading or from reading a property, jumps to
        ' NotValid. That path reports the file as existing but not valid.
        On Error GoTo NotValid

        ' The image is kept in the module-level TempImage after the function returns.
        TempImage = Image.FromFile(ImageFileName)

        ImageDataTemp.Exists = True
        ImageDataTemp.Valid = True
        ImageDataTemp.PixelSizeX = TempImage.Width
        ImageDataTemp.PixelSizeY = TempImage.Height
        ImageDataTemp.ResolutionX = TempImage.HorizontalResolution
        ImageDataTemp.ResolutionY = TempImage.VerticalResolution
        ImageDataTemp.ColorDepth = TempImage.PixelFormat.ToString

        Select Case ImageDataTemp.ColorDepth
            Case "Format8bppIndexed", "Format4bppIndexed", "Format1bppIndexed"
                ImageDataTemp.Usable = True
            Case Else
                ImageDataTemp.Usable = False
        End Select

        Return ImageDataTemp

NotValid:

        ImageDataTemp.Exists = True
        ImageDataTemp.Valid = False
        ImageDataTemp.Usable = False
        ImageDataTemp.PixelSizeX = 0
        ImageDataTemp.PixelSizeY = 0
        ImageDataTemp.ResolutionX = 0
        ImageDataTemp.ResolutionY = 0
        ImageDataTemp.ColorDepth = ""
        Return ImageDataTemp

    End Function
    ''' <summary>
    ''' Both GDAL queries write to the same temp file dordatra.tmp, so they must not run at the same
    ''' time. BatFile must be set before either is called.
    ''' </summary>
    Public Function UsedGdal() As String

        Dim TempFileName As String = My.Computer.FileSystem.SpecialDirectories.Temp & "\dordatra.tmp"
        ' Builds a command of the form "<batch>" gdalinfo.exe --version > "<temp>", so the version
        ' text is written to the temp file.
        Dim ShellCommand As String = C34 & BatFile.LongName & C34 & " gdalinfo.exe --version > " & C34 & TempFileName & C34

        ' Passing True makes Shell wait for the command to finish, so the temp file is complete
        ' before it is read.
        Shell(ShellCommand, AppWinStyle.Hide, True)
        UsedGdal = My.Computer.FileSystem.ReadAllText(TempFileName)
        ' Drops the last two characters, which assumes the output ends with a CRLF line break.
        UsedGdal = Left(UsedGdal, Len(UsedGdal) - 2)
        My.Computer.FileSystem.DeleteFile(TempFileName)

    End Function


    Public Function WktText(ImageFile As String) As String

        Dim TempFileName As String = My.Computer.FileSystem.SpecialDirectories.Temp & "\dordatra.tmp"
        ' Same pattern as UsedGdal, but this asks gdalinfo for the image's details with the
        ' coordinate system in WKT2 form and quotes the image path.
        Dim ShellCommand As String = C34 & BatFile.LongName & C34 & " gdalinfo.exe -wkt_format WKT2 " & C34 & ImageFile & C34 & " > " & C34 & TempFileName & C34

        Shell(ShellCommand, AppWinStyle.Hide, True)
        ' The whole output is returned unchanged, including its trailing line break, and the temp
        ' file is deleted afterwards.
        WktText = My.Computer.FileSystem.ReadAllText(TempFileName)
        My.Computer.FileSystem.DeleteFile(TempFileName)

    End Function


End Module
