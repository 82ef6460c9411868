Imports System.ComponentModel

Public Class CalcDpi

    Private Sub CalcDpi_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'add tooltip
        Dim ToolTip1 As New ToolTip()
        ToolTip1.AutoPopDelay = 5000
        ToolTip1.InitialDelay = 1000
        ToolTip1.ReshowDelay = 500
        ToolTip1.ShowAlways = True
        ' set tooltip messages on the controls of the menu options
        ToolTip1.SetToolTip(TopStrip, "With all four variables in place, the DPI can be calculated." & EndLine & "By changing the physical unit the DPI will be recalculated.")
        ToolTip1.SetToolTip(UnitBox, "Select the unit of the phisical size of the image." & EndLine & "By changing the physical unit the DPI will be recalculated.")
        'disable all on StartMenu
        StartMenu.Enabled = False
        'add appname in titlebar
        Me.Text = AppName & " - Calculate DPI"
        'add items to unitbox
        UnitBox.Items.Add("mm")
        UnitBox.Items.Add("cm")
        UnitBox.Items.Add("inch")
        'set defaults
        UnitBox.Text = "mm"
        PhyHeightLabel.Text = "Physical height in mm"
        PhyWidthLabel.Text = "Physical width in mm"
    End Sub

    Private Sub CalcDpi_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        'enable StartMenu
        StartMenu.Enabled = True
    End Sub

    Private Sub CloseItem_Click(sender As Object, e As EventArgs) Handles CloseItem.Click
        'close CalcDpi
        Me.Close()
    End Sub

    Private Sub PhyHeightValue_KeyPress(sender As Object, e As KeyPressEventArgs) Handles PhyHeightValue.KeyPress
        'only let 0..9, ., and systemkeys input for Physical height
        If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar) Or CStr(e.KeyChar) = "." Or e.KeyChar = ControlChars.Cr) Then
            ' Replacing the character with NullChar drops the keystroke.
            e.KeyChar = ControlChars.NullChar
        Else
            'In a double there cannot be two decimalpoints
            If CStr(e.KeyChar) = "." And InStr(PhyHeightValue.Text, ".") > 0 Then
                e.KeyChar = ControlChars.NullChar
            End If
            'if Enter is pressed, focus on next Widthbox
            If e.KeyChar = ControlChars.Cr Then
                ' Enter moves focus in a loop: physical height, physical width, pixel height,
                ' pixel width, then back.
                PhyWidthValue.Focus()
            End If
        End If
    End Sub

    Private Sub PhyWidthValue_KeyPress(sender As Object, e As KeyPressEventArgs) Handles PhyWidthValue.KeyPress
        'only let 0..9, ., and systemkeys input for Physical width 
        If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar) Or CStr(e.KeyChar) = "." Or e.KeyChar = ControlChars.Cr) Then
            e.KeyChar = ControlChars.NullChar
        Else
            'In a double there cannot be two decimalpoints
            If CStr(e.KeyChar) = "." And InStr(PhyWidthValue.Text, ".") > 0 Then
                e.KeyChar = ControlChars.NullChar
            End If
            'if Enter is pressed, focus on next Heightbox
            If e.KeyChar = ControlChars.Cr Then
                PixHeightValue.Focus()
            End If
        End If
    End Sub

    Private Sub PixHeightValue_KeyPress(sender As Object, e As KeyPressEventArgs) Handles PixHeightValue.KeyPress
        'let only 0..9 and systemkeys input for height in pixel 
        If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = ControlChars.Cr) Then
            e.KeyChar = ControlChars.NullChar
        Else
            'if Enter is pressed, focus next pixel widthbox
            If e.KeyChar = ControlChars.Cr Then
                PixWidthValue.Focus()
            End If
        End If
    End Sub

    Private Sub PixwidthValue_KeyPress(sender As Object, e As KeyPressEventArgs) Handles PixWidthValue.KeyPress
        'let only 0..9 and systemkeys input for width in pixel 
        If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = ControlChars.Cr) Then
            e.KeyChar = ControlChars.NullChar
        Else
            'if Enter is pressed, focus next physical heightbox
            If e.KeyChar = ControlChars.Cr Then
                PhyHeightValue.Focus()
            End If
        End If
    End Sub

    Private Sub CalculateItem_Click(sender As Object, e As EventArgs) Handles CalculateItem.Click
        'read all four values and calculate dpi's
        If Len(Trim(PhyHeightValue.Text)) > 0 And Len(Trim(PhyWidthValue.Text)) > 0 And Len(Trim(PixHeightValue.Text)) > 0 And Len(Trim(PixWidthValue.Text)) > 0 Then
            ' Val reads only the leading number and always uses "." as the decimal point, whatever
            ' the culture, which is why the key filters accept "." alone. Empty or non-numeric
            ' text gives 0, and a physical size of 0 yields Infinity, or NaN when the pixel count
            ' is 0 too, without an exception.
            Dim HorRes As Double = Val(PixWidthValue.Text) / Val(PhyWidthValue.Text)
            Dim VerRes As Double = Val(PixHeightValue.Text) / Val(PhyHeightValue.Text)
            Dim ResInPhysicalUnit As Double
            'the calculation steps differ when a different unit is selected
            Select Case UnitBox.Text
                Case "mm"
                    ' The pixels per mm are scaled to pixels per inch, e.g. 600 px over 50.8 mm is
                    ' 11.811 px/mm, times 25.4 gives 300 DPI.
                    HorRes *= 25.4
                    VerRes *= 25.4
                    ' The average is the plain mean, so 300 and 200 DPI give 250.
                    ResInPhysicalUnit = (HorRes + VerRes) / 2
                Case "cm" 'the factor 2.54 which is 25.4/10, which makes a metric cm
                    ' For example, 600 px over 5.08 cm is 118.11 px/cm, times 2.54 gives 300 DPI.
                    HorRes *= 2.54
                    VerRes *= 2.54
                    ResInPhysicalUnit = (HorRes + VerRes) / 2
                Case "inch"
                    'no calculations necessary 
                    ResInPhysicalUnit = (HorRes + VerRes) / 2
                ' Text typed into UnitBox that matches no list item lands here and shows zeros.
                Case Else
                    'values arent correct, reset
                    HorRes = 0
                    VerRes = 0
                    ResInPhysicalUnit = 0
            End Select
            'add resolutions to labels
            HorResValue.Text = CStr(HorRes)
            VerResValue.Text = CStr(VerRes)
            ResValue.Text = CStr(ResInPhysicalUnit)
        End If
    End Sub

    ''' <summary>
    ''' ChangeUnit runs on every edit, so an unlisted unit shows the warning box once per keystroke.
    ''' </summary>
    Private Sub PhyHeightValue_TextChanged(sender As Object, e As EventArgs) Handles PhyHeightValue.TextChanged
        'Physical size input has been changed, current resolution not valid anymore
        ClearResolutions()
        'should changes be made to unit for physical size? then adapt to it
        ChangeUnit()
    End Sub

    Private Sub PhyWidthValue_TextChanged(sender As Object, e As EventArgs) Handles PhyWidthValue.TextChanged
        'Physical size input has been changed, current resolution not valid anymore
        ClearResolutions()
        'should changes be made to unit for physical size? then adapt to it
        ChangeUnit()
    End Sub

    Private Sub PixHeightValue_TextChanged(sender As Object, e As EventArgs) Handles PixHeightValue.TextChanged
        'Pixel size input has been changed, current resolution not valid anymore
        ClearResolutions()
        'should changes be made to unit for physical size? then adapt to it
        ChangeUnit()
    End Sub

    Private Sub PixWidthValue_TextChanged(sender As Object, e As EventArgs) Handles PixWidthValue.TextChanged
        'Pixel size input has been changed, current resolution not valid anymore
        ClearResolutions()
        'should changes be made to unit for physical size? then adapt to it
        ChangeUnit()
    End Sub

    Private Sub ClearResolutions()
        'make fields empty
        HorResValue.Text = ""
        VerResValue.Text = ""
        ResValue.Text = ""
    End Sub

    Private Sub ChangeUnit()
        'current unit for physical size 
        Select Case UnitBox.Text
            Case "mm"
                PhyHeightLabel.Text = "Physical height in mm"
                PhyWidthLabel.Text = "Physical width in mm"
            Case "cm"
                PhyHeightLabel.Text = "Physical height in cm"
                PhyWidthLabel.Text = "Physical width in cm"
            Case "inch"
                PhyHeightLabel.Text = "Physical height in inch"
                PhyWidthLabel.Text = "Physical width in inch"
            Case Else
                MsgBox("unit for physical size isn't correct, choose from list.", MsgBoxStyle.Exclamation, AppName & " - Warning")
        End Select
    End Sub

    ''' <summary>
    ''' This recalculates first and relabels second; the calculation writes nothing unless all four
    ''' fields hold text.
    ''' </summary>
    Private Sub UnitBox_TextChanged(sender As Object, e As EventArgs) Handles UnitBox.TextChanged
        'unit of physical size changed, calculate new resolution
        CalculateItem_Click(sender, e)
        'adapt the unit on labels
        ChangeUnit()
    End Sub
End Class
