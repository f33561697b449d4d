Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs every test on one Windows Forms thread, starting the program from a fresh copy of the data
''' folder its build lays out, and answers modal dialogs from a timer.
''' </summary>
Module Harness

    Private ReadOnly work As New Concurrent.BlockingCollection(Of Action)
    Private ReadOnly waiting As New List(Of Windows.Forms.Timer)
    Private uiThread As Thread

    ''' <summary>
    ''' Runs body on the Windows Forms thread and rethrows what it threw. The forms it left open are
    ''' disposed.
    ''' </summary>
    Sub OnUI(ByVal body As Action)
        If uiThread Is Nothing Then
            uiThread = New Thread(Sub()
                                      Application.SetUnhandledExceptionMode(UnhandledExceptionMode.ThrowException)
                                      For Each item As Action In work.GetConsumingEnumerable()
                                          item()
                                      Next
                                  End Sub)
            uiThread.IsBackground = True
            uiThread.SetApartmentState(ApartmentState.STA)
            uiThread.Start()
        End If
        Dim failure As ExceptionDispatchInfo = Nothing
        Using done As New ManualResetEventSlim
            work.Add(Sub()
                         Try
                             body()
                         Catch ex As Exception
                             failure = ExceptionDispatchInfo.Capture(ex)
                         Finally
                             For Each timer As Windows.Forms.Timer In waiting
                                 timer.Dispose()
                             Next
                             waiting.Clear()
                             For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                 f.Dispose()
                             Next
                             ' The closed program's last timer ticks, which a real process would not
                             ' live to see, end here.
                             For attempt As Integer = 1 To 10
                                 Try
                                     Pump(100)
                                     Exit For
                                 Catch
                                 End Try
                             Next
                             done.Set()
                         End Try
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    ''' <summary>
    ''' A fresh copy of the program's data folder, made the current folder, as the README starts the
    ''' program from it.
    ''' </summary>
    Function NewDataFolder() As String
        Dim source As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")
        Dim target As String = Path.Combine(Path.GetTempPath(), "lanriza-" & Guid.NewGuid().ToString("N"))
        For Each file As String In Directory.GetFiles(source, "*", SearchOption.AllDirectories)
            Dim dest As String = target & file.Substring(source.Length)
            Directory.CreateDirectory(Path.GetDirectoryName(dest))
            IO.File.Copy(file, dest)
        Next
        Directory.SetCurrentDirectory(target)
        Return target
    End Function

    ''' <summary>
    ''' Shows the main form as a new process would (the program's state set back to its start) and
    ''' waits until its start-up has loaded the data.
    ''' </summary>
    Function StartProgram(Optional ByVal folderReady As Boolean = False) As Form1
        If Not folderReady Then NewDataFolder()
        GlobalData_mod.Project = New GlobalData
        GlobalData_mod.ProgOptions = New Options_cls
        GlobalData_mod.ActCalcResult = Nothing
        Dim main As New Form1
        main.Show()
        PumpUntil(Function() main.IsDisposed OrElse (main.Visible AndAlso main.Refrigerant_combo.Items.Count > 0))
        If Not main.IsDisposed Then Pump(700)
        Return main
    End Function

    Sub Pump(ByVal ms As Integer)
        Dim until As Date = Now.AddMilliseconds(ms)
        Do While Now < until
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    Sub PumpUntil(ByVal condition As Func(Of Boolean), Optional ByVal ms As Integer = 15000)
        Dim until As Date = Now.AddMilliseconds(ms)
        Do Until condition()
            If Now > until Then Throw New TimeoutException("The program did not get there in time.")
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Runs answer on the next form of type T that opens, such as a modal dialog the test then
    ''' waits in.
    ''' </summary>
    Sub OnDialog(Of T As Form)(ByVal answer As Action(Of T), Optional ByVal match As Func(Of T, Boolean) = Nothing)
        Dim before As List(Of Form) = Application.OpenForms.Cast(Of Form).ToList()
        Dim timer As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim dialog As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible AndAlso Not before.Contains(f) AndAlso (match Is Nothing OrElse match(f)))
                                   If dialog Is Nothing Then Exit Sub
                                   timer.Stop()
                                   answer(dialog)
                               End Sub
        waiting.Add(timer)
        timer.Start()
    End Sub

    ''' <summary>
    ''' Answers the next message box with the button of that text, and hands on its text.
    ''' </summary>
    Sub OnMessageBox(ByVal button As String, Optional ByVal seen As Action(Of String) = Nothing)
        OnDialog(Of Form)(Sub(box)
                              If seen IsNot Nothing Then seen(MessageBoxText(box))
                              Click(box, button)
                          End Sub, Function(f) f.GetType().Name = "MessageBoxForm")
    End Sub

    ''' <summary>
    ''' Answers the next file dialog with that file and its Open or Save button.
    ''' </summary>
    Sub OnFileDialog(ByVal file As String, ByVal button As String)
        OnDialog(Of Form)(Sub(dialog)
                              FindControl(Of ComboBox)(dialog, Function(c) c.DropDownStyle = ComboBoxStyle.DropDown AndAlso c.GetType() Is GetType(ComboBox)).Text = file
                              Click(dialog, button)
                          End Sub, Function(f) f.GetType().Name = "DialogForm")
    End Sub

    Function MessageBoxText(ByVal box As Form) As String
        Dim field As Reflection.FieldInfo = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return If(field Is Nothing, box.Text, CStr(field.GetValue(box)))
    End Function

    ''' <summary>
    ''' Clicks the button of that text among the form's controls.
    ''' </summary>
    Sub Click(ByVal parent As Control, ByVal text As String)
        FindControl(Of Button)(parent, Function(b) b.Text.Replace("&", "") = text).PerformClick()
    End Sub

    Function FindControl(Of T As Control)(ByVal parent As Control, ByVal match As Func(Of T, Boolean)) As T
        For Each child As Control In parent.Controls
            Dim hit As T = TryCast(child, T)
            If hit IsNot Nothing AndAlso match(hit) Then Return hit
            hit = FindControl(child, match)
            If hit IsNot Nothing Then Return hit
        Next
        Return Nothing
    End Function

    Sub DoubleClick(ByVal control As Control)
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Types a value into a box as a user would: the text, then leaving the box.
    ''' </summary>
    Sub TypeInto(ByVal box As TextBox, ByVal text As String)
        box.Focus()
        box.Text = text
        box.Parent.SelectNextControl(box, True, True, True, True)
        Application.DoEvents()
    End Sub

End Module
