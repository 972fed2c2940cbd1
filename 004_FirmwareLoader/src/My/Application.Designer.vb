Option Strict On
Option Explicit On


Namespace My

    'The start of the program: the framework builds MyApplication and shows the form set here.
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Firmware_Loader.Form1
        End Sub
    End Class
End Namespace
