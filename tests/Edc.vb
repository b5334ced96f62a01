Imports System.Diagnostics
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' Starts the EDC terminal stand-in (stubs/Edc) on a pseudo-terminal linked under a /dev/ttyUSB name of its
''' own (Port), and gives the test's thread the Windows Forms synchronization context that Application.Run
''' gives the program, so that FrmPOSPaidEDC's worker reports back on that thread.
''' </summary>
Public Class Edc
    Implements IDisposable

    Public ReadOnly Port As String
    Private ReadOnly Terminal As Process
    Private ReadOnly OldContext As SynchronizationContext = SynchronizationContext.Current
    Private Shared Count As Integer

    ''' <summary>
    ''' Mono 6.8 takes the ENOTTY that a pseudo-terminal gives to the modem-signal ioctl for an error, so
    ''' SerialPort.Open fails on one; set_signal is answered by isatty instead, as stubs/start does through
    ''' MONO_CONFIG.
    ''' </summary>
    <DllImport("__Internal")>
    Private Shared Sub mono_dllmap_insert(ByVal assembly As IntPtr, ByVal dll As String, ByVal func As String, ByVal tdll As String, ByVal tfunc As String)
    End Sub

    Shared Sub New()
        mono_dllmap_insert(IntPtr.Zero, "MonoPosixHelper", "set_signal", "libMonoPosixHelper.so", "isatty")
    End Sub

    Public Sub New()
        Port = "/dev/ttyUSB" & Process.GetCurrentProcess().Id & "_" & Interlocked.Increment(Count)
        Terminal = Db.StartStandIn("Edc", Port)
        Terminal.StandardOutput.ReadLine()
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SynchronizationContext.SetSynchronizationContext(OldContext)
        Terminal.StandardInput.Close()
        If Not Terminal.WaitForExit(5000) Then Terminal.Kill()
    End Sub
End Class
