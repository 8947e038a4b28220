' Launches a fixed executable on the device at a repeating interval chosen in a combo box.
' Activating from a menu item sets nextengage to the first launch time and enables Timer1. Each
' tick compares the clock with that time and, on a match, reschedules and starts the process
' through the coredll CreateProcess and CloseHandle imports. The "full hour" choice ignores
' nextengage and instead fires when the minute is zero, using ora to remember the hour already
' handled. Other menu items close the form or show a fixed message.
Option Strict Off
Option Explicit On 
Imports System.Runtime.InteropServices
Imports System.Security.Principal
Imports System.Windows.Forms
Imports System
Imports Microsoft.Win32
Public Class Form1

    ''' <summary>
    ''' Entry point; runs the form's message loop until the form is closed.
    ''' </summary>
    Public Shared Sub Main()
        Application.Run(New Form1())
    End Sub

    ''' <summary>
    ''' Native process creation from coredll, the Windows CE system library; no caller here reads
    ''' its return value.
    ''' </summary>
    <DllImport("coredll.dll", EntryPoint:="CreateProcess")> _
    Protected Shared Function CreateProcess(ByVal imageName As String, ByVal cmdLine As String, ByVal lpProcessAttributes As IntPtr, ByVal lpThreadAttributes As IntPtr, ByVal boolInheritHandles As Int32, ByVal dwCreationFlags As Int32, ByVal lpEnvironment As IntPtr, ByVal lpCurrentDir As IntPtr, ByVal si As Byte(), ByVal pi As ProcessInfo) As Int32
    End Function
    ''' <summary>
    ''' Takes the handle as a 32-bit Integer, matching the handle fields of ProcessInfo.
    ''' </summary>
    <DllImport("coredll.dll", EntryPoint:="CloseHandle")> _
    Protected Shared Function CloseHandle(ByVal hObject As Integer) As Int32
    End Function
    ''' <summary>
    ''' Time of the next launch for the interval modes. Only its Hour and Minute are compared, so
    ''' its date part plays no role.
    ''' </summary>
    Private nextengage As Date
    ''' <summary>
    ''' Hour already handled in "full hour" mode, held as text.
    ''' </summary>
    Private ora As String
    ''' <summary>
    ''' Receives the handles and ids from CreateProcess. The two handles are closed after each launch.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Class ProcessInfo
        Public hProcess As Integer
        Public hThread As Integer
        Public ProcessID As Integer
        Public ThreadID As Integer
    End Class
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()


    End Sub

    ''' <summary>
    ''' Reads ComboBox1.Text on every tick. Changing the selection after activation therefore
    ''' changes the interval applied at the next reschedule without resetting nextengage. Text that
    ''' matches none of the options does nothing.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        'if something was selected in combobox it will be checked where for usage in the queries below 

        If ComboBox1.Text = "1 minute" Then
            ' A match on hour and minute holds for a whole minute, so nextengage is moved on
            ' before launching and the later ticks of that minute miss. Example: activating at
            ' 10:05:20 gives 10:06:20. The first tick in 10:06 already matches and sets the next
            ' launch to 10:07, counted from that tick.
            If nextengage.Hour = Now.Hour And nextengage.Minute = Now.Minute Then
                nextengage = Now
                nextengage = nextengage.AddMinutes(1)
                ' Zero-filled 129-byte buffer, indices 0 to 128, passed as the startup information
                ' argument.
                Dim si(128) As Byte
                Dim pi As New ProcessInfo
                ' Passes no arguments, no inherited handles and no creation flags, with the
                ' default environment and directory.
                CreateProcess("\Storage Card\Program Files\StarTime\startime.exe", "", IntPtr.Zero, IntPtr.Zero, 0, 0, IntPtr.Zero, IntPtr.Zero, si, pi)
                ' Both handles are closed right away. This does not end the process, and the form
                ' keeps no handle to it.
                CloseHandle(pi.hProcess)
                CloseHandle(pi.hThread)
            End If
        End If
        If ComboBox1.Text = "10 minutes" Then
            If nextengage.Hour = Now.Hour And nextengage.Minute = Now.Minute Then
                nextengage = Now
                ' Example: a match at 10:15:30 sets the next launch to 10:25:30, which is tested
                ' as 10:25.
                nextengage = nextengage.AddMinutes(10)
                Dim si(128) As Byte
                Dim pi As New ProcessInfo
                CreateProcess("\Storage Card\Program Files\StarTime\startime.exe", "", IntPtr.Zero, IntPtr.Zero, 0, 0, IntPtr.Zero, IntPtr.Zero, si, pi)
                CloseHandle(pi.hProcess)
                CloseHandle(pi.hThread)
            End If
        End If
        If ComboBox1.Text = "15 minutes" Then
            If nextengage.Hour = Now.Hour And nextengage.Minute = Now.Minute Then
                nextengage = Now
                nextengage = nextengage.AddMinutes(15)
                Dim si(128) As Byte
                Dim pi As New ProcessInfo
                CreateProcess("\Storage Card\Program Files\StarTime\startime.exe", "", IntPtr.Zero, IntPtr.Zero, 0, 0, IntPtr.Zero, IntPtr.Zero, si, pi)
                CloseHandle(pi.hProcess)
                CloseHandle(pi.hThread)
            End If
        End If
        If ComboBox1.Text = "30 minutes" Then
            If nextengage.Hour = Now.Hour And nextengage.Minute = Now.Minute Then
                nextengage = Now
                nextengage = nextengage.AddMinutes(30)
                Dim si(128) As Byte
                Dim pi As New ProcessInfo
                CreateProcess("\Storage Card\Program Files\StarTime\startime.exe", "", IntPtr.Zero, IntPtr.Zero, 0, 0, IntPtr.Zero, IntPtr.Zero, si, pi)
                CloseHandle(pi.hProcess)
                CloseHandle(pi.hThread)
            End If
        End If
        If ComboBox1.Text = "1 hour" Then
            If nextengage.Hour = Now.Hour And nextengage.Minute = Now.Minute Then
                nextengage = Now
                ' With 60 minutes, the next match is the same minute of the following hour.
                nextengage = nextengage.AddMinutes(60)
                Dim si(128) As Byte
                Dim pi As New ProcessInfo
                CreateProcess("\Storage Card\Program Files\StarTime\startime.exe", "", IntPtr.Zero, IntPtr.Zero, 0, 0, IntPtr.Zero, IntPtr.Zero, si, pi)
                CloseHandle(pi.hProcess)
                CloseHandle(pi.hThread)
            End If
        End If
        If ComboBox1.Text = "full hour" Then
            ' Under Option Strict Off both strings convert to the number 0, so either test matches
            ' the same minute.
            If Now.Minute = "0" Or Now.Minute = "00" Then
                ' ora remembers the hour already announced, so the sixty ticks of minute zero
                ' launch only once. The hour is compared as text, so while ora is unset no hour,
                ' midnight included, matches it.
                If CStr(Now.Hour) <> ora Then
                    ' Stores the hour in its text form through implicit conversion.
                    ora = Now.Hour
                    Dim si(128) As Byte
                    Dim pi As New ProcessInfo
                    CreateProcess("\Storage Card\Program Files\StarTime\startime.exe", "", IntPtr.Zero, IntPtr.Zero, 0, 0, IntPtr.Zero, IntPtr.Zero, si, pi)
                    CloseHandle(pi.hProcess)
                    CloseHandle(pi.hThread)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Closing the main form ends Application.Run and so the program.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Shows a fixed text in a message box.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        System.Windows.Forms.MessageBox.Show("http://www.dorviria.ro/startime/index.htm")
    End Sub

    ''' <summary>
    ''' Activation sets the first launch one interval after now, reports it and enables Timer1.
    ''' Choosing this again restarts the schedule from the current time.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        If ComboBox1.Text = "1 minute" Then
            nextengage = Now
            nextengage = nextengage.AddMinutes(1)
        End If
        If ComboBox1.Text = "10 minutes" Then
            nextengage = Now
            nextengage = nextengage.AddMinutes(10)
        End If
        If ComboBox1.Text = "15 minutes" Then
            nextengage = Now
            nextengage = nextengage.AddMinutes(15)
        End If
        If ComboBox1.Text = "30 minutes" Then
            nextengage = Now
            nextengage = nextengage.AddMinutes(30)
        End If
        If ComboBox1.Text = "1 hour" Then
            nextengage = Now
            nextengage = nextengage.AddMinutes(60)
        End If
        If ComboBox1.Text = "full hour" Then
            ' The "full hour" branch of Timer1_Tick does not read this value; that mode relies on
            ' the minute being zero and on ora.
            nextengage = Now
        End If

        If ComboBox1.Text = "full hour" Then
            MessageBox.Show("Activated...")
        Else
            MessageBox.Show("Current time: " & Now.ToShortTimeString & "; Next announce: " & nextengage.ToShortTimeString)
        End If
        ' The timer is enabled after nextengage is set, so the first tick compares against the new
        ' time.
        Timer1.Enabled = True
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click

    End Sub
End Class
