Public Class Okno_glowne

    Private Sub Okno_glowne_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PokazEkran(Czyszczenie_domyslne)
    End Sub

    Private Sub BtnCzyszczenieDomyslne_Click(sender As Object, e As EventArgs) Handles btnCzyszczenieDomyslne.Click
        PokazEkran(Czyszczenie_domyslne)
    End Sub

    Private Sub BtnCzyszczenieRejestru_Click(sender As Object, e As EventArgs) Handles btnCzyszczenieRejestru.Click
        PokazEkran(Czyszczenie_rejestru)
    End Sub

    ' Pokazuje ekran wewnątrz panelu. Ekrany są domyślnymi instancjami z My.Forms, więc każdy
    ' powstaje raz i zachowuje swoją listę między kliknięciami.
    Private Sub PokazEkran(ekran As Form)
        If ekran.Parent Is Nothing Then
            ekran.TopLevel = False
            PanelEkranu.Controls.Add(ekran)
            ekran.Show()
        End If
        ekran.BringToFront()
    End Sub

End Class
