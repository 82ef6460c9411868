''' <summary>
''' Form for choosing one MrSID (.sid) file and showing its path, the text that Common.WktText
''' returns for it, and the GDAL version in use. Loading clears the fields, disables StartMenu and
''' printing, then opens the file dialog at once. A successful choice fills the fields and enables
''' printing, and closing the form enables StartMenu again. Both print commands pass the text box
''' contents to StartMenu.PrintContent: one sends all of it, the other only the lines before the
''' first line that starts with "band ".
''' </summary>
Public Class SidInfo
    Public SourceFile As Common.FileNameStructure

    Private Sub SidInfo_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim StringInfo As New ToolTip()
        FileValue.Text = ""
        GeoDataBox.Text = ""
        GdalVersion.Text = ""

        StringInfo.AutoPopDelay = 5000
        StringInfo.InitialDelay = 1000
        StringInfo.ReshowDelay = 500
        StringInfo.ShowAlways = True
        StringInfo.SetToolTip(TopStrip, "Select a GeoPDF-file to view the calibration information.")
        StringInfo.SetToolTip(GeoDataBox, "Calibration information (WKT) in MrSID-file.")
        Text = Common.AppName & " - MrSID-file information"
        ' StartMenu stays disabled only while this form is open, because the Closing handler
        ' enables it again.
        StartMenu.Enabled = False
        PrintItem.Enabled = False
        ' Opens the file dialog directly so a file is asked for as soon as the form appears.
        SelectItem_Click(sender, e)
    End Sub

    Private Sub CloseItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseItem.Click
        Close()
    End Sub

    Private Sub SidInfo_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        StartMenu.Enabled = True

    End Sub

    Private Sub SelectItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SelectItem.Click
        FileValue.Text = ""
        GeoDataBox.Text = ""
        GdalVersion.Text = ""

        With Common.SelectFile
            .Filter = "MrSID-file (*.sid)|*.sid"
            .Multiselect = False
        End With

        If Common.SelectFile.ShowDialog <> Windows.Forms.DialogResult.OK Then
            FileValue.Text = ""
            MsgBox("No file was selected!", MsgBoxStyle.Exclamation, Common.AppName & " - Warning")
            ' Printing stays off until a file is chosen, because the fields were already cleared
            ' above.
            PrintItem.Enabled = False
        Else
            SourceFile = Common.SplitFileName(Common.SelectFile.FileName)
            FileValue.Text = SourceFile.LongName
            GeoDataBox.Text = Common.WktText(SourceFile.LongName)
            GdalVersion.Text = "Used GDAL version: " & Common.UsedGdal()
            PrintItem.Enabled = True
        End If

    End Sub

    Private Sub PrintDataItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PrintDataItem.Click
        Call StartMenu.PrintContent(GeoDataBox.Text, GeoDataBox.Font, LandscapeItem.Checked)
    End Sub

    Private Sub PrintDataNoClrItem_Click(sender As Object, e As EventArgs) Handles PrintDataNoClrItem.Click
        Dim Info As String() = Split(GeoDataBox.Text, Common.EndLine)
        Dim A As Integer
        Dim PrintText As String = ""

        ' The loop keeps lines up to the first one whose first five characters are "band ", in any
        ' case, and drops that line and every line after it. For example, lines "GEOGCS[...]",
        ' "Band 1", "x" give only "GEOGCS[...]" plus EndLine.
        For A = 0 To Info.Count - 1
            If LCase(Strings.Left(Info(A), 5)) <> "band " Then
                PrintText &= Info(A) & Common.EndLine
            Else
                Exit For
            End If
        Next
        Call StartMenu.PrintContent(PrintText, GeoDataBox.Font, LandscapeItem.Checked)
    End Sub
End Class
