Imports System.IO
Imports System.IO.Ports
Imports System.Threading
Imports Connecteur_LEAP

' Form1 is driven through its default instance (My.Forms), as the program starts it; its Leap
' sensor calls the listener from a thread of its own.
Public Class FormTests
    Private Shared ReadOnly Stubs As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/")

    ' Shows a new default instance of Form1, its Leap sensor fed these frames (none: no sensor),
    ' after handing it to watch.
    Private Shared Function Show(Optional frames As String = Nothing, Optional watch As Action(Of Form1) = Nothing) As Form1
        Connecteur_LEAP.My.MyProject.Forms.Form1 = Nothing
        Dim framesFile As String = Nothing
        If frames IsNot Nothing Then
            framesFile = Path.GetTempFileName()
            File.WriteAllText(framesFile, frames)
        End If
        Environment.SetEnvironmentVariable("LEAP_FRAMES", framesFile)
        Dim form = Connecteur_LEAP.My.MyProject.Forms.Form1
        watch?.Invoke(form)
        form.Show()
        Return form
    End Function

    Private Shared Sub WaitFor(condition As Func(Of Boolean))
        Dim watch = Stopwatch.StartNew()
        While Not condition() AndAlso watch.ElapsedMilliseconds < 10000
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        Assert.True(condition())
    End Sub

    ' Starts the Arduino stand-in at a port of its own and, once the form's frames are played, presses
    ' Connecter; then runs the test's body and ends the stand-in (SIGTERM, so that its /dev link goes).
    Private Shared Sub Connect(form As Form1, port As String, body As Action(Of Process))
        Using arduino = Process.Start(New ProcessStartInfo("sh", Stubs & "arduino.sh " & port) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Try
                WaitFor(Function() File.Exists(port) AndAlso form.Label1.Text = "Déconnecté")
                form.RichTextBox3.Text = port
                form.Button2.PerformClick()
                body(arduino)
            Finally
                Process.Start("kill", arduino.Id.ToString()).WaitForExit()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ListsPortsAndInitialisesWithoutSensor()
        Dim form = Show()
        Dim ports = SerialPort.GetPortNames()
        Assert.Equal({"Ports disponibles :"}.Concat(ports), form.RichTextBox2.Lines)
        Assert.Equal(If(ports.LastOrDefault(), ""), form.RichTextBox3.Text)
        WaitFor(Function() form.Label1.Text = "Initialisation")
    End Sub

    <Fact>
    Public Sub ShowsSensorConnectAndDisconnect()
        Dim seen As New List(Of String)
        Show("100000" & vbLf, Sub(form) AddHandler form.Label1.TextChanged, Sub() seen.Add(form.Label1.Text))
        WaitFor(Function() seen.Contains("Déconnecté"))
        Assert.Equal({"Initialisation", "Placer votre main au dessus du capteur pour commencer.", "Détection en cours...", "Déconnecté"}, seen)
    End Sub

    <Fact>
    Public Sub FollowsHandAtMostEvery40msWithOffsets()
        Dim depths As New List(Of String)
        Dim form = Show("100000 10 150 -50" & vbLf & "120000 99 99 99" & vbLf & "200000" & vbLf & "300000" & vbLf & "400000 10 150 -50" & vbLf,
                        Sub(shown) AddHandler shown.ypos.TextChanged, Sub() depths.Add(shown.ypos.Text))
        WaitFor(Function() form.ypos.Text = "250")
        Assert.Equal({"-10", "250", "50"}, {form.xpos.Text, form.ypos.Text, form.zpos.Text})
        Assert.True(form.GroupBox3.Visible)
        form.TextBox1.Text = "-100"
        ' An emptied height offset, being retyped, leaves the height as it was.
        form.TextBox2.Text = ""
        WaitFor(Function() form.Label1.Text = "Déconnecté")
        Assert.Equal({"250", "150"}, depths)
        Assert.Equal({"-10", "50"}, {form.xpos.Text, form.zpos.Text})
    End Sub

    <Fact>
    Public Sub ConnecterSendsFramesToArduino()
        Dim form = Show("100000 10 150 -50" & vbLf)
        ' A port that is not there: its error is shown, and Connecter can be pressed again.
        WaitFor(Function() form.GroupBox3.Visible)
        form.RichTextBox3.Text = "/dev/ttyUSB90"
        form.Button2.PerformClick()
        Assert.True(form.Button2.Enabled)
        Assert.NotEqual("", form.Label5.Text)
        Connect(form, "/dev/ttyUSB91",
                Sub(arduino)
                    Assert.False(form.Button2.Enabled)
                    Dim line = arduino.StandardOutput.ReadLineAsync()
                    WaitFor(Function() line.IsCompleted)
                    Assert.Equal("x250z050", line.Result)
                    Assert.Equal("x250z050", form.Label5.Text)
                    ' The board is unplugged: sending stops, and Connecter can be pressed again.
                    Process.Start("kill", arduino.Id.ToString()).WaitForExit()
                    WaitFor(Function() form.Button2.Enabled)
                    Assert.NotEqual("x250z050", form.Label5.Text)
                End Sub)
    End Sub

    <Fact>
    Public Sub FramePadsDepthAndBoundsHeight()
        Dim form = Show("100000 10 150 -50" & vbLf)
        Connect(form, "/dev/ttyUSB92",
                Sub(arduino)
                    For Each rule In {({"-7", "-5", "x007z000"}), ({"45", "250", "x045z110"}), ({"1234", "250", "x1234z110"})}
                        form.ypos.Text = rule(0)
                        form.zpos.Text = rule(1)
                        WaitFor(Function() form.Label5.Text = rule(2))
                    Next
                End Sub)
    End Sub

    <Fact>
    Public Sub EmptyPortBoxKeepsDefaultName()
        Using form As New Form1()
            Assert.Equal("COM1", form.SetPortName("COM1"))
        End Using
    End Sub

    <Fact>
    Public Sub ProgramStartsAndEndsWhenClosed()
        Connecteur_LEAP.My.MyProject.Forms.Form1 = Nothing
        Dim windows = Process.Start("openbox")
        Dim program = Process.Start("mono", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ConnecteurLEAP.exe"))
        WaitFor(Function()
                    Dim close = Process.Start("wmctrl", "-c ""Connecteur LEAP / Arduino""")
                    close.WaitForExit()
                    Return close.ExitCode = 0
                End Function)
        WaitFor(Function() program.HasExited)
        Assert.Equal(0, program.ExitCode)
        windows.Kill()
    End Sub
End Class
