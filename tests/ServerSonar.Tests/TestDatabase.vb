<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test works on a new database file, connected the way the program connects at start.
''' </summary>
Friend Module TestDatabase

    Friend ReadOnly Property Settings As ServerSonar.My.MySettings
        Get
            Return ServerSonar.My.MySettings.Default
        End Get
    End Property

    Friend Function NewDatabase() As String
        logsDB.DisconnectFromDatabase(False)
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "sonar-" & Guid.NewGuid().ToString("N") & ".db")
        Settings.Database = strFile
        ' As after the program's first start: the main window's load does not reload the stored settings over the test's own.
        Settings.UpgradeRequired = False
        Assert.True(appConnectToDatabase())
        Return strFile
    End Function

    Friend Function AddHost(strDescription As String, strHostName As String, Optional bolEnabled As Boolean = True) As Long
        Assert.True(logsDB.ExecuteSQL("INSERT INTO tblHosts (hstDescription, hstHostName, hstEnabled) VALUES ('" & strDescription & "', '" & strHostName & "', " & If(bolEnabled, 1, 0) & ")"))
        Return logsDB.GetLastHostID()
    End Function

    Friend Sub AddLog(lngHostID As Long, dteTime As Date, intLatency As Integer, bolSuccess As Boolean)
        Assert.True(logsDB.ExecuteSQL("INSERT INTO tblLogs (logHstID, logTimeDate, logLatency, logSuccess) VALUES (" & lngHostID & ", '" & SQLDateTime(dteTime) & "', " & intLatency & ", " & If(bolSuccess, 1, 0) & ")"))
    End Sub

    ''' <summary>
    ''' Runs the message loop, as the program's UI thread does, until fnDone holds (30 s at most).
    ''' </summary>
    Friend Sub PumpUntil(fnDone As Func(Of Boolean))
        Dim stpWait As Stopwatch = Stopwatch.StartNew()
        Do Until fnDone() OrElse stpWait.Elapsed.TotalSeconds > 30
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Assert.True(fnDone())
    End Sub

    Friend Function Query(strSQL As String) As DataTable
        Dim dtsData As New DataSet
        Assert.True(logsDB.OpenRecordSet(dtsData, strSQL, "theData", False))
        Return dtsData.Tables("theData")
    End Function

    ''' <summary>
    ''' Answers the next intCount dialogs from another thread, as the user would: a message box
    ''' "Yes" where it asks and "OK" otherwise, an input box the next of strInputs and "OK", a save
    ''' dialog the next of strInputs as its file name and "Save".
    ''' </summary>
    Friend Sub AnswerDialogs(intCount As Integer, ParamArray strInputs As String())
        Dim queInputs As New Queue(Of String)(strInputs)
        Dim lstAnswered As New List(Of Form)
        Dim thdAnswer As New Threading.Thread(
            Sub()
                Dim stpWait As Stopwatch = Stopwatch.StartNew()
                Do While intCount > 0 And stpWait.Elapsed.TotalSeconds < 30
                    For Each frmBox As Form In Application.OpenForms.Cast(Of Form).ToArray()
                        Dim butAnswer As Button = frmBox.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes")
                        If butAnswer Is Nothing Then butAnswer = frmBox.Controls.OfType(Of Button).FirstOrDefault(Function(b) {"OK", "Save"}.Contains(b.Text.Replace("&", "")))
                        ' Mono's InputBox is a plain Form and its file dialog a DialogForm; the program's own forms are all subclasses.
                        If butAnswer IsNot Nothing AndAlso frmBox.Visible AndAlso Not lstAnswered.Contains(frmBox) AndAlso (frmBox.GetType().Name.Contains("MessageBox") OrElse frmBox.GetType() Is GetType(Form) OrElse frmBox.GetType().Name = "DialogForm") Then
                            lstAnswered.Add(frmBox)
                            frmBox.Invoke(
                                Sub()
                                    If butAnswer.Text = "Save" Then
                                        frmBox.Controls.OfType(Of ComboBox).Single(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = queInputs.Dequeue()
                                    Else
                                        For Each txtInput As TextBox In frmBox.Controls.OfType(Of TextBox)
                                            txtInput.Text = queInputs.Dequeue()
                                        Next
                                    End If
                                    butAnswer.PerformClick()
                                End Sub)
                            intCount -= 1
                        End If
                    Next
                    Threading.Thread.Sleep(100)
                Loop
            End Sub)
        thdAnswer.IsBackground = True
        thdAnswer.Start()
    End Sub

End Module
