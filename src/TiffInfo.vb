Imports System.Drawing.Drawing2D
Imports System.Drawing.Font
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.ComponentModel

''' <summary>
''' Form that lets the user pick one GeoTIFF file, shows its WKT calibration text and GDAL version,
''' and prints that text.
''' </summary>
Public Class TiffInfo

    Public SourceFile As FileNameStructure

    Private Sub TiffInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim TipMessage As New ToolTip
        GeoDataBox.Text = ""
        GdalVersion.Text = ""
        'Set ToolTip popup time default 5000
        TipMessage.AutoPopDelay = 5000
        'Set ToolTip popup time after 1 sec if over control
        TipMessage.InitialDelay = 1000
        'Set tip popup time again to 1/2 sec (500)
        TipMessage.ReshowDelay = 500
        'Force ToolTip text to be displayed whether or not the form is active.
        TipMessage.ShowAlways = True
        'Set up the ToolTip text
        TipMessage.SetToolTip(TopStrip, "Select a GeoTIFF-file to view the calibration information.")
        TipMessage.SetToolTip(GeoDataBox, "Calibration information (WKT) in GeoTIFF-file.")

        ' Set form caption
        Text = AppName & " - GeoTIFF-file information"
        'Disable start form to prevent opening a double form 
        StartMenu.Enabled = False
        'Initialise conditions
        PrintItem.Enabled = False

        ' Get file name
        SelectItem_Click(sender, e)

    End Sub

    Private Sub CloseItem_Click(sender As Object, e As EventArgs) Handles CloseItem.Click

        Close()

    End Sub

    Private Sub TifInfo_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing

        ' Re-enables the start form that Load disabled, so it is usable again once this form
        ' closes.
        StartMenu.Enabled = True

    End Sub

    Private Sub SelectItem_Click(sender As Object, e As EventArgs) Handles SelectItem.Click

        ' Cleared before the dialog, so a cancelled selection never leaves the previous file's
        ' data on screen.
        FileValue.Text = ""
        GeoDataBox.Text = ""
        GdalVersion.Text = ""

        With SelectFile
            .Filter = "GeoTIFF-file (*.tif)|*.tif; *.tiff"
            .Multiselect = False
        End With

        If SelectFile.ShowDialog() <> DialogResult.OK Then
            ' Selected cancel
            FileValue.Text = ""
            MsgBox("No file was selected!", vbExclamation, AppName & " - Warning")
            ' Print stays disabled because the fields were just cleared; SourceFile still holds
            ' the last loaded file.
            PrintItem.Enabled = False
            Exit Sub
        End If

        ' Save filenames
        SourceFile = SplitFileName(SelectFile.FileName)
        ' Display file name
        FileValue.Text = SourceFile.LongName
        ' Show body
        GeoDataBox.Text = WktText(SourceFile.LongName)
        'Display used GDAL version
        GdalVersion.Text = "Used GDAL version: " & UsedGdal()

        PrintItem.Enabled = True

    End Sub

    Private Sub PrintDataItem_Click(sender As Object, e As EventArgs) Handles PrintDataItem.Click

        StartMenu.PrintContent(GeoDataBox.Text, GeoDataBox.Font, LandscapeItem.Checked)

    End Sub

    Private Sub PrintDataNoClrItem_Click(sender As Object, e As EventArgs) Handles PrintDataNoClrItem.Click

        Dim StrRows() As String = Split(GeoDataBox.Text, EndLine)
        Dim Cnt As Integer
        Dim PrintText As String = ""

        For Cnt = 0 To StrRows.Count - 1
            ' Everything from the first row starting with "band " (any case) onward is dropped,
            ' even later rows that are not band data.
            If LCase(Microsoft.VisualBasic.Left(StrRows(Cnt), 5)) <> "band " Then
                ' Each kept row gets EndLine, so the printed text always ends with a line break.
                PrintText = PrintText & StrRows(Cnt) & EndLine
            Else
                ' Exit loop
                Exit For
            End If
        Next

        StartMenu.PrintContent(PrintText, GeoDataBox.Font, LandscapeItem.Checked)

    End Sub

End Class
