''' <summary>
''' Shows the full text of an Ozi MAP file chosen by the user and can print it. Loading disables the
''' StartMenu form and opens the file picker at once; closing enables StartMenu again. Printing
''' stays disabled until a file has been read successfully.
''' </summary>
Public Class OziInfo
    ''' <summary>
    ''' Text of the last file read. A cancelled selection clears the boxes but keeps this value.
    ''' </summary>
    Public Geodata As String

    Private Sub OziInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim MyTips As New ToolTip
        FileValue.Text = ""
        GeoDataBox.Text = ""
        MyTips.AutoPopDelay = 5000
        MyTips.InitialDelay = 1000 ' Show tips.
        MyTips.ReshowDelay = 500
        MyTips.ShowAlways = True
        MyTips.SetToolTip(TopStrip, "Select a MAP-file to view the content.")
        MyTips.SetToolTip(GeoDataBox, "Content of Ozi MAP-file.")

        Me.Text = Common.AppName & " - Ozi MAP-file information"

        StartMenu.Enabled = False
        PrintItem.Enabled = False

        ' Opens the picker straight away, so the form starts out asking for a file.
        SelectItem_Click(sender, e)

    End Sub

    Private Sub CloseItem_Click(sender As Object, e As EventArgs) Handles CloseItem.Click
        Me.Close()
    End Sub

    Private Sub OziInfo_Closing(sender As Object, e As ComponentModel.CancelEventArgs) Handles MyBase.Closing

        StartMenu.Enabled = True

    End Sub

    Private Sub SelectItem_Click(sender As Object, e As EventArgs) Handles SelectItem.Click
        FileValue.Text = ""
        GeoDataBox.Text = ""

        With Common.SelectFile
            .Filter = "Ozi MAP-file (*.map)|*.map"
            .Multiselect = False
        End With

        If Common.SelectFile.ShowDialog() <> DialogResult.OK Then
            FileValue.Text = ""
            MsgBox("No file was selected!", MsgBoxStyle.Exclamation, Common.AppName & " - Warning")
            PrintItem.Enabled = False
        Else
            FileValue.Text = Common.SelectFile.FileName
            Geodata = My.Computer.FileSystem.ReadAllText(Common.SelectFile.FileName)
            GeoDataBox.Text = Geodata
            PrintItem.Enabled = True
        End If
    End Sub

    Private Sub PrintDataItem_Click(sender As Object, e As EventArgs) Handles PrintDataItem.Click
        ' Prints the text shown in the box, in the box's font, and in landscape when LandscapeItem
        ' is checked.
        StartMenu.PrintContent(GeoDataBox.Text, GeoDataBox.Font, LandscapeItem.Checked)
    End Sub

End Class
