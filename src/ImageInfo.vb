' Shows a form that lets the user pick a PNG or TIFF file and reports its path, file size, pixel
' dimensions, resolution and pixel format, displaying the image itself when loading succeeds.
' Loading the form disables the start menu form and opens the file picker at once. Closing
' releases the loaded image and re-enables the start menu. MapImage holds the currently displayed
' image and is disposed whenever a new selection starts or the form closes.
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms

Public Class ImageInfo
    Public MapImage As Image
    Private Sub ImageInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim toolTip1 As New ToolTip()
        toolTip1.AutoPopDelay = 5000
        toolTip1.InitialDelay = 1000
        toolTip1.ReshowDelay = 500
        toolTip1.ShowAlways = True

        toolTip1.SetToolTip(TopStrip, "Select a image file to view the content. If a file is selected the image can be viewed.")
        toolTip1.SetToolTip(ImageSizeValue, "Image size in pixel (dots).")
        toolTip1.SetToolTip(ResolutionValue, "Resolution in DPI.")
        toolTip1.SetToolTip(ColorDepthValue, "Description of teh colordepth.")
        toolTip1.SetToolTip(FileSizeValue, "Size of selected file in byte.")

        My.Forms.StartMenu.Enabled = False
        Me.Text = DORDATRA.Common.AppName & " - Image information"
        SelectItem_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Detaches the image from ImageBox before disposing it, so the control never points at a
    ''' disposed image.
    ''' </summary>
    Private Sub ImageInfo_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ImageBox.Image = Nothing
        If MapImage IsNot Nothing Then MapImage.Dispose()
        My.Forms.StartMenu.Enabled = True
    End Sub

    Private Sub CloseItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseItem.Click
        Me.Close()
    End Sub

    Private Sub SelectItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SelectItem.Click
        Dim OpenDialog As New OpenFileDialog

        FileNameValue.Text = ""
        ImageSizeValue.Text = ""
        ResolutionValue.Text = ""
        ColorDepthValue.Text = ""
        FileSizeValue.Text = ""
        ' The placeholder replaces MapImage in the box first, so the dispose below cannot leave
        ' the box showing a released image.
        ImageBox.Image = My.Resources.nofile
        ' The image shown before is let go, so its file is no longer held open.
        If MapImage IsNot Nothing Then MapImage.Dispose()

        With OpenDialog
            .Filter = "Graphics (*.png,*.tif)|*.png; *.tif; *.tiff|PNG-Files (*.png)|*.png|TIFF-files (*.tif)|*.tif; *.tiff"
            .Multiselect = False
        End With

        If OpenDialog.ShowDialog <> DialogResult.OK Then
            MsgBox("No file was selected!", MsgBoxStyle.Exclamation, DORDATRA.Common.AppName & " - Warning")
            ImageBox.Image = My.Resources.nofile
            Exit Sub
        End If
        ' From here on any runtime error, such as Image.FromFile rejecting the file, jumps to
        ' LargeFile instead of raising.
        On Error GoTo LargeFile

        MapImage = Image.FromFile(OpenDialog.FileName)
        FileNameValue.Text = OpenDialog.FileName
        FileSizeValue.Text = FileLen(OpenDialog.FileName)
        FileSizeValue.ForeColor = Drawing.Color.Black
        ImageSizeValue.Text = MapImage.Width & ", " & MapImage.Height
        ImageSizeValue.ForeColor = Drawing.Color.Black
        ResolutionValue.Text = MapImage.HorizontalResolution & ", " & MapImage.VerticalResolution
        ColorDepthValue.Text = MapImage.PixelFormat.ToString

        ' Only the indexed 1, 4 and 8 bpp formats pass; a 24-bit PNG reads as Format24bppRgb and
        ' is marked red with a warning.
        Select Case ColorDepthValue.Text
            Case "Format8bppIndexed", "Format4bppIndexed", "Format1bppIndexed"
                'Ok
                ColorDepthValue.ForeColor = Drawing.Color.Black
            Case Else
                ColorDepthValue.ForeColor = Drawing.Color.Red
                MsgBox("The image doesn't have the propper colordepth to use with Memory-Map!", MsgBoxStyle.Exclamation, DORDATRA.Common.AppName & " - Warning")
        End Select

        ImageBox.Image = MapImage

        Exit Sub
' Fields other than name and size keep the empty text set at the start of the method.
LargeFile:
        MsgBox("The file " & OpenDialog.FileName & " is too large to process!", MsgBoxStyle.Exclamation, DORDATRA.Common.AppName & " - Warning")
        FileNameValue.Text = OpenDialog.FileName
        ImageBox.Image = My.Resources.largefile
        FileSizeValue.Text = FileLen(OpenDialog.FileName)
        FileSizeValue.ForeColor = Drawing.Color.Red

    End Sub

    ''' <summary>
    ''' Keeps fixed margins: an 800 by 600 client area gives a 600 by 500 image box.
    ''' </summary>
    Private Sub ImageInfo_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ImageBox.Width = ClientSize.Width - 200
        ImageBox.Height = ClientSize.Height - 100
    End Sub

End Class
