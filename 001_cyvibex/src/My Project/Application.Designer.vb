Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The start: fmdiNenkan is the main form; its Load calls basFileN.Main.
    ''' </summary>
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.cyvibex.fmdiNenkan
        End Sub
    End Class
End Namespace
