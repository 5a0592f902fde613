Imports System.Text
Imports Microsoft.Win32

Public Class CzyszczenieRejestruTests
    Implements IDisposable

    ''' <summary>
    ''' Prefix shared by most planted keys. Run, Fonts and Help under it are keys the scanners share
    ''' with other entries, so Dispose removes only the planted values there.
    ''' </summary>
    Private Const Cv = "Software\Microsoft\Windows\CurrentVersion"
    Private ReadOnly hkcu As RegistryKey = Registry.CurrentUser
    Private ReadOnly hklm As RegistryKey = Registry.LocalMachine
    Private ReadOnly form As New Czyszczenie_rejestru()
    ''' <summary>
    ''' OwnTemp asserts that the temp folder belongs to this run and refreshes its files' dates; the
    ''' files made by Present and the paths built from missing all live here.
    ''' </summary>
    Private ReadOnly temp As String = OwnTemp()
    ''' <summary>What the test planted, and the group it must be listed in (Nothing: not listed).</summary>
    Private ReadOnly planted As New List(Of (Root As RegistryKey, Key As String, Name As String, Group As String))
    Private ReadOnly documents As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

    Public Sub New()
        ' HKEY_CURRENT_USER lies under the test's own home; HKEY_LOCAL_MACHINE is moved there too
        ' before its first use.
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "rejestr"))
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        ' Keys named after the test go whole; in the scanners' shared keys only its values go.
        For Each p In planted
            ' A key whose path contains RalroVikTest, in any case, is the test's own; any other
            ' key, such as Cv & "\Run", is shared and loses only the planted value.
            Dim own = p.Key.IndexOf("RalroVikTest", StringComparison.OrdinalIgnoreCase)
            If own < 0 Then
                Using k = p.Root.OpenSubKey(p.Key, True)
                    ' The null check and the False argument let an already-removed key or value
                    ' pass without an exception.
                    k?.DeleteValue(p.Name, False)
                End Using
            Else
                ' The own segment ends at the next backslash. For
                ' ...\FileExts\.ralroviktest\OpenWithProgids, the tree ...\FileExts\.ralroviktest
                ' is deleted; for ...\App Paths\RalroVikTest.exe, which has no later backslash,
                ' the key itself is deleted.
                Dim endOfOwn = p.Key.IndexOf("\"c, own)
                p.Root.DeleteSubKeyTree(If(endOfOwn < 0, p.Key, p.Key.Substring(0, endOfOwn)), False)
            End If
        Next
        ' Every file Present writes starts with ralrovik-, so this removes them all.
        For Each f In Directory.GetFiles(temp, "ralrovik-*")
            File.Delete(f)
        Next
    End Sub

    Private Sub Plant(root As RegistryKey, key As String, name As String, data As String, group As String)
        Using k = root.CreateSubKey(key)
            k.SetValue(name, data)
        End Using
        ' The entry is recorded with its root, so Dispose can undo it and ItemOf can find its list
        ' item.
        planted.Add((root, key, name, group))
    End Sub

    ''' <summary>A file of the test's own that exists.</summary>
    Private Function Present(name As String) As String
        Dim f = Path.Combine(temp, "ralrovik-" & name)
        File.WriteAllText(f, "")
        Return f
    End Function

    Private Sub PlantOneOfEachKind()
        ' This path is never created, so each value built from it points at a file that does not
        ' exist.
        Dim missing = Path.Combine(temp, "ralrovik-brak")
        Plant(hkcu, Cv & "\Run", "RalroVikTest", missing & ".exe", "Startup")
        Plant(hklm, Cv & "\Run", "RalroVikTest", missing & ".exe", "Startup")
        Plant(hklm, Cv & "\Uninstall\RalroVikTest", "InstallLocation", missing, "Uninstall")
        Plant(hklm, Cv & "\SharedDlls", missing & ".dll", "1", "SharedDlls")
        Plant(hkcu, Cv & "\Explorer\FileExts\.ralroviktest\OpenWithProgids", "RalroVikTest.BezKlasy", "", "FileAssoc")
        Plant(hklm, Cv & "\Fonts", "RalroVikTest (TrueType)", missing & ".ttf", "Fonts")
        Plant(hklm, Cv & "\App Paths\RalroVikTest.exe", "", missing & ".exe", "AppPaths")
        Plant(hklm, Cv & "\Help", missing & ".chm", "", "HelpFiles")
        Plant(hklm, Cv & "\Installer\UserData\S-1-5-18\Products\RalroVikTest\InstallProperties", "LocalPackage", missing & ".msi", "Installer")
        Plant(hkcu, Cv & "\Explorer\RunMRU", "RalroVikTest", "notepad\1", "MRULists")
        ' The icon path is quoted, carries the ,0 icon index and lies under a brak folder that is
        ' never created.
        Plant(hkcu, "Software\Classes\RalroVikTest.Ikona\DefaultIcon", "", """" & temp & "brak\ikona.dll"",0", "BadIcons")
        Plant(hkcu, "AppEvents\Schemes\Apps\RalroVikTest\Zdarzenie\.current", "", missing & ".wav", "SoundSchemes")
        ' Entries whose files exist, and the cases the scanners skip.
        Plant(hkcu, Cv & "\Run", "RalroVikTest_Jest", Present("jest.exe"), Nothing)
        Plant(hklm, Cv & "\Fonts", "RalroVikTest Jest", Present("jest.ttf"), Nothing)
        ' This font's file is missing too, yet it is expected to stay unlisted; unlike the listed
        ' font, its name starts with Arial.
        Plant(hklm, Cv & "\Fonts", "Arial RalroVikTest", missing & ".ttf", Nothing)
        Plant(hklm, Cv & "\App Paths\RalroVikTest_Jest.exe", "", Present("jest.exe"), Nothing)
        ' Slashes become backslashes, so the existing icon file is given in Windows path form,
        ' followed by the ,0 index.
        Plant(hkcu, "Software\Classes\RalroVikTest.IkonaJest\DefaultIcon", "", Present("ikona.dll").Replace("/"c, "\"c) & ",0", Nothing)
        Plant(hkcu, "Software\Classes\RalroVikTest.IkonaBezFolderu\DefaultIcon", "", "ralrovik-brak.dll,0", Nothing)
        Dim pomoc = Present("pomoc.chm")
        ' A Help value names the file and its data holds the folder; both exist here, so the entry
        ' must not be listed.
        Plant(hklm, Cv & "\Help", Path.GetFileName(pomoc), Path.GetDirectoryName(pomoc), Nothing)
    End Sub

    Private Sub Scan()
        ClickAndWait(form.btnScan)
    End Sub

    ''' <summary>The .reg backups under Documents, in whatever folder the screen writes them.</summary>
    Private Function Backups() As String()
        Return Directory.GetFiles(documents, "Registry_Backup_*.reg", SearchOption.AllDirectories)
    End Function

    Private Function ItemOf(p As (Root As RegistryKey, Key As String, Name As String, Group As String)) As ListViewItem
        ' Items match on the key path, root name included and case ignored, and on the value name
        ' in the second column; SingleOrDefault throws if two items match.
        Return form.ListView1.Items.Cast(Of ListViewItem)().SingleOrDefault(
            Function(i) String.Equals(i.Text, p.Root.Name & "\" & p.Key, StringComparison.OrdinalIgnoreCase) AndAlso i.SubItems(1).Text = p.Name)
    End Function

    <Fact>
    Public Sub ScanListsOneBrokenEntryOfEachKind()
        PlantOneOfEachKind()

        Scan()

        For Each p In planted
            Dim item = ItemOf(p)
            If p.Group Is Nothing Then
                Assert.True(item Is Nothing, "Listed: " & p.Key & " " & p.Name)
            Else
                Assert.True(item IsNot Nothing, "Not listed: " & p.Key & " " & p.Name)
                Assert.Equal(p.Group, item.Group.Name)
                Assert.True(item.Checked)
            End If
        Next
        ' Twelve planted entries carry a group, so this count shows that nothing beyond them was
        ' listed.
        Assert.Equal(12, form.ListView1.Items.Count)
        Assert.Equal("Znaleziono 12 bezpiecznych błędów w rejestrze.", form.lblStatus.Text)
    End Sub

    <Fact>
    Public Sub ScanReadsTheStartupPathAsTheRulesSay()
        ' Lets %RALROVIK_FOLDER% in a planted value expand to the temp folder.
        Environment.SetEnvironmentVariable("RALROVIK_FOLDER", temp)
        Dim listed As New Dictionary(Of String, String) From {
            {"RalroVikTest_Cudzyslow", """" & temp & "Brak Folder/app.bat"" /min"},
            {"RalroVikTest_Argumenty", temp & "brak.exe -silent"},
            {"RalroVikTest_Zmienna", "%RALROVIK_FOLDER%brak2.exe"},
            {"RalroVikTest_BezExe", temp & "brak folder"}}
        Dim skipped As New Dictionary(Of String, String) From {
            {"RalroVikTest_Folder", temp},
            {"RalroVikTest_Cmd", "cmd.exe /c " & temp & "brak.bat"},
            {"RalroVikTest_PowerShell", "powershell -File " & temp & "brak.ps1"},
            {"RalroVikTest_Url", "https://example.com/app.exe"},
            {"RalroVikTest_Guid", "{12345678-1234-1234-1234-123456789012}"},
            {"RalroVikTest_Rundll", "rundll32 brak.dll,Start"}}
        For Each v In listed.Concat(skipped)
            Plant(hkcu, Cv & "\Run", v.Key, v.Value, If(listed.ContainsKey(v.Key), "Startup", Nothing))
        Next

        Scan()

        ' Returns Nothing for an unlisted entry, through the ?. on ItemOf's result; otherwise
        ' returns the third column, the description.
        Dim description = Function(name As String) ItemOf(planted.Single(Function(p) p.Name = name))?.SubItems(2).Text
        ' Listed descriptions give the path alone. Quotes and arguments are dropped, keeping the
        ' space in "Brak Folder", and variables are expanded, so %RALROVIK_FOLDER%brak2.exe
        ' becomes temp & "brak2.exe".
        Assert.Equal("Brakujący plik autostartu: " & temp & "Brak Folder/app.bat", description("RalroVikTest_Cudzyslow"))
        Assert.Equal("Brakujący plik autostartu: " & temp & "brak.exe", description("RalroVikTest_Argumenty"))
        Assert.Equal("Brakujący plik autostartu: " & temp & "brak2.exe", description("RalroVikTest_Zmienna"))
        Assert.Equal("Brakujący plik autostartu: " & temp & "brak folder", description("RalroVikTest_BezExe"))
        Assert.All(skipped.Keys, Sub(name) Assert.Null(description(name)))
    End Sub

    <Fact>
    Public Sub RepairDeletesTheCheckedEntriesAfterABackup()
        PlantOneOfEachKind()
        Scan()
        Dim own = planted.Where(Function(p) p.Group IsNot Nothing).ToList()
        Dim ownItems = own.Select(AddressOf ItemOf).ToList()
        For Each item As ListViewItem In form.ListView1.Items
            ' Only the planted items stay checked, so the repair cannot touch any other listed
            ' entry.
            item.Checked = ownItems.Contains(item)
        Next
        ' The backup holds each entry's data in .reg syntax, so that importing it restores them.
        Dim cytat = Function(t As String) """" & t.Replace("\", "\\").Replace("""", "\""") & """"
        ' Each expected entry is the [key] line and the name=data line, with @ standing for the
        ' default value; the data is read now because the repair deletes it.
        Dim entries = own.Select(Function(p) "[" & p.Root.Name & "\" & p.Key & "]" & Environment.NewLine & If(p.Name = "", "@", cytat(p.Name)) & "=" &
            cytat(p.Root.OpenSubKey(p.Key).GetValue(p.Name).ToString()) & Environment.NewLine).ToList()

        ClickAndWait(form.btnClean)

        Assert.StartsWith("Czyszczenie zakończone: Naprawiono pomyślnie 12 wpisów rejestru!", Assert.Single(Messages))
        For Each p In own
            Using k = p.Root.OpenSubKey(p.Key)
                ' For a default value the whole key must be gone; otherwise only the named value.
                If p.Name = "" Then Assert.Null(k) Else Assert.Null(k.GetValue(p.Name))
            End Using
        Next
        Dim backup = Assert.Single(Backups())
        Try
            Dim bytes = File.ReadAllBytes(backup)
            ' The file must open with the UTF-16 little-endian byte order mark, which matches the
            ' encoding the next line decodes with.
            Assert.Equal({&HFF, &HFE}, bytes.Take(2).Select(Function(b) CInt(b)))
            ' Both sides are lower-cased, so differences in case between the backup and the
            ' expected text do not matter.
            Dim text = Encoding.Unicode.GetString(bytes).ToLowerInvariant()
            Assert.All(entries, Sub(entry) Assert.Contains(entry.ToLowerInvariant(), text))
        Finally
            ' The backup's folder is removed even when an assertion fails, so Backups() in a later
            ' test starts empty.
            Directory.Delete(Path.GetDirectoryName(backup), True)
        End Try
    End Sub

    <Fact>
    Public Sub RepairWithNothingCheckedWritesNoBackup()
        Plant(hkcu, Cv & "\Run", "RalroVikTest", Path.Combine(temp, "ralrovik-brak.exe"), "Startup")
        Scan()
        Dim item = ItemOf(planted.Single())
        item.Checked = False
        ' Checked before the click, so an empty result afterwards shows that this repair wrote no
        ' backup.
        Assert.Empty(Backups())

        ClickAndWait(form.btnClean)

        Assert.Equal("Informacja: Zaznacz na liście błędy, które chcesz naprawić.", Assert.Single(Messages))
        Assert.Empty(Backups())
        ' The same item object is still listed, so the list was not rebuilt.
        Assert.Same(item, ItemOf(planted.Single()))
        Using k = hkcu.OpenSubKey(Cv & "\Run")
            Assert.NotNull(k.GetValue("RalroVikTest"))
        End Using
    End Sub

End Class
