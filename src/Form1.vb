Imports System.IO
Imports System.Threading

Public Class Form1
    ''' <summary>
    ''' Counts down Timer2 ticks before the window hides to the tray: starting at 5, the form hides
    ''' on the fifth tick.
    ''' </summary>
    Dim sek As Integer = 5

    ''' <summary>
    ''' Timer1 polls for the restart trigger file, and Timer2 runs the hide countdown.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Timer1.Start()
        Timer2.Start()
    End Sub

    ''' <summary>
    ''' Fills ListBox1 with the non-empty lines of OCR_process.ini, which are the names kill_proces
    ''' ends. If the file is missing, it shows a message and closes the form.
    ''' </summary>
    Private Sub get_info()
        Dim fileReader As System.IO.StreamReader
        If System.IO.File.Exists("C:\Temp\OCR_process.ini") Then
            ' The list is cleared first so each restart cycle reads a fresh list instead of
            ' appending duplicates.
            ListBox1.Items.Clear()
            Dim myFile = "C:\Temp\OCR_process.ini"

            fileReader = New System.IO.StreamReader(myFile, System.Text.Encoding.UTF8, True)
            Dim line As Object
            line = fileReader.ReadLine()
            Do While line IsNot Nothing

                Console.WriteLine(line)
                ' Blank lines are skipped so no empty name reaches taskkill.
                If (line = "") Then
                Else
                    ListBox1.Items.Add(line)
                End If
                line = fileReader.ReadLine()
            Loop
            fileReader.Close()
        Else
            MsgBox("Не е намерен файла: C:\Temp\OCR_process.ini")
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Reads OCR_processs.ini into ListBox2 in the same way, giving the list that Start_proces
    ''' launches.
    ''' </summary>
    Private Sub get_infoS()
        Dim fileReader As System.IO.StreamReader
        If System.IO.File.Exists("C:\Temp\OCR_processs.ini") Then
            ListBox2.Items.Clear()
            Dim myFile = "C:\Temp\OCR_processs.ini"

            fileReader = New System.IO.StreamReader(myFile, System.Text.Encoding.UTF8, True)
            Dim line As Object
            line = fileReader.ReadLine()
            Do While line IsNot Nothing

                Console.WriteLine(line)
                If (line = "") Then
                Else
                    ListBox2.Items.Add(line)
                End If
                line = fileReader.ReadLine()
            Loop
            fileReader.Close()
        Else
            MsgBox("Не е намерен файла: C:\Temp\OCR_processs.ini")
            Me.Close()
        End If
    End Sub
    Private Sub kill_proces()
        For i = 0 To ListBox1.Items.Count - 1
            ' Each name is wrapped in My.Settings.k on both sides and force-killed by image name,
            ' with the console window hidden.
            Shell("taskkill /f /im " & My.Settings.k & ListBox1.Items(i) & My.Settings.k, AppWinStyle.Hide)
        Next
    End Sub
    Private Sub Start_proces()
        For i = 0 To ListBox2.Items.Count - 1
            Process.Start(My.Settings.k & ListBox2.Items(i) & My.Settings.k)
        Next
        ' The trigger is deleted before Timer1 restarts, so the next tick does not rerun the cycle
        ' at once.
        If System.IO.File.Exists("C:\Temp\reboot.ini") Then
            Kill("C:\Temp\reboot.ini")
        End If

        Timer1.Start()

    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If File.Exists("C:\Temp\reboot.ini") = True Then
            ' Timer1 is stopped while the cycle runs so ticks cannot re-enter it.
            Timer1.Stop()
            get_info()
            get_infoS()
            ' A missing list file has already closed the form, so nothing is killed or started.
            If Me.IsDisposed Then Exit Sub

            kill_proces()
            ' Blocks the UI thread for 5000 ms between killing and starting.
            Thread.Sleep(5000)
            Start_proces()
        End If
    End Sub

    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        sek = sek - 1
        If sek = 0 Then
            Timer2.Stop()
            Me.Visible = False
            NotifyIcon1.Visible = True
        End If

    End Sub

    Private Sub NotifyIcon1_MouseDoubleClick(sender As Object, e As Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        Me.Visible = True
    End Sub
End Class
