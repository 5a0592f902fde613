<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Okno_glowne
    Inherits System.Windows.Forms.Form

    'Formularz przesłania metodę dispose, aby wyczyścić listę składników.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wymagane przez Projektanta formularzy systemu Windows
    Private components As System.ComponentModel.IContainer

    'UWAGA: następująca procedura jest wymagana przez Projektanta formularzy systemu Windows
    'Możesz to modyfikować, używając Projektanta formularzy systemu Windows.  
    'Nie należy modyfikować za pomocą edytora kodu.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnCzyszczenieDomyslne = New System.Windows.Forms.Button()
        Me.btnCzyszczenieRejestru = New System.Windows.Forms.Button()
        Me.PanelEkranu = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'btnCzyszczenieDomyslne
        '
        Me.btnCzyszczenieDomyslne.Location = New System.Drawing.Point(10, 10)
        Me.btnCzyszczenieDomyslne.Name = "btnCzyszczenieDomyslne"
        Me.btnCzyszczenieDomyslne.Size = New System.Drawing.Size(180, 40)
        Me.btnCzyszczenieDomyslne.TabIndex = 0
        Me.btnCzyszczenieDomyslne.Text = "Czyszczenie domyślne"
        Me.btnCzyszczenieDomyslne.UseVisualStyleBackColor = True
        '
        'btnCzyszczenieRejestru
        '
        Me.btnCzyszczenieRejestru.Location = New System.Drawing.Point(10, 60)
        Me.btnCzyszczenieRejestru.Name = "btnCzyszczenieRejestru"
        Me.btnCzyszczenieRejestru.Size = New System.Drawing.Size(180, 40)
        Me.btnCzyszczenieRejestru.TabIndex = 1
        Me.btnCzyszczenieRejestru.Text = "Czyszczenie rejestru"
        Me.btnCzyszczenieRejestru.UseVisualStyleBackColor = True
        '
        'PanelEkranu
        '
        Me.PanelEkranu.Location = New System.Drawing.Point(200, 0)
        Me.PanelEkranu.Name = "PanelEkranu"
        Me.PanelEkranu.Size = New System.Drawing.Size(939, 601)
        Me.PanelEkranu.TabIndex = 2
        '
        'Okno_glowne
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1139, 601)
        Me.Controls.Add(Me.PanelEkranu)
        Me.Controls.Add(Me.btnCzyszczenieRejestru)
        Me.Controls.Add(Me.btnCzyszczenieDomyslne)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Okno_glowne"
        Me.Text = "RalroVik"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnCzyszczenieDomyslne As Button
    Friend WithEvents btnCzyszczenieRejestru As Button
    Friend WithEvents PanelEkranu As Panel
End Class
