Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The start: mdi2020 is the main form; its Load calls MainAndSub.Main.
    ''' </summary>
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.IdeaAI2026.mdi2020.Instance
        End Sub
    End Class
End Namespace
