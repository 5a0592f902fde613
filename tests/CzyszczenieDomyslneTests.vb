''' <summary>
''' Runs the default-cleaning screen against real files planted in the run's own temp folder. It
''' presses the screen's buttons through ClickAndWait, then checks the list, the status label and
''' the message boxes recorded in Messages. The constructor shows the form before any test touches
''' its boxes. Each test plants files, either with OldFile or as fresh writes, before it scans or
''' cleans. Dispose disposes the form and removes whatever the test added to planted.
''' </summary>
Public Class CzyszczenieDomyslneTests
    Implements IDisposable

    Private ReadOnly form As New Czyszczenie_domyslne()
    Private ReadOnly planted As New List(Of String)

    Public Sub New()
        form.Show()
        ' Only the user's temp folder is scanned; it is the test's own.
        For Each c In {form.chkWindowsTemp, form.chkPrefetch, form.chkLogs, form.chkChrome, form.chkEdge, form.chkFirefox, form.chkOpera, form.chkBrave}
            c.Checked = False
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        For Each p In planted
            If File.Exists(p) Then File.Delete(p)
            ' A folder in planted goes with its whole contents, so listing podfolder or dane is
            ' enough to remove everything under it.
            If Directory.Exists(p) Then Directory.Delete(p, True)
        Next
    End Sub

    Private Sub Scan()
        ClickAndWait(form.btnScan)
    End Sub

    <Fact>
    Public Sub ScanListsOnlyFilesOlderThanADay()
        Dim temp = OwnTemp()
        Dim oldTop = OldFile(temp, "stary.tmp", 1024)
        ' Placed one level down, so the test also shows that the scan descends into subfolders;
        ' Dispose removes it along with podfolder.
        Dim oldSub = OldFile(Path.Combine(temp, "podfolder"), "stary.log", 2048)
        File.WriteAllText(Path.Combine(temp, "nowy.tmp"), "x")
        planted.AddRange({oldTop, Path.Combine(temp, "podfolder"), Path.Combine(temp, "nowy.tmp")})

        Scan()

        Dim items = form.ListView1.Items.Cast(Of ListViewItem)().ToList()
        ' Ordinal sorting makes the check independent of list order: the path ending
        ' podfolder/stary.log sorts before the one ending stary.tmp because 'p' precedes 's'.
        Assert.Equal({oldSub, oldTop}, items.Select(Function(i) CStr(i.Tag)).OrderBy(Function(t) t, StringComparer.Ordinal))
        Assert.All(items, Sub(i)
                              Assert.Equal(i.Tag, i.ToolTipText)
                              Assert.Equal("System", i.Group.Name)
                          End Sub)
        ' nowy.tmp was written just now and is not counted, so the status reports 2.
        Assert.StartsWith("Znaleziono 2 plików", form.lblStatus.Text)
    End Sub

    <Fact>
    Public Sub ScanOfOnlyNewFilesFindsNothing()
        Dim fresh = Path.Combine(OwnTemp(), "nowy.tmp")
        File.WriteAllText(fresh, "x")
        planted.Add(fresh)

        Scan()

        Assert.Empty(form.ListView1.Items)
        Assert.Equal("Brak plików do analizy", form.lblStatus.Text)
    End Sub

    Private Sub Clean(Optional answer As DialogResult = DialogResult.OK)
        ClickAndWait(form.btnClean, answer)
    End Sub

    <Fact>
    Public Sub CleanDeletesTheListedFilesAndEmptiesTheTrash()
        Dim temp = OwnTemp()
        ' 1024 × 1024 plus 512 × 1024 bytes is 1.5 MB, the amount the success message must report.
        Dim files = {OldFile(temp, "a.tmp", 1024 * 1024), OldFile(temp, "b.tmp", 512 * 1024)}
        ' The Recycle Bin stand-in empties the trash under XDG_DATA_HOME, here the test's own.
        Dim data = Path.Combine(temp, "dane")
        Dim trashed = Path.Combine(data, "Trash", "files", "kosz.txt")
        Directory.CreateDirectory(Path.GetDirectoryName(trashed))
        File.WriteAllText(trashed, "x")
        planted.AddRange(files.Append(data))
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", data)
        Scan()
        form.chkRecycleBin.Checked = True

        Clean()

        Assert.All(files, Sub(f) Assert.False(File.Exists(f)))
        Assert.False(File.Exists(trashed))
        ' Interpolating {1.5} formats it with the current culture, so the expected text carries
        ' that culture's decimal separator, for example 1,5 under Polish settings.
        Assert.Equal($"Gotowe: Usunięto plików: 2{vbCrLf}Pominięto plików (w użyciu): 0{vbCrLf}Odzyskano miejsca: {1.5} MB", Assert.Single(Messages))
        Assert.Empty(form.ListView1.Items)
    End Sub

    <Fact>
    Public Sub CleanWithAnEmptyListAndNoRecycleBinDeletesNothing()
        ' No scan runs first, so the list is empty and Clean finds nothing to delete, although
        ' this old file would qualify.
        Dim kept = OldFile(OwnTemp(), "a.tmp", 10)
        planted.Add(kept)
        form.chkRecycleBin.Checked = False

        Clean()

        Assert.Equal("Informacja: Brak plików do usunięcia.", Assert.Single(Messages))
        Assert.True(File.Exists(kept))
    End Sub

    <Fact>
    Public Sub CancelAtTheRunningBrowserPromptKeepsEveryFile()
        Dim temp = OwnTemp()
        Dim kept = OldFile(temp, "a.tmp", 10)
        planted.Add(kept)
        Scan()
        ' A copy of sleep under Chrome's process name stands for the running browser.
        Dim chrome = Path.Combine(temp, "chrome")
        File.Copy("/bin/sleep", chrome)
        planted.Add(chrome)
        form.chkChrome.Checked = True
        Using browser = Process.Start(chrome, "60")
            Try
                ' Cancel answers the prompt about the running browser; Finally kills the process
                ' even if Clean fails, so it does not outlive the test.
                Clean(DialogResult.Cancel)
            Finally
                browser.Kill()
                browser.WaitForExit()
            End Try
        End Using

        Assert.StartsWith("Wykryto uruchomioną przeglądarkę: Wykryto, że przeglądarka Google Chrome", Assert.Single(Messages))
        Assert.True(File.Exists(kept))
        ' After Cancel, the scanned item is still listed.
        Assert.Single(form.ListView1.Items)
    End Sub

End Class
