''' <summary>
''' Dialog that shows the running assembly's file version in lblVer, and falls back to the text
''' "Version: Trial" when that lookup throws. The rest of the form only reacts to clicks. OK closes
''' the form. The trial, wmail2 and wsite2 handlers each pass a fixed target to the shell through
''' Process.Start: a purchase page, a mail address or a web address.
''' </summary>
Friend Class About

    Private Sub About_Load(ByVal Sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            lblVer.Text = "Version: " & System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileVersion
        Catch
            lblVer.Text = "Version: Trial"
        End Try

    End Sub

    Private Sub OK_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles OK.Click
        Me.Close()

    End Sub


    Private Sub trial_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles trial.Click
        System.Diagnostics.Process.Start("http://www.solvotro.com/purchase.html")

    End Sub

    Private Sub wmail2_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles wmail2.Click
        System.Diagnostics.Process.Start("Mailto:solvotro@gmail.com")

    End Sub

    Private Sub wsite2_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles wsite2.Click
        System.Diagnostics.Process.Start("http://www.solvotro.com")

    End Sub
End Class
