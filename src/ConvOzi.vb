''' <summary>
''' Lets the user pick an Ozi MAP-file, find the image file it names, and turn that image into a PNG
''' beside it by running Gdal_Translate through Common.BatFile. Loading the form disables StartMenu
''' and runs the selection step at once, and closing the form enables StartMenu again. Selection
''' fills MapFile, SourceFile and TargetFile. It enables ConvertItem only when the MAP-file's third
''' line names a file whose extension starts with "ozf" and that file exists in the MAP-file's
''' folder. Conversion reads MapFile and TargetFile, so it depends on a successful selection having
''' set them first.
''' </summary>
Public Class ConvOzi
    Public MapFile As Common.FileNameStructure
    Public SourceFile As Common.FileNameStructure
    Public TargetFile As Common.FileNameStructure
    Private Sub ConvOzi_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim ToolTip As New ToolTip()
        ToolTip.AutoPopDelay = 5000
        ToolTip.InitialDelay = 1000
        ToolTip.ReshowDelay = 500
        ToolTip.ShowAlways = True
        ToolTip.SetToolTip(Me.TopStrip, "Select a Ozi MAP-file to view the content. If a file is selected the corresponding OZF2/OZFX3- file can be converted.")
        ToolTip.SetToolTip(Me.MapFileValue, "Filename and location Ozi MAP-file.")
        ToolTip.SetToolTip(Me.CommentBox, "Information about the coversion process.")
        ToolTip.SetToolTip(Me.TargetFileValue, "Filename and location for the converted OZF2/OZFX3-file.")
        ToolTip.SetToolTip(Me.BottomStrip, "Used Gdal version.")

        MapFileValue.Text = ""
        TargetFileValue.Text = ""
        CommentBox.Text = ""

        ' StartMenu stays disabled while this form is open, and ConvOzi_Closing is the only place
        ' here that enables it again.
        StartMenu.Enabled = False

        Me.Text = Common.AppName & " - Convert Ozi-file"

        ' Convert stays off until the selection below has found a matching OZI-file.
        ConvertItem.Enabled = False
        SelectItem_Click(sender, e)
    End Sub

    Private Sub ConvOzi_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        StartMenu.Enabled = True
    End Sub

    Private Sub CloseItem_Click(sender As Object, e As EventArgs) Handles CloseItem.Click
        ' Close form from menu (keyboardshortcut ALT+C)
        Me.Close()
    End Sub

    Private Sub SelectItem_Click(sender As Object, e As EventArgs) Handles SelectItem.Click
        MapFileValue.Text = ""
        TargetFileValue.Text = ""
        CommentBox.Text = ""
        ' Clearing every output first means a failed selection never leaves paths or messages from
        ' an earlier file on screen.
        GdalVersion.Text = "GDAL version"
        'show the open file dialog object
        With Common.SelectFile
            .Filter = "Ozi MAP-file (*.map)|*.map"
            .Multiselect = False
        End With
        If Common.SelectFile.ShowDialog = DialogResult.OK Then
            Me.MapFile = Common.SplitFileName(Common.SelectFile.FileName)
            MapFileValue.Text = Me.MapFile.LongName
            Dim SourceText As String = My.Computer.FileSystem.ReadAllText(Me.MapFile.LongName)
            ' The MAP-file's lines are split on Common.EndLine, and the third line (index 2) is
            ' read as the image file name.
            Dim MapLines() As String = Split(SourceText, Common.EndLine)
            ' A file of fewer than three lines names no image, so it counts as naming no OZI-file.
            Dim Item As Common.FileNameStructure = Common.SplitFileName(If(MapLines.Length > 2, MapLines(2), ""))
            ' Only the first three characters of the extension are compared, ignoring case, so an
            ' extension such as OZF2 gives "ozf" and passes.
            If LCase(Microsoft.VisualBasic.Strings.Left(Item.Ext, 3)) <> "ozf" Then
                ConvertItem.Enabled = False
                MsgBox("Matching file " & Item.Name & " isn't an OZI-file!", vbOKOnly + vbExclamation, Common.AppName & " - Warning")
                CommentBox.Text = CommentBox.Text & "Matching file " & Item.Name & " isn't an OZI-file." & Common.EndLine
                Exit Sub
            Else
                ' Only the bare file name from the MAP-file is kept and joined to the MAP-file's
                ' own folder, so the image is looked for beside the MAP-file whatever folder the
                ' MAP-file records.
                Me.SourceFile = Common.SplitFileName(Me.MapFile.Path & Item.Name)
                If Not My.Computer.FileSystem.FileExists(Me.SourceFile.LongName) Then
                    ConvertItem.Enabled = False
                    MsgBox("Matching OZI-file " & Me.SourceFile.Name & " is not found!", vbOKOnly + vbExclamation, Common.AppName & " - Warning")
                    CommentBox.Text = CommentBox.Text & "Matching OZI-file " & Me.SourceFile.Name & " is not found." & Common.EndLine
                    Exit Sub
                Else
                    CommentBox.Text = CommentBox.Text & "Corresponding OZI-file " & Me.SourceFile.Name & " was found." & Common.EndLine
                    ' The PNG goes in the image's folder under its short name, so an existing PNG
                    ' of that name is the target the translator writes to.
                    Me.TargetFile = Common.SplitFileName(Me.SourceFile.Path & Me.SourceFile.ShortName & ".png")
                    TargetFileValue.Text = Me.TargetFile.LongName
                    ConvertItem.Enabled = True
                    Exit Sub
                End If
            End If
        Else
            ConvertItem.Enabled = False
            MsgBox("No Ozi MAP-file was selected!", vbOKOnly + vbExclamation, Common.AppName & " - Warning")
            CommentBox.Text = CommentBox.Text & "No Ozi MAP-file was selected." & Common.EndLine
        End If
    End Sub
    Private Sub ConvertItem_Click(sender As Object, e As EventArgs) Handles ConvertItem.Click
        Dim ShellCommand As String
        ' The MAP-file, not the OZF image, is passed as the input, with each path enclosed by
        ' Common.C34.
        ShellCommand = Common.BatFile.LongName & " Gdal_Translate " & Common.C34 & Me.MapFile.LongName & Common.C34 & " " & Common.C34 & TargetFile.LongName & Common.C34

        ' The third argument, True, makes Shell wait for the hidden process to end, so the check
        ' below sees the finished output.
        Shell(ShellCommand, AppWinStyle.Hide, True)
        ' Shell gives no exit status, so the PNG-file itself tells whether the translator succeeded.
        CommentBox.Text = CommentBox.Text & "PNG-File (" & TargetFile.Name & ") from " & Me.SourceFile.Name & If(My.Computer.FileSystem.FileExists(TargetFile.LongName), " was created.", " wasn't created.") & Common.EndLine
        GdalVersion.Text = "Used GDAL version: " & Common.UsedGdal()
    End Sub
End Class
