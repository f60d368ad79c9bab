''' <summary>
''' Holds shared counters and the last two upload and download readings.
''' </summary>
Module modNICTraffic

    Public instance As String = ""
    Public pc As New PerformanceCounterCategory("Network Interface")
    ''' <summary>
    ''' Built with no instance name; GetNICTraffic sets InstanceName before reading.
    ''' </summary>
    Public bs As New PerformanceCounter("Network Interface", "Bytes Sent/sec", instance)
    Public br As New PerformanceCounter("Network Interface", "Bytes Received/sec", instance)
    Public bytesUL As Double = 0.0
    Public bytesDL As Double = 0.0
    Public bytesULPrev As Double = 0.0
    Public bytesDLPrev As Double = 0.0
    Public strFormat As String = "N2"

    Public Enum bytesConversion
        convertToMBytes = 0
        convertToMBits = 1
    End Enum

    Public Sub PopulateComboboxWithNICs(ByRef cboComboBox As ComboBox)
        ' add the list of NICs to the combobox
        Try
            cboComboBox.Items.Clear()
            Dim pc As New PerformanceCounterCategory("Network Interface")
            For Each instance As String In pc.GetInstanceNames()
                cboComboBox.Items.Add(instance)
            Next
        Catch ex As Exception
            MsgBox("Error retrieving NIC card list: " & ex.ToString, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' 1,048,576 bytes gives 1.00 MB; 125,000 bytes gives 1.00 Mbit. An unknown conversionType
    ''' falls through and returns 0.
    ''' </summary>
    Public Function ConvertBytesTo(theBytes As String, conversionType As bytesConversion) As Double ' convert bytes to a given size dependant on what has been passed
        Try
            Select Case conversionType
                Case bytesConversion.convertToMBytes
                    Return Math.Round(CDbl(theBytes) / (1024 * 1024), 2)             ' MBs (1024 KB = 1 MB)
                Case bytesConversion.convertToMBits
                    Return Math.Round(CDbl(theBytes) * 8 / (1000 * 1000), 2)         ' Mbps (1000 Kb = 1 Mb)
                Case Else
            End Select
        Catch ex As Exception
            Return CDbl(theBytes)
        End Try
    End Function

    ''' <summary>
    ''' Rate counters return 0 on their first NextValue, so the first reading is zero.
    ''' </summary>
    Public Sub GetNICTraffic()  ' gets the bytes down and up on a given in instance (say Local area connection / wireless)
        ' load the bytes up/down for a given adapter/instance. Will load in MBytes(KB / MB) or Mbits(Kb / Mb)
        Try
            br.InstanceName = My.Settings.NIC
            bs.InstanceName = My.Settings.NIC
            ' The previous readings shift even when NICScale is neither 0 nor 1 and no new values
            ' are read.
            bytesDLPrev = bytesDL
            bytesULPrev = bytesUL
            Select Case My.Settings.NICScale
                Case 0
                    bytesUL = ConvertBytesTo(CStr(bs.NextValue), bytesConversion.convertToMBits)
                    bytesDL = ConvertBytesTo(CStr(br.NextValue), bytesConversion.convertToMBits)
                Case 1
                    bytesUL = ConvertBytesTo(CStr(bs.NextValue), bytesConversion.convertToMBytes)
                    bytesDL = ConvertBytesTo(CStr(br.NextValue), bytesConversion.convertToMBytes)
            End Select
        Catch ex As Exception
            bytesUL = 0.0
            bytesDL = 0.0
            ' On any failure both readings become zero and the saved adapter is cleared.
            My.Settings.NIC = ""
        End Try
    End Sub

End Module
