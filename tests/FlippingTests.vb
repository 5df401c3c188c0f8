''' <summary>
''' Drives the real flipping form, shown under Xvfb, against the camera stand-in. What the camera
''' received is read from the stand-in's standard output and from api calls on the form's handle.
''' </summary>
Public Class FlippingTests
    Implements IDisposable

    ''' <summary>
    ''' These controls must be disabled until a camera is connected and disabled again after
    ''' disconnect; connectBtn is left out because it stays enabled throughout.
    ''' </summary>
    Private Shared ReadOnly Settings As String() = {"widthTB", "heightTB", "xOffsetTB", "yOffsetTB", "exposureTB",
        "gainTB", "UpdateBtn", "refreshBtn", "previewBtn", "flipXCB", "flipYCB"}

    Private ReadOnly form As New PictureFlip.flipping
    ''' <summary>
    ''' The console writer from before the test is kept so that Dispose can restore it.
    ''' </summary>
    Private ReadOnly output As TextWriter = Console.Out
    ''' <summary>
    ''' Every Report line from dll lands here once the constructor redirects Console.Out, so
    ''' assertions can read what the camera was told.
    ''' </summary>
    Private ReadOnly received As New StringWriter
    Private ReadOnly messages As New List(Of String)
    ''' <summary>
    ''' A modal message box blocks PerformClick until it closes, but its message loop still runs
    ''' this timer, so every 100 ms closer_Tick can close it and let the test continue.
    ''' </summary>
    Private WithEvents closer As New Timer With {.Interval = 100}

    Public Sub New()
        ' Output is redirected before the form is shown so that lines written while the form loads
        ' are captured too.
        Console.SetOut(received)
        form.Show()
        closer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The timer is stopped first so it cannot touch forms while they close; the form is closed
        ' only if a test has not already closed it; the console is restored last.
        closer.Dispose()
        If Not form.IsDisposed Then form.Close()
        Console.SetOut(output)
    End Sub

    ''' <summary>
    ''' A message box is modal: each one the form shows is closed here, and its text kept. The text
    ''' is read from Mono's message box form.
    ''' </summary>
    Private Sub closer_Tick(sender As Object, e As EventArgs) Handles closer.Tick
        ' OpenForms is copied first, because closing a box removes it from the collection being
        ' looped over.
        For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
            If box IsNot form Then
                messages.Add(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                box.Close()
            End If
        Next
    End Sub

    ''' <summary>
    ''' This returns Object, so PerformClick, Checked and Text bind late. The name is looked up
    ''' among the form's own controls.
    ''' </summary>
    Private Function Ctl(name As String) As Object
        Return form.Controls(name)
    End Function

    Private Function Camera() As IntPtr
        ' The form's private camera handle is read so the test can query the api with it directly.
        Return form.GetType().GetField("hCam", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
    End Function

    ''' <summary>
    ''' The stand-in's last lines for this camera handle, in order.
    ''' </summary>
    Private Sub AssertLastReceived(hCam As IntPtr, ParamArray lines As String())
        ' With handle 1 and the lines "closed" and "x", this builds "camera 1: closed" and "camera
        ' 1: x", each ending in a newline, matching what Report writes through Console.WriteLine.
        Dim said As String = String.Join("", lines.Select(Function(l) "camera " & hCam.ToString & ": " & l & Environment.NewLine))
        Assert.EndsWith(said, received.ToString)
    End Sub

    Private Function Window() As String
        ' The picture box handle, as an Integer, is the hWnd that LucamStreamVideoControl prints
        ' after "window".
        Return "window " & Ctl("PictureBox1").Handle.ToInt32
    End Function

    <Fact>
    Public Sub StartShowsTheSettingsDisabledAndConnectEnabled()
        Assert.Equal("Picture Flip", form.Text)
        Assert.All(Settings, Sub(name) Assert.False(Ctl(name).Enabled, name))
        Assert.True(Ctl("connectBtn").Enabled)
    End Sub

    <Fact>
    Public Sub ConnectShowsTheCameraAndDisconnectStopsThePreviewAndClosesIt()
        Ctl("connectBtn").PerformClick()
        Dim hCam As IntPtr = Camera()
        Dim format As dll.LucamFrameFormat = api.GetFormat(hCam)
        ' A fresh camera starts at 1280x1024 at 0,0, so after connecting the text boxes should
        ' show those numbers.
        Assert.Equal({format.Width, format.Height, format.X, format.Y},
                     {CInt(Ctl("widthTB").Text), CInt(Ctl("heightTB").Text), CInt(Ctl("xOffsetTB").Text), CInt(Ctl("yOffsetTB").Text)})
        Assert.Equal(api.GetProperty(hCam, dll.LucamProperty.EXPOSURE), CSng(Ctl("exposureTB").Text))
        Assert.Equal(api.GetProperty(hCam, dll.LucamProperty.GAIN), CSng(Ctl("gainTB").Text))
        Assert.All(Settings, Sub(name) Assert.True(Ctl(name).Enabled, name))

        Ctl("previewBtn").PerformClick()
        ' The window text is taken while connected, before disconnecting changes the form.
        Dim stream As String = Window()
        Ctl("connectBtn").PerformClick()

        AssertLastReceived(hCam, "stream STOP_STREAMING " & stream, "closed")
        Assert.Equal("Connect", Ctl("connectBtn").Text)
        Assert.All(Settings, Sub(name) Assert.False(Ctl(name).Enabled, name))
    End Sub

    <Fact>
    Public Sub RefreshShowsWhatTheCameraHasNow()
        Ctl("connectBtn").PerformClick()
        ' The gain is changed directly on the camera, so only a refresh can bring 2.5 into gainTB.
        api.SetProperty(Camera(), dll.LucamProperty.GAIN, 2.5)

        Ctl("refreshBtn").PerformClick()

        Assert.Equal(2.5F, CSng(Ctl("gainTB").Text))
    End Sub

    <Fact>
    Public Sub UpdateSendsTheTypedValuesToTheCamera()
        Ctl("connectBtn").PerformClick()
        Ctl("widthTB").Text = "640"
        Ctl("heightTB").Text = "480"
        Ctl("xOffsetTB").Text = "100"
        Ctl("yOffsetTB").Text = "50"
        Ctl("exposureTB").Text = "25"
        Ctl("gainTB").Text = "2"

        Ctl("UpdateBtn").PerformClick()

        Dim format As dll.LucamFrameFormat = api.GetFormat(Camera())
        Assert.Equal({640, 480, 100, 50}, {format.Width, format.Height, format.X, format.Y})
        Assert.Equal(25.0F, api.GetProperty(Camera(), dll.LucamProperty.EXPOSURE))
        Assert.Equal(2.0F, api.GetProperty(Camera(), dll.LucamProperty.GAIN))
        Assert.Empty(messages)
    End Sub

    <Fact>
    Public Sub UpdateWithValuesThatCannotBeSetShowsWhyAndKeepsTheFormat()
        Ctl("connectBtn").PerformClick()
        Dim before As dll.LucamFrameFormat = api.GetFormat(Camera())
        ' A width of 2000 at X offset 0 goes past the 1280-wide sensor, so LucamSetFormat refuses
        ' it with BadFormat.
        Ctl("widthTB").Text = "2000"

        Ctl("UpdateBtn").PerformClick()
        ' The message is built after the click, from the error the refused call left on the
        ' handle.
        Dim refused As String = "Could not set format. Error:" & api.LastError(Camera())
        ' A value that is not a number should give the second message, in that order.
        Ctl("widthTB").Text = "abc"
        Ctl("UpdateBtn").PerformClick()

        Assert.Equal({refused, "Width, height, X, Y, exposure and gain must be numbers."}, messages)
        Assert.Equal(before, api.GetFormat(Camera()))
    End Sub

    <Fact>
    Public Sub PreviewStreamsIntoThePictureBoxAndStopEndsIt()
        Ctl("connectBtn").PerformClick()

        Ctl("previewBtn").PerformClick()
        AssertLastReceived(Camera(), "stream START_DISPLAY " & Window())
        Assert.Equal("Stop", Ctl("previewBtn").Text)

        Ctl("previewBtn").PerformClick()
        AssertLastReceived(Camera(), "stream STOP_STREAMING " & Window())
        Assert.Equal("Preview", Ctl("previewBtn").Text)
    End Sub

    <Fact>
    Public Sub FlipXAndFlipYSetProperty66()
        Ctl("connectBtn").PerformClick()

        Ctl("flipXCB").Checked = True
        ' The value is 1 with only X flipped.
        Assert.Equal(1.0F, api.GetProperty(Camera(), 66))
        Ctl("flipYCB").Checked = True
        ' It is 3 with both X and Y flipped.
        Assert.Equal(3.0F, api.GetProperty(Camera(), 66))
        Ctl("flipXCB").Checked = False
        ' It is 2 with only Y flipped, so X gives 1 and Y gives 2.
        Assert.Equal(2.0F, api.GetProperty(Camera(), 66))
    End Sub

    <Fact>
    Public Sub ResizingFitsTheCameraDisplayToThePictureBox()
        Ctl("connectBtn").PerformClick()
        form.Size = New Drawing.Size(form.Width + 100, form.Height + 50)

        ' Setting Size in code does not raise ResizeEnd, so OnResizeEnd is called through
        ' reflection to run the form's handler.
        GetType(Form).GetMethod("OnResizeEnd", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {EventArgs.Empty})

        Dim box As Control = Ctl("PictureBox1")
        AssertLastReceived(Camera(), "display resize at 0,0 size " & box.Width & "x" & box.Height)
    End Sub

    <Fact>
    Public Sub ClosingStopsThePreviewAndClosesTheCamera()
        Ctl("connectBtn").PerformClick()
        Ctl("previewBtn").PerformClick()
        Dim hCam As IntPtr = Camera()
        ' The handle and window text are read before Close, while the form's field and picture box
        ' are still there to read.
        Dim stream As String = Window()

        form.Close()

        AssertLastReceived(hCam, "stream STOP_STREAMING " & stream, "closed")
    End Sub
End Class
