' Stand-in for the Lumenera USB camera library: the camera is a device that is not on this
' machine. This is the wrapper over dll; see dll.vb.
''' <summary>
''' The camera's calls that throw where the camera refuses, with the camera's error number.
''' </summary>
Public Class api

    Public Shared Function CameraOpen(cameraNumber As Integer) As IntPtr
        Dim hCam As IntPtr = dll.Open(cameraNumber)
        If hCam = IntPtr.Zero Then Throw New InvalidOperationException("No camera " & cameraNumber & ". Error:" & LastError(hCam))
        Return hCam
    End Function

    Public Shared Sub CameraClose(hCam As IntPtr)
        If Not dll.Close(hCam) Then Throw Refused(hCam)
    End Sub

    Public Shared Function GetFormat(hCam As IntPtr) As dll.LucamFrameFormat
        Return Opened(hCam).Format
    End Function

    Public Shared Function GetFrameRate(hCam As IntPtr) As Single
        Return Opened(hCam).FrameRate
    End Function

    Public Shared Function GetProperty(hCam As IntPtr, prop As dll.LucamProperty) As Single
        Dim value As Single
        Opened(hCam).Properties.TryGetValue(prop, value)
        Return value
    End Function

    Public Shared Sub SetProperty(hCam As IntPtr, prop As dll.LucamProperty, value As Single)
        Opened(hCam).Properties(prop) = value
        dll.Report(hCam, "property " & prop.ToString & " = " & value)
    End Sub

    Public Shared Function LastError(hCam As IntPtr) As Integer
        Return dll.LucamGetLastErrorForCamera(hCam)
    End Function

    Private Shared Function Opened(hCam As IntPtr) As dll.Camera
        Dim cam As dll.Camera = dll.Find(hCam)
        If cam Is Nothing Then Throw Refused(hCam)
        Return cam
    End Function

    Private Shared Function Refused(hCam As IntPtr) As Exception
        Return New InvalidOperationException("The camera refused. Error:" & LastError(hCam))
    End Function
End Class
