' Stand-in for the Lumenera USB camera library: the camera is a device that is not on this
' machine. One camera, number 1, keeps what it is told and prints each change to standard output;
' it makes no images.
''' <summary>
''' The camera's raw calls. Each answers False where the camera refuses, and keeps the error
''' number for LucamGetLastErrorForCamera.
''' </summary>
Public Class dll

    Public Structure LucamFrameFormat
        Public X As Integer
        Public Y As Integer
        Public Width As Integer
        Public Height As Integer
    End Structure

    Public Enum LucamProperty
        EXPOSURE = 1
        GAIN = 2
    End Enum

    Public Enum LucamStreamMode
        STOP_STREAMING = 0
        START_DISPLAY = 1
    End Enum

    ' Error numbers.
    Friend Const NoSuchCamera As Integer = 1
    Friend Const NotOpen As Integer = 2
    Friend Const BadFormat As Integer = 3

    Private Const SensorWidth As Integer = 1280
    Private Const SensorHeight As Integer = 1024

    ''' <summary>
    ''' What an open handle has been told.
    ''' </summary>
    Friend Class Camera
        Public Format As New LucamFrameFormat With {.Width = SensorWidth, .Height = SensorHeight}
        Public FrameRate As Single = 15
        Public Properties As New Dictionary(Of LucamProperty, Single) From {{LucamProperty.EXPOSURE, 10}, {LucamProperty.GAIN, 1}}
    End Class

    Private Shared ReadOnly cameras As New Dictionary(Of IntPtr, Camera)
    Private Shared ReadOnly lastErrors As New Dictionary(Of IntPtr, Integer)
    Private Shared lastHandle As Integer

    Public Shared Function LucamSetFormat(hCam As IntPtr, format As LucamFrameFormat, frameRate As Single) As Boolean
        Dim cam As Camera = Find(hCam)
        If cam Is Nothing Then Return False
        If format.Width <= 0 OrElse format.Height <= 0 OrElse
           format.X + format.Width > SensorWidth OrElse format.Y + format.Height > SensorHeight Then
            Return Fail(hCam, BadFormat)
        End If
        cam.Format = format
        cam.FrameRate = frameRate
        Report(hCam, "format " & format.Width & "x" & format.Height & " at " & format.X & "," & format.Y & ", " & frameRate & " fps")
        Return True
    End Function

    Public Shared Function LucamGetLastErrorForCamera(hCam As IntPtr) As Integer
        Dim code As Integer
        lastErrors.TryGetValue(hCam, code)
        Return code
    End Function

    Public Shared Function LucamStreamVideoControl(hCam As IntPtr, mode As LucamStreamMode, hWnd As Integer) As Boolean
        If Find(hCam) Is Nothing Then Return False
        Report(hCam, "stream " & mode.ToString & " window " & hWnd)
        Return True
    End Function

    Public Shared Function LucamAdjustDisplayWindow(hCam As IntPtr, title As String, x As Integer, y As Integer, width As Integer, height As Integer) As Boolean
        If Find(hCam) Is Nothing Then Return False
        Report(hCam, "display " & title & " at " & x & "," & y & " size " & width & "x" & height)
        Return True
    End Function

    ''' <summary>
    ''' Opens a camera by number; IntPtr.Zero, with the error kept under IntPtr.Zero, where there is none.
    ''' </summary>
    Friend Shared Function Open(cameraNumber As Integer) As IntPtr
        If cameraNumber <> 1 Then
            Fail(IntPtr.Zero, NoSuchCamera)
            Return IntPtr.Zero
        End If
        lastHandle += 1
        Dim hCam As New IntPtr(lastHandle)
        cameras(hCam) = New Camera
        Report(hCam, "opened camera " & cameraNumber)
        Return hCam
    End Function

    Friend Shared Function Close(hCam As IntPtr) As Boolean
        If Find(hCam) Is Nothing Then Return False
        cameras.Remove(hCam)
        Report(hCam, "closed")
        Return True
    End Function

    ''' <summary>
    ''' The open camera behind hCam, or Nothing with the error NotOpen.
    ''' </summary>
    Friend Shared Function Find(hCam As IntPtr) As Camera
        Dim cam As Camera = Nothing
        If Not cameras.TryGetValue(hCam, cam) Then Fail(hCam, NotOpen)
        Return cam
    End Function

    Private Shared Function Fail(hCam As IntPtr, code As Integer) As Boolean
        lastErrors(hCam) = code
        Return False
    End Function

    Friend Shared Sub Report(hCam As IntPtr, what As String)
        Console.WriteLine("camera " & hCam.ToString & ": " & what)
    End Sub
End Class
