Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public Function GetFileExt(ByVal strFilePath As String) As String
        'Returns just the file extension for the specified file
        Dim intStart As Integer
        Dim intLength As Integer

        Try
            ' Searching from the second-to-last character means a trailing dot is not taken as the
            ' separator. The result has no leading dot: for "a.txt", Len is 5, the dot is found at
            ' 2, intStart is 3 and intLength is 5 + 1 - 3 = 3, giving "txt".
            intStart = (InStrRev(strFilePath, ".", Len(strFilePath) - 1)) + 1
            ' A path with no dot after its last folder separator has no extension.
            If intStart <= InStrRev(Replace(strFilePath, "\", "/"), "/") + 1 Then Return ""
            intLength = Len(strFilePath) + 1 - intStart
            GetFileExt = Mid(strFilePath, intStart, intLength)
        Catch ex As Exception
            GetFileExt = ""
        End Try

    End Function

    Public Function DoesDBRequireConversion() As Boolean
        'Checks to see if the database format has an extension we do not accept without the need for migration.
        DoesDBRequireConversion = False

        Try
            ' GetExtension includes the dot, and LCase makes the match case-insensitive. On error
            ' the message is shown and False is returned.
            If LCase(System.IO.Path.GetExtension(My.Settings.Database)) = ".mdb" Then
                'It's the unsupported .mdb database format so let's help migrate them across
                DoesDBRequireConversion = True
            Else
                'Return that we don't need migration
                DoesDBRequireConversion = False
            End If
        Catch ex As Exception
            MsgBox("Error checking if the database required conversion: " & Err.Description, MsgBoxStyle.Critical)
        End Try
    End Function
    Public Function bolToBit(theBol As Object) As Int32
        ' DBNull is tested first, because comparing DBNull with True would throw.
        If IsDBNull(theBol) Then
            Return 0
        ElseIf theBol = True Then
            Return 1
        Else
            Return 0
        End If
    End Function

    Private Function GetDPI() As Decimal
        ' Create a Graphics object from the form
        Using g As Graphics = Me.CreateGraphics()


            ' The scale is relative to 96 DPI. At 144 DPI it is 1.5 and at 120 DPI it is 1.25.
            Return g.DpiX / 96 ' Most screens are 96 DPI by default
        End Using

    End Function

    Private Sub ScaleIcons()
        'Performs a trick to magnify all the 16x16 pixel icons to match the DPI scale factor set for this form.
        'Create a new image list with the correct update sizes

        Dim theScaleSize As Int32

        ' The scale is rounded to whole pixels, for example 16 * 1.5 = 24 or 16 * 1.25 = 20.
        theScaleSize = Convert.ToInt32(16 * GetDPI())


        ResizeAllImagesInImageList(imlHostIcons, theScaleSize, theScaleSize)
        ResizeAllImagesInImageList(imlEventIcons, theScaleSize, theScaleSize)
        ' The ImageLists are reassigned after resizing so the list views use the new image size.
        lstHosts.SmallImageList = imlHostIcons
        lstEvents.SmallImageList = imlEventIcons

    End Sub

    Public Sub ResizeAllImagesInImageList(imageList As ImageList, newWidth As Integer, newHeight As Integer)
        Dim resizedImages As New ImageList
        resizedImages.ImageSize = New Size(newWidth, newHeight)

        ' The resized copies are built in a separate list first, because the original list is
        ' cleared before being refilled.
        For Each img As Image In imageList.Images
            resizedImages.Images.Add(ResizeImageWithAlpha(img, newWidth, newHeight))
        Next

        ' Clear the original ImageList and add resized images
        imageList.Images.Clear()
        ' ImageList stretches added images to ImageSize, so the new size must be set before the
        ' copies go back in.
        imageList.ImageSize = New Size(newWidth, newHeight)


        For Each img As Image In resizedImages.Images

            imageList.Images.Add(img)
        Next
    End Sub

    Private Sub exportImagesDebug()
        'Used in debug mode to export images for design time so we can assign  their index number correctly
        Dim theDest As String
        Dim i As Int32

        theDest = "D:\VB NET\SwiftSync NET 9 Rebuild\Resources\"
        i = 0

        For Each img As Image In imlHostIcons.Images
            img.Save(theDest & i & ".png", System.Drawing.Imaging.ImageFormat.Png)
            i += 1
        Next

    End Sub

    Public Function ResizeImageWithAlpha(ByVal originalImage As Image, ByVal newWidth As Integer, ByVal newHeight As Integer) As Bitmap
        Dim newImage As New Bitmap(newWidth, newHeight)
        ' Mono's GDI+ gives new bitmaps, and so ImageList images, a resolution of 0, which
        ' SetResolution refuses; such an image keeps the new bitmap's own.
        If originalImage.HorizontalResolution > 0 Then
            newImage.SetResolution(originalImage.HorizontalResolution, originalImage.VerticalResolution)
        End If

        Using g As Graphics = Graphics.FromImage(newImage)
            ' SourceCopy writes the source alpha as it is instead of blending onto the blank
            ' bitmap, so transparent pixels stay transparent.
            g.CompositingMode = Drawing2D.CompositingMode.SourceCopy ' Preserve transparency
            ' Nearest-neighbour keeps small icons sharp-edged when magnified instead of blurring
            ' them.
            g.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
            g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            g.DrawImage(originalImage, 0, 0, newWidth, newHeight)
        End Using

        Return newImage
    End Function


    Private Function ResizeImage(theImage As Image, theWidth As Integer, theHeight As Integer) As Image

        Return New Bitmap(theImage, New Size(theWidth, theHeight))

    End Function

    Public Sub PanelSwitchGraphToDashboard()
        'Switch the graph into the dash panel and the events into the box at the bottom

        If pnlTab2.Controls.Find(lstEvents.Name, True).Length = 0 Then
            pnlTab2.Controls.Add(lstEvents)
            pnlSplit.Panel2.Controls.Add(pnlGraph)
            butTab2.Text = "Events"
        End If


        mnuToolbarGraphOnDash.Image = My.Resources.chart_curve

        mnuToolbarGraphOnDashGraph.Checked = True
        mnuToolbarGraphOnDashEvent.Checked = False

    End Sub

    Public Sub PanelSwitchEventsToDashboard()
        'Switch the events into the main dash panel and the graph at the bottom
        If pnlTab2.Controls.Find(lstEvents.Name, True).Length <> 0 Then
            pnlTab2.Controls.Add(pnlGraph)

            pnlSplit.Panel2.Controls.Add(lstEvents)
            butTab2.Text = "Graph"
        End If


        mnuToolbarGraphOnDash.Image = My.Resources.table

        mnuToolbarGraphOnDashGraph.Checked = False
        mnuToolbarGraphOnDashEvent.Checked = True

    End Sub

    Private Sub _saveGraphToPicture(chtChart As DataVisualization.Charting.Chart, strDefaultName As String)
        Dim diaSave As New SaveFileDialog

        Try


            With diaSave
                .Title = "Save graph to file..."
                .Filter = "JPEG Image *.jpg|*.jpg"
                .FileName = strDefaultName

                If .ShowDialog = DialogResult.OK Then
                    ' The image is always written as JPEG, whatever extension the user types.
                    chtChart.SaveImage(.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)

                    'Confirm that we did indeed save it
                    MsgBox("Image saved to " & .FileName, MsgBoxStyle.Information)
                End If
            End With

        Catch ex As Exception
            MsgBox("Error saving graph to image file: " & ex.Message, MsgBoxStyle.Exclamation)
        Finally
            ' The dialog is disposed on every path, including after a save error.
            diaSave.Dispose()
        End Try

    End Sub

    Public Function GetIP4Address() As String
        'Returns the IP4 address for this machine
        Dim strHostName As String

        GetIP4Address = String.Empty

        strHostName = System.Net.Dns.GetHostName()

        For Each ipaddress In System.Net.Dns.GetHostAddresses(strHostName)
            ' The first IPv4 address wins, and String.Empty is returned if there is none.
            If ipaddress.AddressFamily = Net.Sockets.AddressFamily.InterNetwork Then
                GetIP4Address = ipaddress.ToString
                Exit For
            End If
        Next
    End Function

    Public Function EmailQueueCount() As Int32
        'Returns the number of items in the email queue
        Try
            ' Any exception counts as an empty queue rather than being raised.
            EmailQueueCount = _emailQueue.Count
        Catch ex As Exception
            EmailQueueCount = 0
        End Try

    End Function

    Public Sub ClearEmailQueue()
        'Clears the e-mail queue
        Try
            _emailQueue.Clear()
            MsgBox("E-mail queue has been cleared.", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox("Error clearing e-mail queue: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Public Sub SetStatusText(strText As String, Optional bolAddTo As Boolean = False)

        ' Errors while updating the status bar are ignored.
        On Error Resume Next

        If bolAddTo Then
            ' Appended text gets no timestamp. Only a replacement starts with Now(), formatted for
            ' the current culture.
            stsStatusbarStatus.Text &= strText
        Else
            stsStatusbarStatus.Text = Now() & ": " & strText
        End If

    End Sub

    Private Sub _invertTimeoutCheck()
        'Flips the timeout reporting check, if suppress timeout reports then we turn it off and vice versa
        If bolFormIsLoaded = False Then
            Exit Sub
        End If

        If mnuToolbarDontShowTimeouts.Checked = True Then
            mnuToolbarDontShowTimeouts.Checked = False
        Else
            mnuToolbarDontShowTimeouts.Checked = True
        End If

        SaveSettings()
    End Sub

    Private Sub _invertJitter()
        'Flips the jitter monitoring
        If bolFormIsLoaded = False Then
            Exit Sub
        End If

        If mnuToolBarJitter.Checked = True Then
            mnuToolBarJitter.Checked = False
        Else
            mnuToolBarJitter.Checked = True
        End If

        SaveSettings()
    End Sub

    Private Sub _invertAutoCheck()
        'Flips the toolbar state based on which way they want to turn it

        If mnuToolbarAutoCheck.Checked = True Then
            mnuToolbarAutoCheck.ToolTipText = "Start auto-check"
            mnuToolbarAutoCheck.Checked = False
            mnuToolbarAutoCheck.Image = My.Resources.play_green
            timCheck.Enabled = False
            stsStatusbarAutoCheck.Text = "Auto-check off"
        Else
            mnuToolbarAutoCheck.ToolTipText = "Stop auto-check"
            mnuToolbarAutoCheck.Checked = True
            mnuToolbarAutoCheck.Image = My.Resources.stop_red
            timCheck.Enabled = True
        End If

        SaveSettings()
    End Sub

    Public Sub LoadSettings()
        'Load in our settings and show them on the GUI

        'Populate our view drop down with the view entries we can see
        mnuToolbarView.Items.Clear()

        mnuToolbarView.Items.Add("Last 5 mins")
        mnuToolbarView.Items.Add("Last 15 mins")
        mnuToolbarView.Items.Add("Last 30 mins")
        mnuToolbarView.Items.Add("Last hour")
        mnuToolbarView.Items.Add("Last 2 hours")
        mnuToolbarView.Items.Add("Today")
        mnuToolbarView.Items.Add("Last day")
        mnuToolbarView.Items.Add("Last 2 days")
        mnuToolbarView.Items.Add("Last 3 days")
        mnuToolbarView.Items.Add("Last 5 days")
        mnuToolbarView.Items.Add("Last week")
        mnuToolbarView.Items.Add("Last fortnight")
        mnuToolbarView.Items.Add("Last month")
        mnuToolbarView.Items.Add("Last 2 months")
        mnuToolbarView.Items.Add("Last quarter")
        mnuToolbarView.Items.Add("Last year")
        mnuToolbarView.Items.Add("All")
        ' ViewMode is stored as a position in this list, so reordering or inserting items changes
        ' what saved settings mean.
        mnuToolbarView.SelectedIndex = My.Settings.ViewMode

        'Switch our graph axis X so that it is showing a date
        chtGraph.ChartAreas.Item(0).AxisX.LabelStyle.Format = "d MMM HH:mm:ss"


        'Set up the graph types in our drop down menu
        mnuGraphType.Items.Clear()
        mnuGraphType.Items.Add("Line")
        mnuGraphType.Items.Add("Stepped Line")
        mnuGraphType.Items.Add("Point")
        mnuGraphType.Items.Add("Column")
        mnuGraphType.Items.Add("Fast Point")
        mnuGraphType.Items.Add("Fast Line")
        mnuGraphType.Items.Add("Area")

        ' This must run after mnuGraphType is filled, because it sets SelectedIndex on it.
        _loadChartType()


        'Set up the dividing line for the events and graph panel
        pnlSplit.SplitterDistance = My.Settings.Splitter

        If My.Settings.CheckEnabled = False Then
            mnuToolbarAutoCheck.ToolTipText = "Start auto-check"
            mnuToolbarAutoCheck.Checked = False
            mnuToolbarAutoCheck.Image = My.Resources.play_green
            stsStatusbarAutoCheck.Text = "Auto-check off"
            timCheck.Enabled = False
        Else
            mnuToolbarAutoCheck.ToolTipText = "Stop auto-check"
            mnuToolbarAutoCheck.Checked = True
            mnuToolbarAutoCheck.Image = My.Resources.stop_red
            timCheck.Enabled = True
        End If

        mnuGraphShowEvents.Checked = My.Settings.GraphShowEvents
        mnuToolbarDontShowTimeouts.Checked = My.Settings.DontShowTimeouts
        mnuToolBarJitter.Checked = My.Settings.ShowJitter

        txtGraphIPFilter.Text = My.Settings.GraphIPFilter
        txtGraphExcludeIPFilter.Text = My.Settings.GraphIPExcludeFilter

        ' A maximum of 0 means the axis scales automatically, which the label below shows as
        ' "(auto)".
        If My.Settings.AxisYMax = 1 Then
            'Fix in case a user has accidently set this to 1 which is day, not a proper setting for this
            My.Settings.AxisYMax = 0
        End If

        numAxisYMax.Value = My.Settings.AxisYMax
        If numAxisYMax.Value = 0 Then
            lblAxisY.Text = "(auto)"
        Else
            lblAxisY.Text = "ms"
        End If

        numAxisYMin.Value = My.Settings.AxisYMin
        ' A minimum of 0 is a real floor only when the graph is zero-based, so it is shown in ms
        ' then and as "(auto)" otherwise.
        If numAxisYMin.Value = 0 Then
            If My.Settings.GraphZeroBased = True Then
                lblAxisYMin.Text = "ms"
            Else
                lblAxisYMin.Text = "(auto)"
            End If
        Else
            lblAxisYMin.Text = "ms"
        End If

        If My.Settings.GraphOnDash = False Then
            PanelSwitchEventsToDashboard()
        Else
            PanelSwitchGraphToDashboard()
        End If

        ' Zero-based mode always forces the minimum back to 0, whatever AxisYMin held.
        chkGraphZeroBased.Checked = My.Settings.GraphZeroBased
        If My.Settings.GraphZeroBased = True Then
            numAxisYMin.Value = 0

        End If

        'Finally turn on or off our NIC monitor
        If My.Settings.NICMonitor Then

            ' RunWorkerAsync throws if the worker is already running, so it only starts when idle.
            If Not bgwNICMonitor.IsBusy() Then
                bgwNICMonitor.RunWorkerAsync()
            End If

            mnuToolbarNIC.Checked = True
        Else
            If bgwNICMonitor.IsBusy() Then
                ' CancelAsync only requests a stop. The worker ends only when it notices the
                ' pending cancellation.
                bgwNICMonitor.CancelAsync()
            End If

            mnuToolbarNIC.Checked = False
        End If

        lstHosts.Font = My.Settings.DashFont

    End Sub

    Public Sub SaveSettings()
        'Save our settings to disk

        If bolFormIsLoaded = False Then
            Exit Sub
        End If

        ' Only these values and the chart settings are saved here. The filters, axis limits and
        ' the NIC and dashboard choices are not.
        My.Settings.ViewMode = mnuToolbarView.SelectedIndex
        My.Settings.CheckEnabled = mnuToolbarAutoCheck.Checked
        My.Settings.Splitter = pnlSplit.SplitterDistance
        My.Settings.DontShowTimeouts = mnuToolbarDontShowTimeouts.Checked
        My.Settings.ShowJitter = mnuToolBarJitter.Checked

        _saveChartType()

        'Store settings
        My.Settings.Save()

    End Sub

    Private Sub _saveChartType()
        'Store our graph type (line stepped etc) in user settings
        If bolFormIsLoaded = False Then
            Exit Sub
        End If

        ' The indexes here must match the order of items added to mnuGraphType in LoadSettings.
        ' Any other index leaves GraphType unchanged.
        Select Case mnuGraphType.SelectedIndex
            Case 0
                My.Settings.GraphType = DataVisualization.Charting.SeriesChartType.Line '3
            Case 1
                My.Settings.GraphType = DataVisualization.Charting.SeriesChartType.StepLine '5
            Case 2
                My.Settings.GraphType = DataVisualization.Charting.SeriesChartType.Point '0
            Case 3
                My.Settings.GraphType = DataVisualization.Charting.SeriesChartType.Column '10
            Case 4
                My.Settings.GraphType = DataVisualization.Charting.SeriesChartType.FastPoint '1
            Case 5
                My.Settings.GraphType = DataVisualization.Charting.SeriesChartType.FastLine '6
            Case 6
                My.Settings.GraphType = DataVisualization.Charting.SeriesChartType.Area '13
        End Select

        ' The logarithmic flag is read from the chart axis itself, not from mnuGraphLogarithmic.
        My.Settings.GraphLogarithmic = chtGraph.ChartAreas.Item(0).AxisY.IsLogarithmic

        'Save which palette colour they just selected
        SaveGraphColourPaletteMenu(mnuGraphPalette)

        My.Settings.Save()

    End Sub

    Private Sub _loadChartType()
        'Loads the chart type from disk and also then actually applies it to the chart
        'Load our settings and set our chart type as required
        Select Case My.Settings.GraphType

            Case DataVisualization.Charting.SeriesChartType.Line
                mnuGraphType.SelectedIndex = 0
            Case DataVisualization.Charting.SeriesChartType.StepLine
                mnuGraphType.SelectedIndex = 1
            Case DataVisualization.Charting.SeriesChartType.Point
                mnuGraphType.SelectedIndex = 2
            Case DataVisualization.Charting.SeriesChartType.Column
                mnuGraphType.SelectedIndex = 3
            Case DataVisualization.Charting.SeriesChartType.FastPoint
                mnuGraphType.SelectedIndex = 4
            Case DataVisualization.Charting.SeriesChartType.FastLine
                mnuGraphType.SelectedIndex = 5
            Case DataVisualization.Charting.SeriesChartType.Area
                mnuGraphType.SelectedIndex = 6

            ' These types have no menu entry, so the menu selection is left unchanged for them.
            Case DataVisualization.Charting.SeriesChartType.Bubble
            Case DataVisualization.Charting.SeriesChartType.Spline
            Case DataVisualization.Charting.SeriesChartType.Bar
            Case DataVisualization.Charting.SeriesChartType.StackedBar
            Case DataVisualization.Charting.SeriesChartType.StackedBar100

        End Select

        'Apply our new chart type
        chtGraph.ChartAreas.Item(0).AxisY.IsLogarithmic = My.Settings.GraphLogarithmic
        mnuGraphLogarithmic.Checked = My.Settings.GraphLogarithmic
        mnuGraphTimeoutMix.Checked = My.Settings.GraphTimeoutMix
        mnuGraphScaleBreak.Checked = My.Settings.GraphScaleBreak
        mnuGraphTrendLine.Checked = My.Settings.GraphTrendLine

        'Which color palette did the user choose last time
        LoadGraphColourPaletteMenu(mnuGraphPalette)

    End Sub


End Class
