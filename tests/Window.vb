<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Builds frmMain as the program does and works its controls as a user would.
''' </summary>
Public Module Window

    Public Function Started() As frmMain
        Dim f As New frmMain
        f.Show()
        Return f
    End Function

    Public Function Ctl(ByVal f As Form, ByVal name As String) As Control
        Return f.Controls.Find(name, True)(0)
    End Function

    Public Sub Click(ByVal f As Form, ByVal name As String)
        CType(Ctl(f, name), Button).PerformClick()
    End Sub

    Public Function ProgressBar(ByVal f As Form) As ToolStripProgressBar
        Return CType(CType(Ctl(f, "StatusStrip1"), StatusStrip).Items("prbCal"), ToolStripProgressBar)
    End Function

    ''' <summary>
    ''' Sends a Windows message to a control as the system would.
    ''' </summary>
    Public Sub Send(ByVal c As Control, ByVal msg As Int32, ByVal wParam As Int32)
        GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, New Object() {Message.Create(c.Handle, msg, New IntPtr(wParam), IntPtr.Zero)})
    End Sub

    ''' <summary>
    ''' Runs act while a timer answers each window that it opens over frmMain (a message box or a
    ''' dialog): answer gets the window, then it is closed. Returns the text of each message.
    ''' </summary>
    Public Function Answering(ByVal act As Action, Optional ByVal answer As Action(Of Form) = Nothing) As List(Of String)
        Dim texts As New List(Of String)
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 For Each dlg As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                     If TypeOf dlg Is frmMain Then Continue For
                                     Dim text = dlg.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                     If text IsNot Nothing Then texts.Add(CStr(text.GetValue(dlg)))
                                     If answer IsNot Nothing Then answer(dlg)
                                     dlg.Close()
                                 Next
                             End Sub
        tmr.Start()
        Try
            act()
        Finally
            tmr.Dispose()
        End Try
        Return texts
    End Function

    ''' <summary>
    ''' Types the lines into the input, clicks Calc and returns the result box; no message may come.
    ''' </summary>
    Public Function Compute(ByVal ParamArray lines() As String) As String
        Using f = Started()
            Ctl(f, "txtDeterminant").Text = String.Join(ControlChars.CrLf, lines)
            Assert.Empty(Answering(Sub() Click(f, "btnCal")))
            Return Ctl(f, "txtResult").Text
        End Using
    End Function

End Module
