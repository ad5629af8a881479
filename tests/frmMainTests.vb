''' <summary>
''' Drives frmMain through the helpers in Window: each test opens a real window, sets the input
''' text, clicks buttons and reads back the result box, the status strip or message texts. Clicks
''' that may open a message box or dialog are wrapped in Answering, whose timer closes each such
''' window and collects its text, so a modal window cannot stall a test. Some tests hook
''' gbResult.TextChanged to sample state while a calculation runs, because the caption changes
''' during the work. Tests run one at a time because they share Application.OpenForms and the
''' message loop.
''' </summary>
Public Class frmMainTests

    <Fact>
    Public Sub StartOpensTheWindow()
        ' Started must build the same form the program starts with, so the entry point's declaring
        ' type is checked first.
        Assert.Equal(GetType(frmMain), GetType(frmMain).Assembly.EntryPoint.DeclaringType)
        Using f = Started()
            Assert.Equal("行列式计算器 2.0", f.Text)
            Assert.Equal(16, f.Icon.Width)
            Assert.Equal("在此输入行列式", Ctl(f, "txtDeterminant").Text)
        End Using
    End Sub

    <Fact>
    Public Sub TypingDropsAllButNumbersAndControlKeys()
        Using f = Started()
            Dim txt = CType(Ctl(f, "txtDeterminant"), TextBox)
            ' The placeholder text is cleared so only the typed characters remain.
            txt.Text = ""
            For Each ch As Char In "1a-.+ 2" & ControlChars.Cr & "3"
                ' &H102 is WM_CHAR, sent through WndProc as a typed key would be; 'a' and '+' must
                ' be dropped, while the carriage return splits the text into two lines.
                Send(txt, &H102, AscW(ch))
            Next
            Assert.Equal({"1-. 2", "3"}, txt.Lines)
        End Using
    End Sub

    <Fact>
    Public Sub CalcShowsTheTriangularMatrixAndTheValue()
        Using f = Started()
            Dim captions As New List(Of String)
            Dim bars As New List(Of Int32)
            ' The click runs to its end before returning, so the caption and the progress value
            ' are sampled on each caption change to see the intermediate states.
            AddHandler Ctl(f, "gbResult").TextChanged, Sub(s, e)
                                                           captions.Add(Ctl(f, "gbResult").Text)
                                                           bars.Add(ProgressBar(f).Value)
                                                       End Sub
            Ctl(f, "txtDeterminant").Text = "1 2" & ControlChars.CrLf & "3 4"
            Assert.Empty(Answering(Sub() Click(f, "btnCal")))
            ' Subtracting 3 times row one from row two leaves 0 and 4 - 6 = -2, and the diagonal
            ' product 1 × -2 gives -2.
            Assert.Equal("原行列式化为上三角行列式得：" & ControlChars.CrLf & "-----------------" & ControlChars.CrLf &
                         "1 2 " & ControlChars.CrLf & "0 -2 " & ControlChars.CrLf & "-----------------" & ControlChars.CrLf &
                         "行列式的值为:-2", Ctl(f, "txtResult").Text)
            Assert.Contains(captions, Function(c) c.StartsWith("结果(数据采集中..."))
            Assert.Contains(captions, Function(c) c.StartsWith("结果(计算中..."))
            Assert.Contains(100, bars)
            Assert.Equal("结果", Ctl(f, "gbResult").Text)
        End Using
    End Sub

    ''' <summary>
    ''' A row swap flips the sign (-1), a zero column gives 0, and decimal input is not rounded: 0.7
    ''' × 0.5 - 0.2 × 0.3 = 0.35 - 0.06 = 0.29.
    ''' </summary>
    <Theory>
    <InlineData("0 1|1 0", "-1")>
    <InlineData("0 1 2|0 3 4|0 5 6", "0")>
    <InlineData("3 6 2|7 2 9|4 2 5", "-6")>
    <InlineData("0.7 0.2|0.3 0.5", "0.29")>
    Public Sub ValueKeepsTheSignAndRoundsOnlyIntegerInput(ByVal input As String, ByVal value As String)
        Assert.EndsWith("行列式的值为:" & value, Compute(input.Split("|"c)))
    End Sub

    <Fact>
    Public Sub TriangularInputIsOnlySorted()
        ' Input that is already triangular comes back unchanged, with 2 × 3 = 6.
        Assert.Contains("2 1 " & ControlChars.CrLf & "0 3 " & ControlChars.CrLf & "-----------------" & ControlChars.CrLf & "行列式的值为:6", Compute("2 1", "0 3"))
    End Sub

    <Fact>
    Public Sub OneLineIsReadAsASquare()
        ' Four numbers on one line are read as the square 1 2 / 3 4, whose value is -2.
        Assert.EndsWith("行列式的值为:-2", Compute("1 2 3 4"))
    End Sub

    <Fact>
    Public Sub IntegerValueBeyondInt32IsShown()
        ' Both 100^5 = 10^10 and 3000000000 × 1 exceed Int32.MaxValue, so the value must be shown
        ' without being cut to 32 bits.
        Assert.EndsWith("行列式的值为:10000000000", Compute("100 0 0 0 0", "0 100 0 0 0", "0 0 100 0 0", "0 0 0 100 0", "0 0 0 0 100"))
        Assert.EndsWith("行列式的值为:3000000000", Compute("3000000000 0", "0 1"))
    End Sub

    <Theory>
    <InlineData("1 2 3 4 5 6 7 8", "不是行列式")>
    <InlineData("-", "原因: ")>
    Public Sub InputThatIsNoDeterminantIsRejected(ByVal input As String, ByVal reason As String)
        Using f = Started()
            ' A valid result is produced first so the test can show that rejected input leaves the
            ' result box as it was.
            Ctl(f, "txtDeterminant").Text = "1 2" & ControlChars.CrLf & "3 4"
            Answering(Sub() Click(f, "btnCal"))
            Dim shown = Ctl(f, "txtResult").Text
            Ctl(f, "txtDeterminant").Text = input
            Dim texts = Answering(Sub() Click(f, "btnCal"))
            ' Eight numbers cannot fill a square, and a lone minus sign fails parsing; each case
            ' must raise exactly one error message from GatherData.
            Assert.Single(texts)
            Assert.StartsWith("非常抱歉,程序出错了!", texts(0))
            Assert.Contains("模块: GatherData", texts(0))
            Assert.Contains(reason, texts(0))
            Assert.Equal(shown, Ctl(f, "txtResult").Text)
        End Using
    End Sub

    <Fact>
    Public Sub CalcFollowsTheInput()
        Using f = Started()
            Ctl(f, "txtDeterminant").Text = ""
            Assert.False(Ctl(f, "btnCal").Enabled)
            Ctl(f, "txtDeterminant").Text = "1"
            Assert.True(Ctl(f, "btnCal").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub InputIsLockedWhileCalculating()
        Using f = Started()
            Dim txt = CType(Ctl(f, "txtDeterminant"), TextBox)
            Dim locked As New List(Of Boolean)
            AddHandler Ctl(f, "gbResult").TextChanged, Sub(s, e)
                                                           ' Only the first caption change is sampled; a
                                                           ' WM_KEYDOWN (&H100) for A is then sent to the
                                                           ' locked box, which must answer with exactly one
                                                           ' message.
                                                           If locked.Count > 0 Then Return
                                                           locked.AddRange({txt.ReadOnly, Ctl(f, "btnClear").Enabled, Ctl(f, "btnCal").Enabled})
                                                           Send(txt, &H100, Keys.A)
                                                       End Sub
            txt.Text = "1 2" & ControlChars.CrLf & "3 4"
            Dim texts = Answering(Sub() Click(f, "btnCal"))
            Assert.Equal({True, False, False}, locked)
            Assert.Equal({"文本已锁定,不可编辑!'"}, texts)
            Assert.False(txt.ReadOnly)
            Assert.True(Ctl(f, "btnClear").Enabled And Ctl(f, "btnCal").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ClearEmptiesInputAndResult()
        Using f = Started()
            Ctl(f, "txtDeterminant").Text = "5"
            Answering(Sub() Click(f, "btnCal"))
            Click(f, "btnClear")
            Assert.Equal("", Ctl(f, "txtDeterminant").Text)
            Assert.Equal("", Ctl(f, "txtResult").Text)
            Assert.False(Ctl(f, "btnCal").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub FontDialogAppliesTheChosenFont()
        Using f = Started()
            Dim txt = CType(Ctl(f, "txtDeterminant"), TextBox)
            ' The font is set to size 20 so the dialog opens showing 20; the answer finds the size
            ' list by its "12" item, selects 12 and clicks OK.
            txt.Font = New Drawing.Font(txt.Font.FontFamily, 20)
            Dim opened As String = Nothing
            Answering(Sub() Click(f, "btnFont"),
                      Sub(dlg)
                          Dim sizes = dlg.Controls.OfType(Of ListBox).First(Function(l) l.Items.Contains("12"))
                          opened = sizes.Text
                          sizes.SelectedItem = "12"
                          dlg.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                      End Sub)
            Assert.Equal("20", opened)
            Assert.Equal(12, txt.Font.Size)
        End Using
    End Sub

    <Fact>
    Public Sub HelpTellsTheTwoSteps()
        Using f = Started()
            Dim texts = Answering(Sub() Click(f, "btnHelp"))
            Assert.Contains("第一步", texts.Single())
            Assert.Contains("第二步", texts.Single())
        End Using
    End Sub

    <Fact>
    Public Sub ExitEndsTheProgram()
        ' Application.Run shows the form and runs its own loop; the first tick clicks Exit, and
        ' only a second tick would close the form itself, so one tick proves Exit ended the loop.
        Dim f As New frmMain
        Dim ticks = 0
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 ticks += 1
                                 If ticks = 1 Then Click(f, "btnExit") Else f.Close()
                             End Sub
        tmr.Start()
        Application.Run(f)
        tmr.Dispose()
        Assert.Equal(1, ticks)
    End Sub

    <Fact>
    Public Sub ProgressBarFollowsTheWindowWidth()
        Using f = Started()
            f.Width = 600
            ' At a form width of 600 the bar must be 460 wide.
            Assert.Equal(460, ProgressBar(f).Width)
        End Using
    End Sub

End Class
