Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' The start window is StartMenu's default instance, the one every tool window reaches as
        ''' StartMenu.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.DORDATRA.StartMenu
        End Sub

    End Class

End Namespace
