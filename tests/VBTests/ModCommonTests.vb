Imports DTX5VDemoVB

Public Class ModCommonTests
    <Fact>
    Public Sub GeneralInit_MakesFoldersAndEmptiesStockData()
        Dim sStockFPath As String = sSTOCKFOLDERPATH & "\" & sSTOCKFILENAME
        GeneralInit()
        Assert.True(Directory.Exists(sPROJFOLDERPATH))
        Assert.True(Directory.Exists(sSTOCKFOLDERPATH))
        File.WriteAllText(sStockFPath, "2026/1/2 3:4,Manual,123,1" & vbCrLf)
        ' The second call must empty a file that now has a record, not just create an empty one.
        GeneralInit()
        Assert.Equal("", File.ReadAllText(sStockFPath))
    End Sub

    <Fact>
    Public Sub GetDateTime_GivesYearMonthDayHourMinuteUnpadded()
        Dim fmt = Function(d As Date) d.Year & "/" & d.Month & "/" & d.Day & " " & d.Hour & ":" & d.Minute
        ' Times are taken before and after, so the assert still holds if the minute changes during
        ' the call.
        Dim before As String = fmt(Now())
        Dim sTime As String = GetDateTime()
        Dim after As String = fmt(Now())
        Assert.Contains(sTime, {before, after})
        ' There is no zero padding: month and day are 1 to 99 without a leading 0, and hour and
        ' minute are 0 or have no leading 0.
        Assert.Matches("^\d{4}/[1-9]\d?/[1-9]\d? (0|[1-9]\d?):(0|[1-9]\d?)$", sTime)
    End Sub
End Class
