' Lets the user pick a PDF file, then shows its calibration text from WktText and the GDAL version
' from UsedGdal, and prints that text. Loading the form disables StartMenu and opens the file
' dialog at once. Closing the form re-enables StartMenu. Both print actions pass the text box font
' and the landscape choice to StartMenu.PrintContent; one of them prints only the lines before the
' first band section.
Imports System.Linq.Enumerable
Imports System.ComponentModel
Public Class PdfInfo
    Public SourceFile As FileNameStructure
    Private Sub PdfInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim ToolTip As New ToolTip
        FileValue.Text = ""
        GeoDataBox.Text = ""
        GdalVersion.Text = ""
        ToolTip.AutoPopDelay = 5000
        ToolTip.InitialDelay = 1000
        ToolTip.ReshowDelay = 500
        ToolTip.ShowAlways = True
        ToolTip.SetToolTip(TopStrip, "Select a GeoPDF-file to view the calibration information.")
        ToolTip.SetToolTip(GeoDataBox, "Calibration information (WKT) in GeoPDF-file.")
        Me.Text = AppName & " - GeoPDF-file information"
        ' StartMenu stays disabled while this form is open; the Closing handler is the only place
        ' that re-enables it, so the two steps must stay paired.
        StartMenu.Enabled = False
        PrintItem.Enabled = False
        ' Reuses the select handler so the file dialog opens as soon as the form loads.
        SelectItem_Click(sender, e)
    End Sub

    Private Sub CloseItem_Click(sender As Object, e As EventArgs) Handles CloseItem.Click
        Me.Close()
    End Sub

    Private Sub PdfInfo_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        StartMenu.Enabled = True
    End Sub

    Private Sub SelectItem_Click(sender As Object, e As EventArgs) Handles SelectItem.Click
        FileValue.Text = ""
        GeoDataBox.Text = ""
        GdalVersion.Text = ""
        With SelectFile
            .Filter = "GeoPDF-file (*.pdf)|*.pdf"
            .Multiselect = False
        End With
        ' A cancelled dialog leaves every field empty and printing disabled, so PrintItem is
        ' enabled only once a file's data is shown.
        If SelectFile.ShowDialog() <> DialogResult.OK Then
            FileValue.Text = ""
            MsgBox("No file was selected!", MsgBoxStyle.Exclamation, AppName & " - Warning")
            PrintItem.Enabled = False
        Else
            SourceFile = SplitFileName(SelectFile.FileName)
            FileValue.Text = SourceFile.LongName
            GeoDataBox.Text = WktText(SourceFile.LongName)
            GdalVersion.Text = "Used GDAL version: " & UsedGdal()
            PrintItem.Enabled = True
        End If
    End Sub

    Private Sub PrintDataItem_Click(sender As Object, e As EventArgs) Handles PrintDataItem.Click
        StartMenu.PrintContent(GeoDataBox.Text, GeoDataBox.Font, LandscapeItem.Checked)
    End Sub

    Private Sub PrintDataNoClrItem_Click(sender As Object, e As EventArgs) Handles PrintDataNoClrItem.Click
        Dim Arr As String() = Split(GeoDataBox.Text, EndLine)
        Dim i As Integer
        Dim TmpTxt As String = ""
        For i = 0 To Arr.Count - 1
            ' Lines are copied until the first one starting with "band " in any letter case, and
            ' that line and all after it are dropped; for example "a", "b", "Band 1", "c" gives
            ' "a" and "b", each followed by EndLine.
            If LCase(Strings.Left(Arr(i), 5)) <> "band " Then
                TmpTxt &= Arr(i) & EndLine
            Else
                Exit For
            End If
        Next i
        StartMenu.PrintContent(TmpTxt, GeoDataBox.Font, LandscapeItem.Checked)
    End Sub
End Class
