' Drives Form1 as the program does: the form is shown, and taps arrive through picSplash's MouseDown.
<TestFixture>
Public Class Form1Tests

    ''' <summary>
    ''' Set by the VisibleChanged handler in ShowForm and never cleared until the next ShowForm, so
    ''' a notice that is shown and hidden again before the test checks still counts.
    ''' </summary>
    Private noticeShown As Boolean

    Private Function ShowForm(Optional ByVal width As Integer = 0) As Form1
        Dim form As New Form1()
        If width > 0 Then
            form.WindowState = FormWindowState.Normal
            form.Width = width
        End If
        noticeShown = False
        ' The handler is attached before Show, so a change of visibility while the form is first
        ' shown is also recorded.
        AddHandler form.Controls("lblStarting").VisibleChanged, Sub(sender, e) noticeShown = noticeShown Or CType(sender, Control).Visible
        form.Show()
        ' Lets pending window messages for the new form run before the test inspects or taps it.
        Application.DoEvents()
        Return form
    End Function

    Private Shared Sub Tap(ByVal form As Form1, ByVal x As Integer, ByVal y As Integer)
        ' OnMouseDown is protected on Control, so it is reached by reflection; invoking it on
        ' picSplash raises that control's MouseDown as a real tap would, with x and y in
        ' picSplash's coordinates.
        Dim onMouseDown As MethodInfo = GetType(Control).GetMethod("OnMouseDown", BindingFlags.Instance Or BindingFlags.NonPublic)
        onMouseDown.Invoke(form.Controls("picSplash"), New Object() {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub

    Private Shared Function AppFile(ByVal name As String) As String
        ' Resolves names beside the assembly holding Form1, where the splash image and the
        ' launched program's log are expected.
        Return Path.Combine(Path.GetDirectoryName(GetType(Form1).Assembly.Location), name)
    End Function

    <SetUp>
    Public Sub DeleteKMobileLog()
        ' Runs before every test, so a log found afterwards was written during that test;
        ' File.Delete does nothing when the file is absent.
        File.Delete(AppFile("k-mobile.log"))
    End Sub

    <Test>
    Public Sub StartShowsDeviceStartupFilledBySplashWithNoticeHidden()
        Dim form As Form1 = ShowForm()
        Assert.AreEqual("Device Startup", form.Text)
        Assert.AreEqual(form.ClientSize, form.Controls("picSplash").Size)
        Assert.IsFalse(form.Controls("lblStarting").Visible)
        form.Close()
    End Sub

    <Test>
    Public Sub SplashPictureIsStretchedOnNarrowFormsAndMissingFileLeavesItEmpty()
        Dim form As Form1 = ShowForm()
        Dim pic As PictureBox = CType(form.Controls("picSplash"), PictureBox)
        Assert.IsNotNull(pic.Image)
        Assert.AreEqual(PictureBoxSizeMode.StretchImage, pic.SizeMode)
        form.Close()

        form = ShowForm(400)
        Assert.AreEqual(PictureBoxSizeMode.Normal, CType(form.Controls("picSplash"), PictureBox).SizeMode)
        form.Close()

        ' Hides the splash file to test the missing case; the Finally block restores it even when
        ' an assertion fails, so later tests still find it.
        File.Move(AppFile("StartupSplash.jpg"), AppFile("StartupSplash.bak"))
        Try
            form = ShowForm()
            Assert.IsNull(CType(form.Controls("picSplash"), PictureBox).Image)
            form.Close()
        Finally
            File.Move(AppFile("StartupSplash.bak"), AppFile("StartupSplash.jpg"))
        End Try
    End Sub

    <Test>
    Public Sub TapInCloseAreaClosesWithoutLaunching()
        Dim form As Form1 = ShowForm()
        ' One pixel right of the launching tap in the next test: on an 800 by 600 form this is
        ' (201, 149) against (200, 149).
        Tap(form, form.Width \ 4 + 1, form.Height \ 4 - 1)
        Assert.IsTrue(form.IsDisposed)
        Assert.IsFalse(noticeShown)
        Assert.IsFalse(File.Exists(AppFile("k-mobile.log")))
    End Sub

    <Test>
    Public Sub TapOutsideCloseAreaLaunchesKMobileShowsNoticeAndClosesAfterTenSeconds()
        Dim form As Form1 = ShowForm()
        ' Taps during the wait, one outside and one inside the close area, neither wait again nor close early.
        Dim closedEarly As Boolean
        ' The tap below blocks until the wait ends, so this tick at 3 seconds can only fire if
        ' that wait pumps messages.
        Dim secondTaps As New Timer() With {.Interval = 3000}
        AddHandler secondTaps.Tick, Sub(sender, e)
                                        secondTaps.Dispose()
                                        Tap(form, 0, form.Height - 1)
                                        Tap(form, form.Width - 1, 0)
                                        closedEarly = form.IsDisposed
                                    End Sub
        secondTaps.Start()
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Tap(form, form.Width \ 4, form.Height \ 4 - 1)
        ' Bounds the wait to at least ten and under twelve seconds, the two extra taps included.
        Assert.GreaterOrEqual(watch.Elapsed.TotalSeconds, 10)
        Assert.Less(watch.Elapsed.TotalSeconds, 12)
        Assert.IsFalse(closedEarly)
        Assert.IsTrue(noticeShown)
        Assert.IsTrue(form.IsDisposed)
        Assert.IsTrue(File.Exists(AppFile("k-mobile.log")))
    End Sub

    <Test>
    Public Sub PauseForSecsReturnsAtOnceUnderOneSecondElseWaitsPumpingMessages()
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Form1.pauseForSecs(0.9)
        ' 0.9 seconds is below one second, so the call must return almost at once.
        Assert.Less(watch.Elapsed.TotalSeconds, 0.5)

        Dim ticks As Integer = 0
        Using timer As New Timer() With {.Interval = 50}
            AddHandler timer.Tick, Sub(sender, e) ticks += 1
            timer.Start()
            watch.Restart()
            Form1.pauseForSecs(1)
        End Using
        Assert.GreaterOrEqual(watch.Elapsed.TotalSeconds, 1)
        ' Ticks arriving during the pause show that it pumps messages rather than blocking.
        Assert.Greater(ticks, 0)
    End Sub
End Class
