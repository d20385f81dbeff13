Imports System.Linq
Imports BTLibVB
Imports DTX5VDemoVB

''' <summary>
''' DTX5VDemoVB's Bluetooth print (Upload/Print, BT Print) on the stand-in radio and serial port:
''' the port file gets what the printer would print; the message boxes are read from stderr.
''' </summary>
Public Class BTPrintTests
    ''' <summary>
    ''' Serial ports are files in this folder, and COM5 is the file that receives what is printed.
    ''' </summary>
    Private Shared ReadOnly PortDir As String = Path.Combine(Path.GetTempPath(), "BTPrintTests")
    Private Shared ReadOnly COM5 As String = Path.Combine(PortDir, "COM5")

    ''' <summary>Two records in StockData.txt, BT Print pressed, the confirmation answered, the port's
    ''' file in PortDir (or comDir); gives stderr.</summary>
    Private Shared Function Print(ByVal answer As String, Optional ByVal comDir As String = Nothing) As String
        ' COM5 is deleted first, so a file left by an earlier test cannot pass for output of this
        ' one.
        Directory.CreateDirectory(PortDir)
        File.Delete(COM5)
        Environment.SetEnvironmentVariable("DEVICE_COM_DIR", If(comDir, PortDir))
        Environment.SetEnvironmentVariable("DEVICE_MSGBOX_ANSWERS", answer)
        ' GeneralInit empties the stock data, so the two records are written after it.
        GeneralInit()
        ' Each record is date, code type, data and quantity.
        File.WriteAllText(sSTOCKFOLDERPATH & "\" & sSTOCKFILENAME, _
                          "2026/12/16 1:50,EAN13,4901234567894,12" & vbCrLf & "2026/12/16 1:51,None,ABC-77,3" & vbCrLf)
        Dim form As New frmUpLdPrint()
        form.Show()
        Try
            ' The click runs inside Stderr, so the message boxes and the radio's log lines are
            ' captured. Finally closes the form and clears both variables even if the click
            ' throws.
            Return BTLibVBTests.Stderr(Sub() form.btnBTPrint.PerformClick())
        Finally
            form.Close()
            Environment.SetEnvironmentVariable("DEVICE_MSGBOX_ANSWERS", Nothing)
            Environment.SetEnvironmentVariable("DEVICE_COM_DIR", Nothing)
        End Try
    End Function

    Private Shared Function RadioClosed() As Boolean
        ' RadioClosed treats -1 from Inquiry as the library no longer being initialized. It is
        ' called after each print to check that the radio was closed.
        Return Api.BTLib_Inquiry(0, 0) = -1
    End Function

    <Fact>
    Public Sub BTPrint_Yes_PrintsHeaderRecordsAndFeedToTheFirstDevice()
        BTLibVBTests.InRange("Printer 3500T,00:11:22:33:44:55", "Office PC,66:77:88:99:AA:BB")
        Dim world As String = Print("102")
        ' In a VB string, \n is a backslash and an "n", so the message text is logged with that
        ' literal pair where the lines break.
        Assert.Contains("Dev Found: 2\nPrint to: \nPrinter 3500T"" (type 4) -> 102", world)
        Assert.Contains("BTLib: select Printer 3500T (00:11:22:33:44:55) on COM5", world)
        Dim lines() As String = File.ReadAllText(COM5).Split(New String() {vbCrLf}, StringSplitOptions.None)
        ' The expected 20 lines are 10 header lines, 2 records and 8 empty lines. The last empty
        ' line is what follows the final CRLF in the split.
        Assert.Equal(10 + 2 + 8, lines.Length)
        Assert.All(lines.Take(10), Sub(l) Assert.Equal(48, l.Length))
        Assert.Equal("  Printer Type: Bluetooth Printer               ", lines(6))
        ' Records drop the date and print type, data and quantity as left-aligned fixed-width
        ' columns.
        Assert.Equal("EAN13     4901234567894            12        ", lines(10))
        Assert.Equal("None      ABC-77                   3         ", lines(11))
        Assert.All(lines.Skip(12), Sub(l) Assert.Equal("", l))
        Assert.True(RadioClosed())
    End Sub

    <Fact>
    Public Sub BTPrint_NoOrNoDeviceInRange_PrintsNothing()
        BTLibVBTests.InRange("Printer 3500T,00:11:22:33:44:55")
        Assert.Contains("Dev Found: 1\nPrint to: \nPrinter 3500T"" (type 4) -> 103", Print("103"))
        ' Answering 103 leaves no port file, and the radio is still closed afterwards.
        Assert.False(File.Exists(COM5))
        Assert.True(RadioClosed())

        ' With no device in range, the inquiry fails before any question, so no answer is given.
        BTLibVBTests.InRange()
        Assert.Contains("""BT_Inquiry is\nfailed\nDevNum:0"" (type 1)", Print(""))
        Assert.False(File.Exists(COM5))
        Assert.True(RadioClosed())
    End Sub

    ''' <summary>A port whose writes fail: a full disk behind it.</summary>
    <Fact>
    Public Sub BTPrint_WriteFails_ToldAndRadioClosed()
        BTLibVBTests.InRange("Printer 3500T,00:11:22:33:44:55")
        Dim full As String = Path.Combine(PortDir, "full")
        Directory.CreateDirectory(full)
        ' COM5 is linked to /dev/full, so every write to the port fails, and the print must report
        ' it.
        System.Diagnostics.Process.Start("ln", "-sf /dev/full " & Path.Combine(full, "COM5")).WaitForExit()
        Assert.Contains("""BT_WriteFile is\nfailed"" (type 1)", Print("102", full))
        Assert.True(RadioClosed())
    End Sub
End Class
