Namespace My

    ''' <summary>The program starts with Form1, the input window; closing it ends the program.</summary>
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.GearTrax.Form1
        End Sub
    End Class

End Namespace
