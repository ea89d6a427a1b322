Imports System.Threading

''' <summary>
''' One UI thread with a message loop for all tests, as the host's own; a test hands its UI work to it
''' and waits for what the program does there.
''' </summary>
Friend Module Ui

    Friend Const SETTINGSKEY As String = "Software\PACTware\PACTware 4.0\Settings\{F6B6122F-C519-435b-97BB-0A88F5E0FC44}"
    Private ReadOnly s_Lock As New Object
    Private s_Invoker As Form

    Private Function Invoker() As Form
        SyncLock s_Lock
            If s_Invoker Is Nothing Then
                Dim ready As New ManualResetEvent(False)
                Dim uiThread As New Thread(Sub()
                                               s_Invoker = New Form()
                                               s_Invoker.Handle.ToInt32()
                                               ready.Set()
                                               Application.Run()
                                           End Sub)
                uiThread.IsBackground = True
                uiThread.SetApartmentState(ApartmentState.STA)
                uiThread.Start()
                ready.WaitOne()
            End If
            Return s_Invoker
        End SyncLock
    End Function

    Friend Function OnUi(Of T)(ByVal work As Func(Of T)) As T
        Return CType(Invoker().Invoke(work), T)
    End Function

    Friend Sub OnUi(ByVal work As Action)
        Invoker().Invoke(work)
    End Sub

    ''' <summary>Starts work on the UI thread without waiting, for work that opens a modal dialog.</summary>
    Friend Function StartOnUi(ByVal work As Action) As IAsyncResult
        Return Invoker().BeginInvoke(work)
    End Function

    ''' <summary>Waits until work started by StartOnUi is done.</summary>
    Friend Sub Finish(ByVal started As IAsyncResult)
        Invoker().EndInvoke(started)
    End Sub

    Friend Function Setting(ByVal name As String) As Object
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(SETTINGSKEY)
            Return key.GetValue(name)
        End Using
    End Function

    Friend Sub WaitUntil(ByVal condition As Func(Of Boolean), ByVal what As String)
        Dim limit As Date = Now.AddSeconds(15)
        Do Until OnUi(condition)
            If Now > limit Then Throw New TimeoutException("waited for " & what)
            Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>Waits for the open form of that type, as a user sees it appear.</summary>
    Friend Function WaitForForm(Of T As Form)() As T
        WaitUntil(Function() Application.OpenForms.OfType(Of T)().Any(Function(f) f.Visible), GetType(T).Name)
        Return OnUi(Function() Application.OpenForms.OfType(Of T)().First())
    End Function

    ''' <summary>The first control of that type and name inside parent.</summary>
    Friend Function Find(Of T As Control)(ByVal parent As Control, Optional ByVal name As String = Nothing) As T
        For Each child As Control In parent.Controls
            If TypeOf child Is T AndAlso (name Is Nothing OrElse child.Name = name) Then Return CType(child, T)
            Dim inner As T = Find(Of T)(child, name)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    ''' <summary>The texts of a column's visible data rows, as the grid shows them.</summary>
    Friend Function Cells(ByVal grid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal col As String) As String()
        Return OnUi(Function() Enumerable.Range(1, grid.Rows.Count - 1).Where(Function(r) grid.Rows(r).Visible).Select(Function(r) CStr(grid.GetData(r, col))).ToArray())
    End Function

    ''' <summary>Calls a control's protected On... method, as Windows does for a user's mouse.</summary>
    Friend Sub Raise(ByVal target As Object, ByVal name As String, ByVal args As EventArgs)
        target.GetType().GetMethod("On" & name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {args.GetType()}, Nothing).Invoke(target, {args})
    End Sub

    Friend Sub Mouse(ByVal target As Control, ByVal name As String, ByVal x As Integer, ByVal y As Integer, Optional ByVal button As MouseButtons = MouseButtons.Left)
        Raise(target, name, New MouseEventArgs(button, 1, x, y, 0))
    End Sub

    ''' <summary>Clicks the grid at x in a row: the header row is 17 high, and so is each data row.</summary>
    Friend Sub ClickGrid(ByVal grid As Control, ByVal x As Integer, ByVal row As Integer)
        Mouse(grid, "MouseDown", x, 17 * row + 8)
        Mouse(grid, "MouseUp", x, 17 * row + 8)
    End Sub

    ''' <summary>The left edge of a column of the grid, after the visible columns before it.</summary>
    Friend Function ColumnLeft(ByVal grid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal col As String) As Integer
        Return OnUi(Function() Enumerable.Range(0, grid.Cols(col).Index).Where(Function(i) grid.Cols(i).Visible).Sum(Function(i) grid.Cols(i).Width))
    End Function

    ''' <summary>
    ''' Clicks the button and answers the file dialog that it opens: goes to the user's own folder from
    ''' its places bar, types the file name and clicks Save or Open; returns when the button's work is
    ''' done. Mono's dialog starts in the folder it showed last, or in a Desktop folder that may be
    ''' missing, where Save or Open stops at a message box.
    ''' </summary>
    Friend Sub AnswerFileDialog(ByVal button As Button, ByVal fileName As String)
        Dim click As IAsyncResult = StartOnUi(AddressOf button.PerformClick)
        Dim dialog As Func(Of Form) = Function() Application.OpenForms.OfType(Of Form)().FirstOrDefault(Function(f) f.Visible And (f.Text = "Save As" Or f.Text = "Open"))
        WaitUntil(Function() dialog() IsNot Nothing, "the file dialog")
        OnUi(Sub()
                 Dim form As Form = dialog()
                 Raise(form.Controls.OfType(Of Control)().SelectMany(Function(c) c.Controls.OfType(Of Control)()).First(Function(c) c.Text = "Personal"), "Click", EventArgs.Empty)
                 form.Controls.OfType(Of ComboBox)().Where(Function(c) c.GetType() Is GetType(ComboBox)).OrderBy(Function(c) c.Top).First().Text = fileName
                 form.Controls.OfType(Of Button)().First(Function(b) b.Text = form.Text.Replace(" As", "")).PerformClick()
             End Sub)
        Finish(click)
    End Sub

    ''' <summary>Waits for a message box and clicks its OK.</summary>
    Friend Sub AnswerMessageBox()
        Dim box As Func(Of Form) = Function() Application.OpenForms.OfType(Of Form)().FirstOrDefault(Function(f) f.Visible And f.GetType().Name = "MessageBoxForm")
        WaitUntil(Function() box() IsNot Nothing, "the message box")
        OnUi(Sub() box().Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick())
    End Sub

End Module
