' Lets the user pick a MAP file, checks that it has the expected 56 lines, and turns its reference
' points into the text of a JPR file saved beside it. Selecting a file fills the shared line
' array. Building parses those lines into the reference points and JprData, then formats the
' output text. The DPI and scale boxes rebuild the text when either value changes. Saving writes
' whatever the JPR box currently holds, so a build must come before a save. Shared state lives in
' the form fields, and the buttons are enabled in that same order.
Imports System.ComponentModel
Public Class MobacBuild
    ' Module-wide constants, variables, and other code
    Public MapFile As FileNameStructure
    Public JprFile As FileNameStructure
    Public GeoData As String
    Public GeoDataLen As Integer
    ''' <summary>
    ''' One-based copy of the file's lines; slot 0 stays unused and the array is resized on every
    ''' file selection.
    ''' </summary>
    Public GeoDataLine(60) As String
    Public GeoDataLineCount As Integer
    ''' <summary>
    ''' Fields 1 to 4 of the line most recently passed to SplitLine; slot 0 is cleared but never
    ''' filled.
    ''' </summary>
    Public GeoDataLineField(4) As String
    Public JprData As JprStructure
    ''' <summary>
    ''' Only slots 1 to 4 are written into the output; each holds lat/lon and pixel x/y as read from
    ''' the file.
    ''' </summary>
    Public ReferencePoint(4) As Coordinate


    ''' <summary>
    ''' Sets up hints and the preset values, disables everything that needs a loaded file, and opens
    ''' the file dialog at once.
    ''' </summary>
    Private Sub MobacBuild_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Show toolTip when pointer is in GeoDataBox area
        Dim Tip As New ToolTip
        Tip.AutoPopDelay = 5000
        Tip.InitialDelay = 1000
        Tip.ReshowDelay = 500
        Tip.ShowAlways = True
        Tip.SetToolTip(TopStrip, "The workflow: 1. Select a file, 2. build the JPR-file and 3. Save the JPR-file.")
        Tip.SetToolTip(GeoDataBox, "Content of Mobac MAP-file.")
        Tip.SetToolTip(JprDataBox, "Content for JPR-file.")
        FileValue.Text = ""
        GeoDataBox.Text = ""
        JprDataBox.Text = ""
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
        ' Show StartMenu as parent during this process
        StartMenu.Enabled = False
        Me.Text = AppName & " - Build JPR-file from Mobac MAP-file"
        BuildItem.Enabled = False
        SaveItem.Enabled = False
        SelectGroup.Enabled = False
        JprGroup.Enabled = False
        PrintItem.Enabled = False
        SelectItem_Click(sender, e)
    End Sub

    Private Sub CloseItem_Click(sender As Object, e As EventArgs) Handles CloseItem.Click
        Close()
    End Sub

    Private Sub MobacBuild_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        StartMenu.Enabled = True
    End Sub

    ''' <summary>
    ''' Resets every earlier result before the dialog, so a cancelled pick leaves nothing that could
    ''' be built or saved.
    ''' </summary>
    Private Sub SelectItem_Click(sender As Object, e As EventArgs) Handles SelectItem.Click
        ' Open file from disk with geodata which has to be interpreted
        Dim MapFileObject As New OpenFileDialog()
        FileValue.Text = ""
        GeoDataBox.Text = ""
        JprDataBox.Text = ""
        JprGroup.Enabled = False
        BuildItem.Enabled = False
        SaveItem.Enabled = False
        GeoData = ""
        JprData = Nothing
        Dim GeoDataLines() As String
        With MapFileObject
            .Filter = "Mobac MAP-file(*.map)|*.map"
            .Multiselect = False
        End With

        If MapFileObject.ShowDialog() <> DialogResult.OK Then
            FileValue.Text = ""
            MsgBox("No file was selected!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, AppName & " - Warning")
            BuildItem.Enabled = False
            SaveItem.Enabled = False
            FileValue.Text = ""
            PrintItem.Enabled = False
            Exit Sub
        End If

        ' File with geodata selected and available
        MapFile = SplitFileName(MapFileObject.FileName)
        FileValue.Text = MapFile.LongName
        GeoData = My.Computer.FileSystem.ReadAllText(MapFileObject.FileName)
        GeoDataLen = Len(GeoData)
        GeoDataBox.Text = GeoData
        ' The output goes to the same folder as the MAP file, with the same base name and a .jpr
        ' extension.
        JprFile = SplitFileName(MapFile.Path & MapFile.ShortName & ".jpr")
        ClearJprData()
        ' Count number of lines in the file with geodata imported
        GeoDataLines = Split(GeoData, EndLine)
        ' Splitting yields one more element than separators, so the count is one less than the
        ' number of pieces; the loop below shifts the pieces up by one, so line n sits at index n.
        GeoDataLineCount = GeoDataLines.Length - 1
        ReDim GeoDataLine(GeoDataLineCount)
        For i = 0 To GeoDataLineCount - 1
            GeoDataLine(i + 1) = GeoDataLines(i)
        Next
        ' Check if file was created with Mobac
        If GeoDataLineCount = 56 Then
            BuildItem.Enabled = True
            BuildItem.Select()
        Else
            MsgBox("This MAP-file wasn't created with Mobac.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, AppName & " - Warning")
            SelectItem.Select()
        End If
        SelectGroup.Enabled = True
        GeoDataBox.Select()
        GeoDataBox.DeselectAll()
        BuildItem.Enabled = (GeoDataLineCount = 56)
        BuildItem.Select()
        PrintItem.Enabled = True
    End Sub

    ''' <summary>
    ''' Uses the "ini" trigger, so the scale is derived from the DPI box on the first build.
    ''' </summary>
    Private Sub BuildItem_Click(sender As Object, e As EventArgs) Handles BuildItem.Click
        ' Build content of JPR-file
        JprDataBox.Text = BuildJprContent("ini")
        SaveItem.Select()
        JprGroup.Enabled = True
        JprDataBox.Select()
        JprDataBox.DeselectAll()
        SaveItem.Enabled = True
        SaveItem.Select()
    End Sub

    ''' <summary>
    ''' Trigger chooses which box drives the other: "ini" and "dpi" compute the scale from the DPI,
    ''' and "scale" computes the DPI from the scale. The function returns the full text and also
    ''' updates JprData and ReferencePoint as a side effect.
    ''' </summary>
    Private Function BuildJprContent(Trigger As String)
        Dim JprDataContent As String
        Dim GeoDataFirstLine As Integer = 41
        Dim GeoDataLastLine As Integer = GeoDataLineCount
        ' Process referencepoints and size of picture
        For i = GeoDataFirstLine To GeoDataLastLine
            SplitLine(GeoDataLine(i))
            Select Case LCase(GeoDataLineField(1))
                Case "mmpll"
                    ReferencePoint(Val(GeoDataLineField(2))).lon = Trim(GeoDataLineField(3))
                    ReferencePoint(Val(GeoDataLineField(2))).lat = Trim(GeoDataLineField(4))
                Case "mmpxy"
                    ReferencePoint(Val(GeoDataLineField(2))).x = Trim(GeoDataLineField(3))
                    ReferencePoint(Val(GeoDataLineField(2))).y = Trim(GeoDataLineField(4))
                Case "mm1b"
                    JprData.ds = (Val(GeoDataLineField(2)))
            End Select
        Next
        ' Determine scale and resolution
        Select Case Trigger
            Case "ini"
                JprData.sr = Val(DpiBox.Text)
                ' With 254 dpi, 254/2.54*100 gives 10000 per unit of ds; if ds is 5, the scale is
                ' Int(50000) = 50000.
                JprData.sc = Int(((JprData.sr / 2.54) * 100) * JprData.ds)
                ScaleBox.Text = JprData.sc
            Case "dpi"
                JprData.sr = Val(DpiBox.Text)
                JprData.sc = Int(((JprData.sr / 2.54) * 100) * JprData.ds)
                ScaleBox.Text = JprData.sc
            Case "scale"
                JprData.sc = Val(ScaleBox.Text)
                ' Inverse of the formula above: a scale of 50000 with ds of 5 gives 50000*2.54/500
                ' = 254 dpi, truncated by Int.
                JprData.sr = Int(((JprData.sc * 2.54) / (JprData.ds * 100)))
                DpiBox.Text = JprData.sr
        End Select
        ' JprData only contains the variables which are relevant
        JprData.nm = LCase(Trim(GeoDataLine(2)))
        JprData.dm = "wgs84"
        JprData.st = (0)
        JprData.sn = (0)
        JprData.pr = "mercator"
        JprData.pp = "0"
        JprData.p2 = "1"
        JprData.p3 = "0"
        JprData.p4 = "0"
        JprData.it = "png"
        ' Build content of JPR-file
        JprDataContent = "//This file was created using DORDATRA " & Version & " (Maps for Memory Map) by www.dorrenix.nl" & EndLine &
            "nm=" & JprData.nm & EndLine &
            "dm=" & JprData.dm & EndLine &
            "st=" & JprData.st & EndLine &
            "sn=" & JprData.sn & EndLine &
            "pr=" & JprData.pr & EndLine &
            "pp=" & JprData.pp & EndLine &
            "p2=" & JprData.p2 & EndLine &
            "p3=" & JprData.p3 & EndLine &
            "p4=" & JprData.p4 & EndLine &
            "it=" & JprData.it & EndLine &
            "sr=" & JprData.sr & EndLine &
            "sc=" & "1:" & JprData.sc & EndLine &
            "rp1=" & ReferencePoint(1).lat & "," & ReferencePoint(1).lon & "," & ReferencePoint(1).x & "," & ReferencePoint(1).y & EndLine &
            "rp2=" & ReferencePoint(2).lat & "," & ReferencePoint(2).lon & "," & ReferencePoint(2).x & "," & ReferencePoint(2).y & EndLine &
            "rp3=" & ReferencePoint(3).lat & "," & ReferencePoint(3).lon & "," & ReferencePoint(3).x & "," & ReferencePoint(3).y & EndLine &
            "rp4=" & ReferencePoint(4).lat & "," & ReferencePoint(4).lon & "," & ReferencePoint(4).x & "," & ReferencePoint(4).y & EndLine

        ' Add viewport
        JprDataContent &= "vp1=" & ReferencePoint(1).x & "," & ReferencePoint(1).y & EndLine &
            "vp2=" & Val(ReferencePoint(2).x) + 1 & "," & ReferencePoint(2).y & EndLine &
            "vp3=" & Val(ReferencePoint(3).x) + 1 & "," & Val(ReferencePoint(3).y) + 1 & EndLine &
            "vp4=" & ReferencePoint(4).x & "," & Val(ReferencePoint(4).y) + 1 & EndLine
        Return JprDataContent
    End Function

    ''' <summary>
    ''' Writes the JPR box text as it stands rather than rebuilding it. An existing file is replaced
    ''' only on an explicit Yes, and No is the default button.
    ''' </summary>
    Private Sub SaveItem_Click(sender As Object, e As EventArgs) Handles SaveItem.Click
        If My.Computer.FileSystem.FileExists(JprFile.LongName) Then
            Dim Proceed As Integer
            Proceed = MsgBox("JPR-file allready exits. Overwrite?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Warning")
            If Proceed = vbYes Then
                My.Computer.FileSystem.WriteAllText(JprFile.LongName, JprDataBox.Text, False)
            End If
        Else
            My.Computer.FileSystem.WriteAllText(JprFile.LongName, JprDataBox.Text, False)
        End If
    End Sub

    ''' <summary>
    ''' Fires both on leaving the box and on picking a preset. An empty JPR box means no build has
    ''' happened yet, so nothing is done before the first build.
    ''' </summary>
    Private Sub DpiBox_LostFocus(sender As Object, e As EventArgs) Handles DpiBox.LostFocus, DpiBox.SelectedValueChanged
        ' Build/change JPR-data
        If JprDataBox.Text <> "" Then
            ' Rebuilding with "scale" writes DpiBox.Text to match JprData.sr, so this comparison
            ' is what stops that change from rebuilding again.
            If JprData.sr <> Val(DpiBox.Text) Then
                JprDataBox.Text = BuildJprContent("dpi")
                SaveItem.Select()
            End If
        End If
    End Sub

    Private Sub DpiBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DpiBox.KeyPress
        ' Build/change JPR-data
        If JprDataBox.Text <> "" And e.KeyChar = vbCr Then
            If JprData.sr <> Val(DpiBox.Text) Then
                JprDataBox.Text = BuildJprContent("dpi")
                SaveItem.Select()
            End If
        End If
    End Sub

    Private Sub ScaleBox_LostFocus(sender As Object, e As EventArgs) Handles ScaleBox.LostFocus, ScaleBox.SelectedValueChanged
        ' Build/change JPR-data
        If JprDataBox.Text <> "" Then
            ' The "dpi" rebuild writes ScaleBox.Text equal to JprData.sc, so this check keeps the
            ' two boxes from triggering each other in a loop.
            If JprData.sc <> Val(ScaleBox.Text) Then
                JprDataBox.Text = BuildJprContent("scale")
                SaveItem.Select()
            End If
        End If
    End Sub

    Private Sub ScaleBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ScaleBox.KeyPress
        ' Build/change JPR-data
        If JprDataBox.Text <> "" And e.KeyChar = vbCr Then
            If JprData.sc <> Val(ScaleBox.Text) Then
                JprDataBox.Text = BuildJprContent("scale")
                SaveItem.Select()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Splits a line on commas into GeoDataLineField(1) onward, with no quoting. For example,
    ''' "MMPXY,1,0,0" gives "MMPXY", "1", "0", "0". Adjacent commas leave an empty field, and fields
    ''' not reached stay empty because all five slots are cleared first.
    ''' </summary>
    Private Sub SplitLine(LineText As String)
        Dim FieldNumber As Integer
        Dim CharPointer As Integer
        Dim CharString As String
        For FieldNumber = 0 To 4
            GeoDataLineField(FieldNumber) = ""
        Next
        FieldNumber = 1
        CharPointer = 1
        Do While CharPointer <= Len(LineText)
            Do
                CharString = Mid(LineText, CharPointer, 1)
                If CharString <> "," Then
                    GeoDataLineField(FieldNumber) &= CharString
                End If
                CharPointer += 1
            Loop Until CharString = "," Or CharPointer > Len(LineText)
            If CharString = "," Then
                FieldNumber += 1
            End If
        Loop
    End Sub

    Private Sub PrintDataItem_Click(sender As Object, e As EventArgs) Handles PrintDataItem.Click
        StartMenu.PrintContent(GeoDataBox.Text, GeoDataBox.Font, LandscapeItem.Checked)
    End Sub

    Private Sub JprDataItem_Click(sender As Object, e As EventArgs) Handles JprDataItem.Click
        ' The JPR text is printed in the geodata box's font, so both printouts look the same.
        StartMenu.PrintContent(JprDataBox.Text, GeoDataBox.Font, LandscapeItem.Checked)
    End Sub

    ''' <summary>
    ''' Runs as the print menu opens, so the JPR print entry is only available once there is
    ''' non-blank JPR text.
    ''' </summary>
    Private Sub PrintItem_Click(sender As Object, e As EventArgs) Handles PrintItem.Click
        ' Disable/enable print-items
        If Trim(JprDataBox.Text) = "" Then
            JprDataItem.Enabled = False
        Else
            JprDataItem.Enabled = True
        End If
    End Sub

End Class
