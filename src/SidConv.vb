''' <summary>
''' Lets the user pick one MrSID file and converts it to a PNG in the same folder by running
''' Gdal_Translate through Common.BatFile. Loading the form opens the file picker at once. A
''' successful pick fills SourceFile and TargetFile and enables ConvertItem, which ConvertItem_Click
''' relies on. Conversion waits for the external command, then reports whether the PNG exists and
''' shows the version returned by Common.UsedGdal. StartMenu is disabled while this form is open and
''' enabled again when it closes.
''' </summary>
Public Class SidConv

    Public SourceFile As Common.FileNameStructure
    Public TargetFile As Common.FileNameStructure

    Private Sub MrSidConv_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim Tip As New ToolTip()

        Tip.AutoPopDelay = 5000
        Tip.InitialDelay = 1000
        Tip.ReshowDelay = 500
        Tip.ShowAlways = True

        Tip.SetToolTip(TopStrip, "Select a MrSID-file to view the content. If a file is selected the corresponding OZF2/OZFX3- file can be converted.")
        Tip.SetToolTip(SourceFileValue, "Filename and location of the MrSID-file.")
        Tip.SetToolTip(CommentBox, "Information about the coversion process.")
        Tip.SetToolTip(TargetFileValue, "Filename and location for the converted MrSID-file.")
        Tip.SetToolTip(BottomStrip, "Used Gdal version.")

        SourceFileValue.Text = ""
        TargetFileValue.Text = ""
        CommentBox.Text = ""
        StartMenu.Enabled = False
        Me.Text = Common.AppName & " - Convert MrSID-file"
        ConvertItem.Enabled = False
        SelectItem_Click(sender, e)
    End Sub

    Private Sub CloseItem_Click(sender As Object, e As EventArgs) Handles CloseItem.Click
        Me.Close()
    End Sub

    Private Sub MrSidConv_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        StartMenu.Enabled = True
    End Sub

    Private Sub SelectItem_Click(sender As Object, e As EventArgs) Handles SelectItem.Click

        SourceFileValue.Text = ""
        TargetFileValue.Text = ""
        GdalVersion.Text = "GDAL version"

        With Common.SelectFile
            .Filter = "MrSID-file (*.sid)|*.sid"
            .Multiselect = False
        End With

        If Common.SelectFile.ShowDialog() <> DialogResult.OK Then
            TargetFileValue.Text = ""
            MsgBox("No file was selected!", vbExclamation, Common.AppName & " - Warning")
            CommentBox.Text = "No sourcefile was selected" & Common.EndLine
            ' ConvertItem is disabled so that the SourceFile and TargetFile from any earlier
            ' selection are not converted after a cancelled pick.
            ConvertItem.Enabled = False
        Else
            SourceFile = Common.SplitFileName(Common.SelectFile.FileName())
            ' The target is built from the source's Path and ShortName plus .png, so the PNG lands
            ' next to the MrSID file.
            TargetFile = Common.SplitFileName(SourceFile.Path & SourceFile.ShortName & ".png")
            SourceFileValue.Text = SourceFile.LongName
            TargetFileValue.Text = TargetFile.LongName
            CommentBox.Text = "Sourcefile " & SourceFile.Name & " was selected." & Common.EndLine
            ConvertItem.Enabled = True
        End If

    End Sub

    Private Sub ConvertItem_Click(sender As Object, e As EventArgs) Handles ConvertItem.Click

        Dim ShellCommand As String

        ' The -ot byte option asks gdal_translate for 8-bit output bands, which suits PNG.
        ShellCommand = Common.BatFile.LongName _
            & " Gdal_Translate -ot byte " _
            & Common.C34 & SourceFile.LongName & Common.C34 & " " _
            & Common.C34 & TargetFile.LongName & Common.C34
        ' Wait is True, so this call blocks until the command exits; the file-existence check
        ' below depends on that.
        Shell(ShellCommand, AppWinStyle.NormalFocus, True)

        ' Shell gives no exit status, so the PNG-file itself tells whether the translator succeeded.
        CommentBox.Text = CommentBox.Text & "PNG-File (" & TargetFile.Name & ") from " _
            & SourceFile.Name & If(My.Computer.FileSystem.FileExists(TargetFile.LongName), " was created.", " wasn't created.") & Common.EndLine

        GdalVersion.Text = "Used GDAL version: " & Common.UsedGdal()

    End Sub

End Class
