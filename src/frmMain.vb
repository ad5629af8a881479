''' <summary>
''' Computes the determinant of a square matrix typed into a text box, one row per line with numbers
''' separated by spaces. The calculate button runs GatherData, which parses the text into the shared
''' field C, and then NewDetCal. NewDetCal uses ChangeC to reduce the matrix to upper-triangular
''' form and multiplies the diagonal. ChangeC alternates row elimination with DetSort, which
''' reorders rows by their count of leading zeros and negates the first row after an odd permutation
''' so the determinant does not change. Progress is shown in prbCal and the gbResult caption,
''' Application.DoEvents keeps the window responsive, and errors go to PushErr.
''' </summary>
Public Class frmMain

    ''' <summary>
    ''' Square matrix built by GatherData and read by NewDetCal's rounding test; it is Nothing after
    ''' a parse failure, and btnClear_Click zeroes its entries but keeps its size.
    ''' </summary>
    Public C(,) As Double

    Private Sub txtDeterminant_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDeterminant.KeyDown
        ' btnCal_Click sets ReadOnly during a run, so a key pressed then only produces this
        ' warning.
        If txtDeterminant.ReadOnly Then
            MsgBox("文本已锁定,不可编辑!'")
        End If
    End Sub

    Private Sub txtDeterminant_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDeterminant.KeyPress
        ' Digits, minus, point and every character from NullChar through space (backspace, Enter,
        ' space) pass through; anything else becomes NullChar and is not inserted.
        Select Case e.KeyChar
            Case "0"c To "9"c
            Case "-"c, "."c
            Case ControlChars.NullChar To " "c
            Case Else
                '消除字符
                e.KeyChar = ControlChars.NullChar
        End Select
    End Sub

    ''' <summary>
    ''' Every line is flattened into one list in reading order, so row breaks are ignored. Only the
    ''' total count must be a perfect square. On failure C is released.
    ''' </summary>
    Private Sub GatherData()
        Dim New_C() As Double

        ' The list starts with one element, so text containing no numbers still yields a single 0
        ' and therefore a 1x1 zero matrix.
        ReDim Preserve New_C(0)
        '例子: 2  1  3    -2  5
        Dim start_Index As Int32
        Dim end_Index As Int32
        Dim start_char As Int32
        Dim end_char As Int32
        Dim strTmp As String
        Dim valueCount As Int32
        valueCount = 0
        Try
            For start_Index = 0 To txtDeterminant.Lines.Length - 1
                end_char = 1
                start_char = end_char
                ' Padding puts a space at each end so every token sits between two spaces; for " 2
                ' 1 " spaces fall at 1, 3, 4 and 6, which yields "2" from positions 1–3 and "1"
                ' from 4–6.
                strTmp = " " & Trim(txtDeterminant.Lines(start_Index)) & " "
                For end_Index = 1 To strTmp.Length
                    If Mid(strTmp, end_Index, 1) = " " Then
                        end_char = end_Index
                        ' A gap of 0 or 1 means adjacent spaces with no token between them, so
                        ' repeated spaces are skipped.
                        If end_char - start_char = 0 Or (end_char - start_char = 1) Then
                        Else
                            ReDim Preserve New_C(valueCount)
                            New_C(valueCount) = Convert.ToDouble(Mid(strTmp, start_char + 1, end_char - start_char - 1))
                            valueCount = valueCount + 1
                        End If
                        start_char = end_char
                    End If
                Next
                ' Integer division gives a whole percentage of lines processed; the last line
                ' always gives 100.
                prbCal.Value = (start_Index + 1) * 100 \ txtDeterminant.Lines.Length
                gbResult.Text = String.Format("结果(数据采集中...{0})", Format(prbCal.Value / prbCal.Maximum, "Percent"))
                Application.DoEvents()
            Next
            ' Convert.ToInt32 rounds the root, so 10 values give 3, and 3*3=9 differs from 10,
            ' which raises the error.
            start_Index = Convert.ToInt32(Math.Sqrt(New_C.Length)) '判断是否可以化为方阵,之后赋值到C(,)
            If start_Index * start_Index <> New_C.Length Then
                Throw New Exception(String.Format("行:{0}元素总数:{1}行与列不相等,不是行列式!", start_Index, New_C.Length))
            Else
                end_Index = start_Index
                ReDim C(start_Index - 1, end_Index - 1)
                For start_Index = 0 To C.GetLength(0) - 1
                    For end_Index = 0 To C.GetLength(1) - 1
                        ' Values fill the matrix row by row, so value r*n+c becomes entry (r, c).
                        C(start_Index, end_Index) = New_C(start_Index * (C.GetLength(1)) + end_Index)
                    Next
                Next
            End If
        Catch ex As Exception
            PushErr(ex, "GatherData")
            C = Nothing
            btnCal.Enabled = False
        End Try
    End Sub

    ''' <summary>
    ''' Returns the product of the reduced matrix's diagonal and writes that matrix and the value to
    ''' txtResult.
    ''' </summary>
    Private Function NewDetCal(ByVal M(,) As Double) As Double
        Dim result As Double
        Dim triDet(,) As Double
        Dim str As String
        Dim i As Int32
        Dim j As Int32

        triDet = ChangeC(M)
        Try
            result = 1
            str = "原行列式化为上三角行列式得：" & ControlChars.CrLf & "-----------------" & ControlChars.CrLf
            For i = 0 To triDet.GetLength(0) - 1
                For j = 0 To triDet.GetLength(1) - 1
                    str = str & triDet(i, j) & " "
                Next j
                str = str & ControlChars.CrLf
                ' For an upper-triangular matrix the determinant equals the product of the
                ' diagonal entries.
                result = result * triDet(i, i)
            Next i
            str = str & "-----------------" & ControlChars.CrLf
            ' This tests the input C, not the reduced matrix. Integer entries give an integer
            ' determinant, so rounding removes floating noise.
            If IsDetInteger(C) Then result = Math.Round(result)
            str = str & "行列式的值为:" & result
            txtResult.Text = str
            txtResult.Select(txtResult.Text.Length, 1) '将光标定位到文本框底部  
            txtResult.ScrollToCaret()
            Return result
        Catch ex As Exception
            PushErr(ex, "NewDetCal")
        End Try
        ' Reached after an exception, returning whatever product had been built so far.
        Return result
    End Function

    ''' <summary>
    ''' Text forms are compared, so 2.5 gives "2.5" against "2".
    ''' </summary>
    Public Function IsDetInteger(ByVal testDet(,) As Double) As Boolean
        Dim i As Int32
        Dim j As Int32
        For i = 0 To testDet.GetLength(0) - 1
            For j = 0 To testDet.GetLength(1) - 1
                If testDet(i, j).ToString <> Math.Round(testDet(i, j)).ToString Then
                    Return False
                End If
            Next
        Next
        Return True
    End Function

    ''' <summary>
    ''' Upper-triangular test: row i must start with at least i zeros; an empty matrix passes.
    ''' </summary>
    Private Function IsTriDet(ByVal testDet(,) As Double) As Boolean
        Dim i As Int32
        For i = 0 To testDet.GetLength(0) - 1
            If getZeroCount(getRow(testDet, i)) < i Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Gaussian elimination that keeps the determinant: only multiples of a pivot row are
    ''' subtracted from other rows, and the DetSort reorders correct their own sign.
    ''' </summary>
    Private Function ChangeC(ByVal comeC(,) As Double) As Double(,)
        '1 2 0 1 5
        '0 2 0 1 0
        '2 1 1 0 1
        '3 4 0 5 1
        '1 0 3 0 1
        Dim newC(,) As Double
        Dim i As Int32
        Dim j As Int32
        Dim Cell As Double
        Dim Cell2 As Double
        Dim k As Int32
        newC = DetSort(comeC)
        If IsTriDet(newC) Then Return newC
        ' Pass i uses row i-1 as the pivot and clears column i-1 in each lower row that lacks
        ' enough leading zeros.
        For i = 1 To newC.GetLength(0) - 1
            Application.DoEvents()
            For j = i To newC.GetLength(0) - 1 '从i行向下，只要遇到不符合条件的行，就进行处理
                '条件(需要转化的行: 前i-1位应是0,末尾有0)
                '遇到要转化的行:a
                If getZeroCount(getRow(newC, j)) < j Then
                    Cell = newC(j, i - 1) 'a
                    Cell2 = newC(i - 1, i - 1) 'x
                    ' Nothing to clear when the entry is already zero; a zero pivot cannot be
                    ' divided by, so that row is left for a later pass.
                    If Cell = 0 Or Cell2 = 0 Then
                        Continue For
                    End If

                    'Cell2行 * Cell / Cell2 - Cell行
                    For k = i - 1 To newC.GetLength(1) - 1
                        ' The pivot column is set to exactly 0 rather than computed, so rounding
                        ' cannot leave a tiny nonzero that would break the leading-zero count.
                        If k = i - 1 Then
                            newC(j, k) = 0
                        Else
                            newC(j, k) = newC(j, k) - Cell * newC(i - 1, k) / Cell2
                            ' Residues below 1e-14 are treated as zero for the same leading-zero
                            ' logic.
                            If Math.Abs(newC(j, k)) < 0.00000000000001 Then
                                newC(j, k) = 0
                            End If
                        End If
                    Next k
                End If
            Next j
            ' Re-sorting moves rows that gained leading zeros downward, so the next pivot row has
            ' the fewest zeros among the remaining rows.
            newC = DetSort(newC)
            ' A 1x1 matrix never reaches this division, because IsTriDet returns it earlier.
            prbCal.Value = i * 100 \ (newC.GetLength(0) - 1)
            gbResult.Text = String.Format("结果(计算中...{0})", Format(prbCal.Value / prbCal.Maximum, "Percent"))
        Next i
        Return newC
    End Function

    ''' <summary>
    ''' Orders rows by ascending leading-zero count; the strict comparison keeps rows with equal
    ''' counts in their original order.
    ''' </summary>
    Private Function DetSort(ByRef toSortDet(,) As Double) As Double(,)
        Dim ZeroCount(toSortDet.GetLength(0) - 1) As Int32
        Dim sortIndex(toSortDet.GetLength(0) - 1) As Int32
        Dim i As Int32
        Dim j As Int32
        Dim temp As Int32
        For i = 0 To toSortDet.GetLength(0) - 1
            ZeroCount(i) = getZeroCount(getRow(toSortDet, i))
            sortIndex(i) = i
        Next
        ' One bubble pass per row guarantees the array is fully sorted.
        For Each temp In ZeroCount
            For j = 0 To ZeroCount.Length - 2
                If ZeroCount(j) > ZeroCount(j + 1) Then
                    ExChange(ZeroCount(j), ZeroCount(j + 1))
                    ExChange(sortIndex(j), sortIndex(j + 1))
                End If
            Next
        Next
        Return getNewIndexM(toSortDet, sortIndex)
    End Function

    ''' <summary>
    ''' Builds the matrix whose row i is input row index(i); the column count is taken from index,
    ''' so the input must be square.
    ''' </summary>
    Private Function getNewIndexM(ByVal comeC(,) As Double, ByVal index() As Int32) As Double(,)
        Dim newC(index.Length - 1, index.Length - 1) As Double
        Dim i As Int32
        Dim j As Int32
        For i = 0 To index.Length - 1
            For j = 0 To index.Length - 1
                newC(i, j) = comeC(index(i), j)
            Next
        Next
        ' Each row swap flips the determinant's sign, so an odd permutation is compensated by
        ' negating one row, here row 0.
        If get逆序数(index) Mod 2 = 1 Then
            For i = 0 To newC.GetLength(1) - 1
                newC(0, i) = -newC(0, i)
            Next
        End If
        Return newC
    End Function

    ''' <summary>
    ''' Counts pairs i&lt;j with index(j) &lt; index(i); for {2,0,1} that is (2,0) and (2,1), so 2,
    ''' which is even.
    ''' </summary>
    Private Function get逆序数(ByVal index() As Int32) As UInt64
        Dim i As Int32
        Dim j As Int32
        get逆序数 = 0
        For i = 0 To index.Length - 1
            For j = i + 1 To index.Length - 1
                If index(j) < index(i) Then
                    get逆序数 = get逆序数 + 1
                End If
            Next
        Next
    End Function

    ''' <summary>
    ''' Swaps two integers in place; the callers pass array elements.
    ''' </summary>
    Private Sub ExChange(ByRef A As Int32, ByRef B As Int32)
        Dim t As Int32
        t = A
        A = B
        B = t
    End Sub

    ''' <summary>
    ''' Copies one row into a new array.
    ''' </summary>
    Private Function getRow(ByVal comeC(,) As Double, ByVal rowIndex As Int32) As Double()
        Dim myRow(comeC.GetLength(1) - 1) As Double
        Dim i As Int32
        For i = 0 To myRow.Length - 1
            myRow(i) = comeC(rowIndex, i)
        Next
        Return myRow
    End Function

    ''' <summary>
    ''' Counts exact zeros before the first nonzero entry; an all-zero row gives its full length.
    ''' </summary>
    Private Function getZeroCount(ByVal row() As Double) As Int32
        Dim count As Int32
        count = 0
        Dim i As Int32
        For i = 0 To row.Length - 1
            If row(i) = 0 Then
                count = count + 1
            Else
                Exit For
            End If
        Next i
        Return count
    End Function

    ''' <summary>
    ''' Inputs are locked and buttons disabled so that events handled during DoEvents cannot edit
    ''' the text or start a second run.
    ''' </summary>
    Private Sub btnCal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCal.Click
        Try
            txtDeterminant.ReadOnly = True
            btnClear.Enabled = False
            btnCal.Enabled = False
            GatherData()
            ' C is Nothing when parsing failed, and PushErr has already reported that.
            If Not C Is Nothing Then
                gbResult.Text = "结果(计算中...)"
                txtResult.Text = ""
                prbCal.Value = 0
                NewDetCal(C)
            End If
        Catch ex As Exception
            PushErr(ex, "btnCal_Click")
        Finally
            ' Runs after success or failure, re-enabling the calculate button even when GatherData
            ' disabled it.
            gbResult.Text = "结果"
            btnCal.Enabled = True
            btnClear.Enabled = True
            txtDeterminant.ReadOnly = False
        End Try
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' Shows usage help: enter rows separated by spaces, then click the calculate button.
        MsgBox("帮助" & ControlChars.CrLf & ControlChars.CrLf & "第一步,在文本框中输入行列式(每行各个元素用空格分隔)." & ControlChars.CrLf & "第二步,点击'计算'按钮,在下面的文本框中得到结果." & ControlChars.CrLf & ControlChars.CrLf & "Made by quateDex,Specially thanks to 小李!", MsgBoxStyle.Information)
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' Ends the message loop on the current thread, which closes the form.
        Application.ExitThread()
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        txtDeterminant.Text = ""
        txtResult.Text = ""
        btnCal.Enabled = False
        ' Keeps the matrix's size but sets every entry to zero.
        If Not C Is Nothing Then Array.Clear(C, 0, C.Length)
    End Sub

    Private Sub btnFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFont.Click
        Dim opFont As New FontDialog
        ' The dialog starts from the current font, and a new font is applied only when the dialog
        ' returns OK.
        opFont.Font = txtDeterminant.Font
        opFont.ShowApply = False
        If opFont.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDeterminant.Font = opFont.Font
        End If
    End Sub

    Private Sub lblHomePage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblHomePage.Click
        ' Opens the home page in the default browser.
        Process.Start("http://homepage.example/")
    End Sub

    Private Sub frmMain_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps the progress bar a fixed 140 pixels narrower than the form.
        prbCal.Width = Me.Width - 140
    End Sub

    Private Sub txtDeterminant_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDeterminant.TextChanged
        ' Calculation is only offered when there is some text to parse.
        If txtDeterminant.Text = "" Then
            btnCal.Enabled = False
        Else
            btnCal.Enabled = True
        End If
    End Sub

    Private Sub lklUpdate_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lklUpdate.LinkClicked
        Process.Start("http://homepage.example/blog/update.html")
    End Sub

    ''' <summary>
    ''' Shows the failing routine's name and the exception message in a message box; GatherData,
    ''' NewDetCal and btnCal_Click report through here.
    ''' </summary>
    Private Sub PushErr(ByVal ex As Exception, ByVal strModule As String)
        MsgBox("非常抱歉,程序出错了!" & ControlChars.CrLf & ControlChars.CrLf & _
               "模块: " & strModule & ControlChars.CrLf & ControlChars.CrLf & _
               "原因: " & ex.Message, MsgBoxStyle.Information)
    End Sub

End Class
