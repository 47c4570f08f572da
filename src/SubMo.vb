''' <summary>
''' Keeps a 24×60 grid of minutes for one day and answers queries about it. MarkRanges turns the two
''' hour/minute ranges in Ranges into marked minutes in Tok. Kanou then narrows Tok to the
''' StTme–EdTme window in Hok, or Kanou2 copies Tok into Hok unchanged. NextTok, NextHok and LastTok
''' scan those grids for the nearest marked minute. So MarkRanges must run before the Tok queries,
''' and Kanou or Kanou2 must run before NextHok.
''' </summary>
Module SubMo

    Public Mode As Integer
    Public StTme(1) As String
    Public EdTme(1) As String
    Public TimeL As Integer
    Public TimeH As Integer
    Public Const Ver As String = "写真の撮影日時変更 Ver1.1.0"
    ''' <summary>
    ''' Read by MarkRanges as two groups of four strings (start hour, start minute, end hour, end
    ''' minute) at indexes 0–3 and 4–7.
    ''' </summary>
    Public Ranges(7) As String
    Public Tok(23, 59) As Boolean
    Public Hok(23, 59) As Boolean

    ''' <summary>
    ''' Rebuilds Tok as the union of the two ranges in Ranges, with both ends included. Returns False if
    ''' any step throws, e.g. for an hour above 23.
    ''' </summary>
    Public Function MarkRanges() As Boolean
        Try
            ' Clearing first keeps marks from an earlier call from adding to the new ranges.
            ReDim Tok(23, 59)
            Dim I As Integer = 0

            Dim DTA, DTB, DTC, DTD As Integer
            Do
                ' Hour and minute text are joined and read as one number, so "9","30" gives 930
                ' and "10","05" gives 1005, and 9:30 is taken as the start; equal values fall to
                ' Else, which still marks the same span.
                If Val(Ranges(I) & Ranges(I + 1)) < Val(Ranges(I + 2) & Ranges(I + 3)) Then
                    DTA = CInt(Val(Ranges(I)))
                    DTB = CInt(Val(Ranges(I + 1)))
                    DTC = CInt(Val(Ranges(I + 2)))
                    DTD = CInt(Val(Ranges(I + 3)))
                Else
                    DTA = CInt(Val(Ranges(I + 2)))
                    DTB = CInt(Val(Ranges(I + 3)))
                    DTC = CInt(Val(Ranges(I)))
                    DTD = CInt(Val(Ranges(I + 1)))
                End If
                If DTA = DTC Then
                    For J As Integer = DTB To DTD
                        Tok(DTA, J) = True
                    Next
                ElseIf DTC - DTA = 1 Then

                    For J As Integer = DTB To 59
                        Tok(DTA, J) = True
                    Next
                    For J As Integer = 0 To DTD
                        Tok(DTC, J) = True
                    Next
                Else

                    For J As Integer = DTB To 59
                        Tok(DTA, J) = True
                    Next
                    For J As Integer = 0 To DTD
                        Tok(DTC, J) = True
                    Next
                    For J As Integer = DTA + 1 To DTC - 1
                        For I2 As Integer = 0 To 59
                            Tok(J, I2) = True
                        Next
                    Next
                End If
                I += 4
            Loop While I <= 4
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Marks the StTme to EdTme window the same way as MarkRanges. It keeps only the minutes also set
    ''' in Tok and returns their count, so Tok must be filled first.
    ''' </summary>
    Public Function Kanou() As Integer
        ' Clears Hok so only this call's window is marked.
        ReDim Hok(23, 59)
        Dim DTA, DTB, DTC, DTD As Integer
        Kanou = 0
        If Val(StTme(0) & StTme(1)) < Val(EdTme(0) & EdTme(1)) Then
            DTA = CInt(Val(StTme(0)))
            DTB = CInt(Val(StTme(1)))
            DTC = CInt(Val(EdTme(0)))
            DTD = CInt(Val(EdTme(1)))
        Else
            DTC = CInt(Val(StTme(0)))
            DTD = CInt(Val(StTme(1)))
            DTA = CInt(Val(EdTme(0)))
            DTB = CInt(Val(EdTme(1)))
        End If
        If DTA = DTC Then
            For I As Integer = DTB To DTD
                Hok(DTA, I) = True
            Next
        ElseIf DTC - DTA = 1 Then

            For I As Integer = DTB To 59
                Hok(DTA, I) = True
            Next
            For I As Integer = 0 To DTD
                Hok(DTC, I) = True
            Next
        Else

            For I As Integer = DTB To 59
                Hok(DTA, I) = True
            Next
            For I As Integer = 0 To DTD
                Hok(DTC, I) = True
            Next
            For I As Integer = DTA + 1 To DTC - 1
                For I2 As Integer = 0 To 59
                    Hok(I, I2) = True
                Next
            Next
        End If
        For I As Integer = 0 To 23
            For I2 As Integer = 0 To 59
                ' Keeps a minute only if both the window and Tok mark it, e.g. a window of
                ' 8:00–8:59 and a range of 8:30–9:15 leave 30 minutes.
                Hok(I, I2) = Tok(I, I2) And Hok(I, I2)
                If Hok(I, I2) = True Then
                    Kanou += 1
                End If
            Next
        Next
    End Function
    ''' <summary>
    ''' Fills Hok from Tok with no window applied and returns how many minutes are marked, at most
    ''' 1440.
    ''' </summary>
    Public Function Kanou2() As Integer
        ReDim Hok(23, 59)
        Kanou2 = 0
        For I As Integer = 0 To 23
            For I2 As Integer = 0 To 59
                Hok(I, I2) = Tok(I, I2)
                If Hok(I, I2) = True Then
                    Kanou2 += 1
                End If
            Next
        Next
    End Function
    Public Sub ErrMsg(ByVal Msg As String)
        MsgBox(Msg, MsgBoxStyle.Exclamation, "エラー")
    End Sub
    ''' <summary>
    ''' Searches forward from the given minute, inclusive, then from minute 0 of each later hour,
    ''' and returns the first marked minute as an unpadded hour and a two-digit minute, e.g. "7:05".
    ''' It returns "-999" if nothing is marked through 23:59.
    ''' </summary>
    Public Function NextTok(ByVal Hour As String, ByVal Minute As String) As String
        For I As Integer = Val(Hour) To 23
            Dim DT, DTStart As Integer
            If I = Val(Hour) Then
                DTStart = CInt(Val(Minute))
            Else
                DTStart = 0
            End If
            For DT = DTStart To 59
                If Tok(I, DT) = True Then
                    Return I.ToString & ":" & Format(DT, "00")
                End If
            Next
        Next
        Return "-999"
    End Function
    ''' <summary>
    ''' Same search as NextTok but over Hok, so its result reflects whatever Kanou or Kanou2 last
    ''' built.
    ''' </summary>
    Public Function NextHok(ByVal Hour As String, ByVal Minute As String) As String
        For I As Integer = Val(Hour) To 23
            Dim DT, DTStart As Integer
            If I = Val(Hour) Then
                DTStart = CInt(Val(Minute))
            Else
                DTStart = 0
            End If
            For DT = DTStart To 59
                If Hok(I, DT) = True Then
                    Return I.ToString & ":" & Format(DT, "00")
                End If
            Next
        Next
        Return "-999"
    End Function
    ''' <summary>
    ''' Mirrors NextTok in reverse: it starts at the given minute, inclusive, steps back from 59 in
    ''' each earlier hour down to 0:00, and returns "-999" if nothing is marked.
    ''' </summary>
    Public Function LastTok(ByVal Hour As String, ByVal Minute As String) As String
        For I As Integer = Val(Hour) To 0 Step -1
            Dim DT, DTStart As Integer
            If I = Val(Hour) Then
                DTStart = CInt(Val(Minute))
            Else
                DTStart = 59
            End If
            For DT = DTStart To 0 Step -1
                If Tok(I, DT) = True Then
                    Return I.ToString & ":" & Format(DT, "00")
                End If
            Next
        Next
        Return "-999"
    End Function
End Module
