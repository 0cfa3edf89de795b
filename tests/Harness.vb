''' <summary>
''' Opens the real frmMain the way the program does and drives its Load, tmrStart and scan loop.
''' </summary>
Friend Module Harness

    ''' <summary>The captions of the message boxes that the form showed, each closed by the harness.</summary>
    Friend ReadOnly Dialogs As New List(Of String)

    Friend Function Field(f As frmMain, name As String) As Object
        Return GetType(frmMain).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
    End Function

    Friend Sub SetField(f As frmMain, name As String, value As Object)
        GetType(frmMain).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, value)
    End Sub

    ''' <summary>Runs xdotool with the given arguments and returns the lines it prints.</summary>
    Friend Function Xdotool(arguments As String) As String()
        Dim Run = Process.Start(New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim Output = Run.StandardOutput.ReadToEnd()
        Run.WaitForExit()
        Return Output.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>The visible windows whose title matches the pattern.</summary>
    Friend Function Windows(pattern As String) As String()
        Return Xdotool("search --onlyvisible --name " & pattern)
    End Function

    ''' <summary>Polls the condition until it holds, for two minutes at most.</summary>
    Friend Function WaitFor(condition As Func(Of Boolean)) As Boolean
        Dim Deadline = Now.AddMinutes(2)
        Do Until condition()
            If Now > Deadline Then Return False
            Threading.Thread.Sleep(250)
        Loop
        Return True
    End Function

    ''' <summary>True once every row of the grid has been pinged in this pass.</summary>
    Friend Function AllScanned(f As frmMain) As Boolean
        Return f.grdPing.Rows.Cast(Of DataGridViewRow).All(Function(r) CStr(r.Cells(4).Value) <> "NA")
    End Function

    ''' <summary>
    ''' Shows the form on a device file of the given lines, so that its Load runs; prepare runs right
    ''' after. With stopWhen, the form's tmrStart then starts StartScanning, and the scan is ended by
    ''' clearing NetworkScanActive (and IsPaused) once stopWhen holds, checked by a timer while it runs
    ''' and at the end of each pass, or after 30 s, when PingActive is cleared too.
    ''' </summary>
    Friend Function Open(deviceLines As String, Optional stopWhen As Func(Of frmMain, Boolean) = Nothing,
                         Optional prepare As Action(Of frmMain) = Nothing) As frmMain
        Dialogs.Clear()
        Dim f As New frmMain
        f.sFile = Path.GetTempFileName()
        File.WriteAllText(f.sFile, deviceLines)
        Dim Deadline As Date = Now.AddSeconds(30)
        Dim Done As Boolean = stopWhen Is Nothing
        Dim Ticker As New Timer With {.Interval = 50}
        Dim Check = Sub()
                        If Not Done AndAlso CBool(Field(f, "NetworkScanActive")) AndAlso (Now > Deadline OrElse stopWhen(f)) Then
                            SetField(f, "NetworkScanActive", False)
                            ' A ping that never completes would hold the scan, and the test, for good.
                            If Now > Deadline Then SetField(f, "PingActive", False)
                            SetField(f, "IsPaused", False)
                            Done = True
                        End If
                    End Sub
        AddHandler Ticker.Tick,
            Sub()
                For Each Dialog In Application.OpenForms.Cast(Of Form).Where(Function(o) o IsNot f).ToList()
                    Dialogs.Add(Dialog.Text)
                    Dialog.Close()
                Next
                Check()
            End Sub
        ' A pass ends by updating the "Pings =" label, so the check runs there too, before the next pass.
        AddHandler f.lblSearching.TextChanged, Sub() Check()
        Ticker.Start()
        f.Show()
        If prepare IsNot Nothing Then prepare(f)
        Do Until Done OrElse Now > Deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Ticker.Dispose()
        Return f
    End Function

End Module
