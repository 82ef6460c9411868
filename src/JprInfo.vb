Public Class JprInfo
    ' Form to show the content of a JPR file
    Private Sub JprInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim TTip As New ToolTip ' Tool tip definition
        '  Sets the initial value of controls on the form
        FileValue.Text = ""
        DataBox.Text = ""

        '  Sets the behavior of the tool tips
        TTip.AutoPopDelay = 5000
        TTip.InitialDelay = 1000
        TTip.ReshowDelay = 500
        TTip.ShowAlways = True

        '  Sets the actual text for each tool tip
        TTip.SetToolTip(TopStrip, "Select a JPR-file to view and/or print the content.")
        TTip.SetToolTip(DataBox, "Content of JPR-file.")

        '  Sets the application name in the title bar
        Me.Text = Common.AppName + " - JPR-file information"
        ' The main menu stays disabled until the Closing handler below re-enables it.
        StartMenu.Enabled = False
        PrintItem.Enabled = False

        ' Opens the file dialog as soon as the form loads; on Cancel the form stays empty with
        ' Print disabled.
        SelectItem_Click(sender, e) ' Start application

    End Sub

    Private Sub CloseItem_Click(sender As Object, e As EventArgs) Handles CloseItem.Click
        Me.Close()
    End Sub

    Private Sub JprInfo_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        StartMenu.Enabled = True
    End Sub

    Private Sub SelectItem_Click(sender As Object, e As EventArgs) Handles SelectItem.Click

        FileValue.Text = "" ' Resets the selected file-name on the form
        DataBox.Text = "" ' Resets the content of the data box on the form

        ' Set on every call so the dialog's filter and single-file mode don't depend on its
        ' earlier use.
        Common.SelectFile.Filter = "JPR-file (*.jpr)|*.jpr" ' Sets file-type for the file select dialog box
        Common.SelectFile.Multiselect = False ' Only select a single file, not multiple files

        If Common.SelectFile.ShowDialog() <> DialogResult.OK Then ' If Cancel is clicked, the file selection is reset
            FileValue.Text = "" ' Resets the selected file-name field on the form
            MsgBox("No file was selected!", MsgBoxStyle.Exclamation, Common.AppName + " - Warning")
            PrintItem.Enabled = False ' Disables the Print menu-item when no file is selected
        Else
            FileValue.Text = Common.SelectFile.FileName ' Displays the file-name of the selected file
            DataBox.Text = My.Computer.FileSystem.ReadAllText(Common.SelectFile.FileName) ' Place file content in the Text-box and display it.
            ' Reached only when the read above succeeds, so Print is never enabled for a file that
            ' could not be read.
            PrintItem.Enabled = True ' Enables the Print menu-item when a file is selected
        End If

    End Sub

    Private Sub PrintDataItem_Click(sender As Object, e As EventArgs) Handles PrintDataItem.Click

        '  Calls the sub-function that handles the printing of the results
        StartMenu.PrintContent(DataBox.Text, DataBox.Font, LandscapeItem.Checked)
    End Sub
End Class
