''' <summary>
''' Checks a remote version file and downloads an installer, pacing the steps with a timer-driven
''' progress bar that rises by 10 per tick. On the fifth tick it stops the timer and compares the
''' server's version text with the running version; a match closes the form. Otherwise the timer
''' restarts, and five ticks later the installer is downloaded and the form closes. A network error
''' shows its message and closes the form.
''' </summary>
Public Class Form1

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Timer1.Start()
    End Sub

    Private Async Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ProgressBar1.Increment(10)


        Try
            If ProgressBar1.Value = 50 Then
                ' Stopping before the await keeps further ticks from re-entering this handler
                ' while the request is pending.
                Timer1.Stop()

                Dim request As Net.HttpWebRequest = Net.WebRequest.Create(My.Settings.UpdateServer & "/assets/txt/bv-ver.txt")
                Dim response As Net.HttpWebResponse = Await request.GetResponseAsync()

                Dim sr As IO.StreamReader = New IO.StreamReader(response.GetResponseStream())
                Dim newestversion As String = sr.ReadToEnd()
                response.Close()
                Dim currentversion As String = Application.ProductVersion
                ' Trim drops trailing whitespace or newlines from the file; any other difference,
                ' even an older server version, counts as an update.
                If newestversion.Trim() = currentversion Then
                    MsgBox("No Update was Found", MsgBoxStyle.Information, "Error")
                    Timer1.Stop()
                    ProgressBar1.Value = 0
                    Me.Close()
                Else
                    Label1.Text = "Downloading Updates..."
                    Timer1.Start()
                End If
            End If

            If ProgressBar1.Value = 100 Then
                Timer1.Stop()
                My.Computer.Network.DownloadFile(My.Settings.UpdateServer & "/assets/bv-client/setup.msi", "C:\Users\Public\BV-Client\setup.msi")
                My.Computer.FileSystem.DeleteFile("C:\Users\Public\BV-Client\key.txt")
                Me.Close()
            End If
        Catch ex As Net.WebException
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
            Me.Close()
        End Try

    End Sub
End Class
