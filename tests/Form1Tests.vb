Imports System.IO
Imports System.Reflection

' Drives Form1 as the program makes it, in a new working folder: under Mono the C:\Temp\... names are files there.
Public Class Form1Tests
    ''' <summary>
    ''' Each test instance gets its own new folder, named from a GUID in "N" form (32 hex digits
    ''' with no hyphens), so no files from one test are seen by another.
    ''' </summary>
    Private ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "ocrkill-" & Guid.NewGuid().ToString("N"))).FullName

    Public Sub New()
        ' The current directory is set per process, so each relative path used below, such as the
        ' C:\Temp\... names and "started", resolves inside this test's folder.
        Directory.SetCurrentDirectory(Folder)
    End Sub

    Private Shared Sub Raise(form As Form1, handler As String, Optional e As EventArgs = Nothing)
        ' Calls a private handler by name, with the form as sender and EventArgs.Empty when no e
        ' is given; a misspelled handler makes GetMethod return Nothing, and Invoke then throws.
        GetType(Form1).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {form, If(e, EventArgs.Empty)})
    End Sub

    <Fact>
    Public Sub Start_LoadStartsTimersAndFiveTicksHideToTray()
        Using form As New Form1()
            form.Show()
            Assert.True(form.Timer1.Enabled AndAlso form.Timer2.Enabled)
            ' Four ticks must leave the window shown, and the fifth must hide it, so this pins the
            ' count at exactly five.
            For tick = 1 To 4
                Raise(form, "Timer2_Tick")
            Next
            Assert.True(form.Visible)
            Raise(form, "Timer2_Tick")
            Assert.False(form.Visible)
            Assert.False(form.Timer2.Enabled)
            Assert.True(form.NotifyIcon1.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub Tray_DoubleClickShowsWindow()
        Using form As New Form1()
            form.Show()
            form.Visible = False
            Raise(form, "NotifyIcon1_MouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
            Assert.True(form.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub RebootIni_KillsListedProcessesStartsListedProgramsAndWatchesAgain()
        ' Next's upper bound is exclusive, so the name runs from ocrt100000 to ocrt999998;
        ' kill-by-name can then match only this copy.
        Dim name = "ocrt" & New Random().Next(100000, 999999)
        Dim program = Path.Combine(Folder, "program")
        File.Copy("/bin/sleep", name)
        File.WriteAllText(program, "#!/bin/sh" & vbLf & "touch started" & vbLf)
        Process.Start("chmod", "+x " & program).WaitForExit()
        Dim running = Process.Start(Path.Combine(Folder, name), "60")
        ' The trailing blank line must not become a list entry, as the ListBox1 check below shows.
        File.WriteAllText("C:\Temp\OCR_process.ini", name & vbLf & vbLf)
        File.WriteAllText("C:\Temp\OCR_processs.ini", program & vbLf)
        File.WriteAllText("C:\Temp\reboot.ini", "")
        Global.OCR_kill.My.Settings.k = ""  ' as README's start sets it under Mono
        Using form As New Form1()
            form.Show()
            Raise(form, "Timer1_Tick")
            ' sleep was given 60 seconds, so a return within one second means the form killed it.
            Assert.True(running.WaitForExit(1000))
            Assert.Equal({name}, form.ListBox1.Items.Cast(Of String)())
            Assert.Equal({program}, form.ListBox2.Items.Cast(Of String)())
            ' The script touches "started" in the current folder, and the loop polls for up to
            ' five seconds.
            Assert.True(Threading.SpinWait.SpinUntil(Function() File.Exists("started"), 5000))
            Assert.False(File.Exists("C:\Temp\reboot.ini"))
            Assert.True(form.Timer1.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub MissingList_ShowsMessageAndCloses()
        File.WriteAllText("C:\Temp\OCR_processs.ini", "")
        File.WriteAllText("C:\Temp\reboot.ini", "")
        Dim shown As New List(Of String)
        ' Every 100 ms the closer shuts any other open form, so a dialog raised inside Timer1_Tick
        ' cannot block the test.
        Using closer As New Timer With {.Interval = 100}, form As New Form1()
            AddHandler closer.Tick,
                Sub()
                    For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(open) open IsNot form).ToList()
                        ' All private instance fields are read, and non-string fields give
                        ' Nothing; the text can therefore be found without knowing its field name.
                        shown.AddRange(box.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance).Select(Function(field) TryCast(field.GetValue(box), String)))
                        box.Close()
                    Next
                End Sub
            closer.Start()
            form.Show()
            Raise(form, "Timer1_Tick")
            ' OCR_process.ini was never written, so the message must name that missing file.
            Assert.Contains(shown, Function(text) text IsNot Nothing AndAlso text.EndsWith("C:\Temp\OCR_process.ini"))
            Assert.True(form.IsDisposed)
        End Using
    End Sub
End Class
