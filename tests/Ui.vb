Imports System.Reflection
Imports System.Threading

' The screens share one message loop under Mono, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Clicks the screens' buttons as a user would and answers the message boxes they show.
''' </summary>
Friend Module Ui

    ''' <summary>Caption and text of each MessageBox shown during the last ClickAndWait.</summary>
    Friend ReadOnly Messages As New List(Of String)

    ''' <summary>
    ''' Clicks the button, then pumps messages until the job ends and the button is enabled again.
    ''' Each MessageBox shown meanwhile is recorded in Messages and closed with answer.
    ''' </summary>
    Friend Sub ClickAndWait(button As Button, Optional answer As DialogResult = DialogResult.OK)
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Messages.Clear()
        Dim textField = GetType(MessageBox).GetNestedType("MessageBoxForm", BindingFlags.NonPublic).GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Using timer As New Windows.Forms.Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If textField.DeclaringType.IsInstanceOfType(f) AndAlso f.Visible Then
                                               Messages.Add(f.Text & ": " & textField.GetValue(f).ToString())
                                               f.DialogResult = answer
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            button.PerformClick()
            Dim deadline = DateTime.Now.AddSeconds(60)
            While Not button.Enabled AndAlso DateTime.Now < deadline
                Application.DoEvents()
                Thread.Sleep(10)
            End While
        End Using
        Assert.True(button.Enabled, "The job did not end within a minute.")
    End Sub

    ''' <summary>
    ''' The temp folder that the README's test command gives this run: everything in it was made
    ''' since the test host started.
    ''' </summary>
    Friend Function OwnTemp() As String
        Dim temp = Path.GetTempPath()
        Dim started = Process.GetCurrentProcess().StartTime
        Assert.True(Directory.EnumerateFileSystemEntries(temp).All(Function(e) File.GetLastWriteTime(e) >= started),
                    "Run the tests with the README's command, which gives them a temp folder of their own.")
        ' The test host shadow-copies its adapter here with the packages' old dates. They are made
        ' new, so that a scan lists only what a test plants and a clean deletes only that.
        For Each f In Directory.EnumerateFiles(temp, "*", SearchOption.AllDirectories)
            File.SetLastWriteTime(f, DateTime.Now)
        Next
        Return temp
    End Function

    ''' <summary>Writes a file whose last write is two days old.</summary>
    Friend Function OldFile(folder As String, name As String, size As Integer) As String
        Directory.CreateDirectory(folder)
        Dim f = Path.Combine(folder, name)
        File.WriteAllBytes(f, New Byte(size - 1) {})
        File.SetLastWriteTime(f, DateTime.Now.AddDays(-2))
        Return f
    End Function

End Module
