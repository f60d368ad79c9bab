' Handles the main form's graph options, dashboard layout, manual event entry, two-tab side panel
' and a background network adapter monitor. Most graph toggles follow one pattern: once
' bolFormIsLoaded is True, they flip the menu check and the matching My.Settings flag, save, and
' call LoadData(False). The Y-axis minimum box, the zero-based checkbox and the auto button drive
' each other through their change events, so a nonzero minimum and zero-based mode are not left on
' together. The NIC monitor loop runs in bgwNICMonitor's DoWork, is started and cancelled from
' mnuToolbarNIC, and reads the shared bytesDL/bytesUL fields. It passes display work to
' ProgressChanged through progress codes.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Toggles the timeout-mix option by flipping the menu check and My.Settings.GraphTimeoutMix
    ''' together, then saving and calling LoadData(False); clicks before bolFormIsLoaded is True do
    ''' nothing.
    ''' </summary>
    Private Sub mnuGraphTimeoutMix_Click(sender As System.Object, e As System.EventArgs) Handles mnuGraphTimeoutMix.Click

        If bolFormIsLoaded = True Then
            If mnuGraphTimeoutMix.Checked = True Then
                My.Settings.GraphTimeoutMix = False
                mnuGraphTimeoutMix.Checked = False
            Else
                My.Settings.GraphTimeoutMix = True
                mnuGraphTimeoutMix.Checked = True
            End If

            My.Settings.Save()
            LoadData(False)
        End If

    End Sub

    ''' <summary>
    ''' Same toggle pattern as the timeout-mix item, applied to GraphScaleBreak.
    ''' </summary>
    Private Sub mnuGraphScaleBreak_Click(sender As System.Object, e As System.EventArgs) Handles mnuGraphScaleBreak.Click

        If bolFormIsLoaded = True Then
            If mnuGraphScaleBreak.Checked = True Then
                My.Settings.GraphScaleBreak = False
                mnuGraphScaleBreak.Checked = False
            Else
                My.Settings.GraphScaleBreak = True
                mnuGraphScaleBreak.Checked = True
            End If

            My.Settings.Save()
            LoadData(False)
        End If

    End Sub

    Private Sub numAxisYMin_TextChanged(sender As System.Object, e As System.EventArgs) Handles numAxisYMin.TextChanged

        On Error Resume Next

        If bolFormIsLoaded = True Then
            ' important to ensure form is loaded to avoid
            ' circular reference
            ' the number the box shows, as Mono commits typed text to Value only now and then
            Dim intAxisYMin As Integer = Math.Max(numAxisYMin.Minimum, Math.Min(numAxisYMin.Maximum, Val(numAxisYMin.Text)))
            ' Val reads only the leading number, so "12ms" gives 12 and empty or non-numeric text
            ' gives 0 (auto). The result is clamped to the box's Minimum..Maximum range, so with a
            ' range of 0 to 1000, typing 1500 stores 1000.
            My.Settings.AxisYMin = intAxisYMin

            ' 0 means auto. The label reads "ms" when zero-based is on, because the axis then
            ' starts at 0 ms, and "(auto)" otherwise.
            If intAxisYMin = 0 Then
                ' auto mode

                If My.Settings.GraphZeroBased = True Then
                    lblAxisYMin.Text = "ms"
                Else
                    lblAxisYMin.Text = "(auto)"
                End If
            Else
                ' axis y min a bounds value
                chkGraphZeroBased.Checked = False
                ' If the box was checked, unchecking it above fires
                ' chkGraphZeroBased_CheckedChanged, which saves GraphZeroBased as False, so this
                ' handler never leaves a nonzero minimum together with zero-based mode.
                lblAxisYMin.Text = "ms"
            End If

            ' Saves on every text change, even when the value is unchanged; because of On Error
            ' Resume Next, a failed conversion or save is skipped silently.
            My.Settings.Save()

        End If

    End Sub


    ''' <summary>
    ''' Returns both axis bounds to auto. When numAxisYMin.Value actually changes, its TextChanged
    ''' handler stores AxisYMin = 0, and unchecking zero-based goes through
    ''' chkGraphZeroBased_CheckedChanged; both handlers do nothing until bolFormIsLoaded is True.
    ''' </summary>
    Private Sub butGraphAxisAuto_Click(sender As System.Object, e As System.EventArgs) Handles butGraphAxisAuto.Click

        numAxisYMax.Value = 0
        numAxisYMin.Value = 0
        chkGraphZeroBased.Checked = False

    End Sub

    ''' <summary>
    ''' Toolbar jitter toggle; the flip is left to _invertJitter, and LoadData(False) follows it.
    ''' </summary>
    Private Sub mnuToolBarJitter_Click(sender As System.Object, e As System.EventArgs) Handles mnuToolBarJitter.Click

        ' this is the toolbar button

        If bolFormIsLoaded = True Then

            _invertJitter()

            LoadData(False)

        End If

    End Sub

    Private Sub chkGraphZeroBased_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkGraphZeroBased.CheckedChanged

        If bolFormIsLoaded = True Then

            ' The checkbox state is stored first so that the label logic below reads the new
            ' GraphZeroBased value.
            My.Settings.GraphZeroBased = chkGraphZeroBased.Checked
            My.Settings.Save()

            If My.Settings.AxisYMin = 0 Then
                ' auto mode
                If My.Settings.GraphZeroBased = True Then
                    lblAxisYMin.Text = "ms"
                Else
                    lblAxisYMin.Text = "(auto)"
                End If
            Else
                lblAxisYMin.Text = "ms"
            End If

            ' Turning zero-based on forces the minimum box to 0, which fires
            ' numAxisYMin_TextChanged; that handler stores AxisYMin = 0 and, since GraphZeroBased
            ' is now True, sets the label to "ms". Turning it off leaves the minimum unchanged.
            If My.Settings.GraphZeroBased = True Then
                numAxisYMin.Value = 0
            End If

        End If

    End Sub

    Private Sub txtGraphExcludeIPFilter_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtGraphExcludeIPFilter.KeyUp

        ' press of enter key
        On Error Resume Next
        ' Only Enter triggers a reload, so the exclude filter is applied when Enter is pressed
        ' rather than on each keystroke; other keys do nothing here.
        If e.KeyCode = Keys.Enter Then

            ' suppress the enter key press
            e.SuppressKeyPress = True
            LoadData(False)

        End If

    End Sub

    ''' <summary>
    ''' This drop-down item turns GraphOnDash off and saves it before calling
    ''' PanelSwitchEventsToDashboard, whatever the current state.
    ''' </summary>
    Private Sub mnuToolbarGraphOnDashEvent_Click(sender As System.Object, e As System.EventArgs) Handles mnuToolbarGraphOnDashEvent.Click

        ' show graph on its own
        My.Settings.GraphOnDash = False
        My.Settings.Save()
        PanelSwitchEventsToDashboard()

    End Sub

    ''' <summary>
    ''' This drop-down item turns GraphOnDash on and saves it before calling
    ''' PanelSwitchGraphToDashboard, whatever the current state.
    ''' </summary>
    Private Sub mnuToolbarGraphOnDashGraph_Click(sender As System.Object, e As System.EventArgs) Handles mnuToolbarGraphOnDashGraph.Click

        My.Settings.GraphOnDash = True
        My.Settings.Save()
        PanelSwitchGraphToDashboard()

    End Sub

    ''' <summary>
    ''' The main part of the split button flips between the two layouts, using the same setting and
    ''' panel calls as the two drop-down items.
    ''' </summary>
    Private Sub mnuToolbarGraphOnDash_ButtonClick(sender As System.Object, e As System.EventArgs) Handles mnuToolbarGraphOnDash.ButtonClick

        If My.Settings.GraphOnDash Then

            ' show graph on its own
            My.Settings.GraphOnDash = False
            My.Settings.Save()
            PanelSwitchEventsToDashboard()

        Else

            My.Settings.GraphOnDash = True
            My.Settings.Save()
            PanelSwitchGraphToDashboard()

        End If

    End Sub

    Private Sub mnuToolbarEventAdd_Click(sender As System.Object, e As System.EventArgs) Handles mnuToolbarEventAdd.Click

        ' Assigning Now to a String gives the current date and time in the local culture's format,
        ' which is offered as the editable default.
        Dim strEventTime As String = Now
        Dim strEventText As String = ""


        Try
            strEventTime = InputBox("Enter date/time of the event:", "Add event", strEventTime)

            ' InputBox returns "" both on Cancel and when the user clears the box, so either one
            ' ends entry without adding an event.
            If strEventTime = "" Then
                ' cancel was pressed
                Exit Sub
            End If

            strEventText = InputBox("Enter the event text:", "Add event", "")

            If strEventText = "" Then
                ' cancel was pressed
                Exit Sub
            End If

            ' The time is passed to AddEvent as the typed string. Any exception from AddEvent or
            ' LoadEventData skips the reload and is shown in the message box below.
            logsDB.AddEvent(strEventTime, strEventText, SUTMDatabase.EventType.TypeInfo, True)

            LoadEventData()

        Catch ex As Exception
            MsgBox("Error adding custom event: " & Chr(13) & Chr(10) & ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    Private Sub bgwNICMonitor_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwNICMonitor.DoWork

        Dim bolGreaterThanEventThreshold As Boolean

        ' Runs on the worker thread until CancelAsync is requested, polling about once a second.
        ' Progress codes: 0 shows the latest readings, 1 means no NIC has been chosen yet, 2 means
        ' an event was logged and the event list needs reloading. The status bar labels belong to
        ' the UI thread, so the worker changes them through the status bar's Invoke.
        Do While Not bgwNICMonitor.CancellationPending

            ' While monitoring is on, the labels are made visible on every pass, so switching
            ' NICMonitor back on shows them again without restarting the worker.
            If My.Settings.NICMonitor Then

                stsStatusbar.Invoke(Sub() If Not stsBarDown.Visible Then stsBarDown.Visible = True)
                stsStatusbar.Invoke(Sub() If Not stsBarUp.Visible Then stsBarUp.Visible = True)

                ' only read the traffic once a NIC has been set
                If My.Settings.NIC <> "" Then
                    GetNICTraffic()
                Else
                    ' call to test nic selection
                    bgwNICMonitor.ReportProgress(1)
                End If

                ' we only add an event if either NIC has just gone above
                ' threshold
                bolGreaterThanEventThreshold = False

                ' Download threshold check. Any reading at or above NICDLEventThresh turns the
                ' label red, but an event is logged only on the rising edge, when bytesDLPrev was
                ' still below the threshold. For example, with a threshold of 10, readings of 8
                ' then 12 log one event, and a following 15 logs none but stays red.
                If My.Settings.NICDLEvent Then

                    If bytesDL >= My.Settings.NICDLEventThresh Then

                        If bytesDLPrev < My.Settings.NICDLEventThresh Then

                            bolGreaterThanEventThreshold = True

                            ' NICScale 0 labels the value in MBits and 1 labels it in MBytes. For
                            ' any other value nothing is logged, yet the flag above is still set,
                            ' so the event list is reloaded anyway.
                            Select Case My.Settings.NICScale

                                Case 0

                                    logsDB.AddEvent(Now, "NIC download = " & bytesDL & " MBits", SUTMDatabase.EventType.TypeInfo, False)

                                Case 1

                                    logsDB.AddEvent(Now, "NIC download = " & bytesDL & " MBytes", SUTMDatabase.EventType.TypeInfo, False)

                            End Select

                        End If

                        ' set the foreground colour
                        stsStatusbar.Invoke(Sub() stsBarDown.ForeColor = ColourGrading.colRed)

                    Else
                        ' reset the foreground colour
                        stsStatusbar.Invoke(Sub() stsBarDown.ForeColor = SystemColors.ControlText)
                    End If

                Else
                    ' reset the foreground colour - in case there was a threshold set and 
                    ' the user then deleted the threshold use
                    stsStatusbar.Invoke(Sub() stsBarDown.ForeColor = SystemColors.ControlText)
                End If

                ' The upload side mirrors the download check, using NICULEventThresh and
                ' bytesULPrev.
                If My.Settings.NICULEvent Then
                    If bytesUL >= My.Settings.NICULEventThresh Then
                        If bytesULPrev < My.Settings.NICULEventThresh Then

                            bolGreaterThanEventThreshold = True

                            Select Case My.Settings.NICScale

                                Case 0

                                    logsDB.AddEvent(Now, "NIC upload = " & bytesUL & " MBits", SUTMDatabase.EventType.TypeInfo, False)

                                Case 1

                                    logsDB.AddEvent(Now, "NIC upload = " & bytesUL & " MBytes", SUTMDatabase.EventType.TypeInfo, False)

                            End Select

                        End If

                        stsStatusbar.Invoke(Sub() stsBarUp.ForeColor = ColourGrading.colRed)

                    Else
                        ' reset the foreground colour
                        stsStatusbar.Invoke(Sub() stsBarUp.ForeColor = SystemColors.ControlText)
                    End If
                Else
                    ' reset the foreground colour - in case there was a threshold set and 
                    ' the user then deleted the threshold use
                    stsStatusbar.Invoke(Sub() stsBarUp.ForeColor = SystemColors.ControlText)
                End If

                ' call for screen update after the colours above, so that its graded colour is the one that stays
                If My.Settings.NIC <> "" Then bgwNICMonitor.ReportProgress(0)

                ' has there been any events added so reload events data
                If bolGreaterThanEventThreshold Then bgwNICMonitor.ReportProgress(2)

            Else
                ' monitoring is off so hide the labels
                stsStatusbar.Invoke(Sub() If stsBarDown.Visible Then stsBarDown.Visible = False)
                stsStatusbar.Invoke(Sub() If stsBarUp.Visible Then stsBarUp.Visible = False)
            End If

            ' Skipping the sleep once cancellation is requested lets the loop exit straight away
            ' rather than up to a second later.
            If Not bgwNICMonitor.CancellationPending Then
                ' sleep for 1 sec before trying again
                System.Threading.Thread.Sleep(1000)
            End If

        Loop

        ' we can now clean up
        stsStatusbar.Invoke(Sub() If stsBarDown.Visible Then stsBarDown.Visible = False)
        stsStatusbar.Invoke(Sub() If stsBarUp.Visible Then stsBarUp.Visible = False)


    End Sub

    ''' <summary>
    ''' When the worker was started from the UI thread, this runs on that thread, so the labels are
    ''' set directly. Code 0 writes the text and colours, 2 reloads events, and every other code, in
    ''' practice 1, shows the "Select NIC" prompt.
    ''' </summary>
    Private Sub bgwNICMonitor_ProgressChanged(sender As System.Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwNICMonitor.ProgressChanged

        If e.ProgressPercentage = 0 Then

            ' running normally as NIC has been selected

            Select Case My.Settings.NICScale
                Case 0
                    stsBarDown.Text = bytesDL.ToString(strFormat) & " MBits"
                    stsBarUp.Text = bytesUL.ToString(strFormat) & " MBits"
                Case 1
                    stsBarDown.Text = bytesDL.ToString(strFormat) & " MBytes"
                    stsBarUp.Text = bytesUL.ToString(strFormat) & " MBytes"
            End Select

            ' This colour replaces the red or default one set in DoWork. CInt rounds a fractional
            ' reading to the nearest integer, with halves going to even, so 12.5 becomes 12 and
            ' 13.5 becomes 14 before GetNICColour compares it with the threshold.
            stsBarDown.ForeColor = logsDB.GetNICColour(CInt(bytesDL), My.Settings.NICDLEventThresh)
            stsBarUp.ForeColor = logsDB.GetNICColour(CInt(bytesUL), My.Settings.NICULEventThresh)

        ElseIf e.ProgressPercentage = 2 Then

            ' this is called whenever the NIC usage has
            ' been logged as an event so load event data again

            LoadEventData()

        Else
            ' NIC not selected
            stsBarDown.Text = "Select NIC"
            stsBarUp.Text = "-"
        End If

    End Sub


    ''' <summary>
    ''' Clicking the download label opens the settings dialog modally on its third tab (index 2);
    ''' SelectTab throws ArgumentOutOfRangeException if the tab control has fewer tabs.
    ''' </summary>
    Private Sub stsBarDown_Click(sender As Object, e As EventArgs) Handles stsBarDown.Click

        My.Forms.frmSettings.TabControl1.SelectTab(2)
        My.Forms.frmSettings.ShowDialog()

    End Sub

    ''' <summary>
    ''' Same toggle pattern as the other graph menu items, applied to GraphShowEvents.
    ''' </summary>
    Private Sub mnuGraphShowEvents_Click(sender As System.Object, e As System.EventArgs) Handles mnuGraphShowEvents.Click

        If bolFormIsLoaded = True Then
            If mnuGraphShowEvents.Checked = True Then
                My.Settings.GraphShowEvents = False
                mnuGraphShowEvents.Checked = False
            Else
                My.Settings.GraphShowEvents = True
                mnuGraphShowEvents.Checked = True
            End If

            My.Settings.Save()
            LoadData(False)

        End If

    End Sub

    ''' <summary>
    ''' Starts or stops the monitor worker along with the NICMonitor setting, which is saved in both
    ''' cases.
    ''' </summary>
    Private Sub mnuToolbarNIC_Click(sender As System.Object, e As System.EventArgs) Handles mnuToolbarNIC.Click

        If bolFormIsLoaded = True Then

            If mnuToolbarNIC.Checked = True Then
                My.Settings.NICMonitor = False
                mnuToolbarNIC.Checked = False

                ' CancelAsync only sets CancellationPending; DoWork sees it at its next loop
                ' check, skips the sleep and hides both labels.
                If bgwNICMonitor.IsBusy Then
                    bgwNICMonitor.CancelAsync()
                End If
            Else
                My.Settings.NICMonitor = True
                mnuToolbarNIC.Checked = True

                ' RunWorkerAsync throws on a busy worker, hence the IsBusy check; if an earlier
                ' cancelled loop has not yet ended, this click starts no new run.
                If bgwNICMonitor.IsBusy = False Then
                    bgwNICMonitor.RunWorkerAsync()
                End If
            End If

            My.Settings.Save()

        End If

    End Sub

    Private Sub mnuGraphPalette_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles mnuGraphPalette.SelectedIndexChanged

        If bolFormIsLoaded = True Then
            ' The palette is read from My.Settings.GraphPalette after _saveChartType runs, and it
            ' is cast by its integer value to the chart's ChartColorPalette enum.
            _saveChartType()
            chtGraph.Palette = CType(My.Settings.GraphPalette, System.Windows.Forms.DataVisualization.Charting.ChartColorPalette)
            LoadData(False)
        End If

    End Sub

    Private Sub pnlSplit_SplitterMoved(sender As Object, e As System.Windows.Forms.SplitterEventArgs) Handles pnlSplit.SplitterMoved

        ' The layout is saved as soon as the splitter moves; On Error Resume Next drops any error
        ' raised by SaveSettings.
        On Error Resume Next

        SaveSettings()

    End Sub

    ''' <summary>
    ''' Same toggle pattern as the other graph menu items, applied to GraphTrendLine.
    ''' </summary>
    Private Sub mnuGraphTrendLine_Click(sender As System.Object, e As System.EventArgs) Handles mnuGraphTrendLine.Click

        If bolFormIsLoaded = True Then
            If mnuGraphTrendLine.Checked = True Then
                My.Settings.GraphTrendLine = False
                mnuGraphTrendLine.Checked = False
            Else
                My.Settings.GraphTrendLine = True
                mnuGraphTrendLine.Checked = True
            End If

            My.Settings.Save()
            LoadData(False)
        End If

    End Sub

    Private Sub butTab1_Click(sender As System.Object, e As System.EventArgs) Handles butTab1.Click

        ' Shows the first tab by swapping which panel is the single child of pnlTab. The Contains
        ' check makes a click on the tab already shown do nothing. The outgoing panel is undocked
        ' and hidden before removal, and the incoming one is docked to fill after it is added.
        If pnlTab.Controls.Contains(pnlTab2) Then

            pnlTab2.Dock = DockStyle.None
            pnlTab2.Visible = False

            pnlTab.Controls.Remove(pnlTab2)
            pnlTab.Controls.Add(pnlTab1)

            pnlTab1.Dock = DockStyle.Fill
            pnlTab1.Visible = True

            butTab1.BackColor = SystemColors.ButtonHighlight
            butTab2.BackColor = SystemColors.Control

            ' Bold marks the active tab button; a new Font is created for both buttons on every
            ' switch.
            butTab1.Font = New Font("Segoe UI", 9, FontStyle.Bold)
            butTab2.Font = New Font("Segoe UI", 9, FontStyle.Regular)

        End If

    End Sub

    Private Sub butTab2_Click(sender As System.Object, e As System.EventArgs) Handles butTab2.Click

        ' Mirror of butTab1_Click that brings in the second panel and highlights its button.
        If pnlTab.Controls.Contains(pnlTab1) Then

            pnlTab1.Dock = DockStyle.None
            pnlTab1.Visible = False

            pnlTab.Controls.Remove(pnlTab1)
            pnlTab.Controls.Add(pnlTab2)

            pnlTab2.Dock = DockStyle.Fill
            pnlTab2.Visible = True

            butTab2.BackColor = SystemColors.ButtonHighlight
            butTab1.BackColor = SystemColors.Control

            butTab2.Font = New Font("Segoe UI", 9, FontStyle.Bold)
            butTab1.Font = New Font("Segoe UI", 9, FontStyle.Regular)

        End If

    End Sub

End Class
