' Stand-in for a camera through AForge.Video.DirectShow (not served; these machines have no camera).
' It lists one camera, which draws its own frames on its own thread: a picture that changes from frame to frame.
Imports System.Drawing
Imports System.Threading
Imports AForge.Video

Namespace AForge.Video.DirectShow
    Public Class FilterCategory
        Public Shared ReadOnly VideoInputDevice As New Guid("860BB310-5D01-11D0-BD3B-00A0C911CE86")
    End Class

    Public Class FilterInfo
        Public Sub New(ByVal name As String, ByVal monikerString As String)
            Me.Name = name
            Me.MonikerString = monikerString
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property MonikerString As String
    End Class

    Public Class FilterInfoCollection
        Inherits List(Of FilterInfo)

        Public Sub New(ByVal category As Guid)
            ' The real FilterInfoCollection enumerates the installed devices of a category. This
            ' one lists a single fixed entry for the video input category and nothing for any
            ' other.
            If category = FilterCategory.VideoInputDevice Then Add(New FilterInfo(VideoCaptureDevice.StandInName, VideoCaptureDevice.StandInMoniker))
        End Sub
    End Class

    Public Class VideoCapabilities
        Public Sub New(ByVal frameSize As Size)
            Me.FrameSize = frameSize
        End Sub

        Public ReadOnly Property FrameSize As Size
    End Class

    Public Class VideoCaptureDevice
        Implements IVideoSource

        Friend Const StandInName As String = "Stand-in camera"
        Friend Const StandInMoniker As String = "@standin:camera0"
        ''' <summary>
        ''' Both capability lists return these two fixed sizes, not what a device reports.
        ''' </summary>
        Private ReadOnly sizes As VideoCapabilities() = {New VideoCapabilities(New Size(640, 480)), New VideoCapabilities(New Size(1280, 960))}
        Private ReadOnly moniker As String
        Private worker As Thread
        Private stopEvent As ManualResetEvent
        Private frameNumber As Integer

        Public Event NewFrame As NewFrameEventHandler Implements IVideoSource.NewFrame
        Public Event SnapshotFrame As NewFrameEventHandler

        Public Sub New(ByVal deviceMoniker As String)
            ' The moniker is kept only to show on the property page. No device is opened from it,
            ' and frames are drawn rather than captured.
            moniker = deviceMoniker
            DesiredFrameSize = sizes(0).FrameSize
            DesiredSnapshotSize = sizes(0).FrameSize
        End Sub

        Public ReadOnly Property VideoCapabilities As VideoCapabilities()
            Get
                Return sizes
            End Get
        End Property

        Public ReadOnly Property SnapshotCapabilities As VideoCapabilities()
            Get
                Return sizes
            End Get
        End Property

        Public Property DesiredFrameSize As Size
        Public Property DesiredSnapshotSize As Size
        Public Property ProvideSnapshots As Boolean

        Public Sub Start() Implements IVideoSource.Start
            If worker IsNot Nothing Then Return
            stopEvent = New ManualResetEvent(False)
            worker = New Thread(AddressOf WorkerThread)
            worker.IsBackground = True
            worker.Start()
        End Sub

        Public Sub SignalToStop() Implements IVideoSource.SignalToStop
            If worker IsNot Nothing Then stopEvent.Set()
        End Sub

        Public Sub WaitForStop() Implements IVideoSource.WaitForStop
            If worker Is Nothing Then Return
            worker.Join()
            worker = Nothing
        End Sub

        ' Raises SnapshotFrame from its own thread, as a camera's trigger does.
        Public Sub SimulateTrigger()
            If Not ProvideSnapshots Then Return
            Dim t As New Thread(Sub() Raise(SnapshotFrameEvent, DesiredSnapshotSize))
            t.IsBackground = True
            t.Start()
        End Sub

        ''' <summary>
        ''' Shows a plain WinForms dialog listing the name, moniker and sizes, in place of the
        ''' device's DirectShow property page.
        ''' </summary>
        Public Sub DisplayPropertyPage(ByVal parentWindow As IntPtr)
            Using page As New Form, text As New Label
                page.Text = StandInName
                text.Dock = DockStyle.Fill
                text.Text = StandInName & vbNewLine & moniker & vbNewLine & String.Join(vbNewLine, Array.ConvertAll(sizes, Function(c) c.FrameSize.Width & "x" & c.FrameSize.Height))
                page.Controls.Add(text)
                page.ShowDialog(Control.FromHandle(parentWindow))
            End Using
        End Sub

        Private Sub WorkerThread()
            Do
                Raise(NewFrameEvent, DesiredFrameSize)
            Loop Until stopEvent.WaitOne(40)
        End Sub

        ' Draws one frame: a sky and a head and shoulders that drift. No text: libgdiplus's text drawing is not safe from two threads at once.
        Private Sub Raise(ByVal handler As NewFrameEventHandler, ByVal size As Size)
            If handler Is Nothing Then Return
            Dim n As Integer = Interlocked.Increment(frameNumber)
            Using frame As New Bitmap(size.Width, size.Height), g As Graphics = Graphics.FromImage(frame)
                g.Clear(Color.FromArgb(90, 140, 200))
                Dim x As Integer = size.Width \ 2 + CInt(size.Width / 8 * Math.Sin(n / 10))
                g.FillEllipse(Brushes.Navy, x - size.Width \ 4, size.Height * 2 \ 3, size.Width \ 2, size.Height)
                g.FillEllipse(Brushes.PeachPuff, x - size.Width \ 8, size.Height \ 4, size.Width \ 4, size.Height \ 2)
                handler(Me, New NewFrameEventArgs(frame))
            End Using
        End Sub
    End Class
End Namespace
