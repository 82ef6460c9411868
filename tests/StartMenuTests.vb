Imports System.IO

Public Class StartMenuTests

    ''' <summary>
    ''' The program keeps its OSGeo4W path in this ini file in My Documents.
    ''' </summary>
    Private ReadOnly IniFileName As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "/dordatra.ini"
    Private ReadOnly GdalItems As String() = {"InfoPdfItem", "InfoTifItem", "InfoMrSidItem", "Pdf2JprItem", "Tiff2JprItem", "ConvOziItem", "ConvMrSidItem"}

    Public Sub New()
        ' The folder is created because My Documents may not exist on the test machine. Deleting
        ' the file means every test starts with no stored path.
        Directory.CreateDirectory(Path.GetDirectoryName(IniFileName))
        File.Delete(IniFileName)
    End Sub

    Private Function GdalItemsEnabled(Start As StartMenu) As Boolean()
        ' Part returns Object, so Enabled is converted to Boolean.
        Return GdalItems.Select(Function(Name) CBool(Part(Start, Name).Enabled)).ToArray()
    End Function

    <Fact>
    Public Sub StartReadsTheStoredBatchFileAndEnablesTheGdalItems()
        Dim BatchFile = NewFolder() & "OSGeo4W.bat"
        File.WriteAllText(BatchFile, "")
        ' The ini file holds one line in the form OSGeo4Win= followed by the batch file path.
        File.WriteAllText(IniFileName, "OSGeo4Win=" & BatchFile)

        Dim Start As New StartMenu
        Start.Show()

        Assert.Equal(AppName & VersionName, Start.Text)
        Assert.StartsWith("This application is provided 'As is'.", Part(Start, "Disclaimer").Text)
        Assert.Equal("Used to start OSGeo for Windows: " & BatchFile, Part(Start, "OsGeoPath").Text)
        Assert.All(GdalItemsEnabled(Start), Sub(Enabled) Assert.True(Enabled))
        ' Starting also loads the stored path into BatFile.
        Assert.Equal(BatchFile, BatFile.LongName)
        Start.Close()
    End Sub

    <Fact>
    Public Sub StartWithALostBatchFileKeepsTheGdalItemsDisabled()
        ' The named batch file is never created, so the stored path points to nothing.
        File.WriteAllText(IniFileName, "OSGeo4Win=" & NewFolder() & "OSGeo4W.bat")

        Dim Start As New StartMenu
        Start.Show()

        Assert.StartsWith("OSGeo for Windows is not avaiable.", Part(Start, "OsGeoPath").Text)
        Assert.All(GdalItemsEnabled(Start), Sub(Enabled) Assert.False(Enabled))
        Start.Close()
    End Sub

    <Fact>
    Public Sub FindOSGeo4WStoresThePickedFileAndCancelChangesNothing()
        Dim BatchFile = NewFolder() & "OSGeo4W.bat"
        File.WriteAllText(BatchFile, "")
        Dim Start As New StartMenu
        Start.Show()

        Answer(BatchFile)
        Click(Start, "IniItem")
        Assert.Equal("OSGeo4Win=" & BatchFile, File.ReadAllText(IniFileName))
        Assert.All(GdalItemsEnabled(Start), Sub(Enabled) Assert.True(Enabled))

        ' "Cancel" closes the file dialog, and "OK" closes the message that follows.
        Answer("Cancel", "OK")
        Click(Start, "IniItem")
        Assert.StartsWith("No OSGeo4W.bat was selected.", Messages.Single())
        Assert.Equal("OSGeo4Win=" & BatchFile, File.ReadAllText(IniFileName))
        Assert.Equal("Used to start OSGeo for Windows: " & BatchFile, Part(Start, "OsGeoPath").Text)
        Start.Close()
    End Sub

    <Fact>
    Public Sub EndClosesTheProgram()
        Dim Start As New StartMenu
        Start.Show()
        Click(Start, "EndItem")
        Assert.True(Start.IsDisposed)
    End Sub

End Class
