' Collects decodable image files into ListView1 by drag-drop, file dialog or folder dialog, with
' one row per file showing its Exif date tags and file-system times. SetTargetTimes writes a
' target time into each row, and GoDate saves a JPEG copy of each row in a chosen folder with that
' time in the Exif date tags and file times. The long loops share the StopRequested flag, which
' Button1 sets and the loops poll after each Application.DoEvents. Each loop's Finally enables
' Timer1, whose tick returns the buttons to idle. Every method relies on the column order built in
' ListNew: 0 name, 1 path, 2 target, 3–5 Exif, 6–8 file times, 9 status.
Option Compare Text

Imports System.IO
Imports System.Drawing.Imaging
Imports System.Text
Imports System.Collections

Public Class Form1

    ''' <summary>
    ''' Gathers every image from the dropped files and, recursively, from dropped folders into Fls,
    ''' then hands the list to AddRows. j counts top-level dropped entries and i counts files inside
    ''' the current folder; both feed only the status text.
    ''' </summary>
    Private Sub ListView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragDrop
        Dim Fls As ArrayList
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim Files() As String
        Dim File2 As String

        ' The "中断" caption puts Button1 into stop mode, so a click during the gathering loop sets
        ' StopRequested instead of starting GoDate.
        Button1.Text = "中断"
        Button4.Enabled = False
        Button5.Enabled = False
        StopRequested = False
        ListView1.ContextMenuStrip = Nothing
        ListView1.Enabled = False
        ' Pumps messages so the disabled controls repaint before the long loop holds the UI
        ' thread.
        Application.DoEvents()
        j = 1
        Fls = New ArrayList
        Try
            ' k is the number of top-level dropped entries, used as the denominator in the "j / k"
            ' status text.
            k = UBound(e.Data.GetData(DataFormats.FileDrop)) + 1
            For Each File1 As String In e.Data.GetData(DataFormats.FileDrop)
                If File.Exists(File1) Then
                    ' IsBmp fully opens the file as a Bitmap, so every candidate is decoded once
                    ' here and again in AddRows.
                    If IsBmp(File1) Then Fls.Add(File1)
                    Application.DoEvents()
                    ' Exit Sub still runs Finally, which re-enables the controls and reports the
                    ' stop. AddRows is skipped, so nothing from this drop is added.
                    If StopRequested = True Then Exit Sub
                    ToolStripStatusLabel1.Text = j.ToString & " / " & k.ToString & " のファイルを取り込んでいます。"
                ElseIf Directory.Exists(File1) Then
                    ' AllDirectories includes every subfolder. If enumeration throws, the empty
                    ' Catch ends the drop, so AddRows is never reached and no row from this drop
                    ' is added.
                    Files = Directory.GetFiles(File1, "*.*", SearchOption.AllDirectories)
                    i = 1
                    For Each File2 In Files
                        If IsBmp(File2) Then Fls.Add(File2)
                        Application.DoEvents()
                        If StopRequested = True Then Exit Sub
                        ' The status reads "j - i / n": dropped entry j, file i of the n files
                        ' found in that folder.
                        ToolStripStatusLabel1.Text = j.ToString & " - " & i.ToString & " / " & Files.Length.ToString & " のファイルを取り込んでいます。"
                        i += 1
                    Next
                End If
                j += 1
            Next
            ' AddRows has its own Finally, which writes the final status and enables Timer1.
            AddRows(Fls)
        Catch ex As Exception

        Finally
            Button4.Enabled = True
            Button5.Enabled = True
            ListView1.ContextMenuStrip = ContextMenuStrip1
            ListView1.Enabled = True
            ' Button1's caption is not reset here; Timer1_Tick does it after this handler has
            ' returned.
            Timer1.Enabled = True
            ' On a stop this message overwrites whatever AddRows wrote in its Finally.
            If StopRequested = True Then
                ToolStripStatusLabel1.Text = "読込処理を中断しました。"
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Unless Effect is set to Copy, the drop is refused and DragDrop never fires, so only
    ''' file-drop data reaches it.
    ''' </summary>
    Private Sub ListView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' Appends one row per path in Fls. Columns 3–5 come from the ASCII Exif tags 0x132, 0x9003 and
    ''' 0x9004, columns 6–8 from the file's timestamps, column 2 is a placeholder until
    ''' SetTargetTimes fills it, and column 9 starts as "待機中". An empty list returns at once, but
    ''' Finally still runs.
    ''' </summary>
    Private Sub AddRows(ByVal Fls As ArrayList)
        Try
            If Fls.Count = 0 Then Exit Sub
            Dim i As Integer
            Dim S1 As String
            Dim Bmp As Bitmap
            Dim St As System.IO.FileInfo


            i = 1
            For Each File1 As String In Fls
                ' i is advanced before the stop check, so the status shows the position of the
                ' file about to be handled.
                ToolStripStatusLabel1.Text = i.ToString & " / " & Fls.Count.ToString & " 処理中"
                i += 1
                If StopRequested = True Then Exit Sub
                Application.DoEvents()
                ' A file deleted between gathering and this point is skipped without a row.
                If File.Exists(File1) = False Then Continue For

                ' Any exception from here on leaves the loop through the empty Catch, so no later
                ' file in the list gets a row.
                Bmp = New Bitmap(File1)
                ' The With target is the ListViewItem returned by Add, so every .SubItems index
                ' below refers to the row just created, and index 0 is its text.
                With ListView1.Items.Add(Path.GetFileName(File1))
                    With .SubItems
                        ' The nine Adds create sub-items 1 to 9: path, the "----------" target
                        ' placeholder, six empty slots for columns 3–8, and the status.
                        .Add(File1)
                        .Add("----------")
                        .Add("")
                        .Add("")
                        .Add("")
                        .Add("")
                        .Add("")
                        .Add("")
                        .Add("待機中")
                    End With
                    For Each P As System.Drawing.Imaging.PropertyItem In Bmp.PropertyItems
                        ' Type 2 is the Exif ASCII type. Date tags stored with any other type are
                        ' ignored.
                        If P.Type = 2 Then

                            S1 = System.Text.Encoding.ASCII.GetString(P.Value)
                            ' Exif ASCII values end in NUL. After the trim, the text has the shape
                            ' "YYYY:MM:DD hh:mm:ss", which ToJapaneseDate turns into "YYYY年 MM月
                            ' DD日 hh時 mm分 ss秒".
                            S1 = S1.Trim(Chr(0))
                            ' The tags are the standard Exif DateTime (0x132), DateTimeOriginal
                            ' (0x9003) and DateTimeDigitized (0x9004), in the same order as the
                            ' column headers 3–5.
                            Select Case P.Id
                                Case &H132
                                    .SubItems(3).Text = ToJapaneseDate(S1)
                                Case &H9003
                                    .SubItems(4).Text = ToJapaneseDate(S1)
                                Case &H9004
                                    .SubItems(5).Text = ToJapaneseDate(S1)
                            End Select
                        End If

                    Next
                    St = New System.IO.FileInfo(File1)
                    ' These times become text in the current culture. ToJapaneseDate reformats
                    ' them only when the text splits into exactly a date part and a time part;
                    ' otherwise it is shown unchanged.
                    .SubItems(6).Text = ToJapaneseDate(St.CreationTime.ToString)
                    .SubItems(7).Text = ToJapaneseDate(St.LastWriteTime.ToString)
                    .SubItems(8).Text = ToJapaneseDate(St.LastAccessTime.ToString)
                    ' Disposing releases the file that the Bitmap constructor holds open.
                    Bmp.Dispose()
                End With

            Next
        Catch ex As Exception

        Finally
            ' Runs after a normal finish, a stop or an exception, so columns are refitted and
            ' Timer1 resets the buttons in every case.
            FitColumns()
            If StopRequested = True Then
                ToolStripStatusLabel1.Text = "中断しました"
            Else
                ToolStripStatusLabel1.Text = "読込終了"
            End If
            Timer1.Enabled = True
        End Try
    End Sub
    ''' <summary>
    ''' Re-encodes Source as JPEG under a free name derived from SvFile. Any existing Exif ASCII
    ''' date tag 0x132, 0x9003 or 0x9004 is rewritten to Time, then all three file timestamps are
    ''' set to Time. It returns True with the saved path in Msg, or False with an error text in Msg.
    ''' Every return path assigns Msg, which GoDate relies on. The Source file itself is only read.
    ''' </summary>
    Private Function SaveCopy(ByVal Source As String, ByVal SvFile As String, ByVal Time As Date, ByRef Msg As String) As Boolean
        Dim Bmp As Bitmap = Nothing
        Try
            Dim TimeS As String
            Dim Fi As IO.FileInfo
            Dim i As Integer
            Dim k As Integer
            Dim Prop As PropertyItem
            Dim SavePath As String

            k = 1
            SavePath = SvFile

            If Not File.Exists(Source) Then
                Msg = "ファイルがありません"
                Return False
            End If
            ' FreeName may change SavePath to a free "(n)" name so an existing file is not overwritten.
            If FreeName(SavePath) = False Then
                Msg = "ファイル名称が不正です。"
                Return False
            End If

            ' Only tags already present in the source are changed; an image without them is saved
            ' with no Exif date.
            Bmp = New Bitmap(Source)

            ' Exif wants the fixed, zero-padded shape "YYYY:MM:DD HH:MM:SS", whatever the culture.
            TimeS = Time.ToString("yyyy:MM:dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)


            For i = 0 To Bmp.PropertyItems.Length - 1
                Prop = Bmp.PropertyItems(i)
                With Prop
                    If .Type = 2 Then
                        Select Case .Id
                            Case &H132, &H9003, &H9004
                            Case Else
                                Continue For
                        End Select
                        ' Exif ASCII needs a trailing NUL, so Len is 20 bytes: 19 characters of
                        ' the date text plus the terminator.
                        .Value = Encoding.ASCII.GetBytes(TimeS & Chr(0))
                        .Len = .Value.Length
                        Bmp.SetPropertyItem(Prop)
                    End If
                End With
            Next

            ' The output is JPEG data whatever the source format was.
            Bmp.Save(SavePath, ImageFormat.Jpeg)
            Bmp.Dispose()
            ' The timestamps are set after Save because writing the file stamps it with the
            ' current time.
            Fi = New System.IO.FileInfo(SavePath)
            With Fi
                .CreationTime = Time
                .LastWriteTime = Time
                .LastAccessTime = Time
            End With
            ' On success Msg carries the final path, which FreeName may have renumbered. GoDate uses it
            ' to point the row at the copy.
            Msg = SavePath
            Return True
        Catch ex As Exception
            ' Any failure, such as an undecodable image or a write error, gets this one generic
            ' message.
            Msg = "想定外のエラー"
            Return False
        Finally
            ' This Dispose covers the early returns and exceptions; on success it repeats the
            ' earlier Dispose, which Bitmap tolerates.
            If Bmp IsNot Nothing Then Bmp.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Follows the same gather-then-AddRows flow as the drag-drop handler, but from a multi-select
    ''' file dialog; unlike drag-drop it leaves Button4 and Button5 enabled. The "*.*" filter lets
    ''' any file through, and IsBmp does the real filtering.
    ''' </summary>
    Private Sub ファイル指定ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ファイル指定ToolStripMenuItem.Click
        Dim Fnm() As String
        Dim i As Integer
        Dim Fls As ArrayList
        Try
            Fls = New ArrayList
            With OpenFileDialog1
                .Title = "ファイルの追加"
                .Multiselect = True
                .Filter = "画像ファイル|*.*"
                ' A cancel exits before anything changes, but Finally still runs: it re-enables
                ' the already enabled list and starts Timer1, which resets Button1.
                If .ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
                Fnm = .FileNames
            End With
            Button1.Text = "中断"
            StopRequested = False
            ListView1.ContextMenuStrip = Nothing
            ListView1.Enabled = False
            Application.DoEvents()

            i = 1
            For Each File1 As String In Fnm
                If File.Exists(File1) = True AndAlso IsBmp(File1) = True Then Fls.Add(File1)
                Application.DoEvents()
                If StopRequested = True Then Exit Sub
                ToolStripStatusLabel1.Text = i.ToString & " / " & Fnm.Length.ToString & " のファイルを取り込んでいます。"
                i += 1
            Next
            AddRows(Fls)
        Catch ex As Exception

        Finally
            ListView1.ContextMenuStrip = ContextMenuStrip1
            ListView1.Enabled = True
            Timer1.Enabled = True
            If StopRequested = True Then
                ToolStripStatusLabel1.Text = "読込処理を中断しました。"
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Adds every image in the chosen folder and its subfolders. GetFiles runs before the controls
    ''' are disabled and the stop check begins, so enumerating a large tree cannot be interrupted.
    ''' </summary>
    Private Sub フォルダ指定ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles フォルダ指定ToolStripMenuItem.Click
        Try
            Dim i As Integer
            Dim Fls As ArrayList
            Dim Files() As String
            Dim TmpDir As String
            Dim File1 As String

            Fls = New ArrayList
            With FolderBrowserDialog2
                If .ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
                If Directory.Exists(.SelectedPath) = False Then Exit Sub
                TmpDir = .SelectedPath
            End With
            Files = Directory.GetFiles(TmpDir, "*.*", SearchOption.AllDirectories)
            i = 1
            Button1.Text = "中断"
            StopRequested = False
            ListView1.ContextMenuStrip = Nothing
            ListView1.Enabled = False
            Application.DoEvents()

            For Each File1 In Files
                If File.Exists(File1) = True AndAlso IsBmp(File1) = True Then Fls.Add(File1)
                Application.DoEvents()
                If StopRequested = True Then Exit Sub

                ToolStripStatusLabel1.Text = i.ToString & " / " & Files.Length.ToString & " のファイルを取り込んでいます。"
                i += 1
            Next
            AddRows(Fls)
        Catch ex As Exception

        Finally
            ListView1.ContextMenuStrip = ContextMenuStrip1
            ListView1.Enabled = True
            Timer1.Enabled = True
            If StopRequested = True Then
                ToolStripStatusLabel1.Text = "読込処理を中断しました。"
            End If
        End Try
    End Sub
    Dim GoTime() As Date
    ''' <summary>
    ''' Shared stop flag: each run clears it at start, Button1_Click sets it during a run, and the
    ''' loops poll it after DoEvents. The Finally blocks read it to choose the status text.
    ''' </summary>
    Dim StopRequested As Boolean
    ''' <summary>
    ''' Builds the empty list, fills the hour (00–23) and minute (00–59) combo boxes for the start
    ''' time (C1, C2) and end time (C3, C4), and defaults both to the current time.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Ds As Date
        Dim i As Integer
        Me.Text = SubMo.Ver
        Me.MinimumSize = New Size(600, 470)
        ListNew()
        Ds = Now
        With C1.Items
            For i = 0 To 23
                ' The "00" format pads to two digits, for example 7 becomes "07", so the default
                ' text set below matches an item in the list.
                .Add(Format(i, "00"))
            Next
        End With
        C1.Text = Format(Ds.Hour, "00")

        With C2.Items
            For i = 0 To 59
                .Add(Format(i, "00"))
            Next
        End With
        C2.Text = Format(Ds.Minute, "00")

        With C3.Items
            For i = 0 To 23
                .Add(Format(i, "00"))
            Next
        End With
        C3.Text = Format(Ds.Hour, "00")

        With C4.Items
            For i = 0 To 59
                .Add(Format(i, "00"))
            Next
        End With
        C4.Text = Format(Ds.Minute, "00")

        ' These values are set before any SetTargetTimes call. TimeL and TimeH are the gap bounds in
        ' seconds, and Mode 1 must match the Label7 text below and the Mode 1 branch in
        ' Button5_Click.
        SubMo.TimeL = 32
        SubMo.TimeH = 287
        SubMo.Mode = 1
        SubMo.Ranges(0) = "09"
        SubMo.Ranges(1) = "12"
        SubMo.Ranges(2) = "11"
        SubMo.Ranges(3) = "52"
        SubMo.Ranges(4) = "13"
        SubMo.Ranges(5) = "18"
        SubMo.Ranges(6) = "16"
        SubMo.Ranges(7) = "48"
        Label7.Text = "ずらす時間優先です。" & vbLf & "撮影終了時刻は" & vbLf & "自動で決まります。"
    End Sub

    ''' <summary>
    ''' Button1's caption doubles as state. "撮影時間変更" means idle, and any other caption means a run
    ''' is active, so a click sets StopRequested to request a stop.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' The idle branch disables Button4 and Button5 so that targets and settings cannot change
        ' while GoDate runs.
        If Button1.Text = "撮影時間変更" Then

            Button1.Text = "中断"
            Button4.Enabled = False
            Button5.Enabled = False
            StopRequested = False
            GoDate()
        Else
            ' Button1 stays disabled until Timer1_Tick runs, so the stop request cannot be sent
            ' twice.
            Button1.Text = "中断処置中"
            Button1.Enabled = False
            ' StopRequested is polled by the loops between their Application.DoEvents calls, which is what
            ' lets this click be handled mid-run.
            StopRequested = True
        End If

    End Sub

    ''' <summary>
    ''' Timer1 works as a one-shot. Each run's Finally enables it, and the first tick disables it
    ''' again and returns Button1 to the idle caption. Because the reset happens on a later tick, it
    ''' comes after the running handler has fully returned.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Button1.Text = "撮影時間変更"
        Button1.Enabled = True
        Button4.Enabled = True
        Button5.Enabled = True
    End Sub

    ''' <summary>
    ''' Moves the first selected row up one place by removing it and reinserting it at Nu - 1; for
    ''' example, the row at index 3 goes to index 2 and stays selected.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        With ListView1
            If .SelectedItems.Count = 0 Then Exit Sub
            If .Items.Count < 2 Then Exit Sub
            Dim Nu As Integer
            Dim Ls As ListViewItem
            Nu = .SelectedItems.Item(0).Index
            Ls = .SelectedItems.Item(0)
            ' The top row cannot move up.
            If Nu = 0 Then Exit Sub
            .SelectedItems(0).Remove()
            .Items.Insert(Nu - 1, Ls)
            ' Clearing first leaves the moved row as the only selection.
            .SelectedItems.Clear()
            .Items(Nu - 1).Selected = True
            .Items(Nu - 1).Focused = True
            .Focus()
        End With

    End Sub

    ''' <summary>
    ''' Moves the first selected row down one place, keeping it selected and focused.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        With ListView1
            If .SelectedItems.Count = 0 Then Exit Sub
            If .Items.Count < 2 Then Exit Sub
            Dim Nu As Integer
            Dim Ls As ListViewItem
            Nu = .SelectedItems.Item(0).Index
            Ls = .SelectedItems.Item(0)
            ' The bottom row cannot move down.
            If Nu = .Items.Count - 1 Then Exit Sub
            .SelectedItems(0).Remove()
            ' After Remove, Count is one smaller. For example, with 5 rows and index 3 selected,
            ' Count becomes 4 and Nu + 1 = 4, so the row is appended at index 4.
            If Nu + 1 = .Items.Count Then
                .Items.Add(Ls)
            Else
                .Items.Insert(Nu + 1, Ls)

            End If
            .SelectedItems.Clear()
            .Items(Nu + 1).Selected = True
            .Items(Nu + 1).Focused = True
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' ListNew drops both rows and columns and rebuilds the headers.
    ''' </summary>
    Private Sub リストのクリアToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles リストのクリアToolStripMenuItem.Click
        ListNew()

    End Sub

    ''' <summary>
    ''' Keeps fixed margins of 450 pixels in width and 100 in height. The 600-pixel minimum width
    ''' set in Form1_Load leaves the list at least 150 pixels wide.
    ''' </summary>
    Private Sub Form1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        ListView1.Width = Me.Width - 450
        ListView1.Height = Me.Height - 100
    End Sub

    ''' <summary>
    ''' Previews the file whose path is in column 1 of the first selected row.
    ''' </summary>
    Private Sub ListView1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.Click
        Dim FileX As String
        Dim fs As FileStream
        Dim Old As Image
        With ListView1
            If .SelectedItems.Count = 0 Then Exit Sub
            FileX = .SelectedItems(0).SubItems(1).Text
            If File.Exists(FileX) = False Then Exit Sub

            fs = New FileStream(FileX, FileMode.Open, FileAccess.Read)
            ' An image read from a stream needs that stream while it lives, so the preview is a copy.
            Old = PictureBox1.Image
            Using Img As Image = Image.FromStream(fs)
                PictureBox1.Image = New Bitmap(Img)
            End Using
            fs.Close()
            ' The old image is disposed only after the new one is assigned, so the PictureBox
            ' never holds a disposed image.
            If Old IsNot Nothing Then Old.Dispose()

        End With
    End Sub
    ''' <summary>
    ''' Clear removes items and columns alike. The column order added here fixes sub-item indexes
    ''' 0–9 used by every other method.
    ''' </summary>
    Private Sub ListNew()

        With ListView1
            .Clear()
            .View = View.Details
            .FullRowSelect = True
            .GridLines = True
            With .Columns
                .Add("ファイル名称")
                .Add("ファイルパス")
                .Add("変更後の日時（目標値）")
                .Add("ファイル変更日時(Exif)")
                .Add("原画像データの生成日時(Exif)")
                .Add("デジタルデータの生成日時(Exif)")
                .Add("ファイル作成日")
                .Add("ファイル更新日時")
                .Add("最終アクセス日")
                .Add("状態")
            End With
        End With

        FitColumns()
    End Sub

    ''' <summary>
    ''' A width of -2 makes a ListView column size itself to fit both its header and its contents.
    ''' </summary>
    Private Sub FitColumns()
        Dim i As Integer

        With ListView1
            For i = 0 To .Columns.Count - 1
                .Columns(i).Width = -2
            Next
            .Refresh()
        End With

    End Sub

    ''' <summary>
    ''' Asks for an output folder, then for each row parses the column 2 target and calls SaveCopy
    ''' with the source path and the same file name in that folder. On success the row is repointed
    ''' at the copy and columns 3–8 show the target. A failing row keeps its path and is marked red;
    ''' the loop then goes on to the next row.
    ''' </summary>
    Private Sub GoDate()
        Dim GTm As Date
        Dim i As Integer
        Dim j As Integer
        Dim Fo As String
        Dim GMsg As String
        Try
            With Me.FolderBrowserDialog1
                .Description = "写真のの保存場所を指定してください。"
                ' A cancel still reaches Finally, which starts Timer1 so the buttons return to
                ' idle.
                If .ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
                Fo = .SelectedPath
            End With

            GMsg = ""

            With ListView1
                For i = 0 To .Items.Count - 1
                    ToolStripStatusLabel1.Text = (i + 1).ToString & " / " & .Items.Count.ToString & " 処理中"
                    Application.DoEvents()
                    If StopRequested = True Then Exit Sub
                    With .Items(i)
                        ' Column 2 still holds "----------" until SetTargetTimes fills it, so
                        ' TryParse fails and the row is flagged instead of saved.
                        If DateTime.TryParse(.SubItems(2).Text, GTm) = False Then
                            .SubItems(9).Text = "日付が不正です。変更時間取得してください。"
                            .ForeColor = Drawing.Color.Red
                            Continue For
                        End If
                    End With

                    ' FreeName inside SaveCopy renumbers the name when it already exists, even
                    ' when the chosen folder is the source's own folder.
                    If SaveCopy(.Items(i).SubItems(1).Text, IO.Path.Combine(Fo, Path.GetFileName(ListView1.Items(i).SubItems(1).Text)), GTm, GMsg) = True Then
                        With .Items(i)
                            ' On success GMsg holds the final, possibly renumbered, path of the
                            ' copy.
                            .Text = IO.Path.GetFileName(GMsg)
                            .SubItems(1).Text = GMsg

                            ' Columns 3–8 are all set to the target, although in the copy only
                            ' Exif tags that already existed were changed.
                            For j = 3 To 8
                                .SubItems(j).Text = ToJapaneseDate(GTm)
                            Next
                            .SubItems(9).Text = "正常終了"
                            .ForeColor = Drawing.Color.Green
                        End With
                    Else
                        ' On failure GMsg holds SaveCopy's error text.
                        ListView1.Items(i).SubItems(9).Text = GMsg
                        .Items(i).ForeColor = Drawing.Color.Red
                    End If
                Next
            End With
        Catch ex As Exception

        Finally
            FitColumns()
            Timer1.Enabled = True
            If StopRequested = True Then
                ToolStripStatusLabel1.Text = "中断しました"
            Else
                ToolStripStatusLabel1.Text = "処理終了"
            End If
        End Try
    End Sub

    ''' <summary>
    ''' This reverses ToJapaneseDate: "Y年 M月 D日 h時 m分 s秒" becomes "Y/M/D h:m:s". The replacements include the
    ''' trailing spaces that ToJapaneseDate emits. If the result does not convert to a Date, the Catch falls
    ''' through and the default Date value is returned.
    ''' </summary>
    Private Function ParseJapaneseDate(ByVal TimeX As String) As Date
        Try
            Dim TmpDate As String
            TmpDate = TimeX
            TmpDate = Replace(TmpDate, "年 ", "/")
            TmpDate = Replace(TmpDate, "月 ", "/")
            TmpDate = Replace(TmpDate, "日 ", " ")
            TmpDate = Replace(TmpDate, "時 ", ":")
            TmpDate = Replace(TmpDate, "分 ", ":")
            ' The string result is converted to Date on this Return, inside the Try, so an
            ' unconvertible text lands in the Catch.
            Return Replace(TmpDate, "秒", "")
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Makes DaName, a full path, name a file that does not exist yet. While it does exist, the
    ''' name becomes "name(1).ext", "name(2).ext" and so on in the same folder. It returns False
    ''' once the counter reaches 9999 or any exception occurs.
    ''' </summary>
    Private Function FreeName(ByRef DaName As String) As Boolean
        Try
            Dim DaNa As String
            Dim FNam As String
            Dim Exte As String
            Dim FlTemp As String()
            Dim i As Integer

            DaNa = Path.GetDirectoryName(DaName)
            FNam = Path.GetFileNameWithoutExtension(DaName)
            Exte = Path.GetExtension(DaName)
            ' Everything from the last "(" onwards is dropped so numbering restarts from the bare
            ' name: "a(1).jpg" leads to "a(2).jpg" rather than "a(1)(1).jpg". This also strips a
            ' non-numeric part, so "b(x)" becomes "b".
            FlTemp = FNam.Split("(")
            i = 1
            If FlTemp.Length <> 1 Then
                ' ReDim Preserve removes the last segment, for example "a(b)(2)" becomes "a(b)".
                ReDim Preserve FlTemp(FlTemp.Length - 2)
                FNam = Join(FlTemp, "(")
            End If

            Do While File.Exists(DaName)
                DaName = Path.Combine(DaNa, FNam & "(" & i.ToString & ")" & Exte)
                i += 1
                If i = 9999 Then Return False
            Loop
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rewrites "date time" text into "Y年 M月 D日 h時 m分 s秒". It accepts both the Exif ":" date
    ''' separator and "/". Some callers pass a Date, which is converted to text in the current
    ''' culture before the split.
    ''' </summary>
    Private Function ToJapaneseDate(ByVal Datas As String) As String
        Dim D1 As String()
        Dim D2 As String()
        Dim Rt As String

        D1 = Datas.Split(" ")
        ' The text must contain exactly one space. A time with an AM/PM suffix or a date with
        ' another separator fails one of these checks and is returned unchanged.
        If D1.Length <> 2 Then Return Datas
        D1(0) = Replace(D1(0), ":", "/")
        D2 = D1(0).Split("/")
        If D2.Length <> 3 Then Return Datas
        Rt = D2(0) & "年 " & D2(1) & "月 " & D2(2) & "日 "
        D2 = D1(1).Split(":")
        If D2.Length <> 3 Then Return Datas
        Rt = Rt & D2(0) & "時 " & D2(1) & "分 " & D2(2) & "秒"
        Return Rt

    End Function

    ''' <summary>
    ''' Returns True for any file GDI+ can decode as a Bitmap, whatever its format or extension.
    ''' </summary>
    Private Function IsBmp(ByVal FileN As String) As Boolean
        Dim Bm As Bitmap
        Try
            If File.Exists(FileN) = False Then Return False
            Bm = New Bitmap(FileN)
            Bm.Dispose()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim Sm As Setting
        Sm = New Setting
        Sm.ShowDialog()
        ' Label7 is refreshed from SubMo.Mode after the dialog closes; its texts must stay in step
        ' with the modes handled in SetTargetTimes.
        If SubMo.Mode = 1 Then
            Label7.Text = "ずらす時間優先です。" & vbLf & "撮影終了時刻は" & vbLf & "自動で決まります。"
        ElseIf SubMo.Mode = 0 Then
            Label7.Text = "撮影終了時間優先です。"
        Else
            Label7.Text = "日付のみ変更します。" & vbLf & "時間は元のデータを使います。"
        End If
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' The Boolean result is ignored; problems are reported through the SubMo.ErrMsg calls
        ' inside.
        SetTargetTimes()
    End Sub

    ''' <summary>
    ''' Fills column 2 of every row with a target time on the date selected in MonthCalendar1. Row 0
    ''' gets the start time from C1:C2 after SubMo.NextTok, plus random seconds 10–49. Mode 0
    ''' spreads the other rows before the C3:C4 end. Mode 1 steps by random gaps and writes the
    ''' reached end time back into C3:C4. Any other Mode keeps each row's column 4 time of day on
    ''' the new date. The first failure returns False, and rows already written keep their new
    ''' values.
    ''' </summary>
    Private Function SetTargetTimes() As Boolean
        Try
            Dim h As DateTime
            Dim StTme() As String
            Dim EdTme() As String
            Dim i As Integer
            Dim j As Integer
            Dim TmpSp() As Single
            Dim d1 As String
            Dim d2 As String
            Dim d3 As String
            Dim Tlen As Double
            Dim dd As Double
            Dim dd2 As Double
            Dim TmpLI As Integer
            Dim TmpHI As Integer
            ' TickCount can be negative, so the seed is masked to a non-negative Integer.
            Dim Ra As New Random(Environment.TickCount And Integer.MaxValue)
            Dim TMP As String
            Dim TmpSt() As String
            Dim TSs As String
            With ListView1
                j = .Items.Count
                If j = 0 Then Return False
                If SubMo.MarkRanges() = False Then Return False
                TMP = SubMo.NextTok(C1.Text, C2.Text)
                ' The "-999" result is treated as a start outside the valid times; any other
                ' result is split at ":" into hour and minute.
                If TMP = "-999" Then
                    SubMo.ErrMsg("最初の時間が有効な時間内にありません。")
                    Return False
                End If
                StTme = TMP.Split(":")
                SubMo.StTme(0) = Format(Val(StTme(0)), "00")
                SubMo.StTme(1) = Format(Val(StTme(1)), "00")
                ' Random.Next excludes its upper bound, so the seconds are 10–49. The date part is
                ' the calendar date as text in the current culture.
                TMP = MonthCalendar1.SelectionRange.Start & " " & TMP & ":" & Ra.Next(10, 50).ToString

                If SubMo.Mode = 0 Then

                    d1 = SubMo.LastTok(C3.Text, C4.Text)

                    If d1 = "-999" Then
                        SubMo.ErrMsg("最後の時間が有効な時間内にありません。")
                        Return False
                    End If

                    EdTme = d1.Split(":")
                    SubMo.EdTme(0) = Format(Val(EdTme(0)), "00")
                    SubMo.EdTme(1) = Format(Val(EdTme(1)), "00")
                    d1 = MonthCalendar1.SelectionRange.Start & " " & d1 & ":" & Ra.Next(10, 50).ToString

                    ' TmpLI is the smaller of TimeL and TimeH, 32 with the load defaults.
                    TmpLI = IIf(SubMo.TimeL < SubMo.TimeH, SubMo.TimeL, SubMo.TimeH)
                    Tlen = SubMo.Kanou() * 60 - 60
                    ' dd2 is the span left after reserving TmpLI seconds per row. For example,
                    ' with Tlen 3540 and 10 rows, 3540 - 320 = 3220.
                    dd2 = Int(Tlen - TmpLI * j)
                    If dd2 < 60 Then
                        SubMo.ErrMsg("撮影終了時間が早すぎます。")
                        Return False
                    End If

                    dd = 0
                    ' Index 0 is not used: rows 1 to j-1 each get a random weight from 0 to 5, and
                    ' dd is their total.
                    ReDim TmpSp(j - 1)
                    For i = 1 To j - 1
                        TmpSp(i) = Ra.NextDouble * 5
                        dd += TmpSp(i)
                    Next
                    If DateTime.TryParse(TMP, h) = False Then
                        SubMo.ErrMsg("この日付は存在しません。")
                        Return False
                    End If
                    For i = 1 To j - 1
                        ' Each gap is the minimum TmpLI plus the row's share of dd2 in proportion
                        ' to its weight, rounded down. With weights 1 and 3, dd2 = 400 and TmpLI =
                        ' 32, the gaps are 132 and 332.
                        Tlen = Int(TmpSp(i) / dd * dd2 + TmpLI)
                        h = h.AddSeconds(Tlen)
                        ' h is rebuilt from NextHok's hour and minute plus the original seconds,
                        ' so the next gap is added to this adjusted time, not to the raw sum.
                        d2 = SubMo.NextHok(h.Hour.ToString, h.Minute.ToString)
                        d3 = h.Second.ToString

                        If d2 = "-999" Then
                            SubMo.ErrMsg("有効時間内に収まりません。" & vbLf & "撮影時間をずらしてください。")
                            Return False
                        End If
                        d2 = MonthCalendar1.SelectionRange.Start & " " & d2 & ":" & d3
                        If DateTime.TryParse(d2, h) = False Then
                            SubMo.ErrMsg("この日付は存在しません。")
                            Return False
                        End If
                        .Items(i).SubItems(2).Text = ToJapaneseDate(h.ToString)
                    Next
                    ' Row 0 is written last, with the start time itself.
                    .Items(0).SubItems(2).Text = ToJapaneseDate(TMP)

                ElseIf SubMo.Mode = 1 Then

                    TmpLI = IIf(SubMo.TimeL < SubMo.TimeH, SubMo.TimeL, SubMo.TimeH)
                    ' Ordering the bounds keeps Random.Next from throwing when TimeL > TimeH. With
                    ' the defaults the gaps are 32 to 286 seconds.
                    TmpHI = IIf(SubMo.TimeL > SubMo.TimeH, SubMo.TimeL, SubMo.TimeH)
                    SubMo.Kanou2()
                    ' This converts text to Date. An invalid date throws into the Catch, which
                    ' returns False without a message.
                    h = TMP
                    For i = 1 To j - 1
                        h = h.AddSeconds(Ra.Next(TmpLI, TmpHI))
                        d2 = SubMo.NextHok(h.Hour.ToString, h.Minute.ToString)
                        d3 = h.Second.ToString
                        If d2 = "-999" Then
                            SubMo.ErrMsg("撮影可能時間内に収まりませんでした。" & vbLf & "撮影開始を早くするか、スパンを調整してください。")
                            Return False
                        End If
                        d2 = MonthCalendar1.SelectionRange.Start & " " & d2 & ":" & d3
                        If DateTime.TryParse(d2, h) = False Then
                            SubMo.ErrMsg("この日付は存在しません。")
                            Return False
                        End If
                        .Items(i).SubItems(2).Text = ToJapaneseDate(h.ToString)
                    Next
                    ' Showing the reached end time in C3:C4 lets the end time follow from the
                    ' gaps, as the Mode 1 label says.
                    C3.Text = Format(h.Hour, "00")
                    C4.Text = Format(h.Minute, "00")
                    .Items(0).SubItems(2).Text = ToJapaneseDate(TMP)
                Else

                    For i = 0 To j - 1
                        With .Items(i)
                            ' ParseJapaneseDate returns a Date, and assigning it to TSs turns it back into text
                            ' in the current culture. The split below expects exactly a date part
                            ' and a time part, and only the time part is kept.
                            TSs = ParseJapaneseDate(.SubItems(4).Text)
                            TmpSt = TSs.Split(" ")
                            If TmpSt.Length <> 2 Then
                                SubMo.ErrMsg("Exif情報が壊れています。")
                                Return False
                            End If
                            ' Only the time of day from column 4 (Exif 0x9003) is kept; the
                            ' calendar date replaces the original date.
                            d1 = MonthCalendar1.SelectionRange.Start & " " & TmpSt(1)
                            If DateTime.TryParse(d1, h) = False Then
                                SubMo.ErrMsg("この日付は存在しません。")
                                Return False
                            End If
                            .SubItems(2).Text = ToJapaneseDate(h.ToString)
                        End With
                    Next
                End If

            End With

            Return True
        Catch ex As Exception
            Return False
        Finally
            FitColumns()
        End Try
    End Function

    ''' <summary>
    ''' Sets the chosen file-system timestamps of every listed file, in place, to one time: the
    ''' calendar date, C1:C2, and random seconds 10–49. The same h is used for every row, and the
    ''' flags pick creation, last-write and last-access. Rows whose file no longer exists are left
    ''' untouched.
    ''' </summary>
    Private Sub SetFileTimes(ByVal Cr As Boolean, ByVal Lw As Boolean, ByVal La As Boolean)
        Try
            Dim h As DateTime
            Dim Fi As System.IO.FileInfo
            Dim i As Integer
            Dim Ra As New Random(Environment.TickCount And Integer.MaxValue)
            Dim TMP As String
            With ListView1
                ' Unlike SetTargetTimes, C1 and C2 are used as entered, without passing through
                ' SubMo.NextTok.
                TMP = MonthCalendar1.SelectionRange.Start & " " & C1.Text & ":" & C2.Text & ":" & Ra.Next(10, 50).ToString
                If DateTime.TryParse(TMP, h) = False Then
                    SubMo.ErrMsg("この日付は存在しません。")
                    Exit Sub
                End If
                For i = 0 To .Items.Count - 1
                    With .Items(i)
                        If File.Exists(.SubItems(1).Text) = True Then
                            Fi = New System.IO.FileInfo(.SubItems(1).Text)
                            If Cr = True Then
                                Fi.CreationTime = h
                                .SubItems(6).Text = ToJapaneseDate(h)
                            End If
                            If Lw = True Then
                                Fi.LastWriteTime = h
                                .SubItems(7).Text = ToJapaneseDate(h)
                            End If
                            If La = True Then
                                Fi.LastAccessTime = h
                                .SubItems(8).Text = ToJapaneseDate(h)
                            End If
                            ' The status is set for every existing file, whichever flags were
                            ' passed.
                            .SubItems(9).Text = "タイムスタンプ変更"
                            .ForeColor = Drawing.Color.Blue
                        End If
                    End With
                Next
            End With
        Catch ex As Exception

        Finally
            FitColumns()
        End Try

    End Sub


    Private Sub 全てToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 全てToolStripMenuItem.Click
        SetFileTimes(True, True, True)
    End Sub

    ''' <summary>
    ''' The argument order is creation, last-write, last-access, so this item changes only the
    ''' last-write time.
    ''' </summary>
    Private Sub ファイル変更日時ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ファイル変更日時ToolStripMenuItem.Click
        SetFileTimes(False, True, False)
    End Sub

    Private Sub ファイル作成日時ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ファイル作成日時ToolStripMenuItem.Click
        SetFileTimes(True, False, False)
    End Sub

    Private Sub 最終アクセス日時ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 最終アクセス日時ToolStripMenuItem.Click
        SetFileTimes(False, False, True)
    End Sub

    ''' <summary>
    ''' Copies each row's Exif DateTime (column 3, tag 0x132) into all three file-system timestamps
    ''' of the listed file, in place. Rows whose column 3 does not parse are marked orange and
    ''' skipped.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Try
            Dim i As Integer
            Dim j As Integer
            Dim Fi As System.IO.FileInfo
            With ListView1
                For i = 0 To .Items.Count - 1
                    With .Items(i)
                        If File.Exists(.SubItems(1).Text) = False Then Continue For

                        Fi = New System.IO.FileInfo(.SubItems(1).Text)
                        Dim h As Date = ParseJapaneseDate(.SubItems(3).Text)

                        ' ParseJapaneseDate gives the default Date when the column does not convert.
                        If h <> Nothing Then
                            .SubItems(9).Text = "タイムスタンプ変更"
                            .ForeColor = Drawing.Color.Blue
                        Else
                            .SubItems(9).Text = "タイムスタンプ変更失敗"
                            .ForeColor = Drawing.Color.Orange
                            Continue For
                        End If
                        Fi.LastAccessTime = h
                        Fi.LastWriteTime = h
                        Fi.CreationTime = h
                        ' Columns 6–8 are the creation, last-write and last-access columns just
                        ' set.
                        For j = 6 To 8
                            .SubItems(j).Text = ToJapaneseDate(h)
                        Next
                    End With
                Next

            End With


        Catch ex As Exception

        Finally
            FitColumns()
        End Try

    End Sub
End Class
