Imports System.Collections.Concurrent
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs test code on one long-lived STA thread, so the program's default form instances
''' (which are per thread) and its windows are shared across tests as they are in the program.
''' </summary>
Public Module Ui
    Private ReadOnly Work As New BlockingCollection(Of Action)
    Private ReadOnly Pending As New List(Of System.Windows.Forms.Timer)
    Private ReadOnly Worker As Thread = StartWorker()

    Private Function StartWorker() As Thread
        ' Documents the program opens (exports, help) go to xdg-open; no viewer is started in tests.
        Environment.SetEnvironmentVariable("BROWSER", "true")
        ' Mono's file dialogs open in the desktop folder and refuse every file name while it is missing.
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory, Environment.SpecialFolderOption.DoNotVerify))
        Dim t As New Thread(Sub()
                                ' A failure inside a dialog's timer ends the test instead of opening an error window.
                                Application.SetUnhandledExceptionMode(UnhandledExceptionMode.ThrowException)
                                For Each a In Work.GetConsumingEnumerable()
                                    a()
                                Next
                            End Sub) With {.IsBackground = True}
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Return t
    End Function

    ''' <summary>Runs the action on the UI thread and rethrows what it threw.</summary>
    Public Sub Run(action As Action)
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim()
            Work.Add(Sub()
                         Try
                             action()
                         Catch ex As Exception
                             failure = ex
                         Finally
                             ' Answers a test set up but never used end with it.
                             For Each t In Pending.ToList() : t.Dispose() : Next
                             Pending.Clear()
                             Application.DoEvents()
                             For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                                 f.Dispose()
                             Next
                             done.Set()
                         End Try
                     End Sub)
            If Not done.Wait(TimeSpan.FromSeconds(60)) Then Throw New TimeoutException("UI action did not finish")
        End Using
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>
    ''' Answers the next open window of type T (a modal dialog or message box) with the given
    ''' action, from a timer that runs inside the dialog's own message loop. typeName narrows it
    ''' to Mono's own dialog forms (MessageBoxForm, DialogForm).
    ''' </summary>
    Public Sub Answer(Of T As Form)(handler As Action(Of T), Optional typeName As String = Nothing)
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        Pending.Add(timer)
        AddHandler timer.Tick, Sub()
                                   Dim f = Application.OpenForms.OfType(Of T)().FirstOrDefault(
                                       Function(x) x.Visible AndAlso (typeName Is Nothing OrElse x.GetType().Name = typeName))
                                   If f Is Nothing Then Return
                                   timer.Dispose()
                                   Pending.Remove(timer)
                                   handler(f)
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>Closes the next message box with the given answer, and records its text.</summary>
    Public Function AnswerMessageBox(Optional result As DialogResult = DialogResult.OK) As List(Of String)
        Dim texts As New List(Of String)
        Answer(Of Form)(Sub(f)
                            texts.Add(f.Text & ": " & CStr(Field(f, "msgbox_text")))
                            f.DialogResult = result
                        End Sub, "MessageBoxForm")
        Return texts
    End Function

    ''' <summary>Answers the next open or save file dialog with the given path.</summary>
    Public Sub AnswerFileDialog(path As String)
        Answer(Of Form)(Sub(d)
                            d.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                            d.AcceptButton.PerformClick()
                        End Sub, "DialogForm")
    End Sub
End Module

''' <summary>Starts the main window's project behind the licence check, as a fresh default instance.</summary>
Public Module Main
    Public Function StartMain(Optional features As String = "ST,AI,INV,IE") As Form1
        LicenseState.InitializeFromRecord(New LicenseManagerSimple.LicenseRecord With {.Features = features})
        My.MyProject.Forms.Form1 = Nothing
        Dim f = My.MyProject.Forms.Form1
        f.InitializeApplication()
        ' The handle the shown window would have, for the BeginInvoke of a block selection.
        Dim handle = f.propGrid.Handle
        Return f
    End Function

    ''' <summary>Calls a method of the program that is not public (a handler, a protected On... raiser).</summary>
    Public Function Invoke(target As Object, name As String, ParamArray args() As Object) As Object
        Dim m = target.GetType().GetMethods(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).
            First(Function(x) x.Name = name AndAlso x.GetParameters().Length = args.Length)
        Return m.Invoke(target, args)
    End Function

    ''' <summary>Reads a field of the program that is not public.</summary>
    Public Function Field(target As Object, name As String) As Object
        Dim t = target.GetType()
        Do
            Dim fi = t.GetField(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
            If fi IsNot Nothing Then Return fi.GetValue(target)
            t = t.BaseType
        Loop
    End Function

    ''' <summary>Double-clicks a palette tile, as a user adds a unit operation.</summary>
    Public Sub AddOperation(f As Form1, operation As String)
        Dim tile = f.pnlUnitOperations.Controls.OfType(Of TabControl)().Single().
            TabPages.Cast(Of TabPage)().SelectMany(Function(p) p.Controls(0).Controls.Cast(Of Control)()).
            SelectMany(Function(c) c.Controls.OfType(Of PictureBox)()).First(Function(p) CStr(p.Tag) = operation)
        Invoke(tile, "OnDoubleClick", EventArgs.Empty)
    End Sub

    Public Function PnLValue(f As Form1, label As String) As Double
        Dim text = CStr(f.dgvFinance.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value).StartsWith(label)).Cells(1).Value)
        Return Double.Parse(text.Replace("$", ""), Globalization.NumberStyles.Number)
    End Function
End Module
