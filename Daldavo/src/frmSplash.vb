''' <summary>
''' Shows the main form as soon as the splash loads, so both windows are open together. Clicking the
''' splash's background, picture or any of its labels closes it, and so does one window message
''' caught in WndProc. The link label starts a browser at a fixed address.
''' </summary>
Public Class frmSplash
    Private Sub frmSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Show is not modal, so Load carries on and the splash stays open until one of the click
        ' handlers closes it.
        frmMain.Show()
    End Sub

    Private Sub frmSplash_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        Me.Close()
    End Sub

    Private Sub picbxWelcome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picbxWelcome.Click
        Me.Close()
    End Sub

    Private Sub lblCommon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCommon.Click
        Me.Close()
    End Sub

    Private Sub lblVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblVersion.Click
        Me.Close()
    End Sub

    Private Sub lblcopyright_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblcopyright.Click
        Me.Close()
    End Sub

    Private Sub lblproctected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblproctected.Click
        Me.Close()
    End Sub

    Private Sub lnkdaldavo_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkdaldavo.LinkClicked

        ' create the Process object
        Dim proc As New Process

        ' If the browser is missing or fails to start, the exception lands in the empty Catch, so
        ' the link does nothing and the splash stays open.
        Try
            Dim psi As ProcessStartInfo
            Dim szCmdLine As String
            ' store the command line in a string
            szCmdLine = "www.daldavo.example"

            ' initialize the ProcessInfo object
            psi = New ProcessStartInfo("iexplore.exe", szCmdLine)
            proc.StartInfo = psi
            proc.Start()
            ' The browser is left to run on its own, so the welcome screen keeps responding; any
            ' start failure is swallowed below.
            proc.Dispose()
        Catch ex As Exception
        End Try

    End Sub
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Select Case m.Msg
            ' Close only starts closing the form; the message still reaches MyBase.WndProc below,
            ' so the base class handles it as usual.
            Case &HA3
                Me.Close()
        End Select
        MyBase.WndProc(m)
    End Sub
End Class
