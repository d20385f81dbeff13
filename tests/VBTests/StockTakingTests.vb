Imports System.Linq
Imports System.Reflection
Imports System.Windows.Forms
Imports ObrLibVB
Imports DTX5VDemoVB

''' <summary>
''' DTX5VDemoVB's stock taking (Barcode Scan) and scanner settings (Others, Setting) on the
''' stand-in scanner: the barcodes in front of it come from DEVICE_BARCODES.
''' </summary>
Public Class StockTakingTests
    Implements IDisposable

    Private Shared ReadOnly sStockFPath As String = sSTOCKFOLDERPATH & "\" & sSTOCKFILENAME
    Private Shared ReadOnly sBarcodes As String = Path.Combine(Path.GetTempPath(), "StockTakingTests-barcodes.txt")

    ''' <summary>
    ''' No barcode is waiting at the start, and vibration and buzzer are on, so each test sets only
    ''' what it needs.
    ''' </summary>
    Public Sub New()
        GeneralInit()
        InFront()
        g_bOBRVib = True
        g_bOBRBuzz = True
        g_frmMainMenu = New frmMainMenu()
        g_frmMainMenu.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The screens opened in each test are reached only through globals, and any that were
        ' never opened are Nothing.
        For Each f As Form In {g_frmOBRRead, g_frmOthers, g_frmSetting, g_frmMainMenu}
            If f IsNot Nothing Then f.Dispose()
        Next
        Environment.SetEnvironmentVariable("DEVICE_BARCODES", Nothing)
    End Sub

    ''' <summary>The barcodes in front of the scanner, one "code type bit,data" each.</summary>
    Private Shared Sub InFront(ByVal ParamArray barcodes() As String)
        ' Each barcode is followed by a line feed. With no barcodes, the file is empty and nothing
        ' is waiting to be read.
        File.WriteAllText(sBarcodes, String.Concat(barcodes.Select(Function(b) b & vbLf)))
        Environment.SetEnvironmentVariable("DEVICE_BARCODES", sBarcodes)
    End Sub

    ''' <summary>
    ''' Key calls the form's private key handler directly with a new KeyEventArgs, in place of a
    ''' real key press.
    ''' </summary>
    Private Shared Sub Key(ByVal form As Form, ByVal handler As String, ByVal sender As Control, ByVal k As Keys)
        form.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic) _
            .Invoke(form, {sender, New KeyEventArgs(k)})
    End Sub

    ''' <summary>Main menu, Barcode Scan: the stock taking screen.</summary>
    Private Shared Function StockTaking() As frmOBRRead
        ' DoEvents lets queued window messages run before the screen that the click opened is
        ' returned.
        g_frmMainMenu.btnMenu1.PerformClick()
        Application.DoEvents()
        Return g_frmOBRRead
    End Function

    Private Shared Sub Quantity(ByVal f As frmOBRRead, ByVal qty As String)
        f.txtQuantity.Text = qty
        ' Enter in the quantity field is what appends a record to the stock data.
        Key(f, "txtQuantity_KeyUp", f.txtQuantity, Keys.Enter)
    End Sub

    Private Shared Function ScannerOpen() As Boolean
        Dim size As Integer, num As Byte
        ' A status call returning 0 is taken to mean the scanner is open. After Back, the same
        ' call must not return 0.
        Return Api.OBRGetStat(size, num) = 0
    End Function

    Private Shared Function Records() As String()
        Dim lines() As String = File.ReadAllLines(sStockFPath)
        ' Every line must begin with a date stamp and a comma. The stamp is stripped, leaving code
        ' type, data and quantity.
        Assert.All(lines, Sub(l) Assert.Matches("^\d{4}/\d+/\d+ \d+:\d+,", l))
        Return lines.Select(Function(l) l.Substring(l.IndexOf(","c) + 1)).ToArray()
    End Function

    <Fact>
    Public Sub ByHand_BarcodeEnterIsManual_QuantityEnterAppends_EmptyWritesNothing_BackClosesScanner()
        Dim f As frmOBRRead = StockTaking()
        Assert.True(ScannerOpen())
        ' A barcode typed and confirmed with Enter gets the code type "Manual".
        For Each entry In {({"4901234567894", "12"}), ({"ABC-77", "3"})}
            f.txtBCDData.Text = entry(0)
            Key(f, "txtBCDData_KeyUp", f.txtBCDData, Keys.Enter)
            Assert.Equal("Manual", f.txtCodeType.Text)
            Quantity(f, entry(1))
        Next
        ' An empty barcode followed by quantity 5 adds nothing, so only the two records remain.
        f.txtBCDData.Text = ""
        Key(f, "txtBCDData_KeyUp", f.txtBCDData, Keys.Enter)
        Quantity(f, "5")
        Assert.Equal({"Manual,4901234567894,12", "Manual,ABC-77,3"}, Records())

        f.btnBack.PerformClick()
        Assert.True(g_frmMainMenu.Visible And f.IsDisposed)
        Assert.False(ScannerOpen())
    End Sub

    <Fact>
    Public Sub ByTrigger_EachTriggerReadsTheNextBarcodeAndItsType_NoneWaitingLeavesFieldsEmpty()
        ' The first field is the code type bit: 1 reads as Code39 and 2 as NW-7, matching the
        ' first two names in GetCodeType.
        InFront("1,CODE39-111", "2,A12345B")
        Dim f As frmOBRRead = StockTaking()
        Key(f, "txtBCDData_KeyUp", f.txtBCDData, Keys.F21)
        Assert.Equal({"CODE39-111", "Code39"}, {f.txtBCDData.Text, f.txtCodeType.Text})
        Quantity(f, "5")
        ' F24 reads the next waiting barcode in the same way that F21 did.
        Key(f, "txtBCDData_KeyUp", f.txtBCDData, Keys.F24)
        Assert.Equal({"A12345B", "NW-7"}, {f.txtBCDData.Text, f.txtCodeType.Text})
        Quantity(f, "7")
        Assert.Equal({"Code39,CODE39-111,5", "NW-7,A12345B,7"}, Records())

        ' With no barcode left to read, both fields are cleared.
        Key(f, "txtBCDData_KeyUp", f.txtBCDData, Keys.F21)
        Assert.Equal({"", ""}, {f.txtBCDData.Text, f.txtCodeType.Text})
    End Sub

    <Fact>
    Public Sub Settings_OffKeptOnLeaving_NextStockTakingOpensScannerWithThem_OnGivesOne()
        Dim vib As Integer, buzz As Byte
        ' Each pair holds the ON choice and the value the scanner must report: off is 0 and on is
        ' 1.
        For Each setting In {(False, 0), (True, 1)}
            g_frmMainMenu.btnMenu4.PerformClick()
            g_frmOthers.btnSetting.PerformClick()
            If setting.Item1 Then
                g_frmSetting.rbVibON.PerformClick()
                g_frmSetting.rbBuzzON.PerformClick()
            Else
                g_frmSetting.rbVibOFF.PerformClick()
                g_frmSetting.rbBuzzOFF.PerformClick()
            End If
            ' The settings screen is left and reopened, so the radio buttons show what was kept,
            ' not what was just clicked.
            g_frmSetting.btnBack.PerformClick()
            g_frmOthers.btnSetting.PerformClick()
            Assert.Equal({setting.Item1, Not setting.Item1, setting.Item1, Not setting.Item1},
                         {g_frmSetting.rbVibON.Checked, g_frmSetting.rbVibOFF.Checked,
                          g_frmSetting.rbBuzzON.Checked, g_frmSetting.rbBuzzOFF.Checked})
            g_frmSetting.btnBack.PerformClick()
            g_frmOthers.btnBack.PerformClick()

            Dim f As frmOBRRead = StockTaking()
            Assert.True(ScannerOpen())
            Api.OBRGetVibrator(vib)
            Api.OBRGetBuzzer(buzz)
            ' The next stock taking must open the scanner with the kept settings.
            Assert.Equal({setting.Item2, setting.Item2}, {vib, CInt(buzz)})
            f.btnBack.PerformClick()
        Next
    End Sub

    <Fact>
    Public Sub CodeTypeNames_OneBitEach_AnyOtherValueIsOthers()
        Dim names() As String = {"Code39", "NW-7", "WPC Add", "WPC", "UPC-E Add", "UPC-E", "IDF", "ITF",
                                 "CD93", "CD128", "MSI", "IATA", "RSS14", "RSSLTD", "RSSEXP"}
        Dim getCodeType As MethodInfo = GetType(frmOBRRead).GetMethod("GetCodeType", BindingFlags.Instance Or BindingFlags.NonPublic)
        Using f As New frmOBRRead()
            For i As Integer = 0 To names.Length - 1
                ' Entry i is the name for bit i alone. For example, i = 2 passes 4 and expects
                ' "WPC Add". The value is passed as a Double.
                Assert.Equal(names(i), getCodeType.Invoke(f, {CDbl(1 << i)}))
            Next
            ' 0 has no bit set, 3 has two bits, and 32768 is 1 << 15, one bit past the 15 names.
            ' All of them give "Others".
            For Each other As Double In {0, 3, 32768}
                Assert.Equal("Others", getCodeType.Invoke(f, {other}))
            Next
        End Using
    End Sub
End Class
