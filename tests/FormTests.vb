''' <summary>
''' Each test runs a shown Form1 on a thread of its own whose context keeps what the form's Await
''' posts until Pump runs it, so the endless 海面波動 loop goes no further once its test ends. The
''' drawing is read back from the screen.
''' </summary>
Public Class FormTests

    ''' <summary>
    ''' Only Post is overridden, so the work the form's Await queues here runs on the form's thread
    ''' only when Pump dequeues it, and the test decides when frames advance.
    ''' </summary>
    Private Class PostedQueue
        Inherits SynchronizationContext
        Public ReadOnly Posted As New Concurrent.ConcurrentQueue(Of Action)
        Public Overrides Sub Post(d As SendOrPostCallback, state As Object)
            ' The callback and its state are closed over so Pump can call each entry with no
            ' arguments.
            Posted.Enqueue(Sub() d(state))
        End Sub
    End Class

    ''' <summary>
    ''' The form lives entirely on a new STA thread; any exception there is kept and, after Join,
    ''' rethrown on the caller as the inner exception so the test fails in the usual way.
    ''' </summary>
    Private Shared Sub OnUiThread(test As Action(Of Muti3D.Form1))
        Dim failure As Exception = Nothing
        Dim t As New Thread(
            Sub()
                Try
                    ' Without this, creating the form would install the Windows Forms context in
                    ' place of PostedQueue, and Await continuations would bypass the queue.
                    WindowsFormsSynchronizationContext.AutoInstall = False
                    SynchronizationContext.SetSynchronizationContext(New PostedQueue)
                    Using f As New Muti3D.Form1
                        f.Show()
                        ' Half a second of pumping lets the shown form paint and run its posted
                        ' work before the test starts.
                        Pump(500)
                        test(f)
                        f.Close()
                    End Using
                Catch ex As Exception
                    failure = ex
                End Try
            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        t.Join()
        If failure IsNot Nothing Then Throw New Exception("failed on the form's thread", failure)
    End Sub

    ''' <summary>
    ''' Each round runs pending window messages, then every queued callback, including ones posted
    ''' while draining, then sleeps 10 ms, until ms milliseconds have passed; the CType fails unless
    ''' the thread's context is the PostedQueue set by OnUiThread.
    ''' </summary>
    Private Shared Sub Pump(ms As Integer)
        Dim until = DateTime.Now.AddMilliseconds(ms)
        Dim queue = CType(SynchronizationContext.Current, PostedQueue)
        Dim posted As Action = Nothing
        Do While DateTime.Now < until
            Application.DoEvents()
            Do While queue.Posted.TryDequeue(posted)
                posted()
            Loop
            Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Pixels come from the screen, not from the control, so the form must be shown and uncovered;
    ''' the box's client origin is turned into screen coordinates to place the copy.
    ''' </summary>
    Private Shared Function Screen(f As Muti3D.Form1) As Bitmap
        Dim box = f.PictureBox1
        Dim shot As New Bitmap(box.Width, box.Height)
        Using sg = Graphics.FromImage(shot)
            sg.CopyFromScreen(box.PointToScreen(Point.Empty), Point.Empty, box.Size)
        End Using
        Return shot
    End Function

    Private Shared Function BluePixels(f As Muti3D.Form1) As HashSet(Of Point)
        Dim blue As New HashSet(Of Point)
        Using shot = Screen(f)
            For px = 0 To shot.Width - 1
                For py = 0 To shot.Height - 1
                    Dim c = shot.GetPixel(px, py)
                    ' A pixel counts as blue only with B above 150 and R and G below 100: pure
                    ' blue (0,0,255) passes and LightGray (211,211,211) does not.
                    If c.B > 150 AndAlso c.R < 100 AndAlso c.G < 100 Then blue.Add(New Point(px, py))
                Next
            Next
        End Using
        Return blue
    End Function

    Private Shared Sub TypeSeaState(f As Muti3D.Form1)
        f.Period.Text = "8"
        f.Height.Text = "2"
        f.Depth.Text = "10"
    End Sub

    <Fact>
    Public Sub StartShowsTheDefaultFields()
        OnUiThread(
            Sub(f)
                Assert.Equal("10", f.Xdis.Text)
                Assert.Equal("30", f.Thetaa.Text)
                Assert.Equal("1000", f.Lee.Text)
                Assert.Equal("2", f.spectrum.Text)
                Assert.Equal("3", f.Wtype.Text)
                Assert.Equal("", f.Period.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub ReinputResetsFieldsAndClearsThePicture()
        OnUiThread(
            Sub(f)
                TypeSeaState(f)
                f.Xdis.Text = "20"
                f.Lss.Text = "1500"
                f.Wtype.Text = "1"
                f.Button2.PerformClick()
                Assert.Equal("10", f.Xdis.Text)
                Assert.Equal("800", f.Lss.Text)
                Assert.Equal("3", f.Wtype.Text)
                ' Reinput leaves Period as a single space, not the empty text seen at start.
                Assert.Equal(" ", f.Period.Text)
                Using shot = Screen(f)
                    For Each p In {New Point(0, 0), New Point(shot.Width \ 2, shot.Height \ 2), New Point(shot.Width - 1, shot.Height - 1)}
                        Assert.Equal(Color.LightGray.ToArgb(), shot.GetPixel(p.X, p.Y).ToArgb())
                    Next
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub StaticDisplayDrawsTheSurface()
        OnUiThread(
            Sub(f)
                TypeSeaState(f)
                f.Button1.PerformClick()
                Assert.True(BluePixels(f).Count > 1000)
            End Sub)
    End Sub

    <Fact>
    Public Sub CrestAndDirectionLinesDrawLessThanTheMesh()
        OnUiThread(
            Sub(f)
                TypeSeaState(f)
                Dim counts As New Dictionary(Of String, Integer)
                For Each w In {"1", "2", "3"}
                    f.Wtype.Text = w
                    ' The picture is wiped to white directly so blue left by the previous type is
                    ' not counted again.
                    Using pg = f.PictureBox1.CreateGraphics()
                        pg.Clear(Color.White)
                    End Using
                    f.Button1.PerformClick()
                    counts(w) = BluePixels(f).Count
                Next
                ' Types 1 and 2 must each draw at least one blue pixel but fewer than type 3.
                Assert.InRange(counts("1"), 1, counts("3") - 1)
                Assert.InRange(counts("2"), 1, counts("3") - 1)
            End Sub)
    End Sub

    <Fact>
    Public Sub StaticDisplayFromOverheadShowsTheGridFromAbove()
        OnUiThread(
            Sub(f)
                TypeSeaState(f)
                f.Thetaa.Text = "0"
                f.Phii.Text = "0"
                f.Button1.PerformClick()
                ' Counting distinct rows, not pixels, requires the blue to spread over more than
                ' 200 lines of the picture.
                Assert.True(BluePixels(f).Select(Function(p) p.Y).Distinct().Count() > 200)
            End Sub)
    End Sub

    <Fact>
    Public Sub StaticDisplayWithAViewPastTheLeftEdgeDraws()
        OnUiThread(
            Sub(f)
                TypeSeaState(f)
                ' 1500 replaces the 800 that Reinput restores as the default.
                f.Lss.Text = "1500"
                f.Button1.PerformClick()
                Assert.True(BluePixels(f).Count > 1000)
            End Sub)
    End Sub

    <Fact>
    Public Sub SeaMotionDrawsANewFrame()
        OnUiThread(
            Sub(f)
                TypeSeaState(f)
                f.Button3.PerformClick()
                Dim first = BluePixels(f)
                ' Pumping for 1.5 s runs the queued continuations, so the motion loop can draw
                ' later frames before the second capture.
                Pump(1500)
                Dim nextFrame = BluePixels(f)
                Assert.True(nextFrame.Count > 1000)
                ' The two frames must differ in at least one blue pixel position.
                Assert.False(first.SetEquals(nextFrame))
            End Sub)
    End Sub

End Class
