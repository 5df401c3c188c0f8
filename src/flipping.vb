' A Windows form that opens one camera through the Lumenera USB api and dll wrappers, lets the
' user edit frame size, offset, exposure and gain, streams live video into PictureBox1 and toggles
' image flipping. Every handler shares the handle hCam and the connected and preview flags, and
' hCam is zero whenever no camera is open. Connecting reads the camera's settings into the text
' boxes before enabling them. Starting preview first applies the text box values. Every path that
' closes the camera or changes its format stops the stream first.
Imports Lumenera.USB
Public Class flipping

    Private hCam As IntPtr
    Private connected As Boolean
    ''' <summary>
    ''' True while video streams into PictureBox1; previewBtn_Click reads it to decide whether to
    ''' start or stop, so it must match the real stream state.
    ''' </summary>
    Private preview As Boolean

    Private Sub flipping_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' enable/disable UI
        hCam = System.IntPtr.Zero
        connected = False
        preview = False

        widthTB.Enabled = False
        heightTB.Enabled = False
        xOffsetTB.Enabled = False
        yOffsetTB.Enabled = False
        exposureTB.Enabled = False
        gainTB.Enabled = False
        UpdateBtn.Enabled = False
        refreshBtn.Enabled = False
        previewBtn.Enabled = False
        flipXCB.Enabled = False
        flipYCB.Enabled = False
        flipXCB.Checked = False
        flipYCB.Checked = False
    End Sub

    Private Sub flipXCB_CheckedChanged(sender As Object, e As EventArgs) Handles flipXCB.CheckedChanged
        ' Both axes travel in one value: X adds 1 and Y adds 2, so X alone gives 1, Y alone gives
        ' 2 and both give 3.
        Dim newFlip As Single = 0
        ' CheckState converts to False only when Unchecked (0); Checked and Indeterminate both
        ' count as set.
        If (Convert.ToBoolean(flipXCB.CheckState)) Then
            newFlip = 1
        End If
        If (Convert.ToBoolean(flipYCB.CheckState)) Then
            newFlip += 2
        End If
        Try
            api.SetProperty(hCam, 66, newFlip)
        Catch
            MsgBox("Unable to toggle flip mode")
        End Try
    End Sub

    Private Sub flipYCB_CheckedChanged(sender As Object, e As EventArgs) Handles flipYCB.CheckedChanged
        ' Reuses the X handler so the combined value is always rebuilt from both boxes, not just
        ' the one that changed.
        flipXCB_CheckedChanged(sender, e)
    End Sub

    Private Sub connectBtn_Click(sender As Object, e As EventArgs) Handles connectBtn.Click
        If connected Then
            If (hCam <> System.IntPtr.Zero) Then
                ' previewBtn_Click toggles, so it is called only while streaming, to stop the
                ' stream before the handle is closed.
                If preview Then
                    previewBtn_Click(sender, e)
                End If
            End If
            Try
                api.CameraClose(hCam)
            Catch
                MsgBox("Could not close the camera properly.")
            End Try
            ' Cleared even when closing failed, so other handlers treat the camera as gone.
            hCam = System.IntPtr.Zero
            connected = False
            connectBtn.Text = "Connect"
            widthTB.Enabled = False
            heightTB.Enabled = False
            xOffsetTB.Enabled = False
            yOffsetTB.Enabled = False
            exposureTB.Enabled = False
            gainTB.Enabled = False
            UpdateBtn.Enabled = False
            refreshBtn.Enabled = False
            previewBtn.Enabled = False
            flipXCB.Enabled = False
            flipYCB.Enabled = False
        Else
            Try
                ' If opening throws, hCam keeps its zero value and the check below leaves the
                ' controls disabled.
                hCam = api.CameraOpen(1)
            Catch
                MsgBox("No cameras present.")
            End Try
            If (hCam <> System.IntPtr.Zero) Then
                connected = True
                connectBtn.Text = "Disconnect"
                ' Filled before the controls are enabled, so the boxes show the camera's current
                ' values rather than stale text.
                refreshBtn_Click(refreshBtn, New System.EventArgs)
                widthTB.Enabled = True
                heightTB.Enabled = True
                xOffsetTB.Enabled = True
                yOffsetTB.Enabled = True
                exposureTB.Enabled = True
                gainTB.Enabled = True
                UpdateBtn.Enabled = True
                refreshBtn.Enabled = True
                previewBtn.Enabled = True
                flipXCB.Enabled = True
                flipYCB.Enabled = True
            End If
        End If


    End Sub

    Private Sub UpdateBtn_Click(sender As Object, e As EventArgs) Handles UpdateBtn.Click
        Dim frmData As dll.LucamFrameFormat
        Try
            ' Starting from the camera's current format keeps every field except Width, Height, X
            ' and Y. The current frame rate is passed back unchanged.
            frmData = api.GetFormat(hCam)
        Catch
            MsgBox("Cannot get the frame format from camera.")
            Return
        End Try

        Dim frameRate As Single
        Try
            frameRate = api.GetFrameRate(hCam)
        Catch
            MsgBox("Cannot get the frame rate from the camera.")
            Return
        End Try


        Dim expose As Single
        Dim gain As Single
        ' Holds whether preview ran before the format change so it can be restarted. When
        ' previewBtn_Click calls this while starting, preview is still False, so no stop or
        ' restart happens here.
        Dim previewState As Boolean

        ' save settings
        previewState = preview

        ' set structure
        Try
            ' All parsing finishes before the camera is touched, so one bad entry aborts with
            ' nothing applied.
            frmData.Width = Convert.ToInt32(widthTB.Text)
            frmData.Height = Convert.ToInt32(heightTB.Text)
            frmData.X = Convert.ToInt32(xOffsetTB.Text)
            frmData.Y = Convert.ToInt32(yOffsetTB.Text)
            expose = Convert.ToSingle(exposureTB.Text)
            gain = Convert.ToSingle(gainTB.Text)
        Catch
            MsgBox("Width, height, X, Y, exposure and gain must be numbers.")
            Return
        End Try

        ' turn off preview, set format & restart preview
        If preview Then
            previewBtn_Click(previewBtn, New System.EventArgs)
        End If
        Dim success As Boolean = dll.LucamSetFormat(hCam, frmData, frameRate)
        If success = False Then
            ' The error code is read straight after the failed call. Preview restart, exposure and
            ' gain still proceed after a failed format change.
            Dim errcode As Integer = dll.LucamGetLastErrorForCamera(hCam)
            MsgBox("Could not set format. Error:" & errcode.ToString)
        End If
        If previewState Then
            previewBtn_Click(previewBtn, New System.EventArgs)
        End If

        Try
            ' Exposure and gain use separate Try blocks, so one failing does not stop the other.
            api.SetProperty(hCam, dll.LucamProperty.EXPOSURE, expose)
        Catch
            MsgBox("Could not set exposure.")
        End Try

        Try
            api.SetProperty(hCam, dll.LucamProperty.GAIN, gain)
        Catch
            MsgBox("Could not set gain.")
        End Try
    End Sub

    Private Sub refreshBtn_Click(sender As Object, e As EventArgs) Handles refreshBtn.Click
        Dim frmData As dll.LucamFrameFormat
        ' Format, exposure and gain are read in separate blocks, so one failure still lets the
        ' others update their boxes.
        Try
            frmData = api.GetFormat(hCam)
            Dim frameRate As Single = api.GetFrameRate(hCam)
            ' Str puts a leading space before non-negative numbers, e.g. 640 becomes " 640".
            ' Convert.ToInt32 accepts leading whitespace, so UpdateBtn_Click can read it back.
            widthTB.Text = Str(frmData.Width)
            heightTB.Text = Str(frmData.Height)
            xOffsetTB.Text = Str(frmData.X)
            yOffsetTB.Text = Str(frmData.Y)
        Catch
            MsgBox("Could not get format.")
        End Try

        Dim expose As Single
        Try
            expose = api.GetProperty(hCam, dll.LucamProperty.EXPOSURE)
            exposureTB.Text = Str(expose)
        Catch
            MsgBox("Could not get exposure.")
        End Try

        Try
            Dim gain As Single
            gain = api.GetProperty(hCam, dll.LucamProperty.GAIN)
            gainTB.Text = Str(gain)
        Catch
            MsgBox("Could not get gain.")
        End Try
    End Sub

    Private Sub previewBtn_Click(sender As Object, e As EventArgs) Handles previewBtn.Click
        Dim msg As String
        Dim success As Boolean
        If preview Then
            success = dll.LucamStreamVideoControl(hCam, dll.LucamStreamMode.STOP_STREAMING, PictureBox1.Handle.ToInt32)
            If (success = False) Then
                msg = "Could not stop stream video. Error " & Str(api.LastError(hCam))
                MsgBox(msg)
            End If
            preview = False
            previewBtn.Text = "Preview"
            ' The flip boxes are disabled whenever the stream stops.
            flipXCB.Enabled = False
            flipYCB.Enabled = False
        Else
            ' Pushes the text box values to the camera before the stream starts.
            UpdateBtn_Click(UpdateBtn, New System.EventArgs)
            success = dll.LucamStreamVideoControl(hCam, dll.LucamStreamMode.START_DISPLAY, PictureBox1.Handle.ToInt32)
            If (success = False) Then
                msg = "Could not stream video. Error " & Str(api.LastError(hCam))
                MsgBox(msg)
                ' On failure preview stays False and the button text is unchanged, so the next
                ' click tries to start again.
                Return
            End If
            preview = True
            previewBtn.Text = "Stop"
            flipXCB.Enabled = True
            flipYCB.Enabled = True
        End If
    End Sub

    Private Sub flipping_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        If (hCam <> System.IntPtr.Zero) Then
            If preview Then
                previewBtn_Click(previewBtn, New System.EventArgs)
            End If
            Try
                api.CameraClose(hCam)
            Catch
                MsgBox("Could not close camera properly.")
            End Try
        End If
        ' Cleared even when no camera was open or closing failed.
        hCam = System.IntPtr.Zero
    End Sub

    Private Sub flipping_ResizeEnd(sender As Object, e As EventArgs) Handles MyBase.ResizeEnd
        PictureBox1.Refresh()
        If (Not hCam = System.IntPtr.Zero) Then
            ' Runs only once a resize ends. It fits the camera's display window to the picture
            ' box's new size at offset 0,0.
            dll.LucamAdjustDisplayWindow(hCam, "resize", 0, 0, PictureBox1.Width, PictureBox1.Height)
        End If
    End Sub

    Private Sub PictureBox1_Resize(sender As Object, e As EventArgs) Handles PictureBox1.Resize

    End Sub
End Class
