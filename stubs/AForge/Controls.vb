' Stand-in for AForge.Controls.VideoSourcePlayer (not served): a control that shows its video source's frames while it runs.
Imports System.Drawing
Imports AForge.Video

Namespace AForge.Controls
    Public Class VideoSourcePlayer
        Inherits Control

        Private source As IVideoSource
        Private current As Bitmap
        Private ReadOnly sync As New Object

        Public Sub New()
            DoubleBuffered = True
        End Sub

        Public Property VideoSource As IVideoSource
            Get
                Return source
            End Get
            Set(ByVal value As IVideoSource)
                If source IsNot Nothing Then RemoveHandler source.NewFrame, AddressOf source_NewFrame
                source = value
                If source IsNot Nothing Then AddHandler source.NewFrame, AddressOf source_NewFrame
                SyncLock sync
                    current = Nothing
                End SyncLock
                Invalidate()
            End Set
        End Property

        Public Sub Start()
            If source IsNot Nothing Then source.Start()
        End Sub

        Public Sub SignalToStop()
            If source IsNot Nothing Then source.SignalToStop()
        End Sub

        Public Sub WaitForStop()
            If source IsNot Nothing Then source.WaitForStop()
        End Sub

        Private Sub source_NewFrame(ByVal sender As Object, ByVal eventArgs As NewFrameEventArgs)
            SyncLock sync
                If current IsNot Nothing Then current.Dispose()
                current = CType(eventArgs.Frame.Clone(), Bitmap)
            End SyncLock
            If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf Invalidate))
        End Sub

        ''' <summary>
        ''' Fills the control black and stretches the last frame over it, with no border or status
        ''' text, unlike AForge, whose player draws a border and a "Not connected" message.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            e.Graphics.Clear(Color.Black)
            SyncLock sync
                If current IsNot Nothing Then e.Graphics.DrawImage(current, ClientRectangle)
            End SyncLock
            MyBase.OnPaint(e)
        End Sub
    End Class
End Namespace
