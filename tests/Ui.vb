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
    Private ReadOnly Handlers As New Dictionary(Of Type, Action(Of Form))
    Private ReadOnly Seen As New HashSet(Of Form)
    Private WithEvents Clock As New Timer With {.Interval = 30}

    Public Sub New()
        Clock.Start()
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

    Private Shared Sub Raise(ByVal c As Control, ByVal method As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, New Object() {e})
    End Sub

    Private Sub Clock_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Clock.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Visible OrElse Seen.Contains(f) Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                Seen.Add(f)
                Messages.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                Dim buttons = CType(f.GetType().GetField("msgbox_buttons", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), MessageBoxButtons)
                f.DialogResult = If(buttons = MessageBoxButtons.YesNo OrElse buttons = MessageBoxButtons.YesNoCancel, Answer, DialogResult.OK)
            ElseIf Handlers.ContainsKey(f.GetType()) Then
                Seen.Add(f)
                Handlers(f.GetType())(f)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Clock.Stop()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Close()
        Next
    End Sub
End Class
