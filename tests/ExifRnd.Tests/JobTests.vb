''' <summary>One test for each job of shared/JOBS.md, through Form1 as the program joins it.</summary>
Public Class JobTests

    ''' <summary>
    ''' The list shows the Exif text "2020:01:02 03:04:05" that Jpeg writes in this form.
    ''' </summary>
    Const Stamp As String = "2020年 01月 02日 03時 04分 05秒"

    <Fact>
    Public Sub StartOpensTheMainWindow()
        ' Taking the time both before and after Open lets the test pass when the minute changes
        ' while the form opens.
        Dim Before As String = Now.ToString("HHmm")
        Dim F = Open()
        Assert.Equal("写真の撮影日時変更 Ver1.1.0", F.Text)
        Assert.Equal(10, F.ListView1.Columns.Count)
        Assert.Contains(F.C1.Text & F.C2.Text, {Before, Now.ToString("HHmm")})
        ' On open, the end time fields hold the same hour and minute as the start fields.
        Assert.Equal(F.C1.Text & F.C2.Text, F.C3.Text & F.C4.Text)
        Assert.Equal("ずらす時間優先です。" & vbLf & "撮影終了時刻は" & vbLf & "自動で決まります。", F.Label7.Text)
        F.Dispose()
    End Sub

    <Fact>
    Public Sub DropAddsImagesFromFilesAndFoldersAndSkipsOthers()
        ' Dropping the folder, the PNG and the text file gives two rows: a.jpg, found in the
        ' subfolder, and b.png. The text file is skipped both when it is dropped directly and when
        ' it sits in the folder.
        Dim D = NewDir()
        Directory.CreateDirectory(Path.Combine(D, "sub"))
        Jpeg(Path.Combine(D, "sub", "a.jpg"), "2020:01:02 03:04:05")
        Dim Note = Path.Combine(D, "note.txt")
        File.WriteAllText(Note, "not an image")
        Dim P = Pngs("b.png")(0)
        Dim F = Open()
        Drop(F, D, P, Note)
        Assert.Equal(2, F.ListView1.Items.Count)
        Assert.Equal("a.jpg", F.ListView1.Items(0).Text)
        ' Columns 3 to 5 hold the three Exif times, which Jpeg writes with the same value.
        For C = 3 To 5
            Assert.Equal(Stamp, Col(F, 0, C))
        Next
        Assert.Equal("", Col(F, 1, 3))
        ' A PNG without Exif still shows its file times.
        Assert.Equal(File.GetLastWriteTime(P).ToString, Date.Parse(Col(F, 1, 7)).ToString)
        Assert.NotEqual("", Col(F, 1, 6) & Col(F, 1, 8))
        Assert.Equal("待機中", Col(F, 1, 9))
        F.Dispose()
    End Sub

    <Fact>
    Public Sub MenuAddsChosenFilesAndFolders()
        Dim D = NewDir()
        Jpeg(Path.Combine(D, "a.jpg"), "2020:01:02 03:04:05")
        Png(Path.Combine(D, "b.png"))
        File.WriteAllText(Path.Combine(D, "c.txt"), "not an image")
        Dim F = Open()
        F.OpenFileDialog1.InitialDirectory = D
        ' Two quoted names are selected at once, and only a.jpg is listed. The folder pass then
        ' adds two more rows, for three in total.
        F.OpenFileDialog1.FileName = """a.jpg"" ""c.txt"""
        Answer(AddressOf Accept)
        F.ファイル指定ToolStripMenuItem.PerformClick()
        Assert.Equal(1, F.ListView1.Items.Count)
        Assert.Equal(Stamp, Col(F, 0, 3))
        F.FolderBrowserDialog2.SelectedPath = D
        Answer(AddressOf Accept)
        F.フォルダ指定ToolStripMenuItem.PerformClick()
        Assert.Equal(3, F.ListView1.Items.Count)
        F.Dispose()
    End Sub

    <Fact>
    Public Sub ArrowsMoveTheSelectedRowAndClearEmptiesTheList()
        Dim F = Open()
        ' a.png is selected at index 0. Two Button3 clicks move it down twice: a b c, then b a c,
        ' then b c a. One Button2 click moves it back up one place, and the selection stays with
        ' the moved row.
        Drop(F, Pngs("a.png", "b.png", "c.png"))
        F.ListView1.Items(0).Selected = True
        F.Button3.PerformClick()
        F.Button3.PerformClick()
        Assert.Equal("b.png c.png a.png", Order(F))
        F.Button2.PerformClick()
        Assert.Equal("b.png a.png c.png", Order(F))
        Assert.Equal("a.png", F.ListView1.SelectedItems(0).Text)
        F.リストのクリアToolStripMenuItem.PerformClick()
        Assert.Equal(0, F.ListView1.Items.Count)
        Assert.Equal(10, F.ListView1.Columns.Count)
        F.Dispose()
    End Sub

    <Fact>
    Public Sub ClickingARowShowsItsImage()
        Dim F = Open()
        Drop(F, Pngs("a.png")(0))
        F.ListView1.Items(0).Selected = True
        ' OnClick is protected, so reflection raises the list's Click without a real mouse click.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(F.ListView1, {EventArgs.Empty})
        Assert.Equal(New Size(32, 32), F.PictureBox1.Image.Size)
        F.Dispose()
    End Sub

    <Fact>
    Public Sub TargetTimesChainGapsFromTheStart()
        Dim F = Open()
        Drop(F, Pngs("a.png", "b.png", "c.png"))
        F.C1.Text = "09"
        F.C2.Text = "30"
        F.Button4.PerformClick()
        ' The date comes from the calendar that Open sets to 2021-03-04, and the minute from
        ' C1:C2. Only the seconds of the first target vary, and they stay between 10 and 49.
        Assert.Equal(#3/4/2021 9:30:00 AM#, Target(F, 0).AddSeconds(-Target(F, 0).Second))
        Assert.InRange(Target(F, 0).Second, 10, 49)
        For I = 1 To 2
            ' Each gap between consecutive targets stays within 32 to 286 seconds. 32 and 287 are
            ' the default gap values that the settings test reads back.
            Assert.InRange((Target(F, I) - Target(F, I - 1)).TotalSeconds, 32, 286)
        Next
        ' In this mode the end fields are filled from the last row's target time.
        Assert.Equal(Target(F, 2).ToString("HHmm"), F.C3.Text & F.C4.Text)
        F.Dispose()
    End Sub

    <Fact>
    Public Sub WriteSavesRedatedCopiesUnderFreeNames()
        Dim Src = Jpeg(Path.Combine(NewDir(), "a.jpg"), "2020:01:02 03:04:05")
        Dim Out = NewDir()
        ' A file named a.jpg already exists in the output folder, so the copy must be saved as
        ' a(1).jpg and the existing file must stay unchanged.
        File.WriteAllText(Path.Combine(Out, "a.jpg"), "taken")
        Dim F = Open()
        Drop(F, Src)
        F.C1.Text = "09"
        F.C2.Text = "30"
        F.Button4.PerformClick()
        ' b.png is added after the times were computed, so it has no valid target. It is expected
        ' to fail with the red error status while a.jpg is written.
        Drop(F, Pngs("b.png")(0))
        Dim Want = Target(F, 0)
        F.FolderBrowserDialog1.SelectedPath = Out
        Answer(AddressOf Accept)
        F.Button1.PerformClick()
        Dim Copy = Path.Combine(Out, "a(1).jpg")
        Assert.Equal(Copy, Col(F, 0, 1))
        Assert.Equal("a(1).jpg", F.ListView1.Items(0).Text)
        Assert.Equal("正常終了", Col(F, 0, 9))
        Assert.Equal(Color.Green, F.ListView1.Items(0).ForeColor)
        ' The copy's write time equals the target shown before the write.
        Assert.Equal(Want, File.GetLastWriteTime(Copy))
        Using B As New Bitmap(Copy)
            Assert.Equal(Imaging.ImageFormat.Jpeg.Guid, B.RawFormat.Guid)
        End Using
        Assert.Equal("taken", File.ReadAllText(Path.Combine(Out, "a.jpg")))
        Assert.Equal("日付が不正です。変更時間取得してください。", Col(F, 1, 9))
        Assert.Equal(Color.Red, F.ListView1.Items(1).ForeColor)
        Assert.Equal("処理終了", F.ToolStripStatusLabel1.Text)
        F.Dispose()
    End Sub

    <Fact>
    Public Sub StopEndsAWriteAndBringsTheButtonsBack()
        Dim F = Open()
        Drop(F, Pngs("a.png")(0))
        F.C1.Text = "09"
        F.C2.Text = "30"
        F.Button4.PerformClick()
        Dim Out = NewDir()
        F.FolderBrowserDialog1.SelectedPath = Out
        ' The 中断 click waits in the queue until the write loop lets it through.
        Answer(Sub(Fm)
                   Accept(Fm)
                   F.BeginInvoke(New MethodInvoker(AddressOf F.Button1.PerformClick))
               End Sub)
        F.Button1.PerformClick()
        Assert.Empty(Directory.GetFiles(Out))
        Assert.Equal("中断しました", F.ToolStripStatusLabel1.Text)
        ' The buttons are still disabled right after the stop. Idle then waits for Button1 to
        ' return to its normal text.
        Assert.False(F.Button1.Enabled)
        Idle(F)
        Assert.True(F.Button1.Enabled)
        Assert.Equal("撮影時間変更", F.Button1.Text)
        F.Dispose()
    End Sub

    <Fact>
    Public Sub TimestampMenuSetsFileTimes()
        Dim A = Jpeg(Path.Combine(NewDir(), "a.jpg"), "2020:01:02 03:04:05")
        Dim P = Pngs("b.png")(0)
        Dim PngTime = File.GetLastWriteTime(P)
        Dim F = Open()
        Drop(F, A, P)
        ' ToolStripMenuItem2 sets the write and access times from the Exif DateTime, here
        ' 2020-01-02 03:04:05.
        F.ToolStripMenuItem2.PerformClick()
        Assert.Equal(#1/2/2020 3:04:05 AM#, File.GetLastWriteTime(A))
        Assert.Equal(#1/2/2020 3:04:05 AM#, File.GetLastAccessTime(A))
        Assert.Equal("タイムスタンプ変更", Col(F, 0, 9))
        ' A row without an Exif DateTime fails and keeps its file times.
        Assert.Equal("タイムスタンプ変更失敗", Col(F, 1, 9))
        Assert.Equal(PngTime, File.GetLastWriteTime(P))
        F.C1.Text = "10"
        F.C2.Text = "20"
        ' This menu item sets only the write time, using the calendar date with C1:C2 plus some
        ' seconds. The access time keeps its earlier value until 全て sets it as well.
        F.ファイル変更日時ToolStripMenuItem.PerformClick()
        Dim W = File.GetLastWriteTime(A)
        Assert.Equal(#3/4/2021 10:20:00 AM#, W.AddSeconds(-W.Second))
        Assert.Equal(W, Date.Parse(Col(F, 0, 7)))
        Assert.Equal(#1/2/2020 3:04:05 AM#, File.GetLastAccessTime(A))
        F.全てToolStripMenuItem.PerformClick()
        Assert.Equal(#3/4/2021 10:20:00 AM#, File.GetLastAccessTime(A).AddSeconds(-File.GetLastAccessTime(A).Second))
        F.Dispose()
    End Sub
End Class
