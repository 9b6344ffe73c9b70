' Reads a hand position from a Leap Motion sensor and sends it to a serial board as short text
' frames. Load registers a LeapListener, whose callbacks run again on the form's thread and write
' the converted palm position into the xpos, ypos and zpos boxes. Button2 opens the serial port
' through Main, and only then starts Timer1. Each tick reads the ypos and zpos boxes, pads each
' value to three digits and writes a line such as "x050z110". Closing the form closes the port and
' ends the program.
Imports System.IO.Ports

Imports Leap

Public Class Form1
    Dim message As String
    Dim x As Boolean
    ''' <summary>
    ''' Scrutation starts False, so on this load the listener is registered with the controller and
    ''' the flag is set.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If Scrutation = False Then
            Scrutation = True

            cntrl.AddListener(listener)

        Else
            Scrutation = False

            cntrl.RemoveListener(listener)
            cntrl.Dispose()
            Close()

        End If
        RichTextBox2.Text = "Ports disponibles :"
        Dim s As String
        ' Each port name is added to the list, and RichTextBox3 is overwritten each time, so it
        ' ends holding the last name found. SetPortName later opens that port; with no ports, the
        ' box keeps its text.
        For Each s In IO.Ports.SerialPort.GetPortNames()
            RichTextBox2.Text = RichTextBox2.Text & vbNewLine & s
            RichTextBox3.Text = s
        Next


    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Button2.Enabled = False
        ' The port must be open before the timer starts, because Tick writes to it. The button is
        ' disabled so the port is opened only once; if it cannot be opened, the error is shown and
        ' the button is enabled again, to retry.
        Try
            Main()
        Catch ex As Exception
            Label5.Text = ex.Message
            Button2.Enabled = True
            Return
        End Try
        Timer1.Start()
    End Sub


    ''' <summary>
    ''' SerialPort raises this on one of its own threads. One line is read and not used further, and
    ''' any exception, such as a 50 ms read timeout, is ignored.
    ''' </summary>
    Public Shared Sub DataReceivedHandler(ByVal sender As Object, _
                        ByVal e As SerialDataReceivedEventArgs)
        Try

            Dim sp As SerialPort = CType(sender, SerialPort)


            Dim indata As String = sp.ReadLine
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Main passes the new port's default name, which is used only when RichTextBox3 is empty.
    ''' </summary>
    Function SetPortName(ByVal defaultPortName As String) As String
        Dim portName As String

        portName = RichTextBox3.Text

        If portName = "" Then
            portName = defaultPortName
        End If
        Return portName
    End Function
    ''' <summary>
    ''' The Try covers a port that was never created because Button2 was not clicked. End then stops
    ''' the whole process, sensor callbacks included.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            _serialPort.Close()
        Catch ex As Exception

        End Try
        End
    End Sub
    ''' <summary>
    ''' Opens 9600 baud, 8 data bits, no parity and one stop bit, with no handshake. The 50 ms
    ''' timeouts keep a stalled write in Tick from holding the form for long. Open throws when the
    ''' port is missing or busy, and Button2_Click reports it. The handler is attached only after a
    ''' successful Open, and each call builds a new SerialPort.
    ''' </summary>
    Public Sub Main()
        Dim stringComparer As StringComparer = StringComparer.OrdinalIgnoreCase

        _serialPort = New SerialPort()
        _serialPort.PortName = SetPortName(_serialPort.PortName)
        _serialPort.BaudRate = 9600
        _serialPort.Parity = Parity.None
        _serialPort.DataBits = 8
        _serialPort.StopBits = StopBits.One
        _serialPort.Handshake = Handshake.None
        _serialPort.ReadTimeout = 50
        _serialPort.WriteTimeout = 50
        _serialPort.Open()
        _continue = True


        AddHandler _serialPort.DataReceived, AddressOf DataReceivedHandler

    End Sub


    Dim Scrutation As Boolean
    Dim cntrl As New Leap.Controller
    ''' <summary>
    ''' The listener keeps this form so its callbacks can update the controls.
    ''' </summary>
    Dim listener As New LeapListener With {.Form1 = Me}
    Dim _continue As Boolean

    Dim _serialPort As SerialPort



    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Dim phrase As String

        ' The sign is dropped and the value is zero-padded to three characters: -7 gives "007", 42
        ' gives "042", 250 gives "250". Values of 1000 or more give more digits.
        If Math.Abs(CInt(ypos.Text)) < 10 Then  'On s'assure que la trame ai 3 éléments
            phrase = "00" & Math.Abs(CInt(ypos.Text))
        Else
            If Math.Abs(CInt(ypos.Text)) < 100 Then
                phrase = "0" & Math.Abs(CInt(ypos.Text))
            Else
                phrase = Math.Abs(CInt(ypos.Text))
            End If
        End If

        Dim _zpos As Integer
        ' A negative height is clamped to 0, then padded like ypos and capped at 110. For example,
        ' -20 gives "000" and 130 gives "110".
        If zpos.Text * 1 < 0 Then
            _zpos = 0
        Else
            _zpos = zpos.Text * 1
        End If
        Dim phrase2 As String


        If Math.Abs(_zpos) < 10 Then
            phrase2 = "00" & Math.Abs(_zpos)
        Else
            If Math.Abs(_zpos) < 100 Then
                phrase2 = "0" & Math.Abs(_zpos)
            Else
                phrase2 = Math.Abs(_zpos)
            End If
        End If

        If phrase2 * 1 > 110 Then
            phrase2 = "110"

        End If
        ' WriteLine appends the port's NewLine after the frame.
        Label5.Text = "x" & phrase & "z" & phrase2

        ' If the board is gone or does not answer, sending stops, the error is shown and the port is
        ' closed, so that Connecter can open it again.
        Try
            _serialPort.WriteLine("x" & phrase & "z" & phrase2)
        Catch ex As Exception
            Timer1.Stop()
            Label5.Text = ex.Message
            Button2.Enabled = True
            _serialPort.Close()
        End Try

    End Sub


End Class

''' <summary>
''' Keeps the latest palm position, roll and open-hand flag taken from controller frames, and fills
''' the form's boxes.
''' </summary>
Public Class LeapListener
    Inherits Leap.Listener

    Public xpos As Integer
    Public ypos As Integer
    Public zpos As Integer
    Public rollpos As Integer
    Public OuverturePos As Boolean
    ' The form that shows the hand. The sensor calls from its own thread, where Form1 alone would
    ' name another default instance, so each call is made again on this form's thread.
    Public Form1 As Form1

    Private currentTime As Long
    Private previousTime As Long
    Private timeChange As Long


    Public Overrides Sub OnInit(ByVal cntrlr As Controller)
        If Form1.InvokeRequired Then Form1.Invoke(Sub() OnInit(cntrlr)) : Return

        Form1.Label1.Text = "Initialisation"
    End Sub

    Public Overrides Sub OnConnect(ByVal cntrlr As Controller)
        If Form1.InvokeRequired Then Form1.Invoke(Sub() OnConnect(cntrlr)) : Return
        Form1.Label1.Text = "Placer votre main au dessus du capteur pour commencer."
    End Sub

    Public Overrides Sub OnDisconnect(ByVal cntrlr As Controller)
        If Form1.InvokeRequired Then Form1.Invoke(Sub() OnDisconnect(cntrlr)) : Return

        Form1.Label1.Text = "Déconnecté"
    End Sub

    Public Overrides Sub OnFrame(ByVal cntrlr As Controller)
        If Form1.InvokeRequired Then Form1.Invoke(Sub() OnFrame(cntrlr)) : Return

        Form1.Label1.Text = "Détection en cours..."
        Form1.GroupBox3.Visible = True
        Dim frame As Frame = cntrlr.Frame()
        currentTime = frame.Timestamp
        timeChange = currentTime - previousTime
        ' The frame is processed only when more than 40000 timestamp units have passed since the
        ' last processed frame. previousTime moves only then, so frames inside that window are
        ' dropped.
        If timeChange > 40000 Then
            If frame.Hands.IsEmpty = False Then
                Dim Finger As Finger = frame.Fingers(0)
                ' The update needs the first finger to point at a located screen; otherwise
                ' nothing changes.
                Dim Ecran As Screen = cntrlr.LocatedScreens.ClosestScreenHit(Finger)
                If Ecran IsNot Nothing AndAlso Ecran.IsValid Then


                    Dim Iframe As Frame = cntrlr.Frame
                    Dim Hands As HandList = Iframe.Hands
                    Dim Hand As Hand = Hands(0)
                    Dim VitessePalmIndex As Single = Hand.PalmVelocity.Magnitude
                    Dim DirectionPaume As Single = Hand.PalmNormal.Roll
                    ' Roll is turned from radians to degrees, so π/2 gives 90.
                    rollpos = DirectionPaume * 180 / Math.PI

                    Dim SpherePalmIndex As Single = Hand.SphereRadius
                    ' OuverturePos is True when the sphere radius is 71 or more.
                    If SpherePalmIndex < 71 Then
                        OuverturePos = False
                    Else
                        OuverturePos = True
                    End If

                    xpos = CInt(Hand.PalmPosition.x)
                    ' Axes are remapped: the negated depth z becomes ypos and the height y becomes
                    ' zpos.
                    ypos = CInt(-Hand.PalmPosition.z)
                    zpos = CInt(Hand.PalmPosition.y)
                    Form1.Visible = True
                    Form1.xpos.Text = -xpos
                    ' The offset text is converted implicitly; while it is no number (a box being
                    ' retyped), the last position stays. With the default -200, ypos 50 shows as 250.
                    If IsNumeric(Form1.TextBox1.Text) Then Form1.ypos.Text = ypos - Form1.TextBox1.Text
                    If IsNumeric(Form1.TextBox2.Text) Then Form1.zpos.Text = zpos - Form1.TextBox2.Text

                End If
            End If
            previousTime = currentTime

        End If

        ' This runs on the form's thread through Invoke, so pending window messages are processed
        ' here.
        My.Application.DoEvents()

    End Sub
End Class
