Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Plays the user for the tests: answers the program's file dialogs and message boxes in the order
''' given, and reaches the controls that the forms keep as Friend.
''' </summary>
Public Module User

    Private ReadOnly Replies As New Queue(Of String)
    Private Clock As Timer
    Private ReadOnly EmptyFolder As String = NewFolder()

    ''' <summary>
    ''' The text of every message box answered since the last call of Answer.
    ''' </summary>
    Public ReadOnly Messages As New List(Of String)

    ''' <summary>
    ''' Queues the replies: a path for a file dialog, "Pages 1 to 2" for a print dialog, or a button's
    ''' text (Yes, No, OK, Cancel) for any of them or a message box. A timer on the calling thread
    ''' gives them while the box is open.
    ''' </summary>
    Public Sub Answer(ParamArray Texts As String())
        Replies.Clear()
        Messages.Clear()
        For Each Reply In Texts
            Replies.Enqueue(Reply)
        Next
        If Clock IsNot Nothing Then Clock.Dispose()
        SelectFile.FileName = ""
        OpenDialogsInAnEmptyFolder()
        Clock = New Timer With {.Interval = 50}
        AddHandler Clock.Tick, AddressOf GiveReply
        Clock.Start()
    End Sub

    Private Sub GiveReply(sender As Object, e As EventArgs)
        For Each Box In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToList()
            Dim Text = If(Replies.Count > 0, Replies.Dequeue(), "Cancel")
            Dim Buttons = Box.Controls.OfType(Of Button)()
            If Box.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Box)))
            ElseIf Text.StartsWith("Pages ") Then
                ' A print dialog's reply "Pages 1 to 2" chooses that range.
                Dim Range = Box.Controls.OfType(Of GroupBox).Single(Function(g) g.Text = "Print range")
                Range.Controls.OfType(Of RadioButton).Single(Function(r) r.Text = "Pa&ges").Checked = True
                Range.Controls.OfType(Of TextBox).First().Text = Text.Split(" "c)(1)
                Range.Controls.OfType(Of TextBox).Last().Text = Text.Split(" "c)(3)
                Text = "OK"
            ElseIf Path.IsPathRooted(Text) Then
                Box.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = Text
                Text = "Open"
            End If
            ' A reply that fits no button is kept in Messages, and the box closes by its last button.
            Dim Button = Buttons.FirstOrDefault(Function(b) b.Text = Text)
            If Button Is Nothing Then
                Messages.Add("No button for the reply " & Text)
                Button = Buttons.Last()
            End If
            Button.PerformClick()
            OpenDialogsInAnEmptyFolder()
        Next
    End Sub

    ''' <summary>
    ''' Mono's file dialog opens in the folder of the last file chosen and draws thumbnails of the
    ''' pictures there on a thread that can deadlock with the dialog's closing or corrupt GDI+'s heap.
    ''' Every dialog opens in an empty folder instead (Answer clears the file that the shared dialog
    ''' remembers); a reply names the whole path.
    ''' </summary>
    Private Sub OpenDialogsInAnEmptyFolder()
        Dim Config = GetType(Form).Assembly.GetType("System.Windows.Forms.MWFConfig")
        Config.GetMethod("SetValue").Invoke(Nothing, {"FileDialog", "LastFolder", EmptyFolder})
    End Sub

    ''' <summary>
    ''' The control or field that a form keeps under this name, whether public or not.
    ''' </summary>
    Public Function Part(Owner As Object, Name As String) As Object
        Dim Flags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance
        Dim Member = Owner.GetType().GetProperty(Name, Flags)
        If Member IsNot Nothing Then Return Member.GetValue(Owner)
        Return Owner.GetType().GetField(Name, Flags).GetValue(Owner)
    End Function

    ''' <summary>
    ''' Clicks a menu item as the user does; a disabled item does nothing.
    ''' </summary>
    Public Sub Click(Owner As Form, Item As String)
        CType(Part(Owner, Item), ToolStripItem).PerformClick()
    End Sub

    ''' <summary>
    ''' Opens a build window on the file of the first reply, extracts and builds; gives the JPR text.
    ''' </summary>
    Public Function Build(Window As Form, ParamArray Replies As String()) As String
        Answer(Replies)
        Window.Show()
        Click(Window, "ExtractItem")
        Click(Window, "BuildItem")
        Return Part(Window, "JprDataBox").Text
    End Function

    ''' <summary>
    ''' A new empty folder, its path ending in "/".
    ''' </summary>
    Public Function NewFolder() As String
        Dim Folder = Path.Combine(Path.GetTempPath(), "dordatra-" & Guid.NewGuid().ToString("N")) & "/"
        Directory.CreateDirectory(Folder)
        Return Folder
    End Function

    ''' <summary>
    ''' Writes the lines with the program's line end, CRLF, after each.
    ''' </summary>
    Public Function WriteLines(FileName As String, ParamArray Lines As String()) As String
        File.WriteAllText(FileName, String.Join(EndLine, Lines) & EndLine)
        Return FileName
    End Function

End Module
