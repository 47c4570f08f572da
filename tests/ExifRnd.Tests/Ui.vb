' Forms and the SubMo module are shared by the tests, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives Form1 as a user would: opens it, drops files on the list, and answers the dialog or
''' message box that the program opens next.
''' </summary>
Module Ui

    Function Open() As ExifRnd.Form1
        Dim F As New ExifRnd.Form1
        F.Show()
        F.MonthCalendar1.SetDate(#3/4/2021#)
        Return F
    End Function

    ''' <summary>
    ''' Hands the newest window other than Form1 to Act once it is open. Act runs after the timer's
    ''' tick has returned, so it may open or close further modal windows.
    ''' </summary>
    Sub Answer(ByVal Act As Action(Of Form))
        Dim T As New Timer With {.Interval = 100}
        AddHandler T.Tick, Sub()
                               Dim Fm As Form = Application.OpenForms(Application.OpenForms.Count - 1)
                               If TypeOf Fm Is ExifRnd.Form1 Then Exit Sub
                               T.Stop()
                               Fm.BeginInvoke(Act, Fm)
                           End Sub
        T.Start()
    End Sub

    Sub Accept(ByVal Fm As Form)
        CType(Fm.AcceptButton, Button).PerformClick()
    End Sub

    ''' <summary>The text of a message box, as Mono's message box form keeps it.</summary>
    Function Said(ByVal Fm As Form) As String
        Return CStr(Fm.GetType.GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Fm))
    End Function

    ''' <summary>Drops the paths on the list, then waits for Timer1 to bring the buttons back.</summary>
    Sub Drop(ByVal F As ExifRnd.Form1, ByVal ParamArray Paths() As String)
        CType(F.ListView1, IDropTarget).OnDragDrop(New DragEventArgs(New DataObject(DataFormats.FileDrop, Paths), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
        Idle(F)
    End Sub

    Sub Idle(ByVal F As ExifRnd.Form1)
        Dim Limit As Date = Now.AddSeconds(5)
        Do While F.Button1.Text <> "撮影時間変更" AndAlso Now < Limit
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Function Col(ByVal F As ExifRnd.Form1, ByVal Row As Integer, ByVal C As Integer) As String
        Return F.ListView1.Items(Row).SubItems(C).Text
    End Function

    Function Order(ByVal F As ExifRnd.Form1) As String
        Return String.Join(" ", F.ListView1.Items.Cast(Of ListViewItem).Select(Function(I) I.Text))
    End Function

    Function Target(ByVal F As ExifRnd.Form1, ByVal Row As Integer) As Date
        Return Date.Parse(Col(F, Row, 2))
    End Function
End Module
