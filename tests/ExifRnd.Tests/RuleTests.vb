Imports ExifRnd

''' <summary>The rules that the jobs rest on: SubMo's ranges, the modes of 変更時間取得, the settings.</summary>
Public Class RuleTests

    ''' <summary>
    ''' These default ranges are 09:12 to 11:52 and 13:18 to 16:48. SubMo is shared, so each test
    ''' resets the ranges before relying on them.
    ''' </summary>
    Sub Defaults()
        SubMo.Ranges = {"09", "12", "11", "52", "13", "18", "16", "48"}
        Assert.True(SubMo.MarkRanges())
    End Sub

    <Fact>
    Public Sub MarkRangesMarksBothRangesWithTheirEnds()
        Defaults()
        ' Both ends of a range are valid: 9:12 and 11:52 are inside, while 9:11, 11:53 and the gap
        ' minute 12:30 are outside.
        For Each M In {"9:12", "11:52", "13:18", "16:48", "10:00"}
            Assert.True(SubMo.Tok(Val(M.Split(":")(0)), Val(M.Split(":")(1))), M)
        Next
        For Each M In {"9:11", "11:53", "12:30", "13:17", "16:49"}
            Assert.False(SubMo.Tok(Val(M.Split(":")(0)), Val(M.Split(":")(1))), M)
        Next
        ' Reversed ends are swapped, so the range runs from 02:00 to 22:00.
        SubMo.Ranges(0) = "22" : SubMo.Ranges(1) = "00" : SubMo.Ranges(2) = "02" : SubMo.Ranges(3) = "00"
        Assert.True(SubMo.MarkRanges())
        ' After the swap the first range spans 02:00 to 22:00, so 23:00 and 1:59 are invalid. An
        ' hour of 25 makes MarkRanges refuse the ranges.
        Assert.True(SubMo.Tok(12, 0) And SubMo.Tok(2, 0) And SubMo.Tok(22, 0))
        Assert.False(SubMo.Tok(23, 0) Or SubMo.Tok(1, 59))
        SubMo.Ranges(2) = "25"
        Assert.False(SubMo.MarkRanges())
    End Sub

    ''' <summary>
    ''' Kanou counts valid minutes inclusively. 09:30 to 11:00 gives 91, and the same is returned
    ''' when start and end are reversed. 11:00 to 14:00 gives 53 minutes (11:00 to 11:52) plus 43
    ''' minutes (13:18 to 14:00), which is 96. 09:30 to 09:40 gives 11.
    ''' </summary>
    <Theory>
    <InlineData("09", "30", "11", "00", 91)>
    <InlineData("11", "00", "09", "30", 91)>
    <InlineData("11", "00", "14", "00", 96)>
    <InlineData("09", "30", "09", "40", 11)>
    Public Sub KanouCountsValidMinutesOfTheWindow(ByVal H1 As String, ByVal M1 As String, ByVal H2 As String, ByVal M2 As String, ByVal N As Integer)
        Defaults()
        SubMo.StTme = {H1, M1}
        SubMo.EdTme = {H2, M2}
        Assert.Equal(N, SubMo.Kanou())
    End Sub

    ''' <summary>
    ''' NextTok returns the given minute if it is valid, otherwise the next valid one: 08:00 gives
    ''' 9:12 and 11:53 gives 13:18. After the last range it returns "-999". The hour is written
    ''' without a leading zero.
    ''' </summary>
    <Theory>
    <InlineData("08", "00", "9:12")>
    <InlineData("09", "30", "9:30")>
    <InlineData("11", "53", "13:18")>
    <InlineData("17", "00", "-999")>
    Public Sub NextTokFindsTheNextValidMinute(ByVal H As String, ByVal M As String, ByVal Want As String)
        Defaults()
        Assert.Equal(Want, SubMo.NextTok(H, M))
    End Sub

    ''' <summary>
    ''' In mode 0 the rows are spread from the start time to the end time. With one row only the
    ''' start time is used. With more rows, each target is later than the one before, and the last
    ''' ends between 10:58 and 11:01.
    ''' </summary>
    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    <InlineData(4)>
    Public Sub EndFirstModeSpreadsRowsFromStartToEnd(ByVal N As Integer)
        Dim F = Open()
        Drop(F, Pngs(Enumerable.Range(0, N).Select(Function(I) I & ".png").ToArray))
        SubMo.Mode = 0
        F.C1.Text = "09" : F.C2.Text = "30" : F.C3.Text = "11" : F.C4.Text = "00"
        F.Button4.PerformClick()
        Assert.Equal("2021/03/04 9:30", Target(F, 0).ToString("yyyy/MM/dd H:mm"))
        For I = 1 To N - 1
            Assert.True(Target(F, I) > Target(F, I - 1))
        Next
        Assert.InRange(Target(F, N - 1), If(N = 1, #3/4/2021 9:30:00 AM#, #3/4/2021 10:58:00 AM#), #3/4/2021 11:01:00 AM#)
        F.Dispose()
    End Sub

    ''' <summary>
    ''' Mode 2 takes the date from the calendar and keeps each photo's own Exif time of day,
    ''' including the seconds.
    ''' </summary>
    <Fact>
    Public Sub DateOnlyModeKeepsEachPhotosTimeOfDay()
        Dim D = NewDir()
        Dim F = Open()
        Drop(F, Jpeg(Path.Combine(D, "a.jpg"), "2020:01:02 03:04:05"), Jpeg(Path.Combine(D, "b.jpg"), "2019:05:06 17:08:09"), Jpeg(Path.Combine(D, "c.jpg"), "2018:12:31 23:59:58"))
        SubMo.Mode = 2
        F.Button4.PerformClick()
        Assert.Equal(#3/4/2021 3:04:05 AM#, Target(F, 0))
        Assert.Equal(#3/4/2021 5:08:09 PM#, Target(F, 1))
        Assert.Equal(#3/4/2021 11:59:58 PM#, Target(F, 2))
        F.Dispose()
    End Sub

    ''' <summary>
    ''' 17:00 comes after every range, so there is no next valid minute. The start is refused and
    ''' the target column keeps its placeholder.
    ''' </summary>
    <Fact>
    Public Sub StartOutsideTheRangesIsRefused()
        Dim F = Open()
        Drop(F, Pngs("a.png")(0))
        F.C1.Text = "17"
        F.C2.Text = "00"
        Dim Msg As String = ""
        Answer(Sub(Fm)
                   Msg = Said(Fm)
                   Fm.Close()
               End Sub)
        F.Button4.PerformClick()
        Assert.Equal("最初の時間が有効な時間内にありません。", Msg)
        Assert.Equal("----------", Col(F, 0, 2))
        F.Dispose()
    End Sub

    ''' <summary>
    ''' The dialog opens with the defaults: mode 1, gaps 32 and 287, and range fields 09, 12 and 48.
    ''' The test then sets mode 0 and gaps of 100 and 40, which are stored as entered. It also
    ''' changes the first range to 10:00–10:30.
    ''' </summary>
    <Fact>
    Public Sub SettingsChangeModeGapsAndRanges()
        Dim F = Open()
        Drop(F, Pngs("a.png", "b.png"))
        Dim Shown As String = ""
        Answer(Sub(Fm)
                   Dim S = CType(Fm, Setting)
                   Shown = S.RadioButton2.Checked & " " & S.TextBox1.Text & " " & S.TextBox2.Text & " " & S.T1.Text & S.T2.Text & S.T8.Text
                   S.RadioButton1.Checked = True
                   S.TextBox1.Text = "100"
                   S.TextBox2.Text = "40"
                   S.T1.Text = "10" : S.T2.Text = "00" : S.T3.Text = "10" : S.T4.Text = "30"
                   S.Button1.PerformClick()
               End Sub)
        F.Button5.PerformClick()
        Assert.Equal("True 32 287 091248", Shown)
        Assert.Equal(0, SubMo.Mode)
        Assert.Equal(100, SubMo.TimeL)
        Assert.Equal(40, SubMo.TimeH)
        Assert.Equal("10 00 10 30 13 18 16 48", String.Join(" ", SubMo.Ranges))
        Assert.Equal("撮影終了時間優先です。", F.Label7.Text)
        ' A 09:00 start lies before the new first range and moves to 10:00. The second row ends
        ' close to the 10:30 end time.
        F.C1.Text = "09" : F.C2.Text = "00" : F.C3.Text = "10" : F.C4.Text = "30"
        F.Button4.PerformClick()
        Assert.Equal("10:00", Target(F, 0).ToString("HH:mm"))
        Assert.InRange(Target(F, 1), #3/4/2021 10:28:00 AM#, #3/4/2021 10:31:00 AM#)
        F.Dispose()
    End Sub

    <Fact>
    Public Sub SettingsKeepTheirValuesWhenARangeIsRefused()
        Dim F = Open()
        Dim Msg As String = ""
        ' The nested Answer closes the error message box and then presses Cancel, so the dialog
        ' ends without storing anything.
        Answer(Sub(Fm)
                   Dim S = CType(Fm, Setting)
                   S.RadioButton1.Checked = True
                   S.T1.Text = "25"
                   Answer(Sub(M)
                              Msg = Said(M)
                              M.Close()
                              S.Button2.PerformClick()
                          End Sub)
                   S.Button1.PerformClick()
               End Sub)
        F.Button5.PerformClick()
        Assert.Equal("有効な撮影時間が不正です。", Msg)
        Assert.Equal("09 12 11 52 13 18 16 48", String.Join(" ", SubMo.Ranges))
        ' RadioButton1 was checked, but the mode stays 1, because the refused range stops the
        ' click before the mode is saved.
        Assert.Equal(1, SubMo.Mode)
        Assert.StartsWith("ずらす時間優先です。", F.Label7.Text)
        F.Dispose()
    End Sub
End Class
