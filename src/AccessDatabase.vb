Imports System.Data.SQLite

''' <summary>
''' Wraps one SQLite connection held in dbCon, which every command built here runs against. A caller
''' sets DatabasePath, calls ConnectToDatabase, then uses the query, schema and backup methods.
''' Failures are caught inside each method and reported through its return value: False, 0, -1 or
''' the string "-1", depending on the method. When displayErrorMessage is True, a message box also
''' shows the error text and usually the SQL.
''' </summary>
Public Class AccessDatabase

    ''' <summary>
    ''' Created without a connection string in the constructor and opened only by ConnectToDatabase.
    ''' _connectDBObjects attaches every command to it, so the query methods fail until
    ''' ConnectToDatabase has succeeded. The field is public, so outside code can also replace or
    ''' close it.
    ''' </summary>
    Public dbCon As SQLiteConnection
        

    'Database properties
    Protected varDatabasePath As String     'Data member to hold database path
    ''' <summary>
    ''' The stored path is read by ConnectToDatabase, CompactDatabase, the backup methods and
    ''' DatabaseFileSize. It does not reconnect by itself, so changing it affects only the next
    ''' ConnectToDatabase call.
    ''' </summary>
    Public Property DatabasePath() As String
        Get
            'Return the Database Path
            Return varDatabasePath
        End Get
        Set(ByVal Value As String)
            'Set the Database Path
            If System.IO.File.Exists(Value) Then
                ' The value is kept only if a file exists at that path at the moment it is set.
                ' The file can still disappear before ConnectToDatabase runs, which is why that
                ' method checks again.
                varDatabasePath = Value
            Else
                ' On a missing file the exception leaves the previously stored path unchanged.
                Throw New ArgumentException("The database '" & Value & "' cannot be found.")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Reports dbCon's current state, so callers can tell whether ConnectToDatabase or
    ''' DisconnectFromDatabase last took effect without opening anything.
    ''' </summary>
    Public ReadOnly Property DatabaseState() As ConnectionState
        Get
            Return dbCon.State
        End Get
    End Property

    'Initialize any database objects
    Protected Sub _connectDBObjects(ByRef objCommand, Optional ByRef objAdapter = Nothing)
        ' Fills the caller's ByRef Object variables with a new command bound to dbCon and, if
        ' asked, a new data adapter. Exceptions are swallowed here; if creation fails, the
        ' caller's variable keeps its old value (-1). The caller's next late-bound member access
        ' then throws inside the caller's own Try and is reported there.
        Try
            objCommand = New SQLiteCommand
            ' An adapter is created only when the argument is not Nothing. Callers that need one
            ' declare their adapter variable as -1, which passes this check. ExecuteSQL and the
            ' schema methods omit the argument, so the default Nothing leaves them with a command
            ' only.
            If Not objAdapter Is Nothing Then objAdapter = New SQLiteDataAdapter

            'Set the command parameters
            objCommand.Connection = dbCon

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only the connection object is built here; it stays closed and has no connection string until
    ''' ConnectToDatabase sets both.
    ''' </summary>
    Sub New()
        dbCon = New SQLiteConnection()
    End Sub

    'Execute SQL on the database
    Public Function ExecuteSQL(ByVal strSQL As String, Optional ByVal displayErrorMessage As Boolean = False) As Boolean
        ' Runs strSQL as a non-query on the shared connection and returns True only when
        ' ExecuteNonQuery completes without throwing. Several statements separated by semicolons
        ' go in one call, as CompactDatabase does. Unlike most methods here, the error message box
        ' is off by default.
        Dim objCommand As Object = -1
        Dim blnReturn As Boolean

        _connectDBObjects(objCommand)
        Try
            blnReturn = False

            'Execute the non query
            objCommand.CommandText = strSQL
            ' The affected-row count is ignored, so an UPDATE or DELETE that matches no rows still
            ' returns True.
            objCommand.ExecuteNonQuery()

            ' Reached only if ExecuteNonQuery did not throw, so a False result always means an
            ' exception occurred.
            blnReturn = True

        Catch ex As Exception
            ' With displayErrorMessage False, a failure leaves only the False return as evidence.
            If displayErrorMessage = True Then
                MsgBox("An error occurred executing the following SQL:" & vbNewLine & vbNewLine & strSQL & vbNewLine & vbNewLine & ex.Message, vbExclamation)
            End If
        Finally
            objCommand = Nothing
        End Try

        Return blnReturn

    End Function

    'Open record set
    Public Function OpenRecordSet(ByRef theDataSet As DataSet, ByVal strSQL As String, Optional ByVal theDataSetName As String = "theData", Optional ByVal displayErrorMessage As Boolean = True) As Boolean
        ' Runs strSQL through a data adapter and loads the result into the caller's DataSet under
        ' the table name theDataSetName, returning True on success. The DataSet is filled in
        ' place, so the caller reads the rows from its own object after the call.
        Dim objCommand As Object = -1
        Dim objAdapter As Object = -1
        Dim blnReturn As Boolean

        _connectDBObjects(objCommand, objAdapter)

        Try

            blnReturn = False

            'Execute the non query
            objCommand.CommandText = strSQL
            objAdapter.SelectCommand = objCommand
            ' If theDataSet already holds a table with this name, Fill adds the new rows to it, so
            ' calling twice with one DataSet and name gives the rows of both queries.
            objAdapter.Fill(theDataSet, theDataSetName)

            'Close and kill
            objAdapter = Nothing
            objCommand = Nothing

            'Return success
            blnReturn = True

        Catch ex As ArgumentNullException
            ' This exception type returns False with no message box, even when displayErrorMessage
            ' is True.
            objAdapter = Nothing
            objCommand = Nothing

            'Do nothing
        Catch ex As Exception
            objAdapter = Nothing
            objCommand = Nothing
            If displayErrorMessage = True Then

                MsgBox("An error occurred loading data using the following SQL:" & vbNewLine & vbNewLine & strSQL & vbNewLine & vbNewLine & ex.Message, vbExclamation)
            End If
        Finally
            System.GC.Collect() 'Perform garbage collection to free up resources
        End Try

        Return blnReturn

    End Function

    'Close any database connections
    Public Function DisconnectFromDatabase(Optional ByVal displayErrorMessage As Boolean = True) As Boolean
        ' Returns True when Close completes without throwing. Any query method called afterwards
        ' fails until ConnectToDatabase opens the connection again; RestoreFromAutoBackup relies
        ' on this to release the file.
        Dim blnReturn As Boolean

        Try
            blnReturn = False

            dbCon.Close()

            blnReturn = True

        Catch ex As Exception
            If displayErrorMessage = True Then MsgBox("An error occurred disconnecting from the database:" & vbNewLine & vbNewLine & ex.Message, vbExclamation)
        End Try

        Return blnReturn

    End Function

    'Wrapper subroutine to open a connection to the database
    Public Function ConnectToDatabase(Optional ByVal strPassword As String = "", Optional ByVal displayErrorMessage As Boolean = True) As Boolean
        ' DatabasePath must be set first, because the connection string is built from
        ' varDatabasePath. Returns True only if the connection reports Open after Open(). An empty
        ' strPassword leaves the Password key out of the connection string entirely.
        Dim blnRetVal As Boolean
        Dim strConn As String

        Try
            blnRetVal = False

            'Check that the database exists
            If Not System.IO.File.Exists(varDatabasePath) Then
                ' A path that was never set, or a file deleted after DatabasePath was set, fails
                ' here. The Catch below reports it like any other connection error.
                Throw New ApplicationException("The database '" & varDatabasePath & "' cannot be found.")
            End If

            'Generate the connection string and then open the connection
            If strPassword = "" Then
                ' The path is placed into the string as given. For example, C:\Data\app.db gives
                ' "Data Source =C:\Data\app.db; Persist Security Info =False;".
                strConn = "Data Source =" & varDatabasePath & "; Persist Security Info =False;"
            Else
                strConn = "Data Source =" & varDatabasePath & "; Persist Security Info =False; Password =" & strPassword & ";"
            End If
            dbCon.ConnectionString = strConn
            ' The connection string is assigned before Open, because SQLiteConnection reads it
            ' only when opening.
            dbCon.Open()

            'Check that the connection is open
            If dbCon.State = ConnectionState.Open Then
                ' A state other than Open without an exception leaves the result False and shows
                ' no message.
                blnRetVal = True
            Else
                'Unable to connect to database - do nothing
            End If
        Catch ex As Exception
            If displayErrorMessage = True Then MsgBox("An error occurred connecting to the database:" & vbNewLine & vbNewLine & ex.Message, vbExclamation)
        End Try

        Return blnRetVal

    End Function

    'Delete a record
    Public Function DeleteRecord(ByVal theTableName As String, ByVal thePKFieldName As String, ByVal theRecordID As Integer, Optional ByVal displayErrorMessage As Boolean = True) As Boolean
        ' Deletes the rows whose key column equals theRecordID and returns True if the statement
        ' runs. A key that matches nothing still returns True, because the affected-row count is
        ' not checked.
        Dim strSQL As String
        Dim objCommand As Object = -1
        Dim blnReturn As Boolean

        _connectDBObjects(objCommand)
        Try
            blnReturn = False
            ' For example, ("Items", "ItemID", 5) gives DELETE FROM [Items] WHERE
            ' [Items].[ItemID]=5. Names are wrapped in square brackets, so they may contain spaces
            ' but not a closing bracket.
            strSQL = "DELETE FROM [" & theTableName & "] WHERE [" & theTableName & "].[" & thePKFieldName & "]=" & CStr(theRecordID)

            'Execute the non query
            objCommand.CommandText = strSQL
            ' The command object is dropped on both paths; only blnReturn tells the caller which
            ' path ran.
            objCommand.ExecuteNonQuery()

            objCommand = Nothing

            'Return success
            blnReturn = True

        Catch ex As Exception
            objCommand = Nothing
            If displayErrorMessage = True Then MsgBox("An error occurred deleting the record '" & theRecordID.ToString & "' from '" & theTableName & "':" & vbNewLine & vbNewLine & ex.Message, vbExclamation)
        End Try

        Return blnReturn

    End Function

    'Get the last primary key from the DB from the specified table
    Public Function GetLastPrimaryKeyValue(ByVal theTableName As String, ByVal thePKFieldName As String, Optional ByVal displayErrorMessage As Boolean = True) As Integer
        ' Returns the largest value in the key column: 0 for an empty table, and -1 when the query
        ' or the conversion fails. For example, keys 3, 7 and 5 give 7.
        Dim intReturn As Integer
        Dim strSQL As String
        Dim theData As New DataSet
        Dim objCommand As Object = -1
        Dim objAdapter As Object = -1

        _connectDBObjects(objCommand, objAdapter)
        Try
            'Return failure
            intReturn = -1

            'Set the SQL
            strSQL = "SELECT Max([" & thePKFieldName & "]) AS MaxOfPK FROM [" & theTableName & "]"

            'Load the dataset
            objCommand.CommandText = strSQL
            objAdapter.SelectCommand = objCommand
            objAdapter.Fill(theData, "theData")

            'Get the return value
            If IsDBNull(theData.Tables("theData").Rows(0).Item("MaxOfPK")) = True Then
                ' MAX over no rows yields a single row holding NULL rather than no row, so Rows(0)
                ' exists and is tested for DBNull instead of the row count.
                intReturn = 0
            Else
                ' CInt throws for values outside the Integer range or ones it cannot convert. The
                ' Catch then returns the -1 already stored.
                intReturn = CInt(theData.Tables("theData").Rows(0).Item("MaxOfPK"))
            End If

            objAdapter = Nothing
            objCommand = Nothing

        Catch ex As Exception
            objAdapter = Nothing
            objCommand = Nothing
            If displayErrorMessage = True Then MsgBox("An error occurred retreiving the last ID from '" & theTableName & "':" & vbNewLine & vbNewLine & ex.Message, vbExclamation)
        Finally
            System.GC.Collect() 'Perform garbage collection to free up resources
        End Try

        Return intReturn

    End Function

    'Load data into the specified list
    Public Function LoadDataIntoList(ByRef theListOrComboBox As Object, ByVal strSQL As String, Optional ByVal displayErrorMessage As Boolean = True) As Boolean
        ' Replaces the contents of any object exposing Items.Clear, Items.Add and Name, such as a
        ' ListBox or ComboBox, with the first column of each result row. The calls are late-bound
        ' through Object, so a wrong object type fails only at run time and is reported by the
        ' Catch.
        Dim blnReturn As Boolean
        Dim theData As New DataSet
        Dim objCommand As Object = -1
        Dim objAdapter As Object = -1
        Dim i As Long

        _connectDBObjects(objCommand, objAdapter)
        Try
            'Load the dataset
            objCommand.CommandText = strSQL
            objAdapter.SelectCommand = objCommand
            objAdapter.Fill(theData, "theData")

            'Load the data into the list
            theListOrComboBox.Items.Clear()
            With theData.Tables("theData")
                For i = 0 To .Rows.Count - 1
                    ' Only column 0 is used; extra selected columns are ignored. The raw cell
                    ' value is added, so DBNull cells become DBNull items rather than empty
                    ' strings.
                    theListOrComboBox.Items.Add(.Rows(i).Item(0))
                Next
            End With

            blnReturn = True

            objAdapter = Nothing
            objCommand = Nothing

        Catch ex As Exception
            objAdapter = Nothing
            objCommand = Nothing
            If displayErrorMessage = True Then MsgBox("An error occurred loading combo box '" & theListOrComboBox.Name & "' with data from the following SQL statement:" & vbNewLine & vbNewLine & strSQL & vbNewLine & vbNewLine & ex.Message, vbExclamation)
        End Try

        Return blnReturn

    End Function

    'Load a DataSet into a ListView (only handles strings - pls convert to string in SQL before sending here if required)
    Public Function LoadDatasetIntoListView(ByRef theListView As ListView, ByRef dsData As DataSet, Optional ByVal generateHeaders As Boolean = True, Optional ByVal autoSizeColumns As Boolean = True, Optional ByVal displayErrorMessage As Boolean = True, Optional ByRef lngListviewMaxItemsToDisplay As Long = -1, Optional ByVal strTableName As String = "theData") As Long

        ' Fills theListView from an already loaded table in dsData, one item per row, and returns
        ' the number of items added (0 on error). Column 0 becomes the item text and the other
        ' columns become subitems, each formatted by its column's data type. The Finally block
        ' disposes the caller's DataSet and ends the update whether or not loading failed, so the
        ' caller should not reuse dsData afterwards.
        Dim lngReturn As Long = -1
        Dim i As Short
        Dim j As Long
        Dim strFieldType As String
        Dim CH As ColumnHeader

        Try
            'Return failure
            lngReturn = 0 'No error, but no records loaded as yet

            'Turn off screen refreshing 
            theListView.BeginUpdate()
            ' Existing items are always cleared. Columns are cleared only when headers are
            ' regenerated, so with generateHeaders False the caller's columns must already match
            ' the table's column count and order.
            theListView.Items.Clear()

            'Generate column headers
            If generateHeaders = True Then
                ' Each header's text is the DataColumn's string form, which is its column name.
                theListView.Columns.Clear()
                For i = 0 To dsData.Tables(strTableName).Columns.Count - 1
                    CH = New ColumnHeader
                    CH.Text = Convert.ToString(dsData.Tables(strTableName).Columns(i))
                    theListView.Columns.Add(CH)
                Next i
                CH = Nothing
            End If

            'Determine if we are loading all records into the listview, or only a subset of records
            Dim lngMaxNumberOfRecords As Long
            ' lngMaxNumberOfRecords is the last row index to load, not a count. For example, 250
            ' rows with a limit of 100 gives 99 (100 items), and 50 rows with a limit of 100 gives
            ' 49 (all 50). An empty table, or a limit of 0, gives -1, which makes an empty array
            ' and skips the loop.
            If lngListviewMaxItemsToDisplay = -1 Then
                'Display all records
                lngMaxNumberOfRecords = dsData.Tables(strTableName).Rows.Count - 1
            Else
                ' When the row count equals the limit, the Else branch gives limit - 1, which is
                ' the same index as count - 1.
                If dsData.Tables(strTableName).Rows.Count < lngListviewMaxItemsToDisplay Then
                    lngMaxNumberOfRecords = dsData.Tables(strTableName).Rows.Count - 1
                Else
                    lngMaxNumberOfRecords = lngListviewMaxItemsToDisplay - 1
                End If
            End If

            'Populate the listview from an array
            Dim arrItems(lngMaxNumberOfRecords) As ListViewItem
            ' The items are built into an array first and added in one AddRange call, rather than
            ' one Items.Add per row.
            For j = 0 To lngMaxNumberOfRecords 'Loop through each record

                arrItems(j) = New ListViewItem
                ' A NULL in column 0 becomes an empty item text rather than the text of DBNull.
                If IsDBNull(dsData.Tables(strTableName).Rows(CInt(j)).Item(0)) = True Then
                    arrItems(j).Text = ""
                Else
                    strFieldType = dsData.Tables(strTableName).Columns(0).DataType.ToString
                    Select Case strFieldType
                        Case "System.DateTime"
                            ' Dates are shown day-first on a 12-hour clock with an AM/PM marker,
                            ' so 14:05 on 3 March 2024 becomes "03/03/2024 02:05:00 PM".
                            arrItems(j).Text = Format(dsData.Tables(strTableName).Rows(CInt(j)).Item(0), "dd/MM/yyyy hh:mm:ss tt")
                        Case "System.Double", "System.Decimal"
                            ' This pattern shows no decimals and groups thousands, so 1234.6
                            ' becomes "1,235" and 0.4 becomes "0".
                            arrItems(j).Text = Format(dsData.Tables(strTableName).Rows(CInt(j)).Item(0), "##,##0")
                        Case Else
                            arrItems(j).Text = CStr(dsData.Tables(strTableName).Rows(CInt(j)).Item(0).ToString)
                    End Select
                End If

                ' Starting at 1 because column 0 already went into the item text. A one-column
                ' table adds no subitems.
                For i = 1 To dsData.Tables(strTableName).Columns.Count - 1 'Loop through each field
                    If IsDBNull(dsData.Tables(strTableName).Rows(j).Item(i)) = True Then
                        arrItems(j).SubItems.Add("")
                    Else
                        strFieldType = dsData.Tables(strTableName).Columns(CInt(i)).DataType.ToString
                        Select Case strFieldType
                            Case "System.DateTime"
                                arrItems(j).SubItems.Add(Format(dsData.Tables(strTableName).Rows(CInt(j)).Item(CInt(i)), "dd/MM/yyyy hh:mm:ss tt"))
                            Case "System.Double", "System.Decimal"
                                arrItems(j).SubItems.Add(Format(dsData.Tables(strTableName).Rows(CInt(j)).Item(CInt(i)), "##,##0"))
                            Case Else
                                arrItems(j).SubItems.Add(CStr(dsData.Tables(strTableName).Rows(CInt(j)).Item(CInt(i)).ToString))
                        End Select
                    End If
                Next i
            Next j
            ' All items land in a single call while updates are suspended, so the control redraws
            ' only at EndUpdate in the Finally block.
            theListView.Items.AddRange(arrItems.ToArray)
            ' After the For loop ends, j is one past lngMaxNumberOfRecords, which equals the
            ' number of items added. For example, a loop to 99 leaves j at 100, and an empty table
            ' leaves it at 0.
            lngReturn = j
            arrItems = Nothing

            'Autosize columns
            If autoSizeColumns = True Then
                For Each col As ColumnHeader In theListView.Columns
                    col.Width = -2  '-2 is a special value to auto-size the column on its contents
                Next
            End If

        Catch ex As Exception
            If displayErrorMessage = True Then
                MsgBox("An error occurred loading listview:" & vbNewLine & vbNewLine & ex.Message, vbExclamation)
            End If
        Finally
            'Clean up
            dsData.Dispose()
            theListView.EndUpdate()
        End Try

        Return lngReturn

    End Function

    'Load the listview with data from the database
    Public Function LoadDataIntoListView(ByRef theListView As ListView, ByVal strSQL As String, Optional ByVal generateHeaders As Boolean = True, Optional ByVal autoSizeColumns As Boolean = True, Optional ByVal displayErrorMessage As Boolean = True, Optional ByRef lngListviewMaxItemsToDisplay As Long = -1) As Long

        ' Same loading, limiting and formatting as LoadDatasetIntoListView, but the rows come from
        ' running strSQL. Each item is also given image index 0, so a small image list attached to
        ' the ListView shows its first image on every row. The internal DataSet is disposed in
        ' Finally. Returns the number of items added, or 0 on error.
        Dim lngReturn As Long = -1
        Dim theData As New DataSet
        Dim objCommand As Object = -1
        Dim objAdapter As Object = -1
        Dim i As Short
        Dim j As Long
        Dim strFieldType As String
        Dim CH As ColumnHeader

        _connectDBObjects(objCommand, objAdapter)

        Try
            'Return failure
            lngReturn = 0 'No error, but no records loaded as yet

            'Load the dataset
            objCommand.CommandText = strSQL
            objAdapter.SelectCommand = objCommand
            ' The query runs before BeginUpdate, so a failing query leaves the ListView's existing
            ' items and columns untouched.
            objAdapter.Fill(theData, "theData")

            'Turn off screen refreshing 
            theListView.BeginUpdate()
            theListView.Items.Clear()

            'Generate column headers
            If generateHeaders = True Then
                theListView.Columns.Clear()
                For i = 0 To theData.Tables("theData").Columns.Count - 1
                    CH = New ColumnHeader
                    CH.Text = Convert.ToString(theData.Tables("theData").Columns(i))
                    theListView.Columns.Add(CH)
                Next i
                CH = Nothing
            End If

            'Determine if we are loading all records into the listview, or only a subset of records
            Dim lngMaxNumberOfRecords As Long
            If lngListviewMaxItemsToDisplay = -1 Then
                'Display all records
                lngMaxNumberOfRecords = theData.Tables("theData").Rows.Count - 1
            Else
                If theData.Tables("theData").Rows.Count < lngListviewMaxItemsToDisplay Then
                    lngMaxNumberOfRecords = theData.Tables("theData").Rows.Count - 1
                Else
                    lngMaxNumberOfRecords = lngListviewMaxItemsToDisplay - 1
                End If
            End If

            'Populate the listview from an array
            Dim arrItems(lngMaxNumberOfRecords) As ListViewItem
            For j = 0 To lngMaxNumberOfRecords 'Loop through each record

                arrItems(j) = New ListViewItem
                If IsDBNull(theData.Tables("theData").Rows(CInt(j)).Item(0)) = True Then
                    arrItems(j).Text = ""
                Else
                    strFieldType = theData.Tables("theData").Columns(0).DataType.ToString
                    Select Case strFieldType
                        Case "System.DateTime"
                            arrItems(j).Text = Format(theData.Tables("theData").Rows(CInt(j)).Item(0), "dd/MM/yyyy hh:mm:ss tt")
                        Case "System.Double", "System.Decimal"
                            arrItems(j).Text = Format(theData.Tables("theData").Rows(CInt(j)).Item(0), "##,##0")
                        Case Else
                            arrItems(j).Text = CStr(theData.Tables("theData").Rows(CInt(j)).Item(0).ToString)
                    End Select
                End If


                'Add an image index
                arrItems(j).ImageIndex = 0

                For i = 1 To theData.Tables("theData").Columns.Count - 1 'Loop through each field
                    If IsDBNull(theData.Tables("theData").Rows(j).Item(i)) = True Then
                        arrItems(j).SubItems.Add("")
                    Else
                        strFieldType = theData.Tables("theData").Columns(CInt(i)).DataType.ToString
                        Select Case strFieldType
                            Case "System.DateTime"
                                arrItems(j).SubItems.Add(Format(theData.Tables("theData").Rows(CInt(j)).Item(CInt(i)), "dd/MM/yyyy hh:mm:ss tt"))
                            Case "System.Double", "System.Decimal"
                                arrItems(j).SubItems.Add(Format(theData.Tables("theData").Rows(CInt(j)).Item(CInt(i)), "##,##0"))
                            Case Else
                                arrItems(j).SubItems.Add(CStr(theData.Tables("theData").Rows(CInt(j)).Item(CInt(i)).ToString))
                        End Select
                    End If
                Next i
            Next j
            theListView.Items.AddRange(arrItems.ToArray)
            ' As in LoadDatasetIntoListView, j ends one past the last loaded index, which is the
            ' item count.
            lngReturn = j

            'Autosize columns
            If autoSizeColumns = True Then
                For Each col As ColumnHeader In theListView.Columns
                    col.Width = -2  '-2 is a special value to auto-size the column on its contents
                Next
            End If

        Catch ex As Exception
            If displayErrorMessage = True Then
                MsgBox("An error occurred loading listview '" & theListView.Name & "' with data from the following SQL statement:" & vbNewLine & vbNewLine & strSQL & vbNewLine & vbNewLine & ex.Message, vbExclamation)
            End If
        Finally

            'Clean up
            objAdapter = Nothing
            objCommand = Nothing
            theData.Dispose()
            theListView.EndUpdate()

        End Try

        Return lngReturn

    End Function

    'Check to see if a return record exists in a table from string field
    Public Function DoesRecordExist(ByVal theTableName As String, ByVal theFieldName As String, ByVal theFieldValue As String, Optional ByVal displayErrorMessage As Boolean = True) As Boolean
        ' Returns True only when exactly one row has theFieldName equal to theFieldValue. No rows
        ' returns False silently; two or more returns False and, if enabled, shows a message.
        ' theFieldValue goes inside single quotes as given, so a value holding an apostrophe must
        ' pass through sqlString first (O'Neil becomes O''Neil).
        Dim strSQL As String
        Dim theData As New DataSet
        Dim objCommand As Object = -1
        Dim objAdapter As Object = -1
        Dim blnReturn As Boolean

        _connectDBObjects(objCommand, objAdapter)
        blnReturn = False

        Try
            'Create the SQL
            strSQL = "SELECT [" & theFieldName & "] FROM [" & theTableName & "] WHERE ((([" & theTableName & "].[" & theFieldName & "])='" & theFieldValue & "'))"

            'Execute the SQL
            objCommand.CommandText = strSQL
            objAdapter.SelectCommand = objCommand
            objAdapter.Fill(theData, "theData")

            ' Duplicates count as "not existing", so this works as a uniqueness test rather than a
            ' plain existence test.
            If theData.Tables("theData").Rows.Count = 1 Then
                blnReturn = True    'A record exists
            ElseIf theData.Tables("theData").Rows.Count > 1 Then
                If displayErrorMessage = True Then MsgBox("Error checking for existence of record with string '" & theFieldValue & "' (returned more than 1 record)", vbExclamation)
            End If

            objAdapter = Nothing
            objCommand = Nothing

        Catch ex As Exception
            objAdapter = Nothing
            objCommand = Nothing
            If displayErrorMessage = True Then MsgBox("Error checking for existence of record with string '" & theFieldValue & "':" & vbNewLine & vbNewLine & ex.Message, vbExclamation)
        End Try

        Return blnReturn

    End Function

    'Determine if a database field is null
    Public Function IsRecordNull(ByVal theTableName As String, ByVal thePKFieldName As String, ByVal theRecordID As Integer, ByVal theFieldNameToCheck As String, Optional ByVal displayErrorMessage As Boolean = True) As Boolean
        ' Returns False only when exactly one row matches theRecordID and its theFieldNameToCheck
        ' value is not NULL. A missing record, duplicate matches, or any error all return True.
        Dim strSQL As String
        Dim theData As New DataSet
        Dim objCommand As Object = -1
        Dim objAdapter As Object = -1
        Dim blnReturn As Boolean

        _connectDBObjects(objCommand, objAdapter)
        ' Starting at True is what makes a missing record or a failed query read as null.
        blnReturn = True 'Assume it is null

        Try

            'Create the SQL
            strSQL = "SELECT [" & theFieldNameToCheck & "] FROM [" & theTableName & "] WHERE ((([" & theTableName & "].[" & thePKFieldName & "])=" & theRecordID & "))"

            'Execute the SQL
            objCommand.CommandText = strSQL
            objAdapter.SelectCommand = objCommand
            objAdapter.Fill(theData, "theData")

            ' The cell is looked up by theFieldNameToCheck, which matches the single selected
            ' column's name when the column is named plainly.
            If theData.Tables("theData").Rows.Count = 1 Then
                If IsDBNull(theData.Tables("theData").Rows(0).Item(theFieldNameToCheck)) = True Then
                    blnReturn = True
                Else
                    blnReturn = False
                End If
            ElseIf theData.Tables("theData").Rows.Count > 1 Then
                If displayErrorMessage = True Then MsgBox("Error checking for null in '" & theFieldNameToCheck & "' from ID '" & thePKFieldName & "' (returned more than 1 record)", vbExclamation)
            End If

            objAdapter = Nothing
            objCommand = Nothing

        Catch ex As Exception
            objAdapter = Nothing
            objCommand = Nothing
            If displayErrorMessage = True Then MsgBox("Error checking for null in '" & theFieldNameToCheck & "' from ID '" & thePKFieldName & "':" & vbNewLine & vbNewLine & ex.Message, vbExclamation)
        End Try

        Return blnReturn

    End Function

    'Return a boolean from the database from an Integer ID
    Public Function GetRecordBooleanFromID(ByVal theTableName As String, ByVal thePKFieldName As String, ByVal theRecordID As Integer, ByVal theReturnFieldName As String, Optional ByVal displayErrorMessage As Boolean = True) As Boolean
        ' Returns the field's value as a Boolean for the single record whose key equals
        ' theRecordID. No match, duplicates, or any error return False, so a False result alone
        ' does not tell a stored False from a failure.
        Dim blnReturn As Boolean
        Dim strSQL As String
        Dim theData As New DataSet
        Dim objCommand As Object = -1
        Dim objAdapter As Object = -1

        _connectDBObjects(objCommand, objAdapter)
        Try
            'Create the SQL
            strSQL = "SELECT [" & theReturnFieldName & "] FROM [" & theTableName & "] WHERE ((([" & theTableName & "].[" & thePKFieldName & "])=" & theRecordID & "))"

            'Execute the SQL
            objCommand.CommandText = strSQL
            objAdapter.SelectCommand = objCommand
            objAdapter.Fill(theData, "theData")

            If theData.Tables("theData").Rows.Count = 1 Then
                ' CBool turns a stored integer into a Boolean: 0 gives False, and 1 or any other
                ' nonzero number gives True. A NULL cell makes CBool throw, and the Catch then
                ' returns False.
                blnReturn = CBool(theData.Tables("theData").Rows(0).Item(theReturnFieldName))
            ElseIf theData.Tables("theData").Rows.Count > 1 Then
                If displayErrorMessage = True Then MsgBox("Error getting boolean '" & theReturnFieldName & "' from ID '" & thePKFieldName & "' (returned more than 1 record)", vbExclamation)
            End If

            objAdapter = Nothing
            objCommand = Nothing

        Catch ex As Exception
            objAdapter = Nothing
            objCommand = Nothing
            If displayErrorMessage = True Then MsgBox("Error getting boolean '" & theReturnFieldName & "' from ID '" & thePKFieldName & "':" & vbNewLine & vbNewLine & ex.Message, vbExclamation)
        Finally
            System.GC.Collect() 'Perform garbage collection to free up resources
        End Try

        Return blnReturn

    End Function

    'Return a string from the database
    Public Function GetRecordStringFromString(ByVal theTableName As String, ByVal theStringToSearchForFieldName As String, ByVal theStringToSearchFor As String, ByVal theReturnFieldName As String, Optional ByVal displayErrorMessage As Boolean = True) As String
        ' Looks up theReturnFieldName in the single row whose theStringToSearchForFieldName equals
        ' theStringToSearchFor. The search string goes inside single quotes as given, so
        ' apostrophes need sqlString first.
        Dim strSQL As String
        Dim theData As New DataSet
        Dim objCommand As Object = -1
        Dim objAdapter As Object = -1
        Dim strReturn As String

        _connectDBObjects(objCommand, objAdapter)
        ' "-1" is the result for no match, duplicates or an error. A stored value of "-1" is
        ' indistinguishable from these cases.
        strReturn = "-1"

        Try

            'Create the SQL
            strSQL = "SELECT [" & theReturnFieldName & "] FROM [" & theTableName & "] WHERE ((([" & theTableName & "].[" & theStringToSearchForFieldName & "])='" & theStringToSearchFor & "'))"

            'Execute the SQL
            objCommand.CommandText = strSQL
            objAdapter.SelectCommand = objCommand
            objAdapter.Fill(theData, "theData")

            If theData.Tables("theData").Rows.Count = 1 Then
                ' A NULL cell returns "" through DBNull's ToString, not "-1", so an empty result
                ' means the record exists with no value.
                strReturn = theData.Tables("theData").Rows(0).Item(theReturnFieldName).ToString
            ElseIf theData.Tables("theData").Rows.Count > 1 Then
                If displayErrorMessage = True Then MsgBox("Error getting string '" & theReturnFieldName & "' from ID '" & theStringToSearchForFieldName & "' (returned more than 1 record)", vbExclamation)
            End If

            objAdapter = Nothing
            objCommand = Nothing

        Catch ex As Exception
            objAdapter = Nothing
            objCommand = Nothing
            If displayErrorMessage = True Then MsgBox("Error getting string '" & theReturnFieldName & "' from string '" & theStringToSearchForFieldName & "':" & vbNewLine & vbNewLine & ex.Message, vbExclamation)
        Finally
            System.GC.Collect() 'Perform garbage collection to free up resources
        End Try

        Return strReturn

    End Function

    ''' <summary>
    ''' Integer-key form of GetRecordStringFromString: the key is placed in the SQL unquoted. It
    ''' uses the same "-1" result for no match, duplicates or errors, and "" for a NULL value.
    ''' </summary>
    Public Function GetRecordStringFromID(ByVal theTableName As String, ByVal thePKFieldName As String, ByVal theRecordID As Integer, ByVal theReturnFieldName As String, Optional ByVal displayErrorMessage As Boolean = True) As String
        Dim strSQL As String
        Dim theData As New DataSet
        Dim objCommand As Object = -1
        Dim objAdapter As Object = -1
        Dim strReturn As String

        _connectDBObjects(objCommand, objAdapter)
        strReturn = "-1"

        Try

            'Create the SQL
            strSQL = "SELECT [" & theReturnFieldName & "] FROM [" & theTableName & "] WHERE ((([" & theTableName & "].[" & thePKFieldName & "])=" & theRecordID & "))"

            'Execute the SQL
            objCommand.CommandText = strSQL
            objAdapter.SelectCommand = objCommand
            objAdapter.Fill(theData, "theData")

            If theData.Tables("theData").Rows.Count = 1 Then
                strReturn = theData.Tables("theData").Rows(0).Item(theReturnFieldName).ToString
            ElseIf theData.Tables("theData").Rows.Count > 1 Then
                If displayErrorMessage = True Then MsgBox("Error getting string '" & theReturnFieldName & "' from ID '" & thePKFieldName & "' (returned more than 1 record)", vbExclamation)
            End If

            objAdapter = Nothing
            objCommand = Nothing

        Catch ex As Exception
            objAdapter = Nothing
            objCommand = Nothing
            If displayErrorMessage = True Then MsgBox("Error getting string '" & theReturnFieldName & "' from ID '" & thePKFieldName & "':" & vbNewLine & vbNewLine & ex.Message, vbExclamation)
        Finally
            System.GC.Collect() 'Perform garbage collection to free up resources
        End Try

        Return strReturn

    End Function

    'Get the record ID from a string
    Public Function GetRecordIDFromString(ByVal theTableName As String, ByVal theSearchStringFieldName As String, ByVal theSearchString As String, ByVal thePKFieldName As String, Optional ByVal displayErrorMessage As Boolean = True) As Integer
        ' Returns the key of the single row whose theSearchStringFieldName equals theSearchString,
        ' or -1 for no match, duplicates or an error. The search string is quoted as given, so
        ' apostrophes need sqlString first.
        Dim strSQL As String
        Dim theData As New DataSet
        Dim objCommand As Object = -1
        Dim objAdapter As Object = -1
        Dim intReturn As Integer

        _connectDBObjects(objCommand, objAdapter)
        intReturn = -1

        Try

            'Create the SQL
            strSQL = "SELECT [" & theTableName & "].[" & thePKFieldName & "] FROM [" & theTableName & "] WHERE ((([" & theSearchStringFieldName & "])='" & theSearchString & "'))"

            'Execute the SQL
            objCommand.CommandText = strSQL
            objAdapter.SelectCommand = objCommand
            objAdapter.Fill(theData, "theData")

            If theData.Tables("theData").Rows.Count = 1 Then
                ' The key is read back by thePKFieldName. CInt throws on a NULL or non-numeric
                ' key, and the Catch then leaves -1.
                intReturn = CInt(theData.Tables("theData").Rows(0).Item(thePKFieldName))
            ElseIf theData.Tables("theData").Rows.Count > 1 Then
                If displayErrorMessage = True Then MsgBox("Error getting ID '" & thePKFieldName & "' from string '" & theSearchStringFieldName & "' (returned more than 1 record)", vbExclamation)
            End If

            objAdapter = Nothing
            objCommand = Nothing

        Catch ex As Exception
            objAdapter = Nothing
            objCommand = Nothing
            If displayErrorMessage = True Then MsgBox("Error getting ID '" & thePKFieldName & "' from string '" & theSearchStringFieldName & "':" & vbNewLine & vbNewLine & ex.Message, vbExclamation)
        Finally
            System.GC.Collect() 'Perform garbage collection to free up resources
        End Try

        Return intReturn

    End Function

    'Edit a field type
    Public Function EditFieldDataType(ByVal theTableName As String, ByVal theFieldName As String, ByVal theNewDataType As String, Optional ByVal displayErrorMessage As Boolean = True) As Boolean
        ' For example, ("Items", "Price", "REAL") adds [Price_new] REAL, copies Price into it,
        ' drops Price, and renames Price_new to Price. The renamed column moves to the end of the
        ' table's column order.
        Dim blnReturn As Boolean
        Dim strSQL As String
        Dim objCommand As Object = -1

        _connectDBObjects(objCommand)

        Try
            blnReturn = False

            'Generate the SQL: SQLite alters no column type, so the values move to a new column that takes the old name
            strSQL = "ALTER TABLE [" & theTableName & "] ADD [" & theFieldName & "_new] " & theNewDataType & "; " &
                "UPDATE [" & theTableName & "] SET [" & theFieldName & "_new] = [" & theFieldName & "]; " &
                "ALTER TABLE [" & theTableName & "] DROP [" & theFieldName & "]; " &
                "ALTER TABLE [" & theTableName & "] RENAME [" & theFieldName & "_new] TO [" & theFieldName & "]"
            ' The four statements run in order in one command with no transaction around them. If
            ' one fails, the earlier ones stay applied; for example, a failed DROP leaves both
            ' Price and Price_new in the table.
            objCommand.CommandText = strSQL
            'Execute the non query
            objCommand.ExecuteNonQuery()

            blnReturn = True

            objCommand = Nothing

        Catch ex As Exception
            objCommand = Nothing
            If displayErrorMessage = True Then MsgBox("An error occurred altering the field datatype for '" & theFieldName & "' to '" & theNewDataType & "':" & vbNewLine & vbNewLine & ex.Message, vbExclamation)
        End Try

        Return blnReturn

    End Function

    'Delete a field from a table
    Public Function DeleteField(ByVal theTableName As String, ByVal theFieldName As String, Optional ByVal displayErrorMessage As Boolean = True) As Boolean
        Dim blnReturn As Boolean
        Dim strSQL As String
        Dim objCommand As Object = -1

        _connectDBObjects(objCommand)

        Try
            blnReturn = False

            'Generate the SQL
            strSQL = "ALTER TABLE [" & theTableName & "] DROP [" & theFieldName & "]"
            ' For example, ("Items", "Notes") gives ALTER TABLE [Items] DROP [Notes]. Whatever the
            ' column held is lost once this succeeds.
            objCommand.CommandText = strSQL

            'Execute the non query
            objCommand.ExecuteNonQuery()

            blnReturn = True

            objCommand = Nothing

        Catch ex As Exception
            objCommand = Nothing
            If displayErrorMessage = True Then MsgBox("An error occurred deleting the field '" & theFieldName & "' from '" & theTableName & "':" & vbNewLine & vbNewLine & ex.Message, vbExclamation)
        End Try

        Return blnReturn

    End Function

    'Add a fld to a table
    Public Function AddField(ByVal theTableName As String, ByVal theFieldName As String, ByVal theDataType As String, Optional ByVal primaryKey As Boolean = False, Optional ByVal displayErrorMessage As Boolean = True) As Boolean
        ' Adds one column whose type text theDataType is inserted into the SQL unchanged. For
        ' example, ("Items", "Price", "REAL") gives ALTER TABLE [Items] ADD [Price] REAL. Returns
        ' True if the statement runs.
        Dim blnReturn As Boolean
        Dim strSQL As String
        Dim objCommand As Object = -1

        _connectDBObjects(objCommand)

        Try
            blnReturn = False

            ' primaryKey only switches which statement is built; the column name and type are
            ' placed the same way in both.
            If primaryKey = False Then
                'Generate the SQL
                strSQL = "ALTER TABLE [" & theTableName & "] ADD [" & theFieldName & "] " & theDataType & ""
            Else
                'Generate the SQL for primary key
                strSQL = "ALTER TABLE [" & theTableName & "] ADD [" & theFieldName & "] " & theDataType & " UNIQUE PRIMARY KEY"
            End If

            objCommand.CommandText = strSQL

            'Execute the non query
            objCommand.ExecuteNonQuery()

            blnReturn = True

            objCommand = Nothing

        Catch ex As Exception
            objCommand = Nothing
            If displayErrorMessage = True Then MsgBox("An error occurred adding the field '" & theFieldName & "' to '" & theTableName & "':" & vbNewLine & vbNewLine & ex.Message, vbExclamation)
        End Try

        Return blnReturn

    End Function

    'Delete a table
    Public Function DeleteTable(ByVal theTableName As String, Optional ByVal displayErrorMessage As Boolean = True) As Boolean
        ' Drops the whole table and its rows in one statement, returning True if it runs. A table
        ' that does not exist makes the statement fail and returns False.
        Dim blnReturn As Boolean
        Dim strSQL As String
        Dim objCommand As Object = -1

        _connectDBObjects(objCommand)

        Try
            blnReturn = False

            'Generate the SQL
            strSQL = "DROP TABLE [" & theTableName & "]"
            objCommand.CommandText = strSQL

            'Execute the non query
            objCommand.ExecuteNonQuery()

            blnReturn = True

            objCommand = Nothing

        Catch ex As Exception
            objCommand = Nothing
            If displayErrorMessage = True Then MsgBox("An error occurred deleting the table '" & theTableName & ":" & vbNewLine & vbNewLine & ex.Message, vbExclamation)
        End Try

        Return blnReturn

    End Function

    'Add a table
    Public Function AddTable(ByVal theTableName As String, Optional ByVal displayErrorMessage As Boolean = True) As Boolean
        Dim blnReturn As Boolean
        Dim strSQL As String
        Dim objCommand As Object = -1

        _connectDBObjects(objCommand)

        Try
            blnReturn = False

            'Generate the SQL: SQLite needs a column, so the table starts with its key and AddField adds the rest
            strSQL = "CREATE TABLE [" & theTableName & "] ([ID] INTEGER PRIMARY KEY)"
            ' Every table created here therefore already has an ID column, so AddField must not be
            ' asked to add another column named ID.
            objCommand.CommandText = strSQL

            'Execute the non query
            objCommand.ExecuteNonQuery()

            blnReturn = True

            objCommand = Nothing

        Catch ex As Exception
            objCommand = Nothing
            If displayErrorMessage = True Then MsgBox("An error occurred adding the table '" & theTableName & ":" & vbNewLine & vbNewLine & ex.Message, vbExclamation)
        End Try

        Return blnReturn

    End Function

    'Check for existence of an 'Access' field
    Public Function DoesFieldExist(ByVal theTableName As String, ByVal theFieldName As String) As Boolean
        ' Returns True if SELECT theFieldName FROM theTableName runs, and False on any exception,
        ' such as a missing table or column, with no message box. The names are not bracketed,
        ' unlike the other methods, so a name containing a space fails to parse and also reads as
        ' False.
        Dim strSQL As String
        Dim objCommand As Object = -1
        Dim blnReturn As Boolean

        _connectDBObjects(objCommand)
        Try
            blnReturn = False

            'Create the SQL
            strSQL = "SELECT " & theFieldName & " FROM " & theTableName & ""
            'Execute the SQL
            objCommand.CommandText = strSQL

            'Execute the non query
            objCommand.ExecuteNonQuery()

            objCommand = Nothing

            'Return success
            blnReturn = True

        Catch ex As Exception
            objCommand = Nothing
            ' No message is shown here at all; this method has no displayErrorMessage option.
            blnReturn = False

        End Try

        Return blnReturn

    End Function

    'Vacuum/Shrink the database
    Public Function CompactDatabase(Optional ByVal displayMessageBoxes As Boolean = True) As Boolean

        Dim blnReturn As Boolean
        Dim strOriginalSize As String, strNewSize As String

        Try
            'Get the original size of the database
            strOriginalSize = convertBytes(FileSystem.FileLen(varDatabasePath))

            'Compact and repair database
            blnReturn = ExecuteSQL("VACUUM; PRAGMA analysis_limit=2000; pragma optimize;", displayMessageBoxes)
            'The vacuumed pages stay in the write-ahead log until a checkpoint writes them back
            ExecuteSQL("PRAGMA wal_checkpoint(TRUNCATE);", False)

            'Get the new file size
            strNewSize = convertBytes(FileSystem.FileLen(varDatabasePath))

            ' The size message appears only when messages are on and the VACUUM batch succeeded.
            ' Sizes come from convertBytes, for example "12.5 mb" before and "8.25 mb" after.
            If displayMessageBoxes = True And blnReturn = True Then
                MsgBox("Database successfully vacuumed." & vbNewLine & vbNewLine _
                       & "Original Size: " & strOriginalSize & vbNewLine _
                       & "New Size: " & strNewSize, vbInformation)
            End If

        Catch ex As Exception
            If displayMessageBoxes = True Then MsgBox("Error compacting and repairing database: " & ex.Message, vbExclamation)
        End Try

        Return blnReturn

    End Function

    'Restore the database to the auto-backup
    Public Sub RestoreFromAutoBackup()
        ' Replaces the database file with the auto-backup written by Backup(backupAuto), first
        ' copying the current file aside as the "Restore Backup" file. The connection is left
        ' closed afterwards, so the caller must call ConnectToDatabase before querying again.
        Dim strAutoBackup As String, strRestoreBackup As String

        Try
            ' Both names are built the same way Backup builds the auto-backup name: the database's
            ' folder plus the application's product name. The two methods must stay in step for a
            ' restore to find the file.
            strAutoBackup = IO.Path.GetDirectoryName(varDatabasePath) & "\" & My.Application.Info.ProductName & " Database Auto-Backup.db"
            strRestoreBackup = IO.Path.GetDirectoryName(varDatabasePath) & "\" & My.Application.Info.ProductName & " Database Restore Backup.db"

            ' Without an auto-backup, nothing is deleted or copied and the current database stays
            ' in place.
            If System.IO.File.Exists(strAutoBackup) Then

                'Delete previous restore backup (if it exists)
                If System.IO.File.Exists(strRestoreBackup) Then
                    ' File.Copy below is called without overwrite and throws if the target exists,
                    ' so the old restore copy has to go first.
                    FileSystem.Kill(strRestoreBackup)
                End If

                'Copy the current database to a secondary backup
                System.IO.File.Copy(varDatabasePath, strRestoreBackup)

                'Disconnect from the database(release the lock)
                DisconnectFromDatabase()

                'Delete the database
                FileSystem.Kill(varDatabasePath)

                'Copy the auto-backup to the main database
                System.IO.File.Copy(strAutoBackup, varDatabasePath)

            Else
                MsgBox("Database backup could not be located. Restore failed.", vbExclamation, "dbRestoreFromAutoBackup")
            End If

        Catch ex As Exception
            MsgBox("Error restoring database: " & ex.Message, vbExclamation, "dbRestoreFromAutoBackup")
        End Try

    End Sub

    'Backup database
    Public Enum dbBackupType
        ''' <summary>
        ''' These numbers select the file name and prompting in Backup: 0 asks the user where to
        ''' save, 1 writes the fixed auto-backup file that RestoreFromAutoBackup reads, and 2 writes
        ''' a file named with the current date.
        ''' </summary>
        backupManual = 0
        backupAuto = 1
        backupMigration = 2
    End Enum
    ''' <summary>
    ''' Copies the live database into a new file through SQLite's backup call on dbCon, so dbCon
    ''' must be open. Only a manual backup asks for a location or reports success; auto and
    ''' migration backups run silently unless an error occurs.
    ''' </summary>
    Public Sub Backup(ByVal theBackupType As dbBackupType)

        Dim fd As New SaveFileDialog
        Dim strBackupFileName As String

        Try

            Select Case theBackupType

                Case dbBackupType.backupManual
                    'Show dialog to user and ask where they want the backup
                    fd.Title = "Select backup location"
                    fd.FileName = IO.Path.GetDirectoryName(varDatabasePath) & "\" & My.Application.Info.ProductName & " Database Backup For " & Format(Now, "yyyy-MM-dd") & ".db"
                    fd.Filter = "Database|*.db"
                    ' Cancelling the dialog leaves before any file is deleted or written.
                    If fd.ShowDialog() <> DialogResult.OK Then Exit Sub
                    strBackupFileName = fd.FileName

                Case dbBackupType.backupAuto
                    'Define a default constant for the backup location
                    strBackupFileName = IO.Path.GetDirectoryName(varDatabasePath) & "\" & My.Application.Info.ProductName & " Database Auto-Backup.db"

                Case dbBackupType.backupMigration
                    'Special migration backup
                    strBackupFileName = IO.Path.GetDirectoryName(varDatabasePath) & "\" & My.Application.Info.ProductName & " Database Migration Backup " & Format(Now, "yyyy-MM-dd") & ".db"

            End Select

            'Delete the backup if it already exists
            If System.IO.File.Exists(strBackupFileName) = True Then
                ' Removing any earlier file first means the backup connection below creates an
                ' empty file to copy into, rather than writing over an older database.
                FileSystem.Kill(strBackupFileName)
            End If

            'Copy the database through SQLite, so what is still in its write-ahead log comes along
            Using dbBackup As New SQLiteConnection("Data Source =" & strBackupFileName & ";")
                ' Opening a connection on a path that does not exist creates the file there.
                dbBackup.Open()
                ' Copies the "main" database into the target's "main". A page count of -1 copies
                ' all pages in one step, with no progress callback and a retry wait of 0.
                dbCon.BackupDatabase(dbBackup, "main", "main", -1, Nothing, 0)
            End Using

            ' The Using block has already closed the backup file by this point, so the message
            ' appears after the copy is complete on disk.
            If theBackupType = dbBackupType.backupManual Then MsgBox("Backup completed successfully.", vbInformation)

        Catch ex As Exception
            MsgBox("Error backing up database: " & ex.Message, vbExclamation, "dbBackup")
        End Try

    End Sub

    'Return the size of the DB
    Public Function DatabaseFileSize() As Integer
        ' Returns the file size in bytes, or -1 when the path is not set, the file is missing, or
        ' the size exceeds Integer's maximum of 2147483647 (so CInt overflows).
        Try
            Return CInt(FileSystem.FileLen(varDatabasePath))
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ' Replace ' with '' in sql. (for sql)
    Public Function sqlString(ByVal strString As String) As String

        ' Doubles each apostrophe so a value can sit inside a single-quoted SQL literal; for
        ' example, O'Neil becomes O''Neil. Methods that quote search values need their input
        ' passed through this first.
        Return Replace(strString, "'", "''")

    End Function

    'Convert bytes to useable sizes
    Public Function convertBytes(ByVal theBytes As String) As String

        Try
            ' The input is returned unchanged if no branch below replaces it. Any text CDbl cannot
            ' read makes the Catch return "Unknown".
            convertBytes = theBytes

            ' Thresholds are powers of 1024 and use a strict greater-than. For example, 1536 gives
            ' "1.5 kb", 5242880 gives "5 mb", and exactly 1024 gives "1024 bytes".
            If CDbl(theBytes) > 1073741824 Then
                'Display in GB
                convertBytes = Math.Round(CDbl(theBytes) / 1073741824, 2) & " gb"
            ElseIf CDbl(theBytes) > 1048576 Then
                'Display in MB
                convertBytes = Math.Round(CDbl(theBytes) / 1048576, 2) & " mb"
            ElseIf CDbl(theBytes) > 1024 Then
                'Display in KB
                convertBytes = Math.Round(CDbl(theBytes) / 1024, 2) & " kb"
            Else
                'Display in bytes
                convertBytes = theBytes & " bytes"
            End If

        Catch ex As Exception
            'An error occurred
            Return "Unknown"
        End Try

    End Function

    'Make sure a path has a trailing backslash
    Public Function properPath(ByVal thePath As String) As String
        ' Mid with a start of Len(thePath) reads the last character. For example, "C:\Data"
        ' becomes "C:\Data\" while "C:\Data\" is returned as is. An empty path gives a start of 0,
        ' which Mid rejects with an exception.
        If Mid(thePath, Len(thePath)) = "\" Then
            properPath = thePath
        Else
            properPath = thePath & "\"
        End If
    End Function

End Class
