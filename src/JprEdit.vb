Imports System.ComponentModel

Public Class JprEdit

    Public JprFile As FileNameStructure
    Public BakFile As FileNameStructure
    Public StartText As String

    Private Sub JprEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim JprToolTip As New ToolTip

        FileValue.Text = ""
        DataBox.Text = ""

        ' Set up the ToolTip text
        JprToolTip.AutoPopDelay = 5000
        JprToolTip.InitialDelay = 1000
        JprToolTip.ReshowDelay = 500
        JprToolTip.ShowAlways = True

        ' Set up the ToolTip-owner
        JprToolTip.SetToolTip(Me.TopStrip, "Select a JPR-file to edit the content or save the JPR-file below.")
        JprToolTip.SetToolTip(Me.DataBox, "Content of JPR-file.")
        JprToolTip.SetToolTip(Me.JprInfoBox, "Explanation of the variables used in a JPR-file.")

        JprInfoBox.Text = My.Resources.jprinfo

        SaveItem.Enabled = False
        PrintItem.Enabled = False
        DiscardItem.Enabled = False
        DataBox.Enabled = False

        Me.Text = AppName & " - JPR-file Edit"

        ' The start menu stays disabled while this form is open and is enabled again in
        ' JprEdit_Closing.
        StartMenu.Enabled = False
        DataBox.Select()
        SelectItem.Select()

        ' Call the Open function to open a file at loading the form
        Call SelectItem_Click(sender, e)
    End Sub

    Private Sub CloseItem_Click(sender As Object, e As EventArgs) Handles CloseItem.Click

        ' JprEdit_Closing offers to save unsaved changes.
        Me.Close()
    End Sub

    Private Sub JprEdit_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing

        ' Closing runs on every way of closing the form, including the title-bar button, so the
        ' start menu is always enabled again and unsaved changes are always offered for saving.
        Call OfferToSave(sender, e)
        StartMenu.Enabled = True

    End Sub

    Private Sub SelectItem_Click(sender As Object, e As EventArgs) Handles SelectItem.Click

        ' Unsaved changes are offered for saving before another file replaces them.
        Call OfferToSave(sender, e)
        ' Everything is cleared before the dialog, so after a cancel nothing is loaded and the
        ' empty box counts as unchanged.
        FileValue.Text = ""
        DataBox.Text = ""
        StartText = ""

        With SelectFile
            .Filter = "JPR-file (*.jpr)|*.jpr"
            .Multiselect = False
        End With

        ' Open the dialog to select a file
        If Not (SelectFile.ShowDialog() = DialogResult.OK) Then

            FileValue.Text = ""
            MsgBox("No file was selected!", vbOKOnly + vbExclamation, AppName & " - Warning")
            SaveItem.Enabled = False
            PrintItem.Enabled = False
            DiscardItem.Enabled = False
            DataBox.Enabled = False
            Exit Sub

        Else

            JprFile = SplitFileName(SelectFile.FileName)
            BakFile = SplitFileName(JprFile.Path & JprFile.ShortName & ".bak")
            FileValue.Text = SelectFile.FileName
            DataBox.Text = My.Computer.FileSystem.ReadAllText(SelectFile.FileName)
            StartText = DataBox.Text
            SaveItem.Enabled = True
            PrintItem.Enabled = True
            DiscardItem.Enabled = True
            DataBox.Enabled = True

        End If

    End Sub

    Private Sub OfferToSave(sender As Object, e As EventArgs)

        ' Unsaved changes are found by comparing the text with StartText, which is set after every
        ' load and save.
        If Not (DataBox.Text = StartText) AndAlso MsgBox("The JPR-data aren't saved. Do you want to save them?", vbYesNo + vbQuestion, "Warning") = vbYes Then Call SaveItem_Click(sender, e)

    End Sub

    Private Sub SaveItem_Click(sender As Object, e As EventArgs) Handles SaveItem.Click

        ' The old file is copied to the backup before it is overwritten, so the .bak keeps the
        ' content from before this save. After a retrieve the .jpr may be gone, so there is
        ' nothing to copy.
        If My.Computer.FileSystem.FileExists(JprFile.LongName) Then FileCopy(JprFile.LongName, BakFile.LongName)
        My.Computer.FileSystem.WriteAllText(JprFile.LongName, DataBox.Text, False)
        ' The saved text becomes the new baseline, so closing afterwards does not ask again.
        StartText = DataBox.Text

    End Sub

    Private Sub DiscardItem_Click(sender As Object, e As EventArgs) Handles DiscardItem.Click

        ' Only the box is cleared; the file on disk is not touched.
        DataBox.Text = ""
        StartText = ""
        SaveItem.Enabled = False
        DiscardItem.Enabled = False
        DataBox.Enabled = False

    End Sub

    Private Sub RetrieveItem_Click(sender As Object, e As EventArgs) Handles RetrieveItem.Click

        Call OfferToSave(sender, e)

        Dim BakFileDialog As New OpenFileDialog

        FileValue.Text = ""
        DataBox.Text = ""
        StartText = ""

        With BakFileDialog
            .Filter = "backup-file (*.bak)|*.bak"
            .Multiselect = False

            ' Open the dialog to select a file
            .ShowDialog()
        End With

        ' A new dialog starts with an empty FileName, so cancelling leaves the length at 0.
        If Len(BakFileDialog.FileName) = 0 Then

            FileValue.Text = ""
            MsgBox("No file was selected!", vbOKOnly + vbExclamation, AppName & " - Warning")
            SaveItem.Enabled = False
            DiscardItem.Enabled = False
            DataBox.Enabled = False
            Exit Sub

        Else

            BakFile = SplitFileName(BakFileDialog.FileName)
            ' Saving after a retrieve writes the backup text into the .jpr file with the same
            ' short name.
            JprFile = SplitFileName(BakFile.Path & BakFile.ShortName & ".jpr")
            FileValue.Text = BakFileDialog.FileName
            DataBox.Text = My.Computer.FileSystem.ReadAllText(BakFileDialog.FileName)
            StartText = DataBox.Text
            SaveItem.Enabled = True
            DiscardItem.Enabled = True
            DataBox.Enabled = True

        End If

    End Sub

    Private Sub PrintDataItem_Click(sender As Object, e As EventArgs) Handles PrintDataItem.Click

        StartMenu.PrintContent(DataBox.Text, DataBox.Font, LandscapeItem.Checked)

    End Sub

End Class
