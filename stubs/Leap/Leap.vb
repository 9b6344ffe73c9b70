' Plain stand-in for the Leap Motion SDK and its sensor, a device: only the members that
' Form1.vb calls. The sensor is a text file named by LEAP_FRAMES, one frame a line:
' "timestamp palmX palmY palmZ" (µs and mm); a line holding only the timestamp has no hand.
Imports System.Globalization
Imports System.IO
Imports System.Threading

Namespace Leap

    Public Class Controller
        Implements IDisposable

        Private current As New Frame()
        Private playing As Boolean

        Public Function Frame() As Frame
            Return current
        End Function

        Public ReadOnly Property LocatedScreens As New ScreenList From {New Screen()}

        ' Calls the listener on a thread of its own, as the sensor does.
        Public Sub AddListener(listener As Listener)
            Dim path = Environment.GetEnvironmentVariable("LEAP_FRAMES")
            playing = True
            Dim player As New Thread(
                Sub()
                    listener.OnInit(Me)
                    If String.IsNullOrEmpty(path) Then Return
                    listener.OnConnect(Me)
                    For Each played In Leap.Frame.Read(path)
                        Thread.Sleep(50)
                        If Not playing Then Return
                        current = played
                        listener.OnFrame(Me)
                    Next
                    listener.OnDisconnect(Me)
                End Sub)
            player.IsBackground = True
            player.Start()
        End Sub

        ''' <summary>
        ''' The listener argument is ignored, so playback stops for every listener, unlike the Leap
        ''' SDK, which removes only the given one.
        ''' </summary>
        Public Sub RemoveListener(listener As Listener)
            playing = False
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            playing = False
        End Sub
    End Class

    Public MustInherit Class Listener
        Public Overridable Sub OnInit(controller As Controller)
        End Sub
        Public Overridable Sub OnConnect(controller As Controller)
        End Sub
        Public Overridable Sub OnDisconnect(controller As Controller)
        End Sub
        Public Overridable Sub OnFrame(controller As Controller)
        End Sub
    End Class

    Public Class Frame
        Public Property Timestamp As Long
        Public ReadOnly Property Hands As New HandList()
        Public ReadOnly Property Fingers As New FingerList()

        Friend Shared Function Read(path As String) As List(Of Frame)
            Dim frames As New List(Of Frame)
            For Each line In File.ReadAllLines(path)
                Dim fields = line.Split({" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                If fields.Length = 0 Then Continue For
                Dim frame As New Frame With {.Timestamp = Long.Parse(fields(0))}
                If fields.Length >= 4 Then
                    Dim mm = fields.Skip(1).Select(Function(f) Single.Parse(f, CultureInfo.InvariantCulture)).ToArray()
                    frame.Hands.Add(New Hand With {.PalmPosition = New Vector(mm(0), mm(1), mm(2))})
                    frame.Fingers.Add(New Finger())
                End If
                frames.Add(frame)
            Next
            Return frames
        End Function
    End Class

    Public Class HandList
        Inherits List(Of Hand)
        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return Count = 0
            End Get
        End Property
    End Class

    Public Class FingerList
        Inherits List(Of Finger)
    End Class

    Public Class Finger
    End Class

    Public Class Hand
        Public Property PalmPosition As New Vector(0, 0, 0)
        ''' <summary>
        ''' Palm normal, velocity and sphere radius keep these fixed values for every hand, whereas
        ''' the Leap SDK reports them as measured.
        ''' </summary>
        Public Property PalmNormal As New Vector(0, -1, 0)
        Public Property PalmVelocity As New Vector(0, 0, 0)
        Public Property SphereRadius As Single = 80
    End Class

    Public Class Vector
        Public x, y, z As Single

        Public Sub New(x As Single, y As Single, z As Single)
            Me.x = x
            Me.y = y
            Me.z = z
        End Sub

        Public ReadOnly Property Magnitude As Single
            Get
                Return CSng(Math.Sqrt(x * x + y * y + z * z))
            End Get
        End Property

        ' Angle about the z axis, in radians, from the downward direction.
        Public ReadOnly Property Roll As Single
            Get
                Return CSng(Math.Atan2(x, -y))
            End Get
        End Property
    End Class

    Public Class Screen
        Public ReadOnly Property IsValid As Boolean = True
    End Class

    Public Class ScreenList
        Inherits List(Of Screen)
        Public Function ClosestScreenHit(finger As Finger) As Screen
            ' This always gives the first screen whatever the finger, while the Leap SDK gives the
            ' screen the finger points at, or an invalid one if none.
            Return Me(0)
        End Function
    End Class

End Namespace
