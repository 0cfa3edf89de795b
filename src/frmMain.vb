' Runs a Windows Forms monitor that keeps pinging a list of devices read from a tilde-separated
' text file. For each device, a grid shows latency, failure count, failure percentage and a small
' history chart. Load reads the file, restores the combo settings and starts a one-shot timer
' whose tick enters StartScanning, an endless loop on the UI thread that keeps the window
' responsive only by calling Application.DoEvents. PingIt sends each ping asynchronously and spins
' until PingResult clears the shared PingActive flag, handing back PingSuccessfull and
' LastPingResponseTime. Each result goes into the device's ErrorData history, which BuildChart
' draws through the one shared chart control into a bitmap for the grid, and closing the form only
' sets ShuttingDown, which the loop checks before ending the process.
Imports System
Imports System.IO
Imports System.Threading
Imports System.Net.NetworkInformation

Public Class frmMain

    ''' <summary>
    ''' Device list read by GetDevices, one device per line, located in the application's startup
    ''' folder.
    ''' </summary>
    Friend sFile As String = Application.StartupPath & "\tenNetworkMonitor.txt"
    Dim ShuttingDown As Boolean = False
    ''' <summary>
    ''' Image put in the chart column for devices with no failures, so no chart has to be rendered
    ''' for them.
    ''' </summary>
    Dim BlankChart As New Bitmap("1x1.png")
    Dim NetworkScanActive As Boolean = False
    ''' <summary>
    ''' Keyed by the IP field as written in the file; each value is the split line with a MAC
    ''' placeholder prepended, giving index 0 MAC, 1 IP, 2 name, 3 enabled flag.
    ''' </summary>
    Dim Devices As New Dictionary(Of String, String())
    ''' <summary>
    ''' Per-IP history with one entry per ping pass: a success stores minute+100 (100 to 159) and a
    ''' failure stores its negative (-100 to -159), so the sign gives the outcome and the magnitude
    ''' the minute of the hour.
    ''' </summary>
    Dim ErrorData As New Dictionary(Of String, List(Of Int16))
    Dim IsPaused As Boolean = False
    Dim ScanFrequency As Integer
    Dim NumberOfRetries As Integer
    Dim PingTimeout As Integer
    Dim LatencyThreshold As Integer
    ''' <summary>
    ''' Highest round-trip time in ms seen across the attempts of the current PingIt call.
    ''' </summary>
    Dim LastPingResponseTime As Long = 0
    
    ''' <summary>
    ''' One Ping instance serves every device, so only one ping may be outstanding at a time; PingIt
    ''' keeps to this by waiting for each completion before sending again.
    ''' </summary>
    Dim pinger As New Ping
    Dim reply As PingReply
    ''' <summary>
    ''' Handshake between PingIt and PingResult: set before each send and cleared by the completion
    ''' handler, while PingSuccessfull carries the outcome of the latest attempt.
    ''' </summary>
    Dim PingActive As Boolean = False
    Dim PingSuccessfull As Boolean = False

#Region "Program Start Up Code"

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        '***********************************************************************
        '* Only Allow One Instance of the Application
        '***********************************************************************

        Dim CurrentProcess As System.Diagnostics.Process = System.Diagnostics.Process.GetCurrentProcess()
        ' Counts processes with this executable's name; more than one means another copy is
        ' already running besides this one.
        Dim CurrentProcessName As String = IO.Path.GetFileNameWithoutExtension(CurrentProcess.MainModule.ModuleName)
        If Process.GetProcessesByName(CurrentProcessName).Length > 1 Then
            MsgBox("tenNetworkMonitor is already running." & vbCrLf & vbCrLf &
                   "This execution will terminate.", vbOKOnly, "tenNetworkMonitor")
            ' Exit Sub keeps the rest of Load, including the start timer, from running in the copy
            ' that is closing.
            Application.Exit()
            Exit Sub
        End If

        '***********************************************************************
        '* Upgrades from old versions retain their settings
        '***********************************************************************

        If My.Settings.UpgradeSettings Then
            ' Upgrade copies settings from the previously installed version; clearing the flag and
            ' saving makes this happen only on the first run of a new version.
            My.Settings.Upgrade()
            My.Settings.UpgradeSettings = False
            My.Settings.Save()
            MsgBox("New Version of tenNetworkMonitor Detected" & vbCrLf & vbCrLf &
                   "Program Settings copied from prior version", vbOKOnly, "tenNetworkMonitor")
        End If

        '***********************************************************************
        '* Try to read in the devices to check. Data is stored in
        '* tenNetworkMonitor.txt. Data line should look like this...
        '*
        '* 192.168.0.245~Echo Show 8~True
        '*
        '* IP address, device name, and True if scanning is Enabled
        '*
        '* If scanning is DISABLED, the entry is just ignored
        '***********************************************************************

        GetDevices()

        '***********************************************************************
        '* Setup the error chart
        '***********************************************************************

        With chartErrors.ChartAreas(0)

            ' Labels, grid lines, tick marks and border are all hidden so the saved image holds
            ' only the bars.
            .AxisY.LabelStyle.Enabled = False
            .AxisX.LabelStyle.Enabled = False

            .AxisX.MajorGrid.Enabled = False
            .AxisY.MajorGrid.Enabled = False

            .AxisY.MajorTickMark.Enabled = False
            .AxisY.MinorTickMark.Enabled = False

            .AxisX.MajorTickMark.Enabled = False
            .AxisX.MinorTickMark.Enabled = False

            ' Fixed 0 to 1 range: a failure bar of height 1 fills the image height, while success
            ' bars of 0.1 or 0.2 show as short marks.
            .AxisY.Minimum = 0
            .AxisY.Maximum = 1

            .BorderWidth = 0

        End With

        '***********************************************************************
        '* set the form title to include the version
        '***********************************************************************

        Me.Text = "tenNetworkMonitor V" + Version()

        '***********************************************************************
        '* Set the various combo boxes to their saved settings
        '***********************************************************************

        cboScanFrequency.SelectedIndex = My.Settings.ScanFrequency
        cboNumberOfRetries.SelectedIndex = My.Settings.NumberOfRetries
        cboPingTimeout.SelectedIndex = My.Settings.PingTimeout
        cboLatencyThreshold.SelectedIndex = My.Settings.LatencyThreshold

        ' Assigning SelectedIndex above raises each combo's change handler when the index changes,
        ' and those handlers recompute while later combos still hold their old index; this
        ' explicit call computes every parameter from the final indexes, also when no change event
        ' fired.
        GetAllParameters()

        ' subscribe to the ping result event
        AddHandler pinger.PingCompleted, AddressOf PingResult

        '***********************************************************************
        '* Starts a timer to give the form time to open
        '* Timer will call "StartScanning"
        '***********************************************************************

        tmrStart.Start()

    End Sub

    ''' <summary>
    ''' Runs once after Load has returned, so the form is shown before the UI thread is taken over
    ''' by the scan loop.
    ''' </summary>
    Private Sub tmrStart_Tick(sender As Object, e As EventArgs) Handles tmrStart.Tick

        ' Stopped first because StartScanning does not return while scanning; a running timer
        ' would tick again inside its DoEvents calls and start a second, nested scan loop.
        tmrStart.Stop()
        StartScanning()

    End Sub

#End Region
#Region "Perform the actual scanning"

    ''' <summary>
    ''' Returns True on the first successful reply out of NumberOfRetries+1 attempts, each limited
    ''' by PingTimeout. Example: retries index 2 gives NumberOfRetries 2, so a device that is down
    ''' is pinged three times before False is returned. An address that does not parse, or any other
    ''' exception, also yields False.
    ''' </summary>
    Private Function PingIt(theIpAddress As String) As Boolean

        Try

            ' Cleared so the maximum kept by PingResult covers only this call; it stays 0 when no
            ' reply arrives.
            LastPingResponseTime = 0

            '***********************************************************************
            '* ping the white space trimmed address up to the configured retry count
            '***********************************************************************

            Dim IpAddress As System.Net.IPAddress = Net.IPAddress.Parse(theIpAddress.Trim)

            For i = 1 To NumberOfRetries + 1

                PingActive = True
                ' SendAsync returns at once; PingCompleted is raised later through the UI thread's
                ' synchronization context, so it cannot run until this thread pumps messages.
                pinger.SendAsync(IpAddress, PingTimeout, "ejt")

                '***********************************************************************
                '* Let the async ping run to completion
                '***********************************************************************

                Do
                    If Not PingActive Then
                        Exit Do
                    End If
                    ' Without DoEvents the completion callback could never run on this thread and
                    ' the loop would never see PingActive cleared; it also lets pause clicks,
                    ' closing and resizing be handled during the wait.
                    Application.DoEvents()
                Loop

                '***********************************************************************
                '* if the ping was SUCCESSFULL, return a true
                '***********************************************************************

                If PingSuccessfull Then
                    Return True
                End If

            Next

        Catch ex As Exception
            Return False
        End Try

        '***********************************************************************
        '* If the ping did not get past the configured retry count
        '* return a false
        '***********************************************************************

        Return False

    End Function

    ''' <summary>
    ''' Completion handler for every SendAsync. PingActive is cleared last because PingIt reads
    ''' PingSuccessfull and LastPingResponseTime as soon as the flag drops; a failed reply can still
    ''' raise the stored time, since its RoundtripTime is compared whatever its status.
    ''' </summary>
    Private Sub PingResult(sender As Object, e As PingCompletedEventArgs)

        '***********************************************************************
        '* Set latency value to the HIGHEST response value
        '***********************************************************************

        If e.Reply IsNot Nothing AndAlso e.Reply.RoundtripTime > LastPingResponseTime Then
            LastPingResponseTime = e.Reply.RoundtripTime
        End If

        '***********************************************************************
        '* If the reply is a success, return a true
        '***********************************************************************

        If e.Reply IsNot Nothing AndAlso e.Reply.Status = IPStatus.Success Then
            PingSuccessfull = True
        Else
            '***********************************************************************
            '* If there was no reply, or it was ANY sort of failure, return a false
            '***********************************************************************
            PingSuccessfull = False
        End If

        PingActive = False

    End Sub

    ''' <summary>
    ''' Rebuilds Devices from sFile. Reading stops at end of file and also at the first empty line,
    ''' because VB's = comparison treats an empty string as equal to Nothing.
    ''' </summary>
    Private Sub GetDevices()

        Dim strArray() As String = New String(3) {}
        Devices.Clear()

        '***********************************************************************
        '* Read the settings file
        '***********************************************************************

        Using MyReader As New StreamReader(sFile)
            Dim NextLineIn As String = MyReader.ReadLine
            Do Until NextLineIn = Nothing

                '***********************************************************************
                '* Add the MAC address that is all zeros to the entry
                '***********************************************************************

                NextLineIn = "00-00-00-00-00-00~" & NextLineIn
                ' A line of the form IP~name~True becomes four fields after the prefix: MAC
                ' placeholder at 0, IP at 1, name at 2, flag at 3.
                strArray = NextLineIn.Split("~")

                '***********************************************************************
                '* Update the list of devices to scan for. Only 1 entry per IP address.
                '* Each duplicate IP address that is found is reported by a MSGBOX.
                '***********************************************************************

                Try
                    ' Dictionary.Add throws on an existing key, so the first line for an IP is
                    ' kept and later ones are reported and dropped; the key is the untrimmed field
                    ' text, so the same address with extra spaces counts as a different entry.
                    Devices.Add(strArray(1), strArray)
                Catch ex As Exception
                    MsgBox("Duplicate Table Entry of IP= " & strArray(1))
                End Try

                '***********************************************************************
                '* Get the next line from the settings file
                '***********************************************************************

                NextLineIn = MyReader.ReadLine

            Loop
        End Using

    End Sub

    ''' <summary>
    ''' Fills the grid with enabled devices, then loops: each pass pings every row, updates its
    ''' cells, sorts by failure count and waits ScanFrequency ms. Everything runs on the UI thread,
    ''' kept responsive through DoEvents, and the process ends with End once ShuttingDown is seen.
    ''' </summary>
    Private Sub StartScanning()

        Dim sData(4) As String
        Dim TotalPingsToDate As Int64 = 0
        Dim Percent As Double
        Dim ErrorInfo As New List(Of Int16)
        Dim PingResponseTime As Long

        '***********************************************************************
        '* Set the form back to its saved size and position
        '* Make the grid visible
        '* Clear the error data dictionary
        '***********************************************************************

        Me.Left = My.Settings.FormLeft
        Me.Top = My.Settings.FormTop
        Me.Height = My.Settings.FormHeight
        Me.Width = My.Settings.FormWidth

        grdPing.Visible = True
        grdPing.Rows.Clear()

        ' Restoring the bounds first makes the grid and chart sizes follow the saved window size;
        ' RepositionGrid also writes these bounds back to settings.
        Call RepositionGrid()

        ErrorData.Clear()

        '***********************************************************************
        '* Setup the ping table to search
        '***********************************************************************

        For Each DevicesByIp As KeyValuePair(Of String, String()) In Devices
            sData = New String(4) {}
            ' Only rows whose flag reads True, in any case and with any surrounding spaces, are
            ' added; other devices stay in Devices but are never pinged and get no ErrorData
            ' entry.
            If DevicesByIp.Value(3).ToUpper.Trim = "TRUE" Then
                ' Grid columns: 0 name, 1 IP, 2 MAC placeholder (replaced by latency after the
                ' first ping), 3 failure count as six-digit text, 4 failure percentage, 5 chart
                ' image.
                sData(0) = DevicesByIp.Value(2)
                sData(1) = DevicesByIp.Value(1)
                sData(2) = DevicesByIp.Value(0)
                sData(3) = "000000"
                sData(4) = "NA"
                grdPing.Rows.Add(sData)
                ' ErrorData is keyed by IP, the same text that is later read back from grid cell
                ' 1.
                ErrorData.Add(DevicesByIp.Value(1), New List(Of Int16))
            End If
        Next

        grdPing.Refresh()
        Me.Refresh()

        TotalPingsToDate = 0

        '***********************************************************************
        '* Start scanning...this is the main loop
        '***********************************************************************

        NetworkScanActive = True

        Do While NetworkScanActive

            ' Rows are visited in the order left by the previous pass's sort, so the devices that
            ' have failed most are pinged first.
            For Each row As DataGridViewRow In grdPing.Rows

                '***********************************************************************
                '* If scanning is no longer active, do NOT perform scan
                '***********************************************************************

                If Not NetworkScanActive Then
                    Exit Sub
                End If

                '***********************************************************************
                '* If this scan has been paused, just sleep for 100 ms
                '* until it is unpaused or shutting down
                '***********************************************************************

                Do While True
                    If ShuttingDown Then
                        Exit Do
                    End If
                    If Not IsPaused Then
                        Exit Do
                    End If
                    ' Sleep keeps the paused wait from spinning the CPU, and DoEvents lets the
                    ' Continue click clear IsPaused.
                    Threading.Thread.Sleep(100)
                    Application.DoEvents()
                Loop

                '***********************************************************************
                '* Save off the RTT of the last ping
                '***********************************************************************

                Dim Results As Boolean = PingIt(row.Cells(1).Value)
                ' Copied at once because the next PingIt call resets LastPingResponseTime.
                PingResponseTime = LastPingResponseTime

                '***********************************************************************
                '* Process a device that replied successfully to ping
                '* Cell (3) is the error count, highlighted once errors occurred
                '***********************************************************************

                If Results Then

                    ErrorInfo = ErrorData(row.Cells(1).Value.ToString)
                    ' Example: a success at minute 7 stores 107, at minute 0 it stores 100; past
                    ' 10000 entries the oldest is dropped.
                    ErrorInfo.Add(DateAndTime.Now.Minute + 100)
                    If ErrorInfo.Count > 10000 Then ErrorInfo.RemoveAt(0)
                    ErrorData(row.Cells(1).Value.ToString) = ErrorInfo

                    ' A device that answers but has failed before keeps the yellow count cell and
                    ' gets a refreshed chart; one with no failures gets the blank image and skips
                    ' rendering.
                    If row.Cells(3).Value.ToString.Trim = "000000" Then
                        row.Cells(3).Style.BackColor = Color.White
                        row.Cells(5).Value = BlankChart
                    Else
                        row.Cells(3).Style.BackColor = Color.Yellow    ' yellow
                        row.Cells(5).Value = BuildChart(row.Index)
                    End If

                    row.Cells(2).Value = PingResponseTime.ToString
                    ' Cell 2 holds text here, and VB converts it to a number for the comparison.
                    ' Example: threshold index 1 gives 25, so a 30 ms reply is highlighted and a
                    ' 25 ms reply is not.
                    If row.Cells(2).Value > LatencyThreshold Then
                        row.Cells(2).Style.BackColor = System.Drawing.Color.Yellow
                    Else
                        row.Cells(2).Style.BackColor = Color.White
                    End If

                Else

                    ErrorInfo = ErrorData(row.Cells(1).Value.ToString)
                    ' Example: a failure at minute 7 stores -107, at minute 0 it stores -100.
                    ErrorInfo.Add(0 - DateAndTime.Now.Minute - 100)
                    If ErrorInfo.Count > 10000 Then ErrorInfo.RemoveAt(0)
                    ErrorData(row.Cells(1).Value.ToString) = ErrorInfo

                    ' The count is kept as six-digit text: "000003" converts to 3 and is written
                    ' back as "000004", and the zero padding keeps the text sort at the end of the
                    ' pass in numeric order.
                    row.Cells(3).Value = Format(CInt(row.Cells(3).Value) + 1, "000000")
                    row.Cells(3).Style.BackColor = System.Drawing.Color.LightPink
                    row.Cells(5).Value = BuildChart(row.Index)
                    ' Latency is blanked because the failed ping gave no usable time.
                    row.Cells(2).Value = ""
                    row.Cells(2).Style.BackColor = System.Drawing.Color.LightPink

                End If

                '***********************************************************************
                '* Calculate percent response
                '***********************************************************************

                If CInt(row.Cells(3).Value) > 0 Then
                    ' Failure percentage over passes so far including this one, since
                    ' TotalPingsToDate is raised only after the pass. Example: a failure in the
                    ' first pass gives 1/1 = 100.00 %; two failures by the fourth pass give 2/4 =
                    ' 50.00 %.
                    Percent = CInt(row.Cells(3).Value) / (TotalPingsToDate + 1)
                    row.Cells(4).Value = Format(Percent * 100, "0.00") & " %"
                Else
                    row.Cells(4).Value = "0"
                End If

                '***********************************************************************
                '* Give the OS some cycles
                '***********************************************************************

                Application.DoEvents()
                ' End stops the process at once, without further events, once closing has been
                ' requested.
                If ShuttingDown Then End

            Next

            ' Counted per pass over all rows, not per ping or per retry attempt.
            TotalPingsToDate += 1
            ' Descending order on the zero-padded count text puts the devices with the most
            ' failures at the top.
            grdPing.Sort(grdPing.Columns(3), System.ComponentModel.ListSortDirection.Descending)
            lblSearching.Text = "Pings = " & Format(TotalPingsToDate, "000000")
            grdPing.Refresh()
            Me.Refresh()
            ' The interval, up to 600000 ms, is waited out in 100 ms steps with DoEvents, so pause,
            ' close and resize requests are serviced while it runs.
            Dim Waited As Stopwatch = Stopwatch.StartNew()
            Do While Waited.ElapsedMilliseconds < ScanFrequency AndAlso Not ShuttingDown
                Thread.Sleep(100)
                Application.DoEvents()
            Loop

            If ShuttingDown Then
                End
            End If

        Loop

    End Sub

    ''' <summary>
    ''' Saves the current bounds to settings, then fits the grid to the form and gives column 5
    ''' whatever width the first five columns leave. Example: a form 800 wide gives a grid 775 wide;
    ''' if columns 0 to 4 total 500, column 5 is 250 wide. The chart takes the same width so the
    ''' images BuildChart saves match the column.
    ''' </summary>
    Private Sub RepositionGrid()

        ' -----------------------------------------------------------------------------------
        ' Save off the setting for LeftTopWidthHeight
        ' -----------------------------------------------------------------------------------

        My.Settings.FormLeft = Me.Left
        My.Settings.FormTop = Me.Top
        My.Settings.FormHeight = Me.Height
        My.Settings.FormWidth = Me.Width
        My.Settings.Save()

        ' -----------------------------------------------------------------------------------
        ' Resize the grid
        ' -----------------------------------------------------------------------------------

        grdPing.Width = Me.Width - 25
        grdPing.Height = Me.Height - grdPing.Top - 50

        Dim tWidth As Integer = 0
        For i = 0 To 4
            tWidth += grdPing.Columns(i).Width
        Next

        grdPing.Columns(5).Width = (grdPing.Width - tWidth) - 25

        chartErrors.Width = grdPing.Columns(5).Width

    End Sub

    ''' <summary>
    ''' Draws one device's ErrorData history into the shared chartErrors control and returns a
    ''' snapshot bitmap for grid cell 5. The one chart is cleared and refilled on every call, so
    ''' calls have to run one at a time, as they do on the UI thread. Returns Nothing during
    ''' shutdown.
    ''' </summary>
    Private Function BuildChart(RowIndex As Object) As Bitmap

        Dim theBMP As New Bitmap("errors.png")
        Dim theNewBmp As Bitmap
        Dim ms As New MemoryStream
        Dim PlotList As New List(Of Int16)
        Dim Xpos As Integer
        Dim tTopValue As Integer = 100

        '***********************************************************************
        '* Shutting down? Bail out
        '***********************************************************************

        If ShuttingDown Then
            theBMP.Dispose()
            Return Nothing
        End If

        '***********************************************************************
        '* Get array of errors
        '***********************************************************************

        PlotList = ErrorData(grdPing.Rows(CInt(RowIndex)).Cells(1).Value.ToString)

        '***********************************************************************
        '* Clear the chart
        '***********************************************************************

        chartErrors.Series(0).Points.Clear()

        '***********************************************************************
        '* Add error values to list
        '***********************************************************************

        For Each entry In PlotList
            ' Negative entries are failures and get full-height bars; successes get 0.1, or 0.2
            ' when the entry is exactly 100 (minute 0). Any entry of magnitude 100 is red and all
            ' others blue, so bars recorded at the top of each hour stand out.
            If entry < 0 Then
                Xpos = chartErrors.Series(0).Points.AddY(1)
            Else
                If Math.Abs(entry) = tTopValue Then
                    Xpos = chartErrors.Series(0).Points.AddY(0.2)
                Else
                    Xpos = chartErrors.Series(0).Points.AddY(0.1)
                End If
            End If
            If Math.Abs(entry) = tTopValue Then
                chartErrors.Series(0).Points(Xpos).Color = Color.Red
            Else
                chartErrors.Series(0).Points(Xpos).Color = Color.Blue
            End If
        Next

        '***********************************************************************
        '* Save the chart into the grid
        '***********************************************************************

        chartErrors.SaveImage(ms, Imaging.ImageFormat.Bmp)
        ' A Bitmap built from a stream needs that stream to stay open for the bitmap's lifetime,
        ' so ms stays open while the image sits in the grid.
        theNewBmp = New Bitmap(ms)
        theBMP.Dispose()

        Return theNewBmp

    End Function

#End Region
#Region "Program Closing Code"

    ''' <summary>
    ''' Only raises the flag; the scan loop notices it at its next check and ends the process with
    ''' End, while e.Cancel = False lets the close go ahead.
    ''' </summary>
    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ShuttingDown = True
        e.Cancel = False
    End Sub

#End Region
#Region "Helper Functions"

    ''' <summary>
    ''' Major and minor parts of the executable's file version, joined by a dot, for the title bar.
    ''' </summary>
    Function Version() As String
        Dim VersionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location)
        Return VersionInfo.FileMajorPart & "." & VersionInfo.FileMinorPart
    End Function

#End Region
#Region "Callbacks from controls on the form"

    ''' <summary>
    ''' The button caption holds the pause state: Pause sets IsPaused and shows Continue, Continue
    ''' reverses it. The scan loop checks IsPaused before each device, so a ping already under way
    ''' still completes.
    ''' </summary>
    Private Sub btnPause_Click(sender As Object, e As EventArgs) Handles btnPause.Click

        If btnPause.Text.ToUpper.Trim = "PAUSE" Then
            btnPause.Text = "Continue"
            IsPaused = True
        Else
            btnPause.Text = "Pause"
            IsPaused = False
        End If

    End Sub

    ''' <summary>
    ''' Stores the index, not the milliseconds; GetAllParameters maps indexes to values, so
    ''' reordering the combo items changes what saved settings mean.
    ''' </summary>
    Private Sub cboScanFrequency_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboScanFrequency.SelectedIndexChanged

        My.Settings.ScanFrequency = cboScanFrequency.SelectedIndex
        My.Settings.Save()

        GetAllParameters()

    End Sub

    ''' <summary>
    ''' Turns the four combo indexes into the working values read by the scan loop and PingIt on
    ''' each ping or wait, so changes take effect without a restart. Any index outside a table,
    ''' including -1 when nothing is selected, falls to the Case Else default.
    ''' </summary>
    Private Sub GetAllParameters()

        '***********************************************************************
        '* Scan Frequency
        '* Higher values here will cause the CPU load to be MUCH higher
        '* Do not go higher that every few seconds!
        '* Set with combo box on form
        '***********************************************************************

        Select Case cboScanFrequency.SelectedIndex

            Case Is = 0
                ScanFrequency = 1000
            Case Is = 1
                ScanFrequency = 2000
            Case Is = 2
                ScanFrequency = 5000
            Case Is = 3
                ScanFrequency = 10000
            Case Is = 4
                ScanFrequency = 30000
            Case Is = 5
                ScanFrequency = 60000
            Case Is = 6
                ' 600000 ms is ten minutes.
                ScanFrequency = 600000
            Case Else
                ScanFrequency = 2000

        End Select

        '***********************************************************************
        '* Retries
        '* If a lost ping response comes back, how many times to ping thereafter
        '* before declaring the device failed
        '* Set with combo box on form
        '***********************************************************************

        Select Case cboNumberOfRetries.SelectedIndex

            ' Retries come on top of the first attempt: index 2 means at most three pings per
            ' device per pass.
            Case Is = 0
                NumberOfRetries = 0
            Case Is = 1
                NumberOfRetries = 1
            Case Is = 2
                NumberOfRetries = 2
            Case Else
                NumberOfRetries = 0

        End Select

        '***********************************************************************
        '* Ping Timeout
        '* How long to wait for then ping response
        '* Set with combo box on form
        '***********************************************************************

        Select Case cboPingTimeout.SelectedIndex

            ' Milliseconds per attempt, passed to SendAsync.
            Case Is = 0
                PingTimeout = 25
            Case Is = 1
                PingTimeout = 50
            Case Is = 2
                PingTimeout = 100
            Case Is = 3
                PingTimeout = 500
            Case Is = 4
                PingTimeout = 1000
            Case Is = 5
                PingTimeout = 2000
            Case Else
                PingTimeout = 1000

        End Select

        '***********************************************************************
        '* Latency Threshold
        '* Response time above which the latency is highlighted
        '* Set with combo box on form
        '***********************************************************************

        Select Case cboLatencyThreshold.SelectedIndex

            ' Milliseconds, compared with the highest round-trip time of a successful PingIt call.
            Case Is = 0
                LatencyThreshold = 10
            Case Is = 1
                LatencyThreshold = 25
            Case Is = 2
                LatencyThreshold = 50
            Case Is = 3
                LatencyThreshold = 75
            Case Else
                LatencyThreshold = 25

        End Select

    End Sub

    ''' <summary>
    ''' Same pattern as the scan frequency handler: save the index, then recompute every parameter.
    ''' </summary>
    Private Sub cboNumberOfRetries_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboNumberOfRetries.SelectedIndexChanged

        My.Settings.NumberOfRetries = cboNumberOfRetries.SelectedIndex
        My.Settings.Save()

        GetAllParameters()

    End Sub

    Private Sub cboPingTimeout_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPingTimeout.SelectedIndexChanged

        My.Settings.PingTimeout = cboPingTimeout.SelectedIndex
        My.Settings.Save()

        GetAllParameters()

    End Sub

    Private Sub cboLatencyThreshold_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboLatencyThreshold.SelectedIndexChanged

        My.Settings.LatencyThreshold = cboLatencyThreshold.SelectedIndex
        My.Settings.Save()

        GetAllParameters()

    End Sub

    ''' <summary>
    ''' Runs after the user finishes moving or resizing the form, saving the new bounds and
    ''' refitting the grid and chart.
    ''' </summary>
    Private Sub frmMain_ResizeEnd(sender As Object, e As EventArgs) Handles MyBase.ResizeEnd
        RepositionGrid()
    End Sub

#End Region

End Class
