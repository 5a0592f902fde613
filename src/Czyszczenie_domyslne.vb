' A Windows Forms window that finds files not written in the last 24 hours in the temp, log and
' browser cache folders the user ticks, lists them grouped by source, and deletes them on request.
' Scanning makes two background passes: the first counts matching files to set the progress bar
' maximum, and the second builds list items and sends them to the UI thread in batches through
' Invoke. Each item's Tag holds the full file path, which is how cleaning finds the files to
' delete. The counter fields are written from worker threads, so they are updated with
' Interlocked.
Imports System.IO

Public Class Czyszczenie_domyslne

    ''' <summary>
    ''' Number of files listed by the last scan; reset in BtnScan_Click and incremented by
    ''' ScanFolderSafe.
    ''' </summary>
    Private filesFound As Integer = 0
    ''' <summary>
    ''' Sum in bytes of the listed files, shown in MB when the scan ends.
    ''' </summary>
    Private totalSize As Long = 0
    Private deletedSize As Long = 0
    ''' <summary>
    ''' Result of the counting pass, used as ProgressBar1.Maximum for the listing pass.
    ''' </summary>
    Private scannedFiles As Integer = 0

    ''' <summary>
    ''' Rebuilt on each scan from the checkboxes, then read by both background passes.
    ''' </summary>
    Private scanTargets As New List(Of ScanTarget)()
    ''' <summary>
    ''' Keys must match the GroupName values set in BtnScan_Click; an unknown key makes the lookup
    ''' in ScanFolderSafe throw inside its per-file Try, so that file is silently left out.
    ''' </summary>
    Private lvGroups As New Dictionary(Of String, ListViewGroup)

    ''' <summary>
    ''' Sets button styling, list columns and the source groups before any scan can run.
    ''' </summary>
    Private Sub Czyszczenie_domyslne_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        btnScan.FlatStyle = FlatStyle.Flat
        btnClean.FlatStyle = FlatStyle.Flat
        btnScan.BackColor = Color.FromArgb(0, 122, 204)
        btnClean.BackColor = Color.FromArgb(0, 122, 204)
        btnScan.ForeColor = Color.White
        btnClean.ForeColor = Color.White
        lblStatus.Text = "Gotowe"

        ProgressBar1.Minimum = 0
        ProgressBar1.Value = 0

        ListView1.View = View.Details
        ListView1.FullRowSelect = True
        ListView1.GridLines = False
        ListView1.Scrollable = True
        ListView1.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top Or AnchorStyles.Bottom

        ListView1.Columns.Clear()
        ListView1.Columns.Add("Plik").Width = 350
        ListView1.Columns.Add("Rozmiar", 160)
        ListView1.Columns.Add("Typ", 150)

        ' Both collections are cleared first because Dictionary.Add throws on a duplicate key if
        ' Load runs again.
        lvGroups.Clear()
        ListView1.Groups.Clear()

        lvGroups.Add("System", New ListViewGroup("System", "Pliki systemowe i tymczasowe"))
        lvGroups.Add("Chrome", New ListViewGroup("Chrome", "Google Chrome"))
        lvGroups.Add("Edge", New ListViewGroup("Edge", "Microsoft Edge"))
        lvGroups.Add("Firefox", New ListViewGroup("Firefox", "Mozilla Firefox"))
        lvGroups.Add("Opera", New ListViewGroup("Opera", "Opera / Opera GX"))
        lvGroups.Add("Brave", New ListViewGroup("Brave", "Brave Browser"))

        ' Items are later given these same group objects, so the groups must be in
        ' ListView1.Groups for grouping to show.
        For Each g In lvGroups.Values
            ListView1.Groups.Add(g)
        Next
    End Sub

    ' --- LICZENIE ---
    Private Sub CountFilesSafe(folder As String)
        ' Recursively counts files older than one day, using the same date test as ScanFolderSafe
        ' so the total roughly matches the number of items listed later. If a folder cannot be
        ' listed, the outer Catch skips it and all of its subfolders.
        Try
            Dim files = Directory.GetFiles(folder)
            Dim localCount = 0
            ' The cutoff is taken again on every call, so a later folder uses a slightly later
            ' time than an earlier one.
            Dim cutoff As DateTime = DateTime.Now.AddDays(-1)

            For Each f In files
                Try
                    Dim fi As New FileInfo(f)
                    ' Liczymy tylko te pliki które spełniają warunek 1 dnia
                    If fi.LastWriteTime < cutoff Then
                        localCount += 1
                    End If
                Catch
                End Try
            Next

            ' Adds once per folder instead of once per file, which keeps contention on the shared
            ' counter low.
            Threading.Interlocked.Add(scannedFiles, localCount)

            For Each sub_folder In Directory.GetDirectories(folder)
                CountFilesSafe(sub_folder)
            Next
        Catch
        End Try
    End Sub

    ' --- SKANOWANIE ---
    Private Sub ScanFolderSafe(folder As String, groupName As String)
        ' Buffers items for this folder only, so each recursive call flushes its own items before
        ' it descends.
        Dim localItems As New List(Of ListViewItem)
        Dim cutoff As DateTime = DateTime.Now.AddDays(-1)

        Try
            For Each f In Directory.GetFiles(folder)
                Try
                    Dim fi As New FileInfo(f)
                    ' Jeśli plik jest NOWSZY niż cutoff (czyli młodszy niż 24h), pomijamy go
                    If fi.LastWriteTime >= cutoff Then Continue For

                    Threading.Interlocked.Increment(filesFound)
                    Threading.Interlocked.Add(totalSize, fi.Length)

                    Dim fileName = Path.GetFileName(f)
                    Dim item As New ListViewItem(fileName)

                    ' Size in KB rounded to two places, for example 1536 bytes gives 1536 / 1024 =
                    ' 1.5 KB.
                    item.SubItems.Add((Math.Round(fi.Length / 1024, 2)).ToString() & " KB")
                    item.SubItems.Add(fi.Extension)
                    item.ToolTipText = f
                    ' BtnClean_Click reads this full path back to delete the file; the tooltip
                    ' shows the same path.
                    item.Tag = f
                    item.Group = lvGroups(groupName)

                    localItems.Add(item)

                    ' Flushes every 50 items. The array copy is needed because the list is cleared
                    ' before the Invoke lambda reads the items.
                    If localItems.Count >= 50 Then
                        Dim tempItems = localItems.ToArray()
                        localItems.Clear()
                        Invoke(Sub()
                                   ListView1.Items.AddRange(tempItems)
                                   ' The value is capped at Maximum because setting Value above it
                                   ' throws. This pass computes its own cutoff and can find more
                                   ' files than the counting pass did.
                                   Dim newVal As Integer = ProgressBar1.Value + tempItems.Length
                                   If newVal <= ProgressBar1.Maximum Then
                                       ProgressBar1.Value = newVal
                                   Else
                                       ProgressBar1.Value = ProgressBar1.Maximum
                                   End If
                               End Sub)
                    End If
                Catch
                End Try
            Next

            ' Sends whatever is left under 50 items, with the same cap on the progress bar.
            If localItems.Count > 0 Then
                Dim tempItems = localItems.ToArray()
                Invoke(Sub()
                           ListView1.Items.AddRange(tempItems)
                           Dim newVal As Integer = ProgressBar1.Value + tempItems.Length
                           If newVal <= ProgressBar1.Maximum Then
                               ProgressBar1.Value = newVal
                           Else
                               ProgressBar1.Value = ProgressBar1.Maximum
                           End If
                       End Sub)
            End If

            ' Subfolders are handled only after this folder's items are on screen, so the list
            ' fills folder by folder.
            For Each sub_folder In Directory.GetDirectories(folder)
                ScanFolderSafe(sub_folder, groupName)
            Next

        Catch
        End Try
    End Sub

    ' --- KILLER PRZEGLĄDARKI ---
    Private Function ZabijProcesPrzegladarki(processName As String, displayName As String) As Boolean
        ' Returns False only when the user presses Cancel. Yes kills every process with that name,
        ' and No continues without closing anything. If no such process is running, it returns
        ' True without asking.
        Dim procs = System.Diagnostics.Process.GetProcessesByName(processName)
        If procs.Length > 0 Then
            Dim result = MessageBox.Show($"Wykryto, że przeglądarka {displayName} jest aktualnie uruchomiona." & vbCrLf &
                                       "Aby skutecznie wyczyścić jej pamięć podręczną, należy ją zamknąć." & vbCrLf & vbCrLf &
                                       "Czy chcesz zamknąć ją automatycznie teraz?",
                                       "Wykryto uruchomioną przeglądarkę",
                                       MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
            If result = DialogResult.Yes Then
                For Each p In procs
                    Try
                        p.Kill()
                        ' Waits at most two seconds per process; a kill that fails or times out is
                        ' ignored.
                        p.WaitForExit(2000)
                    Catch
                    End Try
                Next
                Return True
            ElseIf result = DialogResult.No Then
                Return True
            Else
                Return False
            End If
        End If
        Return True
    End Function

    Private Sub EmptyRecycleBin()
        ' Runs the PowerShell Clear-RecycleBin cmdlet with -Force in a hidden window and blocks
        ' until it exits. Any error is swallowed, so the caller gets no sign of success. It is
        ' called from a worker task, so the wait does not freeze the UI.
        Try
            Dim psi As New System.Diagnostics.ProcessStartInfo()
            psi.FileName = "powershell.exe"
            psi.Arguments = "-Command Clear-RecycleBin -Force"
            psi.WindowStyle = System.Diagnostics.ProcessWindowStyle.Hidden
            psi.CreateNoWindow = True

            Using p As System.Diagnostics.Process = System.Diagnostics.Process.Start(psi)
                p.WaitForExit()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Private Async Sub BtnScan_Click(sender As Object, e As EventArgs) Handles btnScan.Click
        ' The counters are reset on the UI thread before any worker task can write to them.
        filesFound = 0
        totalSize = 0
        scannedFiles = 0

        ListView1.Items.Clear()
        scanTargets.Clear()
        ' The button stays disabled until the scan finishes, and both the early return and the
        ' normal end enable it again.
        btnScan.Enabled = False

        If chkTemp.Checked Then scanTargets.Add(New ScanTarget() With {.FolderPath = System.IO.Path.GetTempPath(), .GroupName = "System"})
        If chkWindowsTemp.Checked Then scanTargets.Add(New ScanTarget() With {.FolderPath = "C:\Windows\Temp", .GroupName = "System"})
        If chkPrefetch.Checked Then scanTargets.Add(New ScanTarget() With {.FolderPath = "C:\Windows\Prefetch", .GroupName = "System"})
        If chkLogs.Checked Then
            scanTargets.Add(New ScanTarget() With {.FolderPath = "C:\Windows\Logs", .GroupName = "System"})
            scanTargets.Add(New ScanTarget() With {.FolderPath = "C:\Windows\System32\LogFiles", .GroupName = "System"})
            scanTargets.Add(New ScanTarget() With {.FolderPath = System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData), "CrashDumps"), .GroupName = "System"})
        End If

        Dim localAppData As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        Dim appData As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)

        ' The base path ends in a backslash, so adding "Cache" gives ...\Default\Cache. The Chrome
        ' and Edge folders are not checked here; the Directory.Exists tests in the passes skip
        ' missing ones.
        If chkChrome.Checked Then
            Dim path = IO.Path.Combine(localAppData, "Google\Chrome\User Data\Default\")
            scanTargets.Add(New ScanTarget() With {.FolderPath = path & "Cache", .GroupName = "Chrome"})
            scanTargets.Add(New ScanTarget() With {.FolderPath = path & "Code Cache", .GroupName = "Chrome"})
            scanTargets.Add(New ScanTarget() With {.FolderPath = path & "GPUCache", .GroupName = "Chrome"})
        End If

        If chkEdge.Checked Then
            Dim path = IO.Path.Combine(localAppData, "Microsoft\Edge\User Data\Default\")
            scanTargets.Add(New ScanTarget() With {.FolderPath = path & "Cache", .GroupName = "Edge"})
            scanTargets.Add(New ScanTarget() With {.FolderPath = path & "Code Cache", .GroupName = "Edge"})
            scanTargets.Add(New ScanTarget() With {.FolderPath = path & "GPUCache", .GroupName = "Edge"})
        End If

        If chkFirefox.Checked Then
            Dim ffPath = IO.Path.Combine(appData, "Mozilla\Firefox\Profiles")
            If Directory.Exists(ffPath) Then
                ' Each Firefox profile has its own cache2 folder, so one target is added per
                ' profile that has one.
                For Each prof In Directory.GetDirectories(ffPath)
                    Dim cache2 = IO.Path.Combine(prof, "cache2")
                    If Directory.Exists(cache2) Then scanTargets.Add(New ScanTarget() With {.FolderPath = cache2, .GroupName = "Firefox"})
                Next
            End If
        End If

        If chkOpera.Checked Then
            Dim operaPath = IO.Path.Combine(appData, "Opera Software\Opera Stable\Cache")
            Dim operaGxPath = IO.Path.Combine(appData, "Opera Software\Opera GX Stable\Cache")
            If Directory.Exists(operaPath) Then scanTargets.Add(New ScanTarget() With {.FolderPath = operaPath, .GroupName = "Opera"})
            If Directory.Exists(operaGxPath) Then scanTargets.Add(New ScanTarget() With {.FolderPath = operaGxPath, .GroupName = "Opera"})
        End If

        If chkBrave.Checked Then
            Dim bravePath = IO.Path.Combine(localAppData, "BraveSoftware\Brave-Browser\User Data\Default\Cache")
            If Directory.Exists(bravePath) Then scanTargets.Add(New ScanTarget() With {.FolderPath = bravePath, .GroupName = "Brave"})
        End If

        lblStatus.Text = "Liczenie plików..."

        ' After the Await, code runs on the UI thread again, so the progress bar and label can be
        ' set directly.
        Await Task.Run(Sub()
                           For Each t In scanTargets
                               If Directory.Exists(t.FolderPath) Then CountFilesSafe(t.FolderPath)
                           Next
                       End Sub)

        ' With a count of zero there is nothing to list, so the listing pass is skipped and the
        ' list stays empty.
        If scannedFiles > 0 Then
            ProgressBar1.Value = 0
            ProgressBar1.Maximum = scannedFiles
        Else
            lblStatus.Text = "Brak plików do analizy"
            btnScan.Enabled = True
            Return
        End If

        lblStatus.Text = "Skanowanie..."

        Await Task.Run(Sub()
                           For Each t In scanTargets
                               If Directory.Exists(t.FolderPath) Then ScanFolderSafe(t.FolderPath, t.GroupName)
                           Next
                       End Sub)

        ' Bytes are divided by 1024 twice, for example 5,242,880 bytes gives 5 MB.
        lblStatus.Text = "Znaleziono " & filesFound & " plików | " & Math.Round(totalSize / 1024 / 1024, 2) & " MB"
        btnScan.Enabled = True
    End Sub

    Private Async Sub BtnClean_Click(sender As Object, e As EventArgs) Handles btnClean.Click
        ' Sprawdzenie programów
        If chkChrome.Checked AndAlso Not ZabijProcesPrzegladarki("chrome", "Google Chrome") Then Return
        ' The browser checks run in this order, and a cancel at any of them stops the clean before
        ' anything is deleted.
        If chkEdge.Checked AndAlso Not ZabijProcesPrzegladarki("msedge", "Microsoft Edge") Then Return
        If chkFirefox.Checked AndAlso Not ZabijProcesPrzegladarki("firefox", "Mozilla Firefox") Then Return
        ' Or evaluates both calls, so the Opera GX prompt still appears after the Opera prompt is
        ' cancelled, and a cancel in either one stops the clean.
        If chkOpera.Checked AndAlso (Not ZabijProcesPrzegladarki("opera", "Opera") Or Not ZabijProcesPrzegladarki("opera_gx", "Opera GX")) Then Return
        If chkBrave.Checked AndAlso Not ZabijProcesPrzegladarki("brave", "Brave Browser") Then Return

        Dim deletedFiles As Integer = 0
        Dim skippedFiles As Integer = 0
        Dim deletedBytes As Long = 0

        Dim filesToDelete As New List(Of String)()
        ' The paths are collected on the UI thread because the worker task must not touch
        ' ListView1.
        For Each item As ListViewItem In ListView1.Items
            filesToDelete.Add(item.Tag.ToString())
        Next

        ' Sprawdzenie czy jest w ogóle co usuwać (plików lub kosza)
        If filesToDelete.Count = 0 AndAlso Not chkRecycleBin.Checked Then
            MessageBox.Show("Brak plików do usunięcia.", "Informacja")
            Return
        End If

        lblStatus.Text = "Usuwanie plików..."
        btnClean.Enabled = False

        Await Task.Run(Sub()
                           For Each f In filesToDelete
                               Try
                                   ' A file that vanished after the scan is counted as neither
                                   ' deleted nor skipped.
                                   If System.IO.File.Exists(f) Then
                                       ' The length is read before deleting and added only after
                                       ' Delete succeeds, so the freed total covers only files
                                       ' that were really removed.
                                       Dim length As Long = New System.IO.FileInfo(f).Length
                                       ' Clearing attributes such as read-only lets Delete work on
                                       ' those files.
                                       System.IO.File.SetAttributes(f, System.IO.FileAttributes.Normal)
                                       System.IO.File.Delete(f)
                                       System.Threading.Interlocked.Add(deletedBytes, length)
                                       System.Threading.Interlocked.Increment(deletedFiles)
                                   End If
                               Catch ex As Exception
                                   ' Every exception counts as skipped, whatever its cause.
                                   System.Threading.Interlocked.Increment(skippedFiles)
                               End Try
                           Next

                           ' Wywołanie usunięcia kosza wewnątrz asynchronicznego zadania
                           If chkRecycleBin.Checked Then
                               EmptyRecycleBin()
                           End If
                       End Sub)

        ' After the Await, the locals the task updated are read on the UI thread.
        deletedSize = deletedBytes
        Dim mb = Math.Round(deletedSize / 1024 / 1024, 2)
        lblStatus.Text = "Odzyskano: " & mb & " MB"
        MessageBox.Show("Usunięto plików: " & deletedFiles & vbCrLf &
                    "Pominięto plików (w użyciu): " & skippedFiles & vbCrLf &
                    "Odzyskano miejsca: " & mb & " MB", "Gotowe")
        ' The list is cleared even when some files were skipped, so those files show again only
        ' after a new scan.
        ListView1.Items.Clear()
        ProgressBar1.Value = 0
        btnClean.Enabled = True
    End Sub

    ''' <summary>
    ''' Pairs a folder to scan with the lvGroups key under which its files are listed.
    ''' </summary>
    Private Structure ScanTarget
        Public FolderPath As String
        Public GroupName As String
    End Structure

End Class
