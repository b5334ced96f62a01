Imports System.Drawing
Imports System.Windows.Forms
Imports POS

''' <summary>
''' Drives the program as a user would, on the test's thread: starts Main, records and answers the
''' message boxes that come up, and fills the program's own dialogs through handlers a test sets.
''' </summary>
Public Class Ui
    Implements IDisposable

    ''' <summary>The text of every message box shown, in order.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>The button a Yes/No message box gets.</summary>
    Public Answer As DialogResult = DialogResult.Yes
    ''' <summary>What an InputBox gets typed before OK.</summary>
    Public InputText As String = ""
    Private ReadOnly Handlers As New Dictionary(Of Type, Action(Of Form))
    Private ReadOnly Seen As New HashSet(Of Form)
    Private ReadOnly Watcher As Threading.Timer

    Private ReadOnly Anchor As New Form

    Public Sub New()
        Dim handle As IntPtr = Anchor.Handle
        Watcher = New Threading.Timer(AddressOf Post, Nothing, 30, Threading.Timeout.Infinite)
    End Sub

    Private Shared ReadOnly Work As New Concurrent.BlockingCollection(Of Action)
    Private Shared UiThread As Threading.Thread

    ''' <summary>
    ''' Runs a test's body on the one thread that holds every form, as the program has one UI
    ''' thread; Mono's Windows Forms serves modal loops and timers on that thread only.
    ''' </summary>
    Public Shared Sub Run(ByVal body As Action)
        If UiThread Is Nothing Then
            UiThread = New Threading.Thread(Sub()
                                                 For Each a As Action In Work.GetConsumingEnumerable()
                                                     a()
                                                 Next
                                             End Sub)
            UiThread.IsBackground = True
            UiThread.SetApartmentState(Threading.ApartmentState.STA)
            UiThread.Start()
        End If
        Dim failure As Exception = Nothing
        Using done As New Threading.ManualResetEventSlim
            Work.Add(Sub()
                         Try
                             body()
                         Catch ex As Exception
                             failure = ex
                         End Try
                         done.Set()
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>Starts Main against the stand-in with the branch POSTEST named after this computer.</summary>
    Public Shared Function StartMain(ByVal db As Db) As Main
        db.Exec("UPDATE EMBrch SET BrchCode='" & UCase(Net.Dns.GetHostName()) & "' WHERE BrchID=2")
        db.WriteConfig()
        Dim frm As New Main
        frm.Show()
        Return frm
    End Function

    ''' <summary>The open MDI child of Main of type T.</summary>
    Public Shared Function Child(Of T As Form)(ByVal main As Main) As T
        Return main.MdiChildren.OfType(Of T)().Single()
    End Function

    ''' <summary>Opens the sale screen from Main's menu, POS ▸ Point of sale, and scans each barcode.</summary>
    Public Shared Function OpenSaleScreen(ByVal main As Main, ParamArray barcodes As String()) As FrmPOS
        main.PointOfSaleToolStripMenuItem.PerformClick()
        Dim pos As FrmPOS = Child(Of FrmPOS)(main)
        For Each b As String In barcodes
            Enter(pos.TxtBarcodeScan, b)
        Next
        Return pos
    End Function

    ''' <summary>Each dialog of type T that opens is handed to handle, which fills and closes it.</summary>
    Public Sub OnDialog(Of T As Form)(ByVal handle As Action(Of T))
        Handlers(GetType(T)) = Sub(f) handle(CType(f, T))
    End Sub

    ''' <summary>Types text into a box and presses Enter, as a scanner does.</summary>
    Public Shared Sub Enter(ByVal box As Control, ByVal text As String)
        box.Text = text
        Press(box, ChrW(13))
    End Sub

    ''' <summary>Raises KeyPress on a control as the keyboard would.</summary>
    Public Shared Sub Press(ByVal c As Control, ByVal ch As Char)
        Raise(c, "OnKeyPress", New KeyPressEventArgs(ch))
    End Sub

    ''' <summary>Presses and releases a key (F2, Ctrl+K ...) on a form with KeyPreview.</summary>
    Public Shared Sub Key(ByVal c As Control, ByVal keyData As Keys)
        Raise(c, "OnKeyDown", New KeyEventArgs(keyData))
        Raise(c, "OnKeyUp", New KeyEventArgs(keyData))
    End Sub

    ''' <summary>Types a value into a grid cell and presses Enter, as a cashier edits it.</summary>
    Public Shared Sub EditCell(ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid, ByVal row As Integer, ByVal col As String, ByVal text As String)
        fg.Row = row
        fg.Col = fg.Cols(col).Index
        Press(fg, text(0))
        Dim editor As TextBox = fg.Controls.OfType(Of TextBox)().Last()
        editor.Text = text
        Key(editor, Keys.Enter)
    End Sub

    ''' <summary>Clicks a grid cell: on its "..." button, or on its check box.</summary>
    Public Shared Sub ClickCell(ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid, ByVal row As Integer, ByVal col As String)
        Dim rect As Rectangle = fg.GetCellRect(row, fg.Cols(col).Index)
        ' A cell past the grid's right edge is scrolled into view, as a user drags the scroll bar.
        If rect.Right > fg.ClientSize.Width - 20 Then
            Dim bar As HScrollBar = fg.Controls.OfType(Of HScrollBar)().First()
            bar.Value = Math.Min(bar.Maximum, bar.Value + rect.Right - fg.ClientSize.Width + 40)
        End If
        rect = fg.GetCellRect(row, fg.Cols(col).Index)
        Raise(fg, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, rect.Right - 4, rect.Top + 4, 0))
    End Sub

    ''' <summary>Double-clicks the given row of a grid, or any control.</summary>
    Public Shared Sub DoubleClick(ByVal c As Control, Optional ByVal row As Integer = -1)
        If row >= 0 Then CType(c, C1.Win.C1FlexGrid.C1FlexGrid).Row = row
        Raise(c, "OnDoubleClick", EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' In the next open-file dialog, opens path's folder, then types path and presses Open, as a user
    ''' does. The dialog starts in the folder of its last use (kept in ~/.mono/mwf_config), or on the
    ''' Desktop when that folder is gone, and Mono refuses any path while the folder shown is missing.
    ''' Each folder shown starts a thread that draws its pictures' thumbnails, and Mono deadlocks when
    ''' the folder changes or the dialog closes while that thread waits on the dialog, so each step
    ''' waits for the thumbnails first, as a user's pace does.
    ''' </summary>
    Public Shared Sub PickFile(ByVal path As String)
        Dim t As New Timer With {.Interval = 30}
        AddHandler t.Tick, Sub()
                               Dim dlg As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.GetType().Name = "DialogForm")
                               If dlg Is Nothing Then Return
                               t.Stop()
                               Dim name As ComboBox = dlg.Controls.OfType(Of ComboBox)().ElementAt(1)
                               Dim open As Button = dlg.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open")
                               Wait(1000)
                               name.Text = IO.Path.GetDirectoryName(path)
                               open.PerformClick()
                               Wait(1000)
                               name.Text = path
                               dlg.BeginInvoke(New MethodInvoker(Sub() open.PerformClick()))
                           End Sub
        t.Start()
    End Sub

    ''' <summary>Lets the message loop run for a while (timers, queued events).</summary>
    Public Shared Sub Wait(ByVal ms As Integer)
        Dim until As Date = Date.Now.AddMilliseconds(ms)
        Do While Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Public Shared Sub Raise(ByVal c As Control, ByVal method As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, New Object() {e})
    End Sub

    ' A thread of its own asks the UI thread to look for dialogs, through the newest window shown:
    ' Mono serves no timer while a dialog that a timer opened is up, and nothing posted to a window
    ' that a dialog disables, but it still runs what is posted to the dialog itself.
    Private Sub Post(ByVal state As Object)
        Try
            Dim target As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible AndAlso f.IsHandleCreated)
            If target Is Nothing Then target = Anchor
            target.BeginInvoke(New MethodInvoker(AddressOf Look))
        Catch ex As Exception
            ' A window closed meanwhile, or the harness is being disposed.
        End Try
        ' The next look is timed only now, so callbacks never overlap on a slow first run and two
        ' threads never compile this code at once (see Collections.vb).
        Try
            Watcher.Change(30, Threading.Timeout.Infinite)
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    ' Every window shown is kept from the garbage collector: Mono's finalizer of an undisposed form
    ' that had an owner lays out its disposed controls and ends the process.
    Private Shared ReadOnly Kept As New HashSet(Of Form)

    Private Sub Look()
        ' A dialog that was closed and is shown again (a default instance) is answered again.
        Seen.RemoveWhere(Function(f) Not f.Visible)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.Visible Then Kept.Add(f)
            If Not f.Visible OrElse Seen.Contains(f) Then Continue For
            If f.GetType().Name = "MessageBoxForm" OrElse f.GetType() Is GetType(Form) OrElse Handlers.ContainsKey(f.GetType()) Then
                Seen.Add(f)
                ' Answered after this look returns, so that dialogs its handler raises are seen too.
                f.BeginInvoke(New MethodInvoker(Sub() Reply(f)))
            End If
        Next
    End Sub

    Private Sub Reply(ByVal f As Form)
        If f.IsDisposed Then Return
        If f.GetType().Name = "MessageBoxForm" Then
            Messages.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
            Dim buttons = CType(f.GetType().GetField("msgbox_buttons", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), MessageBoxButtons)
            f.DialogResult = If(buttons = MessageBoxButtons.YesNo OrElse buttons = MessageBoxButtons.YesNoCancel, Answer, DialogResult.OK)
        ElseIf f.GetType() Is GetType(Form) AndAlso f.Controls.OfType(Of TextBox)().Count = 1 Then
            ' Visual Basic's InputBox: a plain form with a prompt, a text box, OK and Cancel.
            Messages.Add(f.Controls.OfType(Of Label)().First().Text)
            f.Controls.OfType(Of TextBox)().First().Text = InputText
            f.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
        ElseIf Handlers.ContainsKey(f.GetType()) Then
            Handlers(f.GetType())(f)
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Using stopped As New Threading.ManualResetEvent(False)
            Watcher.Dispose(stopped)
            stopped.WaitOne()
        End Using
        Application.DoEvents()
        Anchor.Dispose()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Close()
        Next
    End Sub
End Class
