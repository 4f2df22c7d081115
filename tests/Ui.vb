<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's forms as a user does: on a thread of their own, answering the modal dialogs
''' a command opens, and reaching the handlers and fields the forms keep private.
''' </summary>
Public Module Ui
    Public Const Example As String = "500000.000,4500000.000|501000.000,4500000.000|A,500.000,LEFT|501500.000,4500500.000|501500.000,4501500.000|A,400.000,RIGHT|501900.000,4501900.000|502900.000,4501900.000"

    ''' <summary>
    ''' Writes text (records split on "|") to a new file with the given extension and returns its path.
    ''' </summary>
    Public Function TempFile(ByVal text As String, Optional ByVal extension As String = ".txt") As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & extension)
        If text IsNot Nothing Then File.WriteAllLines(path, text.Split("|"c))
        Return path
    End Function

    ''' <summary>
    ''' Runs body on a new STA thread, where the program's default form instances are new, and
    ''' throws again what it throws.
    ''' </summary>
    Public Sub OnUiThread(ByVal body As Action)
        Dim failure As Exception = Nothing
        Dim t As New Threading.Thread(Sub()
                                          Try
                                              ' Mono posts background workers' results through a control of the first UI
                                              ' thread; this thread's own control takes them here.
                                              Dim here As New Control
                                              here.CreateControl()
                                              GetType(WindowsFormsSynchronizationContext).GetField("invoke_control", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, here)
                                              body()
                                          Catch ex As Exception
                                              failure = ex
                                          End Try
                                      End Sub)
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.Start()
        t.Join()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>
    ''' Shows the main window (its Load runs) and imports the route file, if any, through File > Import.
    ''' </summary>
    Public Function Opened(Optional ByVal route As String = Nothing) As RoutePlanner.frmMain
        Dim frm As RoutePlanner.frmMain = Global.RoutePlanner.My.MyProject.Forms.frmMain
        Answering(Sub() frm.Show())
        If route IsNot Nothing Then Answering(Sub() Click(frm, "tsItemImport_Click"), FileAnswer(route))
        Return frm
    End Function

    ''' <summary>
    ''' Runs action; each modal dialog it opens is handed once to the next of answers (a message
    ''' box is closed and its text kept instead). Returns the message box texts.
    ''' </summary>
    Public Function Answering(ByVal action As Action, ParamArray answers() As Action(Of Form)) As List(Of String)
        Dim said As New List(Of String), seen As New HashSet(Of Form), queue As New Queue(Of Action(Of Form))(answers)
        Dim t As New Timer With {.Interval = 150}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                   If Not f.Modal OrElse Not f.Visible OrElse Not seen.Add(f) Then Continue For
                                   Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                   If text IsNot Nothing Then
                                       said.Add(CStr(text.GetValue(f)))
                                       f.Close()
                                   ElseIf queue.Count > 0 Then
                                       queue.Dequeue()(f)
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
        End Try
        Return said
    End Function

    ''' <summary>
    ''' An answer to a file dialog: types path as the file name and presses Open or Save.
    ''' </summary>
    Public Function FileAnswer(ByVal path As String) As Action(Of Form)
        Return Sub(f)
                   Dim all As List(Of Control) = Controls(f)
                   all.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                   all.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Open" Or b.Text.Replace("&", "") = "Save").PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' An answer that presses a dialog's OK button after doing something with it.
    ''' </summary>
    Public Function OkAnswer(Optional ByVal before As Action(Of Form) = Nothing) As Action(Of Form)
        Return Sub(f)
                   If before IsNot Nothing Then before(f)
                   Controls(f).OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
               End Sub
    End Function

    Public Function Controls(ByVal parent As Control) As List(Of Control)
        Dim all As New List(Of Control)
        For Each c As Control In parent.Controls
            all.Add(c)
            all.AddRange(Controls(c))
        Next
        Return all
    End Function

    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    ''' <summary>
    ''' Calls the form's handler name as a click would.
    ''' </summary>
    Public Sub Click(ByVal target As Object, ByVal name As String)
        target.GetType().GetMethod(name, Hidden).Invoke(target, {target, EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Calls a method the object keeps to itself, such as a handler or a control's On... method.
    ''' </summary>
    Public Sub Invoke(ByVal target As Object, ByVal name As String, ParamArray args() As Object)
        target.GetType().GetMethod(name, Hidden).Invoke(target, args)
    End Sub

    Public Function Field(Of T)(ByVal target As Object, ByVal name As String) As T
        Return CType(target.GetType().GetField(name, Hidden).GetValue(target), T)
    End Function
End Module
