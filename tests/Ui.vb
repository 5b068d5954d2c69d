Imports System.IO
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's forms on one UI thread with a message loop, as the program does: the default
''' instances of My.Forms belong to the thread that makes them. A modal form that opens meanwhile
''' (MsgBox, the file dialogs, the program's own dialogs) gets the next answer a test gave; one
''' beyond them is cancelled.
''' </summary>
Friend Module Ui
    Public Const ServicesPath As String = "SYSTEM\CurrentControlSet\Services\"
    Private ReadOnly SampleServices As String = Path.Combine(Path.GetDirectoryName(New Uri(GetType(Ui).Assembly.CodeBase).LocalPath), "..", "..", "..", "..", "stubs", "registry", "LocalMachine", "system", "currentcontrolset", "services")

    Private host As Control
    Private WithEvents poll As System.Windows.Forms.Timer
    Private ReadOnly answers As New Queue(Of Action(Of Form))
    Private ReadOnly seen As New HashSet(Of Form)
    ''' <summary>
    ''' The text of each message box, or the caption of another modal form, in the order they opened.
    ''' </summary>
    Public ReadOnly Shown As New List(Of String)

    Public ReadOnly Ok As Action(Of Form) = Sub(f) f.DialogResult = DialogResult.OK
    Public ReadOnly Cancel As Action(Of Form) = Sub(f) f.DialogResult = DialogResult.Cancel

    Sub New()
        ' The thread makes its own control and timer: it may not touch this module's fields before
        ' this constructor ends.
        Dim ready As New ManualResetEvent(False)
        Dim made_host As Control = Nothing, made_poll As System.Windows.Forms.Timer = Nothing
        Dim ui_thread As New Thread(Sub()
                                        ' Without a display the thread fails: the tests then fail, not wait.
                                        Try
                                            Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
                                            made_host = New Control()
                                            made_host.Handle.ToString()
                                            made_poll = New System.Windows.Forms.Timer With {.Interval = 50, .Enabled = True}
                                        Finally
                                            ready.Set()
                                        End Try
                                        Application.Run()
                                    End Sub)
        ui_thread.SetApartmentState(ApartmentState.STA)
        ui_thread.IsBackground = True
        ui_thread.Start()
        ready.WaitOne()
        host = made_host
        poll = made_poll
    End Sub

    Function Run(Of T)(f As Func(Of T)) As T
        Return CType(host.Invoke(f), T)
    End Function

    Sub Run(a As Action)
        host.Invoke(a)
    End Sub

    ''' <summary>
    ''' Runs the action on the UI thread, handing the modal forms it opens the given answers in turn.
    ''' </summary>
    Function Answering(a As Action, ParamArray given As Action(Of Form)()) As List(Of String)
        Run(Sub()
                Shown.Clear()
                answers.Clear()
                For Each answer In given
                    answers.Enqueue(answer)
                Next
                a()
            End Sub)
        Return Shown
    End Function

    Private Sub Poll_Tick(sender As Object, e As EventArgs) Handles poll.Tick
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            If f.Modal AndAlso f.Visible AndAlso seen.Add(f) Then
                Dim text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Shown.Add(If(text Is Nothing, f.Text, CStr(text.GetValue(f))))
                If answers.Count > 0 Then answers.Dequeue()(f) Else f.DialogResult = DialogResult.Cancel
            End If
        Next
    End Sub

    ''' <summary>
    ''' Types the path into a file dialog and presses its Save or Open button.
    ''' </summary>
    Function FileName(file As String) As Action(Of Form)
        Return Sub(f)
                   Dim label = All(f).OfType(Of Label).First(Function(l) l.Text = "File name:")
                   All(f).OfType(Of ComboBox).First(Function(c) Math.Abs(c.Top - label.Top) < 10).Text = file
                   All(f).OfType(Of Button).First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
               End Sub
    End Function

    Function All(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(child) {child}.Concat(All(child)))
    End Function

    ''' <summary>
    ''' Opens the program's main window, the default instance of Form_Services. A fresh start first
    ''' puts the sample registry and the default settings back, then lets the test change them.
    ''' </summary>
    Function Open(Optional fresh As Boolean = True, Optional prepare As Action = Nothing) As Form_Services
        Return Run(Function()
                       If fresh Then
                           ResetRegistry()
                           Global.ServicesSuite.My.MySettings.Default.Reset()
                       End If
                       prepare?.Invoke()
                       Dim main = Global.ServicesSuite.My.MyProject.Forms.Form_Services
                       main.Show()
                       Return main
                   End Function)
    End Function

    Sub Close(main As Form, Optional answer As Action(Of Form) = Nothing)
        Answering(Sub()
                      main.Close()
                      main.Dispose()
                      ' The next start makes its forms anew, as a new process would.
                      Global.ServicesSuite.My.MyProject.Forms.Form_FontSettings = Nothing
                  End Sub, If(answer, Cancel))
    End Sub

    ''' <summary>
    ''' Puts the scratch registry back to the sample of stubs/: its values, and no other service keys.
    ''' </summary>
    Sub ResetRegistry()
        ' Under Mono only keys of the same path share their values, so each key is written by the
        ' path the form reads, trailing backslash included, and closed to reach the files.
        Dim services = Registry.LocalMachine.CreateSubKey(ServicesPath)
        Dim names = Directory.GetDirectories(SampleServices).Select(Function(d) Path.GetFileName(d)).ToList()
        For Each name In services.GetSubKeyNames().Except(names)
            services.DeleteSubKeyTree(name)
        Next
        For Each name In names
            Dim key = Registry.LocalMachine.CreateSubKey(ServicesPath & name & "\")
            For Each value In XDocument.Load(Path.Combine(SampleServices, name, "values.xml")).Root.Elements()
                key.SetValue(value.@name, If(value.@type = "int", CObj(CInt(value.Value)), value.Value))
            Next
            key.Close()
        Next
    End Sub

    Sub AddService(name As String, type As Integer, start As Integer, Optional displayname As String = Nothing)
        Dim key = Registry.LocalMachine.CreateSubKey(ServicesPath & name & "\")
        key.SetValue("Type", type)
        key.SetValue("Start", start)
        If displayname IsNot Nothing Then key.SetValue("DisplayName", displayname)
        key.Close()
    End Sub

    ''' <summary>
    ''' The Start value that the scratch registry's file for the service holds.
    ''' </summary>
    Function StartInFile(service As String) As Integer
        Dim file = Path.Combine(Environment.GetEnvironmentVariable("MONO_REGISTRY_PATH"), "LocalMachine", "system", "currentcontrolset", "services", service, "values.xml")
        Return CInt(XDocument.Load(file).Root.Elements().First(Function(v) v.@name = "Start").Value)
    End Function

    ''' <summary>
    ''' Raises a control's event as Windows Forms does, through its protected On... method.
    ''' </summary>
    Sub Raise(c As Control, method As String, e As EventArgs)
        c.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
    End Sub

    Function Mouse(button As MouseButtons) As MouseEventArgs
        Return New MouseEventArgs(button, 1, 0, 0, 0)
    End Function

    Function Item(list As ListView, text As String) As ListViewItem
        Return list.Items.Cast(Of ListViewItem).FirstOrDefault(Function(i) i.Text = text)
    End Function

    Function Names(list As ListView) As String()
        Return Run(Function() list.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
    End Function

    ''' <summary>
    ''' Selects the named items of a list and presses the given mouse button on it.
    ''' </summary>
    Sub Press(list As ListView, button As MouseButtons, ParamArray texts As String())
        list.SelectedItems.Clear()
        For Each name In texts
            Item(list, name).Selected = True
        Next
        Raise(list, "OnMouseDown", Mouse(button))
        Raise(list, "OnMouseUp", Mouse(button))
    End Sub

    ''' <summary>
    ''' Drags the named items from one list onto another, carrying them as ListView_ItemDrag does.
    ''' </summary>
    Sub Drag(source As ListView, target As ListView, ParamArray texts As String())
        Press(source, MouseButtons.Left, texts)
        Dim items = source.SelectedItems.Cast(Of ListViewItem).ToArray()
        Raise(target, "OnDragDrop", New DragEventArgs(New DataObject("System.Windows.Forms.ListViewItem()", items), 0, 0, 0, DragDropEffects.Move, DragDropEffects.Move))
    End Sub
End Module
