' Scans selected Windows registry locations for entries that point to files, folders or class keys
' that no longer exist, and also collects recent-file history values. It shows each finding in a
' checkable, grouped ListView, then writes a .reg backup of the checked ones and deletes them. The
' scanners run on a worker thread and append to foundErrors, reporting progress through Invoke.
' After the await, the UI thread turns each finding into a list item whose Tag carries the
' finding, and cleaning reads those Tags back. Every GroupName a scanner writes must be a key that
' the Load handler puts into lvGroups.
Imports Microsoft.Win32
Imports System.IO
Imports System.Text

Public Class Czyszczenie_rejestru

    ' Pole do przechowywania wyników skanowania
    Private foundErrors As New List(Of RegistryErrorInfo)()
    ''' <summary>
    ''' Keyed by the same strings the scanners put in GroupName. The fill loop looks groups up by
    ''' direct indexing, so a GroupName missing here throws KeyNotFoundException while results are
    ''' being listed.
    ''' </summary>
    Private lvGroups As New Dictionary(Of String, ListViewGroup)()

    Private Sub Czyszczenie_rejestru_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' LOGIKA STYLOWANIA PRZYCISKÓW
        ' Wyłączamy domyślny styl systemowy, aby móc nadpisać kolory
        btnScan.FlatStyle = FlatStyle.Flat
        btnClean.FlatStyle = FlatStyle.Flat

        ' Ustawiamy estetyczny, niebieski kolor w stylu Windows
        Dim accentColor As Color = Color.FromArgb(0, 122, 204)
        Dim hoverColor As Color = Color.FromArgb(28, 151, 234)
        Dim pressedColor As Color = Color.FromArgb(0, 100, 168)

        btnScan.BackColor = accentColor
        btnClean.BackColor = accentColor
        btnScan.ForeColor = Color.White
        btnClean.ForeColor = Color.White

        ' Okrawędzenie (FlatAppearance)
        btnScan.FlatAppearance.BorderSize = 0
        btnClean.FlatAppearance.BorderSize = 0

        btnScan.FlatAppearance.MouseOverBackColor = hoverColor
        btnClean.FlatAppearance.MouseOverBackColor = hoverColor
        btnScan.FlatAppearance.MouseDownBackColor = pressedColor
        btnClean.FlatAppearance.MouseDownBackColor = pressedColor


        ' KONFIGURACJA LISTVIEW
        ListView1.View = View.Details
        ListView1.FullRowSelect = True
        ListView1.GridLines = False
        ' Cleaning acts only on ListView1.CheckedItems, so the checkboxes are the sole way to
        ' choose what gets deleted.
        ListView1.CheckBoxes = True


        ' WYCZYSZCZENIE I ZRESETOWANIE KOLUMN
        ListView1.Columns.Clear()
        ' The three columns match the three texts each result item gets when results are listed:
        ' RegPath, ValueName and Description.
        ListView1.Columns.Add("Problem / Lokalizacja", 300)
        ListView1.Columns.Add("Wpis", 60)
        ListView1.Columns.Add("Szczegóły błędu", 300)


        ' INICJALIZACJA KOLEKCJI GRUP
        lvGroups.Clear()
        ListView1.Groups.Clear()

        ' Definicja słownika grup
        lvGroups.Add("Startup", New ListViewGroup("Startup", "Nieistniejące programy startowe"))
        lvGroups.Add("Uninstall", New ListViewGroup("Uninstall", "Pozostałości po deinstalacji"))
        lvGroups.Add("SharedDlls", New ListViewGroup("SharedDlls", "Błędne współdzielone pliki DLL"))
        lvGroups.Add("FileAssoc", New ListViewGroup("FileAssoc", "Błędne powiązania rozszerzeń plików"))
        lvGroups.Add("Fonts", New ListViewGroup("Fonts", "Nieistniejące czcionki systemowe"))
        lvGroups.Add("AppPaths", New ListViewGroup("AppPaths", "Błędne ścieżki aplikacji (App Paths)"))
        lvGroups.Add("HelpFiles", New ListViewGroup("HelpFiles", "Błędne lokalizacje plików pomocy"))
        lvGroups.Add("Installer", New ListViewGroup("Installer", "Osierocone wpisy instalatorów"))

        ' Grupy: Historia i Prywatność
        lvGroups.Add("MRULists", New ListViewGroup("MRULists", "Historie otwieranych plików i list MRU (Prywatność)"))
        lvGroups.Add("BadIcons", New ListViewGroup("BadIcons", "Błędne ścieżki do ikon domyślnych (DefaultIcon)"))
        lvGroups.Add("SoundSchemes", New ListViewGroup("SoundSchemes", "Nieistniejące pliki dźwięków systemowych (.wav)"))

        ' Dodanie zdefiniowanych grup do komponentu
        For Each item In lvGroups.Values
            ListView1.Groups.Add(item)
        Next


        ProgressBar1.Value = 0



        lblStatus.Text = "Gotowe"
    End Sub

    ' Aktualizacja paska postępu i statusu z wątku skanowania
    Private Sub AktualizujStanSkanowania(procent As Integer, tekst As String)
        Invoke(Sub()
                   ProgressBar1.Value = procent
                   lblStatus.Text = tekst
               End Sub)
    End Sub

    ' Skanowanie list ostatnio używanych elementów (MRU Lists)
    Private Sub SkanujMRULists()
        Dim mruPaths As String() = {
            "Software\Microsoft\Windows\CurrentVersion\Explorer\RunMRU",
            "Software\Microsoft\Windows\CurrentVersion\Explorer\RecentDocs",
            "Software\Microsoft\Windows\CurrentVersion\Explorer\ComDlg32\LastVisitedPidlMRU",
            "Software\Microsoft\Windows\CurrentVersion\Explorer\ComDlg32\OpenSavePidlMRU"
        }

        For Each path In mruPaths
            ' Opened read-only. A key that does not exist yields Nothing and is skipped.
            Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(path, False)
                If key IsNot Nothing Then
                    For Each valName In key.GetValueNames()
                        foundErrors.Add(New RegistryErrorInfo With {
                            .RegPath = key.Name,
                            .ValueName = valName,
                            .GroupName = "MRULists",
                            .Description = "Ślad aktywności / Lista ostatnio używanych elementów"
                        })
                    Next
                End If
            End Using
        Next
    End Sub

    ' Skanowanie ścieżek ikon domyślnych
    Private Sub SkanujBadIcons()
        Try
            Using classesKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Classes", False)
                If classesKey Is Nothing Then Exit Sub

                ' Pobieramy wszystkie identyfikatory poszczególnych rozszerzeń i typów plików (.txt, .mp3, .docx..)
                For Each subKeyStr In classesKey.GetSubKeyNames()
                    Try
                        Using iconKey As RegistryKey = classesKey.OpenSubKey(subKeyStr & "\DefaultIcon", False)
                            If iconKey IsNot Nothing Then
                                Dim iconPathObj = iconKey.GetValue("")
                                If iconPathObj IsNot Nothing Then
                                    Dim iconRawPath As String = iconPathObj.ToString()
                                    ' Windows często dodaje indeks ikony na końcu po przecinku np: "Ścieżka.exe",0
                                    If iconRawPath.Contains(",") Then
                                        ' Everything from the first comma onward is dropped, which
                                        ' also removes the icon index.
                                        iconRawPath = iconRawPath.Substring(0, iconRawPath.IndexOf(","))
                                    End If

                                    Dim cleanIconPath = iconRawPath.Replace(ControlChars.Quote, "").Trim()

                                    ' Sprawdzamy tylko pełne ścieżki zawierające folder
                                    If Not String.IsNullOrEmpty(cleanIconPath) AndAlso cleanIconPath.Contains("\") AndAlso Not File.Exists(cleanIconPath) Then
                                        foundErrors.Add(New RegistryErrorInfo With {
                                            .RegPath = iconKey.Name,
                                            .ValueName = "",
                                            .GroupName = "BadIcons",
                                            .Description = "Brakujący plik ikony podglądu: " & cleanIconPath
                                        })
                                    End If
                                End If
                            End If
                        End Using
                    Catch
                        ' Klasa, której nie da się otworzyć, jest pomijana, a skanowanie trwa dalej.
                    End Try
                Next
            End Using
        Catch
        End Try
    End Sub

    ' Skanowanie Dźwięków Systemowych
    Private Sub SkanujSoundSchemes()
        ' Wykrywa dźwięki zdarzeń (.current w rejestrze), które
        ' kierują do usuniętych plików WAV
        Using schemesKey As RegistryKey = Registry.CurrentUser.OpenSubKey("AppEvents\Schemes\Apps", False)
            ' The expected layout is Apps\<application>\<event>\.current, and the sound file is
            ' the default value of the .current key. A missing root key ends the scan quietly.
            If schemesKey Is Nothing Then Exit Sub

            For Each appName In schemesKey.GetSubKeyNames()
                Using appKey As RegistryKey = schemesKey.OpenSubKey(appName, False)
                    For Each eventName In appKey.GetSubKeyNames()
                        Using soundKey As RegistryKey = appKey.OpenSubKey(eventName & "\.current", False)
                            If soundKey IsNot Nothing Then
                                Dim wavPathObj = soundKey.GetValue("")
                                If wavPathObj IsNot Nothing AndAlso Not String.IsNullOrEmpty(wavPathObj.ToString()) Then
                                    Dim wavPathRaw = wavPathObj.ToString().Replace(ControlChars.Quote, "").Trim()
                                    ' Only values ending in .wav (in any letter case) are tested.
                                    ' Empty values and other file types are never reported.
                                    If wavPathRaw.ToLower().EndsWith(".wav") AndAlso Not File.Exists(wavPathRaw) Then
                                        ' ValueName is empty, so cleaning deletes the whole
                                        ' .current key. The description shows only the file name,
                                        ' not the folder.
                                        foundErrors.Add(New RegistryErrorInfo With {
                                            .RegPath = soundKey.Name,
                                            .ValueName = "",
                                            .GroupName = "SoundSchemes",
                                            .Description = "Brakujący plik audio skojarzony ze zdarzeniem systemu: " & Path.GetFileName(wavPathRaw)
                                        })
                                    End If
                                End If
                            End If
                        End Using
                    Next
                End Using
            Next
        End Using
    End Sub

    ' --- Funkcje Skanujące ---
    Private Sub SkanujAutostart(key As RegistryKey)
        If key Is Nothing Then Return
        For Each valName In key.GetValueNames()
            Try
                Dim rawPath = key.GetValue(valName).ToString()

                ' Ignorujemy komendy skryptowe i terminalowe, aby nie usuwać poleceń skryptowych.
                If rawPath.Contains("cmd.exe") OrElse rawPath.Contains("powershell") OrElse rawPath.Contains("wscript") Then
                    Continue For
                End If

                Dim actualPath = WyciągnijCzystąŚcieżkę(rawPath)

                ' Odfiltrowanie pustych ciągów, adresów URL i identyfikatorów
                If CzyToIgnorowanaŚcieżka(actualPath) Then Continue For

                ' Sprawdzenie istnienia pliku lub folderu
                If Not String.IsNullOrEmpty(actualPath) AndAlso Not File.Exists(actualPath) AndAlso Not Directory.Exists(actualPath) Then
                    foundErrors.Add(New RegistryErrorInfo With {
                        .RegPath = key.Name,
                        .ValueName = valName,
                        .GroupName = "Startup",
                        .Description = "Brakujący plik autostartu: " & actualPath
                    })
                End If
            Catch
                ' Ciche ignorowanie wpisów, których nie da się odczytać.
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Looks at the InstallLocation value of each product subkey. A product without that value is
    ''' skipped, and an empty one is skipped by the ignore rules. Findings name that single value,
    ''' so cleaning deletes only InstallLocation and leaves the rest of the uninstall entry in
    ''' place.
    ''' </summary>
    Private Sub SkanujUninstall(key As RegistryKey)
        If key Is Nothing Then Return
        For Each subKeyStr In key.GetSubKeyNames()
            Try
                Using subK = key.OpenSubKey(subKeyStr, False)
                    Dim locationObj = subK.GetValue("InstallLocation")
                    If locationObj IsNot Nothing Then
                        Dim location = locationObj.ToString().Replace(ControlChars.Quote, "").Trim()

                        ' Pomijanie ignorowanych ścieżek
                        If CzyToIgnorowanaŚcieżka(location) Then Continue For

                        If Not Directory.Exists(location) Then
                            Dim dispName As Object = subK.GetValue("DisplayName")
                            ' The DisplayName is used in the description when present; otherwise
                            ' the subkey name is used.
                            Dim name As String = If(dispName IsNot Nothing, dispName.ToString(), subKeyStr)
                            foundErrors.Add(New RegistryErrorInfo With {
                                .RegPath = key.Name & "\" & subKeyStr,
                                .ValueName = "InstallLocation",
                                .GroupName = "Uninstall",
                                .Description = $"Osierocony folder programu: {name}"
                            })
                        End If
                    End If
                End Using
            Catch
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Here the value names themselves are file paths, so each name goes straight to File.Exists
    ''' and the value data is never read. Findings keep the name, so cleaning deletes single values.
    ''' </summary>
    Private Sub SkanujSharedDlls()
        Using sharedKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\SharedDlls", False)
            If sharedKey Is Nothing Then Return
            For Each valName In sharedKey.GetValueNames()
                Try
                    ' Pomijanie ignorowanych ścieżek
                    If CzyToIgnorowanaŚcieżka(valName) Then Continue For

                    If Not File.Exists(valName) Then
                        foundErrors.Add(New RegistryErrorInfo With {
                            .RegPath = sharedKey.Name,
                            .ValueName = valName,
                            .GroupName = "SharedDlls",
                            .Description = "Brakujący plik współdzielonej biblioteki (.dll)"
                        })
                    End If
                Catch
                End Try
            Next
        End Using
    End Sub

    ''' <summary>
    ''' For each extension under Explorer\FileExts, the value names in OpenWithProgids are class
    ''' identifiers. One is reported when HKEY_CLASSES_ROOT has no key of that name. The whole walk
    ''' sits in a single Try, so the first exception ends this section for every remaining
    ''' extension.
    ''' </summary>
    Private Sub SkanujFileAssociations()
        Try
            Using extsKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\FileExts", False)
                If extsKey Is Nothing Then Return
                For Each ext In extsKey.GetSubKeyNames()
                    Using openWithKey As RegistryKey = extsKey.OpenSubKey(ext & "\OpenWithProgids", False)
                        If openWithKey Is Nothing Then Continue For
                        For Each progId In openWithKey.GetValueNames()
                            ' Pomijanie identyfikatorów AppX i systemowych (zawierających "windows").
                            If progId.StartsWith("AppX", StringComparison.OrdinalIgnoreCase) OrElse progId.IndexOf("windows", StringComparison.OrdinalIgnoreCase) >= 0 Then
                                Continue For
                            End If

                            Using classKey As RegistryKey = Registry.ClassesRoot.OpenSubKey(progId, False)
                                ' An empty name (the key's default value) and the txtfile
                                ' identifier are never reported.
                                If classKey Is Nothing AndAlso Not String.IsNullOrEmpty(progId) AndAlso Not String.Equals(progId, "txtfile", StringComparison.OrdinalIgnoreCase) Then
                                    foundErrors.Add(New RegistryErrorInfo With {
                                        .RegPath = openWithKey.Name,
                                        .ValueName = progId,
                                        .GroupName = "FileAssoc",
                                        .Description = $"Błędny identyfikator powiązania pliku {ext}"
                                    })
                                End If
                            End Using
                        Next
                    End Using
                Next
            End Using
        Catch
        End Try
    End Sub

    ' Lista chronionych czcionek systemowych, eliminująca fałszywe alarmy
    Private ReadOnly ZabezpieczoneCzcionki As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "Arial", "Segoe UI", "Tahoma", "Times New Roman", "Courier New", "Verdana", "Microsoft Sans Serif", "Calibri", "Comic Sans"
    }

    ''' <summary>
    ''' Each value name is a font's display name, and its data is a file name. Data that is not
    ''' rooted is resolved against the Fonts folder under the Windows directory: for example,
    ''' foo.ttf becomes &lt;Windows&gt;\Fonts\foo.ttf before the File.Exists test.
    ''' </summary>
    Private Sub SkanujFonts()
        Dim fontDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Windows), "Fonts")
        Using fontsKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Fonts", False)
            If fontsKey Is Nothing Then Return
            For Each valName In fontsKey.GetValueNames()
                Try
                    ' Pomijanie chronionych czcionek systemowych
                    Dim isSystemFont As Boolean = False
                    For Each protectedFont In ZabezpieczoneCzcionki
                        If valName.IndexOf(protectedFont, StringComparison.OrdinalIgnoreCase) >= 0 Then
                            isSystemFont = True
                            Exit For
                        End If
                    Next
                    If isSystemFont Then Continue For

                    Dim fontFileObj = fontsKey.GetValue(valName)
                    If fontFileObj IsNot Nothing Then
                        Dim fontFile = fontFileObj.ToString()
                        ' Rooted data is tested as it stands and is not combined with the Fonts
                        ' folder.
                        Dim finalPath = If(Path.IsPathRooted(fontFile), fontFile, Path.Combine(fontDir, fontFile))
                        If Not File.Exists(finalPath) Then
                            foundErrors.Add(New RegistryErrorInfo With {
                                .RegPath = fontsKey.Name,
                                .ValueName = valName,
                                .GroupName = "Fonts",
                                .Description = "Brakujący plik czcionki: " & fontFile
                            })
                        End If
                    End If
                Catch
                End Try
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Each subkey is named after an executable, and its default value holds that executable's path
    ''' with quotes stripped. Findings leave ValueName empty, so cleaning deletes the whole subkey.
    ''' </summary>
    Private Sub SkanujAppPaths()
        ' App Paths - aliasy plików wykonywalnych
        Dim path As String = "Software\Microsoft\Windows\CurrentVersion\App Paths"
        Using appPathsKey As RegistryKey = Registry.LocalMachine.OpenSubKey(path, False)
            If appPathsKey IsNot Nothing Then
                For Each subKeyStr In appPathsKey.GetSubKeyNames()
                    Using subK As RegistryKey = appPathsKey.OpenSubKey(subKeyStr, False)
                        Dim binPathObj = subK.GetValue("")
                        If binPathObj IsNot Nothing Then
                            Dim binPath As String = binPathObj.ToString().Replace(ControlChars.Quote, "").Trim()
                            ' Ignorowanie ieexec i msedge.exe
                            If subKeyStr.IndexOf("ieexec", StringComparison.OrdinalIgnoreCase) >= 0 OrElse subKeyStr.IndexOf("edge", StringComparison.OrdinalIgnoreCase) >= 0 Then
                                Continue For
                            End If
                            If Not File.Exists(binPath) Then
                                foundErrors.Add(New RegistryErrorInfo With {
                                    .RegPath = appPathsKey.Name & "\" & subKeyStr,
                                    .ValueName = "",
                                    .GroupName = "AppPaths",
                                    .Description = "Nieistniejąca ścieżka aplikacji wykonywalnej"
                                })
                            End If
                        End If
                    End Using
                Next
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Runs two independent checks. Help values are reported one by one, by value name. Installer
    ''' findings name the LocalPackage value under each product's InstallProperties key, so cleaning
    ''' deletes only that value.
    ''' </summary>
    Private Sub SkanujHelpAndInstaller()
        ' Pliki pomocy
        Using helpKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Help", False)
            If helpKey IsNot Nothing Then
                For Each valName In helpKey.GetValueNames()
                    ' A value name here is a help file's name and its data the folder that holds
                    ' it. A name with a full path is checked as it is.
                    If Not File.Exists(Path.Combine(If(helpKey.GetValue(valName), "").ToString(), valName)) Then
                        foundErrors.Add(New RegistryErrorInfo With {
                            .RegPath = helpKey.Name,
                            .ValueName = valName,
                            .GroupName = "HelpFiles",
                            .Description = "Brakujący plik pomocy"
                        })
                    End If
                Next
            End If
        End Using

        ' Pakiety MSI w pamięci podręcznej instalatora
        Using instKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Installer\UserData\S-1-5-18\Products", False)
            If instKey IsNot Nothing Then
                For Each pCode In instKey.GetSubKeyNames()
                    Using pCodeKey As RegistryKey = instKey.OpenSubKey(pCode & "\InstallProperties", False)
                        If pCodeKey IsNot Nothing Then
                            Dim locPkgObj = pCodeKey.GetValue("LocalPackage")
                            If locPkgObj IsNot Nothing Then
                                Dim locPkg = locPkgObj.ToString()
                                If Not String.IsNullOrEmpty(locPkg) AndAlso Not File.Exists(locPkg) Then
                                    foundErrors.Add(New RegistryErrorInfo With {
                                        .RegPath = pCodeKey.Name,
                                        .ValueName = "LocalPackage",
                                        .GroupName = "Installer",
                                        .Description = "Pusty pakiet instalatora pamięci podręcznej (.msi)"
                                    })
                                End If
                            End If
                        End If
                    End Using
                Next
            End If
        End Using
    End Sub

    ' Procedura definiująca omijanie adresów sieciowych i identyfikatorów
    Private Function CzyToIgnorowanaŚcieżka(path As String) As Boolean
        If String.IsNullOrEmpty(path) Then Return True
        Dim norm = path.ToLower().Trim()
        ' Adresy http / https / ftp
        If norm.StartsWith("http://") OrElse norm.StartsWith("https://") OrElse norm.StartsWith("ftp://") Then Return True
        If norm.Contains("{") AndAlso norm.Contains("}") Then Return True ' GUID / CLSID ignorance
        If norm.Contains("%guid%") OrElse norm.Contains("url:") Then Return True

        ' Pomijanie rundll32 bez pełnej ścieżki
        If norm.StartsWith("rundll32") AndAlso Not norm.Contains("\") Then Return True

        Return False
    End Function

    ' Wyodrębnianie ścieżki pliku z wpisu rejestru Windows.
    Private Function WyciągnijCzystąŚcieżkę(rawPath As String) As String
        If String.IsNullOrEmpty(rawPath) Then Return ""

        ' Rozwijanie zmiennych środowiskowych
        Try : rawPath = Environment.ExpandEnvironmentVariables(rawPath) : Catch : End Try

        rawPath = rawPath.Trim()

        ' Usuwanie argumentów ze ścieżek w cudzysłowie
        If rawPath.StartsWith("""") Then
            Dim secondQuote = rawPath.IndexOf("""", 1)
            ' Text that starts with two quotes has its second quote at index 1, so it falls
            ' through to the .exe rule.
            If secondQuote > 1 Then
                Return rawPath.Substring(1, secondQuote - 1)
            End If
        End If

        ' Obcięcie argumentów po .exe
        Dim exeIdx = rawPath.ToLower().IndexOf(".exe")
        If exeIdx <> -1 Then
            Return rawPath.Substring(0, exeIdx + 4).Replace(ControlChars.Quote, "").Trim()
        End If

        Return rawPath.Replace(ControlChars.Quote, "").Trim()
    End Function

    ' --- Przycisk Skanowania ---


    Private Async Sub BtnScan_Click(sender As Object, e As EventArgs) Handles btnScan.Click
        btnScan.Enabled = False
        ListView1.Items.Clear()
        foundErrors.Clear()

        ProgressBar1.Value = 5
        lblStatus.Text = "Skanowanie wpisów autostartu..."

        ' Everything inside this lambda runs off the UI thread. It may reach controls only through
        ' AktualizujStanSkanowania.
        Await Task.Run(
            Sub()

                ' Autostart (HKCU i HKLM)
                Using key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", False)
                    SkanujAutostart(key)
                End Using
                Using key As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", False)
                    SkanujAutostart(key)
                End Using


                AktualizujStanSkanowania(15, "Skanowanie ścieżek deinstalacji...")
                ' Pozostałości po deinstalacji (również programy 32-bitowe)
                Using key As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Uninstall", False)
                    SkanujUninstall(key)
                End Using
                ' Wow6432Node holds the 32-bit view of the uninstall list on 64-bit Windows.
                Using key As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Wow6432Node\Microsoft\Windows\CurrentVersion\Uninstall", False)
                    SkanujUninstall(key)
                End Using

                AktualizujStanSkanowania(30, "Skanowanie brakujących bibliotek DLL...")
                SkanujSharedDlls()


                AktualizujStanSkanowania(45, "Skanowanie powiązań rozszerzeń plików...")
                SkanujFileAssociations()

                AktualizujStanSkanowania(55, "Skanowanie osieroconych czcionek...")
                SkanujFonts()

                AktualizujStanSkanowania(65, "Skanowanie błędnych ścieżek aplikacji...")
                SkanujAppPaths()

                AktualizujStanSkanowania(75, "Skanowanie plików pomocy i instalatorów...")
                SkanujHelpAndInstaller()

                ' Moduły Prywatności i Estetyki
                AktualizujStanSkanowania(85, "Skanowanie list historii i MRU...")
                SkanujMRULists()

                AktualizujStanSkanowania(90, "Skanowanie błędnych ścieżek ikon aplikacji...")
                SkanujBadIcons()

                AktualizujStanSkanowania(95, "Skanowanie brakujących dźwięków systemowych...")
                SkanujSoundSchemes()

            End Sub)

        ' Wstawianie wyników skanera do listy
        For Each errInfo In foundErrors
            Dim item As New ListViewItem(errInfo.RegPath)
            item.SubItems.Add(errInfo.ValueName)
            item.SubItems.Add(errInfo.Description)
            item.Group = lvGroups(errInfo.GroupName)
            ' Tag receives a boxed copy of the structure, which the clean handler unboxes with
            ' CType.
            item.Tag = errInfo ' Powiązanie wpisu z pozycją listy
            item.Checked = True ' Domyślnie pozycja zaznaczona do naprawy

            ListView1.Items.Add(item)
        Next

        ProgressBar1.Value = 100
        lblStatus.Text = $"Znaleziono {foundErrors.Count} bezpiecznych błędów w rejestrze."
        btnScan.Enabled = True
    End Sub

    ' --- Logika Bezpiecznego Usuwania ---
    Private Async Sub BtnClean_Click(sender As Object, e As EventArgs) Handles btnClean.Click
        ' Zebranie zaznaczonych pozycji
        Dim checkedErrors As New List(Of RegistryErrorInfo)()

        For Each item As ListViewItem In ListView1.CheckedItems
            checkedErrors.Add(CType(item.Tag, RegistryErrorInfo))
        Next

        ' With nothing checked, the user is warned and no backup file is written.
        If checkedErrors.Count = 0 Then
            MessageBox.Show("Zaznacz na liście błędy, które chcesz naprawić.", "Informacja", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        lblStatus.Text = "Tworzenie kopii zapasowej rejestru..."
        btnClean.Enabled = False

        Dim backupDir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "DJ_Cleaner_Backup")
        Directory.CreateDirectory(backupDir)
        ' The name has one-second resolution, so two cleans within the same second write to the
        ' same file, and WriteAllText replaces it.
        Dim backupFile = Path.Combine(backupDir, $"Registry_Backup_{DateTime.Now:yyyyMMdd_HHmmss}.reg")

        ' Zapis pliku .reg z zaznaczonymi wpisami
        Await Task.Run(
            Sub()
                Dim sb As New StringBuilder()
                ' This header line marks the file as a Unicode registry file. Writing with
                ' Encoding.Unicode adds the UTF-16 byte-order mark that format expects.
                sb.AppendLine("Windows Registry Editor Version 5.00")
                sb.AppendLine()
                sb.AppendLine($"; DJ Cleaner Registry Repair Backup - {DateTime.Now}")

                For Each item In checkedErrors
                    sb.AppendLine()
                    ' Each entry becomes a key header followed by the data it holds now, so that
                    ' importing the file brings back what the cleanup deletes. An empty ValueName
                    ' stands for the whole key, so all its values are written.
                    sb.AppendLine($"[{item.RegPath}]")
                    ' Every RegPath comes from a RegistryKey.Name under HKEY_CURRENT_USER or
                    ' HKEY_LOCAL_MACHINE, so anything not under HKEY_LOCAL_MACHINE is treated as
                    ' HKEY_CURRENT_USER.
                    Dim root = If(item.RegPath.StartsWith("HKEY_LOCAL_MACHINE"), Registry.LocalMachine, Registry.CurrentUser)
                    ' The root name is cut at the first backslash, so HKEY_CURRENT_USER\Software\X
                    ' is opened as Software\X.
                    Using key As RegistryKey = root.OpenSubKey(item.RegPath.Substring(item.RegPath.IndexOf("\"c) + 1), False)
                        If key IsNot Nothing Then
                            ' A whole-key finding writes every value in the key, while a
                            ' single-value finding writes only its own value. Subkeys are never
                            ' written.
                            For Each valName In If(String.IsNullOrEmpty(item.ValueName), key.GetValueNames(), {item.ValueName})
                                ' A value that has already disappeared is left out, so its key
                                ' appears with only a header.
                                If key.GetValue(valName) IsNot Nothing Then sb.AppendLine(WpisReg(key, valName))
                            Next
                        End If
                    End Using
                Next

                File.WriteAllText(backupFile, sb.ToString(), Encoding.Unicode)
            End Sub)

        lblStatus.Text = "Naprawianie rejestru..."
        Dim successCount As Integer = 0

        ' Usuwanie wpisów z rejestru
        Await Task.Run(
           Sub()
               ' Each entry is handled on its own. Any exception, such as missing write rights on
               ' HKEY_LOCAL_MACHINE when the key is opened writable, skips that entry without
               ' counting it.
               For Each errEntry In checkedErrors
                   Try
                       Dim activeKeyBase As RegistryKey = Nothing
                       Dim pathFragment As String = ""

                       ' Wybór gałęzi HKCU / HKLM
                       If errEntry.RegPath.StartsWith("HKEY_CURRENT_USER") Then
                           activeKeyBase = Registry.CurrentUser
                           pathFragment = errEntry.RegPath.Replace("HKEY_CURRENT_USER\", "")
                       ElseIf errEntry.RegPath.StartsWith("HKEY_LOCAL_MACHINE") Then
                           activeKeyBase = Registry.LocalMachine
                           pathFragment = errEntry.RegPath.Replace("HKEY_LOCAL_MACHINE\", "")
                       End If

                       If activeKeyBase IsNot Nothing Then
                           Using targetKey As RegistryKey = activeKeyBase.OpenSubKey(pathFragment, True)
                               If targetKey IsNot Nothing Then
                                   If String.IsNullOrEmpty(errEntry.ValueName) Then
                                       ' Usunięcie całego podklucza
                                       Dim parentPath = pathFragment.Substring(0, pathFragment.LastIndexOf("\"c))
                                       Dim childName = pathFragment.Substring(pathFragment.LastIndexOf("\"c) + 1)
                                       Using parentKey As RegistryKey = activeKeyBase.OpenSubKey(parentPath, True)
                                           ' DeleteSubKey throws if the key still has subkeys, so
                                           ' such findings fall into the Catch and are not
                                           ' counted. A key that has already vanished is ignored.
                                           parentKey.DeleteSubKey(childName, False)
                                       End Using
                                   Else
                                       ' Usunięcie pojedynczej wartości
                                       targetKey.DeleteValue(errEntry.ValueName, False)
                                   End If
                                   ' The count covers every entry whose key could be opened,
                                   ' including those whose value had already been removed.
                                   System.Threading.Interlocked.Increment(successCount)
                               End If
                           End Using
                       End If
                   Catch ex As Exception
                       ' Pominięcie wpisów, których nie udało się usunąć
                   End Try
               Next
           End Sub)

        ' Runs on the UI thread again after the await.
        ProgressBar1.Value = 0
        lblStatus.Text = "Gotowe"

        MessageBox.Show($"Naprawiono pomyślnie {successCount} wpisów rejestru!{vbCrLf}{vbCrLf}" &
                        $"Bezpieczny punkt przywracania (.reg) znajdziesz w folderze Moje Dokumenty\DJ_Cleaner_Backup",
                        "Czyszczenie zakończone", MessageBoxButtons.OK, MessageBoxIcon.Information)

        ' Wyczyszczenie listy wyników
        ListView1.Items.Clear()
        foundErrors.Clear()
        btnClean.Enabled = True
    End Sub

    ' Jedna wartość w składni pliku .reg, np. "Nazwa"="C:\\App\\app.exe" (@ to wartość domyślna)
    Private Function WpisReg(key As RegistryKey, valName As String) As String
        Dim cytat = Function(t As String) """" & t.Replace("\", "\\").Replace("""", "\""") & """"
        Dim nazwa = If(valName = "", "@", cytat(valName))
        Dim value = key.GetValue(valName, Nothing, RegistryValueOptions.DoNotExpandEnvironmentNames)
        Dim kind = key.GetValueKind(valName)
        Dim bytes As Byte()
        Select Case kind
            Case RegistryValueKind.String : Return nazwa & "=" & cytat(value.ToString())
            Case RegistryValueKind.DWord : Return nazwa & "=dword:" & CInt(value).ToString("x8")
            ' Expandable strings are stored as UTF-16 bytes ending in one null character.
            Case RegistryValueKind.ExpandString : bytes = Encoding.Unicode.GetBytes(value & vbNullChar)
            ' Multi-strings are joined with null characters and end with two, as the .reg byte
            ' form requires.
            Case RegistryValueKind.MultiString : bytes = Encoding.Unicode.GetBytes(String.Join(vbNullChar, CType(value, String())) & vbNullChar & vbNullChar)
            ' BitConverter gives the eight bytes in the machine's byte order, which on Windows is
            ' little-endian, as .reg QWORD data expects.
            Case RegistryValueKind.QWord : bytes = BitConverter.GetBytes(CLng(value))
            Case Else : bytes = CType(value, Byte())
        End Select
        ' The kind is printed as a hex number, so QWord (11) appears as hex(b) while Binary gets
        ' no tag at all.
        Return nazwa & "=hex" & If(kind = RegistryValueKind.Binary, "", $"({CInt(kind):x})") & ":" & String.Join(",", bytes.Select(Function(b) b.ToString("x2")))
    End Function

    ''' <summary>
    ''' A single finding. RegPath is the full key name including its root. An empty ValueName means
    ''' the whole key is the target of backup and deletion. GroupName must be one of the keys in
    ''' lvGroups.
    ''' </summary>
    Private Structure RegistryErrorInfo
        Public RegPath As String
        Public ValueName As String
        Public GroupName As String
        Public Description As String
    End Structure

End Class
