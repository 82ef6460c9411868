Option Explicit On
Imports System.IO
Imports System.Threading
Imports System.Threading.Thread
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.ComponentModel

Imports DORDATRA.Common

''' <summary>
''' Start window: shows name, version and disclaimer, keeps the OSGeo4W batch path in dordatra.ini, and
''' opens every tool window. Menu items that need OSGeo4W are enabled only once that batch file is
''' confirmed.
''' </summary>
Public Class StartMenu

    ' this defines the applications starting point with its menu
    ' no computations are done here but every submenu item is called

    Public IniFile As FileNameStructure       ' application INI file

    Public IniContent As String       ' content INI file

    Public PrintFont As Font        ' content needs to be printed
    Public ContentString As String  ' printed content

    Private Sub DORDATRA_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim frmToolTip As New ToolTip
        frmToolTip.AutoPopDelay = 5000
        frmToolTip.InitialDelay = 1000
        frmToolTip.ReshowDelay = 500
        frmToolTip.ShowAlways = True
        frmToolTip.SetToolTip(Me.TopStrip, "Select a menu item to start a functionality.")

        '---------------------------------------------------------------------------------------------------------------------
        'interface adaption
        '---------------------------------------------------------------------------------------------------------------------
        Me.Text = AppName & VersionName             'show name and version
        ' Defaults before CheckGdalPath runs: items that need OSGeo4W start disabled, the others
        ' are always enabled.
        Me.TopStrip.Enabled = True                  ' show menubar always when an image is in the monitor
        Me.IniItem.Enabled = True
        Me.EndItem.Enabled = True
        Me.InfoPdfItem.Enabled = False
        Me.InfoTifItem.Enabled = False
        Me.InfoOziItem.Enabled = True
        Me.InfoImageItem.Enabled = True
        Me.Map2JprItem.Enabled = True
        Me.Mobac2JprItem.Enabled = True
        Me.InfoJprItem.Enabled = True
        Me.Pdf2JprItem.Enabled = False
        Me.Tiff2JprItem.Enabled = False
        Me.ConvOziItem.Enabled = False
        Me.InfoMrSidItem.Enabled = False
        Me.ConvMrSidItem.Enabled = False

        ' show disclaimer and full GDAL text
        Disclaimer.Text = "This application is provided 'As is'. The use of the application is on your own risk. " _
            & "Direct or indirect damage by using this application is users responsibility/risk, not the application-builders. " _
            & "Redistribution by a third party (commercial of non-commercial) is prohibit. Download the application direct from https://www.mapsoftware.example." _
            & Common.EndLine & Common.EndLine _
            & "This application uses GDAL/OGR which licensed under an MIT/X style license with the following terms:" & Common.EndLine _
            & "Permission is hereby granted, free of charge, to any person obtaining a copy of this software and associated documentation files " _
            & "(the 'Software'), to deal in the Software without restriction, including without limitation the rights to use, copy, modify, merge, " _
            & "publish, distribute, sublicense, and/or sell copies of the Software, and to permit persons to whom the Software is furnished to do so, " _
            & "subject to the following conditions:" & Common.EndLine & Common.EndLine _
            & "THE SOFTWARE IS PROVIDED 'AS IS', WITHOUT WARRANTY OF ANY KIND, EXPRESS OR IMPLIED, INCLUDING BUT NOT LIMITED TO THE WARRANTIES " _
            & "OF MERCHANTABILITY, FITNESS FOR A PARTICULAR PURPOSE AND NONINFRINGEMENT. IN NO EVENT SHALL THE AUTHORS OR COPYRIGHT HOLDERS BE LIABLE " _
            & "FOR ANY CLAIM, DAMAGES OR OTHER LIABILITY, WHETHER IN AN ACTION OF CONTRACT, TORT OR OTHERWISE, " _
            & "ARISING FROM, OUT OF OR IN CONNECTION WITH THE SOFTWARE OR THE USE OR OTHER DEALINGS IN THE SOFTWARE." & Common.EndLine

        ' define OsGeoPath for often used batch file
        CheckGdalPath()

    End Sub

    ' routine to find OsGeoPath.bat to make OSGeo4W programmes executable and configure associated environment settings
    '---------------------------------------------------------------------------------------------------------------------
    Private Sub CheckGdalPath()

        Dim IniPos As Integer                       ' position searched text in the ini file
        Dim IniSplit() As String                    ' stringarray found

        ' IniFile must be set here before FindChangeOS can write to it; this is why CheckGdalPath
        ' runs during Load. If the ini file does not exist, the items stay disabled and the status
        ' label keeps its designer text.
        IniFile = SplitFileName(My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\dordatra.ini")
        'the ini file is placed in the user's document directory and not in the .exe folder to be able to read from web directories

        ' batch file already found but could lost its connection
        If My.Computer.FileSystem.FileExists(IniFile.LongName) Then
            IniContent = My.Computer.FileSystem.ReadAllText(IniFile.LongName)
            ' check if stored path exist and content is valid, otherwise try to set path via menu item
            IniPos = InStr(IniContent, "=")
            ' If the file has no "=", neither branch below runs and the load defaults stay in
            ' place.
            If IniPos > 0 Then
                ' FindChangeOS writes one "OSGeo4Win=<path>" with no line break, so element 1 is
                ' the whole path. A path that itself contains "=" would be cut at that sign, and a
                ' trailing line break would make FileExists fail.
                IniSplit = Split(IniContent, "=")
                If My.Computer.FileSystem.FileExists(IniSplit(1)) Then
                    ' BatFile is assigned only when the stored file still exists on disk.
                    BatFile = SplitFileName(IniSplit(1)) ' does not change confirmed path

                    ' bat file found, display statuslabel and activate buttons
                    '---------------------------------------------------------------------------------------------------------------------
                    Me.OsGeoPath.Text = "Used to start OSGeo for Windows: " & BatFile.LongName
                    Me.InfoPdfItem.Enabled = True
                    Me.InfoTifItem.Enabled = True
                    Me.Pdf2JprItem.Enabled = True
                    Me.Tiff2JprItem.Enabled = True
                    Me.ConvOziItem.Enabled = True
                    Me.InfoMrSidItem.Enabled = True
                    Me.ConvMrSidItem.Enabled = True
                    Exit Sub
                End If

                ' bat file not yet found
                '---------------------------------------------------------------------------------------------------------------------
                Me.OsGeoPath.Text = "OSGeo for Windows is not avaiable. ( to activate: File > Find OSGeo4W.bat)"
                Me.InfoPdfItem.Enabled = False
                Me.InfoTifItem.Enabled = False
                Me.Pdf2JprItem.Enabled = False
                Me.Tiff2JprItem.Enabled = False
                Me.ConvOziItem.Enabled = False
                Me.InfoMrSidItem.Enabled = False
                Me.ConvMrSidItem.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Lets the user pick OSGeo4W.bat, stores it in dordatra.ini and enables the OSGeo4W items. This
    ''' needs IniFile, which CheckGdalPath sets.
    ''' </summary>
    Public Sub FindChangeOS()

        Dim BatchFile As FileNameStructure          ' selected file
        Dim IniText As String                       ' text to show or to store

        ' get OsGeo .bat path
        '---------------------------------------------------------------------------------------------------------------------
        Dim MyBatFile As New OpenFileDialog
        MyBatFile.InitialDirectory = "c:\"
        MyBatFile.Filter = "OSGeo4W-file | OSGeo4W.bat"
        MyBatFile.Multiselect = False
        ' The dialog result is not checked. A cancel leaves FileName empty, and the empty check
        ' below handles it.
        MyBatFile.ShowDialog()

        ' check undefined return value
        '---------------------------------------------------------------------------------------------------------------------
        BatchFile = SplitFileName(MyBatFile.FileName)

        ' File not found
        If Len(BatchFile.LongName) = 0 Then
            ' Cancel or no selection: the existing ini file, BatFile and menu states are left as
            ' they were.
            IniText = "No OSGeo4W.bat was selected. Without this file/information the application will not work correctly!"
            MsgBox(IniText, MsgBoxStyle.Exclamation, "Warning")

            ' stored user allocated file and path information in the user's documents folder (dordatra.ini)
        Else
            'define global path
            BatFile = SplitFileName(BatchFile.LongName)

            ' refresh directiory information
            If My.Computer.FileSystem.FileExists(IniFile.LongName) Then My.Computer.FileSystem.DeleteFile(IniFile.LongName)
            ' Must keep the key=value form that CheckGdalPath splits on "=". The key name itself
            ' is never checked when reading.
            IniText = "OSGeo4Win=" & BatFile.LongName
            My.Computer.FileSystem.WriteAllText(IniFile.LongName, IniText, False)

            'adopt interface
            Me.OsGeoPath.Text = "Used to start OSGeo for Windows: " & BatFile.LongName
            Me.InfoPdfItem.Enabled = True
            Me.InfoTifItem.Enabled = True
            Me.InfoMrSidItem.Enabled = True
            Me.Pdf2JprItem.Enabled = True
            Me.Tiff2JprItem.Enabled = True
            Me.MrSid2JprItem.Enabled = True
            Me.ConvOziItem.Enabled = True
            Me.ConvMrSidItem.Enabled = True

        End If

    End Sub

    '---------------------------------------------------------------------------------------------------------------------
    ' Handles
    '---------------------------------------------------------------------------------------------------------------------
    Private Sub IniItem_Click(sender As Object, e As EventArgs) Handles IniItem.Click
        FindChangeOS()
    End Sub

    Private Sub EndItem_Click(sender As Object, e As EventArgs) Handles EndItem.Click
        Me.Close() ' exit
    End Sub

    Private Sub InfoPdfItem_Click(sender As Object, e As EventArgs) Handles InfoPdfItem.Click
        PdfInfo.Show()
    End Sub

    Private Sub InfoTifItem_Click(sender As Object, e As EventArgs) Handles InfoTifItem.Click
        TiffInfo.Show()
    End Sub

    Private Sub InfoMrSidItem_Click(sender As Object, e As EventArgs) Handles InfoMrSidItem.Click
        SidInfo.Show()
    End Sub

    Private Sub InfoOziItem_Click(sender As Object, e As EventArgs) Handles InfoOziItem.Click
        OziInfo.Show()
    End Sub

    Private Sub InfoImageItem_Click(sender As Object, e As EventArgs) Handles InfoImageItem.Click
        ImageInfo.Show()
    End Sub

    Private Sub InfoJprItem_Click(sender As Object, e As EventArgs) Handles InfoJprItem.Click
        JprInfo.Show()
    End Sub

    Private Sub Pdf2JprItem_Click(sender As Object, e As EventArgs) Handles Pdf2JprItem.Click
        PdfBuild.Show()
    End Sub

    Private Sub Tiff2JprItem_Click(sender As Object, e As EventArgs) Handles Tiff2JprItem.Click
        TiffBuild.Show()
    End Sub

    Private Sub MrSid2JprItem_Click(sender As Object, e As EventArgs) Handles MrSid2JprItem.Click
        SidBuild.Show()
    End Sub

    Private Sub Map2JprItem_Click(sender As Object, e As EventArgs) Handles Map2JprItem.Click
        OziBuild.Show()
    End Sub

    Private Sub Mobac2JprItem_Click(sender As Object, e As EventArgs) Handles Mobac2JprItem.Click
        MobacBuild.Show()
    End Sub

    Private Sub CalcDpiItem_Click(sender As Object, e As EventArgs) Handles CalcDpiItem.Click
        CalcDpi.Show()
    End Sub

    Private Sub ConvOziItem_Click(sender As Object, e As EventArgs) Handles ConvOziItem.Click
        ConvOzi.Show()
    End Sub

    Private Sub ConvMrSidItem_Click(sender As Object, e As EventArgs) Handles ConvMrSidItem.Click
        SidConv.Show()
    End Sub

    Private Sub EditJprItem_Click(sender As Object, e As EventArgs) Handles EditJprItem.Click
        JprEdit.Show()
    End Sub

    '---------------------------------------------------------------------------------------------------------------------
    ' Printing
    '---------------------------------------------------------------------------------------------------------------------
    Public Sub PrintContent(ByVal Content As String, ByVal ContentFont As Font, ByVal LandScape As Boolean)

        ' set options
        PrintString.DefaultPageSettings.Landscape = LandScape
        ' Orientation must be set before the pages are split, because BuildPages is given
        ' different values for each orientation.
        If LandScape Then
            BuildPages(Content, 110, 40)
        Else
            BuildPages(Content, 80, 55)
        End If

        ' choose printer and launch printing
        SelectPrinter.Document = Me.PrintString
        SelectPrinter.PrinterSettings = Me.PrintString.PrinterSettings
        SelectPrinter.AllowSomePages = True
        If SelectPrinter.ShowDialog() = DialogResult.OK Then
            ' PrintString_PrintPage reads PrintFont and ContentString, so both must be set before
            ' each Print() call.
            Me.PrintFont = ContentFont              ' fixed lettertype
            Dim PageCount As Integer = NumberOfPages
            PagePointer = 0
            ' Inclusive bound: with NumberOfPages = 2, pages 0, 1 and 2 are printed and labelled
            ' "page 0" to "page 2". A range chosen in the dialog counts by these labels.
            If SelectPrinter.PrinterSettings.PrintRange = PrintRange.SomePages Then
                PagePointer = SelectPrinter.PrinterSettings.FromPage
                PageCount = Math.Min(SelectPrinter.PrinterSettings.ToPage, NumberOfPages)
            End If
            While PagePointer <= PageCount
                ContentString = PageToPrint(PagePointer) & Common.EndLine & "page " & CStr(PagePointer) & Common.EndLine
                ' Copied on every pass so that each job goes to the printer and settings chosen in
                ' the dialog.
                Me.PrintString.PrinterSettings = SelectPrinter.PrinterSettings
                ' Each call is a separate print job holding one page, because the handler never
                ' sets HasMorePages.
                Me.PrintString.Print()
                PagePointer = PagePointer + 1
            End While
        End If

    End Sub

    Private Sub PrintString_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrintString.PrintPage
        ' Drawn unwrapped from offset 20, 20, so lines wider than the page are clipped rather than
        ' wrapped.
        e.Graphics.DrawString(ContentString, PrintFont, Brushes.Black, 20, 20) 'All Content printing is here
    End Sub

End Class
