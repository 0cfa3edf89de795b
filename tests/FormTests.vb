''' <summary>
''' These tests drive the real frmMain through Harness.Open, which writes the given device lines to
''' a temporary file, shows the form and stops its scan once a condition holds. The form's state is
''' read, and sometimes set, through reflection on its private fields. All tests share
''' MySettings.Default, so the constructor saves a fixed starting state before each test, and values
''' a test changes are seen by the form it opens. SecondCopyIsRefused instead starts the program
''' twice through its start script and watches the windows with xdotool.
''' </summary>
Public Class FormTests

    ReadOnly Settings As MySettings = MySettings.Default

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this runs and saves the settings before every
    ''' test. The scan, retry, timeout and threshold values are combo indexes.
    ''' </summary>
    Public Sub New()
        ' Cleared so that the upgrade message box opens only in the test that asks for it.
        Settings.UpgradeSettings = False
        Settings.ScanFrequency = 0
        Settings.NumberOfRetries = 0
        Settings.PingTimeout = 0
        Settings.LatencyThreshold = 1
        Settings.Save()
    End Sub

    <Fact>
    Public Sub StartShowsVersionAndSavedSettings()
        ' These are left unsaved, and the form is expected to show them as combo indexes from the
        ' same settings object.
        Settings.NumberOfRetries = 2
        Settings.PingTimeout = 4
        Settings.LatencyThreshold = 3
        Using f = Open("127.0.0.1~Local~True")
            Dim Info = FileVersionInfo.GetVersionInfo(GetType(frmMain).Assembly.Location)
            ' The title carries only the major and minor file version of the assembly holding
            ' frmMain.
            Assert.Equal("tenNetworkMonitor V" & Info.FileMajorPart & "." & Info.FileMinorPart, f.Text)
            Assert.Equal({0, 2, 4, 3}, {f.cboScanFrequency.SelectedIndex, f.cboNumberOfRetries.SelectedIndex,
                                        f.cboPingTimeout.SelectedIndex, f.cboLatencyThreshold.SelectedIndex})
            Assert.Empty(Dialogs)
        End Using
    End Sub

    <Fact>
    Public Sub SecondCopyIsRefused()
        Dim Root = AppDomain.CurrentDomain.BaseDirectory
        ' Walks up from the test binaries to the directory that holds the start script.
        Do Until File.Exists(Path.Combine(Root, "start"))
            Root = Path.GetDirectoryName(Root)
        Loop
        Dim Start As New ProcessStartInfo("bash", Path.Combine(Root, "start")) With {.UseShellExecute = False}
        Dim First = Process.Start(Start), Second As Process = Nothing
        Try
            ' The unanchored pattern matches any title containing the name, so this waits for the
            ' first copy's window in any form.
            Assert.True(WaitFor(Function() Windows("tenNetworkMonitor").Any()))
            ' Windows whose title is exactly the name are recorded now, so a new one can only come
            ' from the second copy.
            Dim Before = Windows("^tenNetworkMonitor$")
            Second = Process.Start(Start)
            Dim Message As String = Nothing
            Assert.True(WaitFor(Function()
                                    Message = Windows("^tenNetworkMonitor$").Except(Before).FirstOrDefault()
                                    Return Message IsNot Nothing
                                End Function))
            ' The second copy must stay alive while its message is showing.
            Assert.False(Second.HasExited)
            ' Return closes that message; the second copy should then exit within 10 s while the
            ' first keeps running.
            Xdotool("key --window " & Message & " Return")
            Assert.True(Second.WaitForExit(10000))
            Assert.False(First.HasExited)
        Finally
            ' Kills whatever is still running, so a failed assert leaves no windows behind for
            ' later tests.
            For Each p In {First, Second}.Where(Function(o) o IsNot Nothing AndAlso Not o.HasExited)
                p.Kill()
            Next
        End Try
    End Sub

    <Fact>
    Public Sub FirstStartAfterUpgradeShowsMessageOnce()
        Settings.UpgradeSettings = True
        Settings.Save()
        Using f = Open("127.0.0.1~Local~True")
            ' Exactly one message box opened, and the harness closed it.
            Assert.Equal({"tenNetworkMonitor"}, Dialogs)
        End Using
        ' Reload reads the stored values, so this checks that the form saved the cleared flag
        ' itself.
        Settings.Reload()
        Assert.False(Settings.UpgradeSettings)
        Using f = Open("127.0.0.1~Local~True")
            Assert.Empty(Dialogs)
        End Using
    End Sub

    <Fact>
    Public Sub DeviceListBecomesRows()
        Dim Rows As String()() = Nothing
        ' The lines hold a repeated address, a disabled device, a lowercase "true" and a device
        ' after a blank line. The expected rows keep only the first Local and Third.
        Dim Lines = "127.0.0.1~Local~True" & vbLf & "127.0.0.2~Off~False" & vbLf & "127.0.0.1~Again~True" & vbLf &
                    "127.0.0.3~Third~true" & vbLf & vbLf & "127.0.0.4~After blank~True"
        Using f = Open(Lines,
                       Function(g)
                           ' Takes name, address, error count and error percentage at the first
                           ' check, before any ping result.
                           Rows = g.grdPing.Rows.Cast(Of DataGridViewRow).Select(
                               Function(r) {r.Cells(0).Value, r.Cells(1).Value, r.Cells(3).Value, r.Cells(4).Value}.Cast(Of String).ToArray()).ToArray()
                           Return True
                       End Function,
                       Sub(g) g.btnPause.PerformClick())
            Assert.Equal({New String() {"Local", "127.0.0.1", "000000", "NA"}, New String() {"Third", "127.0.0.3", "000000", "NA"}}, Rows)
            Assert.Equal(1, Dialogs.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ScanPassCountsErrorsAndSorts()
        ' Mono's Ping has no IPv6, so ::1 completes with no reply at all.
        Using f = Open("127.0.0.1~Local~True" & vbLf & "300.1.1.1~Down~True" & vbLf & "::1~No reply~True", AddressOf AllScanned)
            ' Failed rows are expected above the reachable one, and their order between themselves
            ' is left free.
            Dim Failed = {f.grdPing.Rows(0), f.grdPing.Rows(1)}, Local = f.grdPing.Rows(2)
            Assert.Equal({"::1", "300.1.1.1"}, Failed.Select(Function(r) CStr(r.Cells(1).Value)).OrderBy(Function(s) s.Length))
            For Each Down In Failed
                ' One failed ping gives a count of 000001, 100.00 % and an empty latency.
                Assert.Equal({"000001", "100.00 %", ""}, {Down.Cells(3).Value, Down.Cells(4).Value, Down.Cells(2).Value})
                Assert.Equal(Color.LightPink, Down.Cells(3).Style.BackColor)
            Next
            Assert.Equal({"127.0.0.1", "000000", "0"}, {Local.Cells(1).Value, Local.Cells(3).Value, Local.Cells(4).Value})
            Assert.True(Long.Parse(CStr(Local.Cells(2).Value)) >= 0)
            ' A host with no errors keeps the shared blank chart image.
            Assert.Same(Field(f, "BlankChart"), Local.Cells(5).Value)
            Assert.Equal("Pings = 000001", f.lblSearching.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ErrorChartIsDrawnFromHistory()
        Using f = Open("300.1.1.1~Down~True", AddressOf AllScanned)
            ' After one pass the address has exactly one history value, and its colour depends on
            ' whether it is -100.
            Dim History = CType(Field(f, "ErrorData"), Dictionary(Of String, List(Of Short)))("300.1.1.1")
            Dim Expected = If(History.Single() = -100, Color.Red, Color.Blue)
            Dim Chart = CType(f.grdPing.Rows(0).Cells(5).Value, Bitmap)
            Assert.NotSame(Field(f, "BlankChart"), Chart)
            ' With one point the column spans the whole width, and both corners taking its colour
            ' means it also fills the height.
            Assert.Equal(Expected.ToArgb(), Chart.GetPixel(0, 0).ToArgb())
            Assert.Equal(Expected.ToArgb(), Chart.GetPixel(Chart.Width - 1, Chart.Height - 1).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub PauseHoldsTheScanUntilContinue()
        ' Date.MaxValue marks "not yet paused".
        Dim PausedSince As Date = Date.MaxValue
        Dim WhilePaused As Object = Nothing
        Using f = Open("127.0.0.1~Local~True",
                       Function(g)
                           ' Until Pause shows "Continue", the scan may stop once every row is
                           ' pinged.
                           If g.btnPause.Text <> "Continue" Then Return AllScanned(g)
                           If PausedSince = Date.MaxValue Then PausedSince = Now
                           ' After a second of pause the cell is read and Continue is clicked.
                           ' Returning False lets the scan run on until every row is pinged.
                           If Now > PausedSince.AddSeconds(1) Then
                               WhilePaused = g.grdPing.Rows(0).Cells(4).Value
                               g.btnPause.PerformClick()
                           End If
                           Return False
                       End Function,
                       Sub(g) g.btnPause.PerformClick())
            ' "NA" means no ping ran while the scan was paused.
            Assert.Equal("NA", WhilePaused)
            Assert.Equal("Pause", f.btnPause.Text)
            Assert.Equal("0", f.grdPing.Rows(0).Cells(4).Value)
        End Using
    End Sub

    <Fact>
    Public Sub FormIsServicedDuringTheWaitBetweenPasses()
        Settings.ScanFrequency = 2
        Dim PassEnded As Date = Date.MaxValue
        Dim ServicedAfter As TimeSpan
        Using f = Open("127.0.0.1~Local~True",
                       Function(g)
                           ' The first check after the pass is the label's own TextChanged. The
                           ' next one comes from the harness timer, which only ticks if messages
                           ' are pumped during the wait.
                           If g.lblSearching.Text <> "Pings = 000001" Then Return False
                           If PassEnded = Date.MaxValue Then
                               PassEnded = Now
                               Return False
                           End If
                           ServicedAfter = Now - PassEnded
                           Return True
                       End Function)
            Assert.InRange(ServicedAfter, TimeSpan.Zero, TimeSpan.FromSeconds(1))
        End Using
    End Sub

    <Fact>
    Public Sub ComboChoiceSetsValueAndSavesIndex()
        Using f = Open("127.0.0.1~Local~True")
            ' Setting the index raises the change handler, which maps index 3 to 500 ms and stores
            ' the index.
            f.cboPingTimeout.SelectedIndex = 3
            Assert.Equal(500, Field(f, "PingTimeout"))
            Settings.Reload()
            Assert.Equal(3, Settings.PingTimeout)
        End Using
    End Sub

    <Fact>
    Public Sub OutOfRangeCombosTakeDefaults()
        Using f = Open("127.0.0.1~Local~True")
            For Each Combo In {f.cboScanFrequency, f.cboNumberOfRetries, f.cboPingTimeout, f.cboLatencyThreshold}
                ' An index of -1 means nothing is selected.
                Combo.SelectedIndex = -1
            Next
            Assert.Equal({2000, 0, 1000, 25}, {"ScanFrequency", "NumberOfRetries", "PingTimeout", "LatencyThreshold"}.Select(Function(n) CInt(Field(f, n))))
        End Using
    End Sub

    <Fact>
    Public Sub LatencyAboveThresholdIsYellow()
        ' A threshold of -1, set after Load, makes even a 0 ms latency count as above it.
        Using f = Open("127.0.0.1~Local~True", AddressOf AllScanned, Sub(g) SetField(g, "LatencyThreshold", -1))
            Assert.Equal(Color.Yellow, f.grdPing.Rows(0).Cells(2).Style.BackColor)
        End Using
        Settings.LatencyThreshold = 3
        Using f = Open("127.0.0.1~Local~True", AddressOf AllScanned)
            Assert.Equal(Color.White, f.grdPing.Rows(0).Cells(2).Style.BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub ResizeEndSavesGeometryAndFitsChartColumn()
        Using f = Open("127.0.0.1~Local~True")
            f.SetBounds(20, 30, 900, 500)
            ' SetBounds does not raise ResizeEnd, so the protected OnResizeEnd is called through
            ' reflection.
            GetType(Form).GetMethod("OnResizeEnd", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {EventArgs.Empty})
            Settings.Reload()
            Assert.Equal({f.Left, f.Top, f.Width, f.Height}, {Settings.FormLeft, Settings.FormTop, Settings.FormWidth, Settings.FormHeight})
            Dim Used = Enumerable.Range(0, 5).Sum(Function(i) f.grdPing.Columns(i).Width)
            ' The chart column takes the width the first five columns leave, less 25 pixels.
            Assert.Equal(f.grdPing.Width - Used - 25, f.grdPing.Columns(5).Width)
            Assert.Equal(f.grdPing.Columns(5).Width, f.chartErrors.Width)
        End Using
    End Sub

    <Fact>
    Public Sub CloseSetsShutdownAndGoesAhead()
        Dim f = Open("127.0.0.1~Local~True")
        ' Closing a shown form disposes it, so this passes only if the close goes ahead.
        f.Close()
        Assert.True(CBool(Field(f, "ShuttingDown")))
        Assert.True(f.IsDisposed)
    End Sub

End Class
