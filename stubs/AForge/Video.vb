' Stand-in for AForge.Video (not served): the frame event and the video source that the player shows.
Imports System.Drawing

Namespace AForge.Video
    Public Class NewFrameEventArgs
        Inherits EventArgs

        Public Sub New(ByVal frame As Bitmap)
            Me.Frame = frame
        End Sub

        Public ReadOnly Property Frame As Bitmap
    End Class

    Public Delegate Sub NewFrameEventHandler(ByVal sender As Object, ByVal eventArgs As NewFrameEventArgs)

    Public Interface IVideoSource
        Event NewFrame As NewFrameEventHandler
        Sub Start()
        Sub SignalToStop()
        Sub WaitForStop()
    End Interface
End Namespace
