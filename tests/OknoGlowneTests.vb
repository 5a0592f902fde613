Imports System.Reflection
Imports RalroVik.My

Public Class OknoGlowneTests

    <Fact>
    Public Sub EachButtonBringsUpItsScreenWithItsLoadDone()
        ' The main window is made as the program's start makes it.
        Dim app As New MyApplication()
        ' OnCreateMainForm is not public, so reflection calls it to build the main window the way
        ' the application's start does.
        GetType(MyApplication).GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, Nothing)
        Using okno = CType(app.ApplicationContext.MainForm, Okno_glowne)
            okno.Show()
            ' BringToFront moves a control to index 0, so this returns the screen currently in
            ' front.
            Dim ekran = Function() okno.PanelEkranu.Controls(0)

            Dim domyslne = Assert.IsType(Of Czyszczenie_domyslne)(ekran())
            ' The screen's Load has already run, because the main window's Load showed the screen.
            Assert.Equal("Gotowe", domyslne.lblStatus.Text)
            Assert.Equal(3, domyslne.ListView1.Columns.Count)

            okno.btnCzyszczenieRejestru.PerformClick()
            Dim rejestru = Assert.IsType(Of Czyszczenie_rejestru)(ekran())
            Assert.True(rejestru.Visible)
            Assert.Equal("Gotowe", rejestru.lblStatus.Text)
            Assert.Equal("Problem / Lokalizacja", rejestru.ListView1.Columns(0).Text)

            ' A later click brings the same screen back to the front.
            okno.btnCzyszczenieDomyslne.PerformClick()
            Assert.Same(domyslne, ekran())
            ' Each screen was added to the panel once; a repeat click only reorders it.
            Assert.Equal(2, okno.PanelEkranu.Controls.Count)
        End Using
    End Sub

End Class
