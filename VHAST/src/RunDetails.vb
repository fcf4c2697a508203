''' <summary>
''' Progress window for a run: loading resets it, sets GetMessages and starts a timer that shows the
''' elapsed time, while cancelling or closing goes through Main.CancelarCalculo and lets the form
''' close only once Main.cancelled is set, unless Main.Done already is.
''' </summary>
Public Class RunDetails
    Public GetMessages As Boolean = False
    Dim startTime As DateTime

    Private Sub RunDetails_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Not Main.Done Then
            If Main.cancelled Then
                GetMessages = False
                Main.WindowState = FormWindowState.Maximized
            Else
                Main.CancelarCalculo()
                If Main.cancelled Then
                    GetMessages = False
                    Main.WindowState = FormWindowState.Maximized
                End If
                ' Keeps the window open when the cancel request did not leave Main.cancelled set.
                e.Cancel = Not Main.cancelled
            End If
        End If
    End Sub

    Private Sub RunDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
        ResetForm()

    End Sub

    Private Sub ResetForm()

        startTime = Now
        Timer1.Start()
        GetMessages = True
        ProgressBar1.Value = 0
        ButtonCancel.Enabled = True
        ListBoxMsg.Items.Clear()

    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim elapsedTime As TimeSpan
        elapsedTime = Now() - startTime
        ' Days are dropped because only the Hours component is used; 1 h 2 min 5 s shows as
        ' 01:02:05.
        LabelTimer.Text = Format(elapsedTime.Hours, "00") & ":" & Format(elapsedTime.Minutes, "00") & ":" & Format(elapsedTime.Seconds, "00")
    End Sub

    Private Sub ButtonCancel_Click(sender As System.Object, e As System.EventArgs) Handles ButtonCancel.Click

        Main.CancelarCalculo()
        If Main.cancelled Then
            Me.Close()
        End If

    End Sub

End Class
