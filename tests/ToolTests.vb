Imports System.Drawing.Printing
Imports System.IO

Public Class ToolTests

    <Fact>
    Public Sub CalcDpiComputesFromMillimetresAndAgainForAnotherUnit()
        Dim Window As New CalcDpi
        Window.Show()
        ' 50.8 mm is 2 inches, so 600 × 400 pixels give 300 and 200 dpi, and ResValue is their
        ' mean, 250.
        Part(Window, "PhyWidthValue").Text = "50.8"
        Part(Window, "PhyHeightValue").Text = "50.8"
        Part(Window, "PixWidthValue").Text = "600"
        Part(Window, "PixHeightValue").Text = "400"
        Click(Window, "CalculateItem")
        Assert.Equal({"300", "200", "250"}, {Part(Window, "HorResValue").Text, Part(Window, "VerResValue").Text, Part(Window, "ResValue").Text})

        Part(Window, "UnitBox").Text = "inch"
        Assert.Equal("Physical width in inch", Part(Window, "PhyWidthLabel").Text)
        ' After switching to inch, the same 50.8 is read as inches, so the result is 600 / 50.8.
        Assert.Equal(CStr(600 / 50.8), Part(Window, "HorResValue").Text)
        Window.Close()
    End Sub

    <Fact>
    Public Sub JprEditSavesOverABackupAndRetrievesIt()
        Dim Folder = NewFolder()
        Dim JprFile = WriteLines(Folder & "area.jpr", "nm=area")
        Answer(JprFile)
        Dim Window As New JprEdit
        Window.Show()
        Assert.Contains("Explanation of the variables used in a JPR-file", Part(Window, "JprInfoBox").Text)
        Assert.Equal("nm=area" & EndLine, Part(Window, "DataBox").Text)

        Part(Window, "DataBox").Text = "nm=edited"
        ' Saving writes the box's text to the JPR file and moves the file's former content to
        ' area.bak.
        Click(Window, "SaveItem")
        Assert.Equal("nm=edited", File.ReadAllText(JprFile))
        Assert.Equal("nm=area" & EndLine, File.ReadAllText(Folder & "area.bak"))

        Answer(Folder & "area.bak")
        ' RetrieveItem loads the backup into the box.
        Click(Window, "RetrieveItem")
        Assert.Equal("nm=area" & EndLine, Part(Window, "DataBox").Text)
        ' Saving again swaps the two: the JPR file gets the backup's text, and area.bak gets the
        ' edited text.
        Click(Window, "SaveItem")
        Assert.Equal("nm=area" & EndLine, File.ReadAllText(JprFile))
        Assert.Equal("nm=edited", File.ReadAllText(Folder & "area.bak"))

        ' edits are offered for saving before another file or a close drops them
        Part(Window, "DataBox").Text = "nm=selected"
        ' "Yes" answers the question to save the edits, and the path is the reply for the file
        ' dialog that follows.
        Answer("Yes", JprFile)
        Click(Window, "SelectItem")
        Assert.Equal("The JPR-data aren't saved. Do you want to save them?", Messages.Single())
        Assert.Equal("nm=selected", File.ReadAllText(JprFile))

        ' a backup whose JPR-file is gone is saved as a new JPR-file
        File.Delete(JprFile)
        Part(Window, "DataBox").Text = "nm=dropped"
        ' "No" drops the unsaved edits, and the backup's path is the reply for the file dialog.
        Answer("No", Folder & "area.bak")
        Click(Window, "RetrieveItem")
        Assert.Single(Messages)
        Click(Window, "SaveItem")
        ' The retrieved backup text lands under the JPR file's name, even though that file was
        ' deleted.
        Assert.Equal("nm=area" & EndLine, File.ReadAllText(JprFile))

        Part(Window, "DataBox").Text = "nm=closed"
        ' "Yes" answers the save question that closing the window raises.
        Answer("Yes")
        Window.Close()
        Assert.Equal("nm=closed", File.ReadAllText(JprFile))
    End Sub

    <Fact>
    Public Sub PrintingKeepsToThePagesChosenInTheDialog()
        Dim Start As New StartMenu
        Start.Show()
        Dim Printed As New List(Of String)
        ' The handler records each page's text and cancels printing, so nothing reaches a printer.
        AddHandler CType(Part(Start, "PrintString"), PrintDocument).BeginPrint,
            Sub(sender, e)
                Printed.Add(Part(Start, "ContentString"))
                e.Cancel = True
            End Sub
        Answer("Pages 1 to 2")

        ' 200 lines make the pages 0 to 3 of 55 lines each
        Start.PrintContent(String.Join(EndLine, Enumerable.Range(0, 200)), Start.Font, False)
        ' Each page's text ends with a "page N" line and a line end. The second-last element is
        ' therefore the footer, and only pages 1 and 2 are printed.
        Assert.Equal({"page 1", "page 2"}, Printed.Select(Function(Page) Split(Page, EndLine).Reverse().ElementAt(1)))
        Start.Close()
    End Sub

    <Fact>
    Public Sub PagesBreakLinesAtASpaceOrCommaOrCutALongWord()
        ' At width 8, a line breaks after a space or a comma and keeps that character. A word
        ' longer than 8, such as "abcdefghij", is cut into "abcdefgh" and "ij".
        Assert.Equal("alpha " & EndLine & "beta," & EndLine & "gamma" & EndLine & "abcdefgh" & EndLine & "ij" & EndLine,
                     ConvertToMaxLineSize("alpha beta,gamma" & EndLine & "abcdefghij", 8))

        BuildPages("a b c d e", 2, 2)
        ' Three pages are built, numbered 0 to 2, so NumberOfPages holds the highest index, 2. The
        ' last page is padded with an empty line up to 2 lines.
        Assert.Equal(2, NumberOfPages)
        Assert.Equal({"a " & EndLine & "b " & EndLine, "c " & EndLine & "d " & EndLine, "e" & EndLine & EndLine}, PageToPrint)
    End Sub

    <Fact>
    Public Sub FileNamesSplitAlikeAtBackslashOrSlash()
        Dim Windows = SplitFileName("C:\maps\a.b.tif")
        Dim Unix = SplitFileName("/home/u/maps/a.b.tif")
        ' Only the last dot splits the extension, so ShortName keeps "a.b". Path keeps its
        ' trailing separator.
        Assert.Equal({"C:\maps\", "a.b.tif", "a.b", "tif"}, {Windows.Path, Windows.Name, Windows.ShortName, Windows.Ext})
        Assert.Equal({"/home/u/maps/", "a.b.tif", "a.b", "tif"}, {Unix.Path, Unix.Name, Unix.ShortName, Unix.Ext})
    End Sub

End Class
