Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The demo's start: the application opens frmDemo, the default instance that the dialogs
    ''' reach as frmDemo.
    ''' </summary>
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.My.Forms.frmDemo
        End Sub

    End Class

End Namespace
