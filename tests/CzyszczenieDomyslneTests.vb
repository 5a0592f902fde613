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
            If Directory.Exists(p) Then Directory.Delete(p, True)
        Next
    End Sub

    Private Sub Scan()
        ClickAndWait(form.btnScan, Function() form.btnScan.Enabled)
    End Sub

    <Fact>
    Public Sub ScanListsOnlyFilesOlderThanADay()
        Dim temp = OwnTemp()
        Dim oldTop = OldFile(temp, "stary.tmp", 1024)
        Dim oldSub = OldFile(Path.Combine(temp, "podfolder"), "stary.log", 2048)
        File.WriteAllText(Path.Combine(temp, "nowy.tmp"), "x")
        planted.AddRange({oldTop, Path.Combine(temp, "podfolder"), Path.Combine(temp, "nowy.tmp")})

        Scan()

        Dim items = form.ListView1.Items.Cast(Of ListViewItem)().ToList()
        Assert.Equal({oldSub, oldTop}, items.Select(Function(i) CStr(i.Tag)).OrderBy(Function(t) t, StringComparer.Ordinal))
        Assert.All(items, Sub(i)
                              Assert.Equal(i.Tag, i.ToolTipText)
                              Assert.Equal("System", i.Group.Name)
                          End Sub)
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

End Class
