''' <summary>
''' Shows SubMo's mode, the two gap values and the eight range fields for editing, and writes them
''' back to SubMo on OK. Mode 0 and 1 select the first two radio buttons and any other value selects
''' the third, which is saved back as 2. Tx is filled in Setting_Load, so Button1_Click depends on
''' the form having loaded first.
''' </summary>
Public Class Setting

    Dim Tx() As TextBox

    Private Sub Setting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        ' T1 to T8 map in order onto SubMo.Ranges(0) to Ranges(7), in the same order that
        ' Button1_Click uses when it writes them back.
        Tx = New TextBox() {T1, T2, T3, T4, T5, T6, T7, T8}
        If SubMo.Mode = 0 Then
            RadioButton1.Checked = True
        ElseIf SubMo.Mode = 1 Then
            RadioButton2.Checked = True
        Else
            RadioButton3.Checked = True
        End If
        TextBox1.Text = SubMo.TimeL.ToString
        TextBox2.Text = SubMo.TimeH.ToString
        For i = 0 To 7
            Tx(i).Text = SubMo.Ranges(i)
        Next
    End Sub

    ''' <summary>
    ''' The ranges are tried with MarkRanges first; when it fails the earlier values are put back and
    ''' the dialog stays open. Cancel (Button2) closes without storing anything.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Old() As String
        Dim i As Integer
        ' The copy is a separate array, so assigning it back on failure undoes the texts just
        ' written into Ranges.
        Old = SubMo.Ranges.Clone
        For i = 0 To 7
            SubMo.Ranges(i) = Tx(i).Text
        Next
        If SubMo.MarkRanges() = False Then
            SubMo.Ranges = Old
            SubMo.ErrMsg("有効な撮影時間が不正です。")
            Exit Sub
        End If
        ' Mode and the gaps are stored only after the ranges pass, so a refused range leaves the
        ' previous mode in SubMo.
        If RadioButton1.Checked = True Then
            SubMo.Mode = 0
        ElseIf RadioButton2.Checked = True Then
            SubMo.Mode = 1
        Else
            SubMo.Mode = 2
        End If
        ' Val reads only the leading number, so text such as "abc" is stored as 0.
        SubMo.TimeL = CInt(Val(TextBox1.Text))
        SubMo.TimeH = CInt(Val(TextBox2.Text))
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
