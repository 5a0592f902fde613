<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Czyszczenie_domyslne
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Czyszczenie_domyslne))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.chkLogs = New System.Windows.Forms.CheckBox()
        Me.chkRecycleBin = New System.Windows.Forms.CheckBox()
        Me.chkPrefetch = New System.Windows.Forms.CheckBox()
        Me.chkWindowsTemp = New System.Windows.Forms.CheckBox()
        Me.chkTemp = New System.Windows.Forms.CheckBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkBrave = New System.Windows.Forms.CheckBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkOpera = New System.Windows.Forms.CheckBox()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.chkFirefox = New System.Windows.Forms.CheckBox()
        Me.chkEdge = New System.Windows.Forms.CheckBox()
        Me.chkChrome = New System.Windows.Forms.CheckBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.btnScan = New System.Windows.Forms.Button()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.btnClean = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TabControl1)
        Me.Panel1.Controls.Add(Me.ProgressBar1)
        Me.Panel1.Controls.Add(Me.ListView1)
        Me.Panel1.Controls.Add(Me.btnScan)
        Me.Panel1.Controls.Add(Me.lblStatus)
        Me.Panel1.Controls.Add(Me.btnClean)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(939, 601)
        Me.Panel1.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(250, 600)
        Me.TabControl1.TabIndex = 22
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.chkLogs)
        Me.TabPage1.Controls.Add(Me.chkRecycleBin)
        Me.TabPage1.Controls.Add(Me.chkPrefetch)
        Me.TabPage1.Controls.Add(Me.chkWindowsTemp)
        Me.TabPage1.Controls.Add(Me.chkTemp)
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(242, 572)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "System"
        '
        'chkLogs
        '
        Me.chkLogs.AutoSize = True
        Me.chkLogs.Checked = True
        Me.chkLogs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLogs.Location = New System.Drawing.Point(8, 106)
        Me.chkLogs.Name = "chkLogs"
        Me.chkLogs.Size = New System.Drawing.Size(200, 19)
        Me.chkLogs.TabIndex = 4
        Me.chkLogs.Text = "Logi systemowe i raporty błędów"
        Me.chkLogs.UseVisualStyleBackColor = True
        '
        'chkRecycleBin
        '
        Me.chkRecycleBin.AutoSize = True
        Me.chkRecycleBin.Checked = True
        Me.chkRecycleBin.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRecycleBin.Location = New System.Drawing.Point(8, 81)
        Me.chkRecycleBin.Name = "chkRecycleBin"
        Me.chkRecycleBin.Size = New System.Drawing.Size(112, 19)
        Me.chkRecycleBin.TabIndex = 3
        Me.chkRecycleBin.Text = "Kosz systemowy"
        Me.chkRecycleBin.UseVisualStyleBackColor = True
        '
        'chkPrefetch
        '
        Me.chkPrefetch.AutoSize = True
        Me.chkPrefetch.Checked = True
        Me.chkPrefetch.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPrefetch.Location = New System.Drawing.Point(8, 56)
        Me.chkPrefetch.Name = "chkPrefetch"
        Me.chkPrefetch.Size = New System.Drawing.Size(70, 19)
        Me.chkPrefetch.TabIndex = 2
        Me.chkPrefetch.Text = "Prefetch"
        Me.chkPrefetch.UseVisualStyleBackColor = True
        '
        'chkWindowsTemp
        '
        Me.chkWindowsTemp.AutoSize = True
        Me.chkWindowsTemp.Checked = True
        Me.chkWindowsTemp.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWindowsTemp.Location = New System.Drawing.Point(8, 31)
        Me.chkWindowsTemp.Name = "chkWindowsTemp"
        Me.chkWindowsTemp.Size = New System.Drawing.Size(108, 19)
        Me.chkWindowsTemp.TabIndex = 1
        Me.chkWindowsTemp.Text = "Windows Temp"
        Me.chkWindowsTemp.UseVisualStyleBackColor = True
        '
        'chkTemp
        '
        Me.chkTemp.AutoSize = True
        Me.chkTemp.Checked = True
        Me.chkTemp.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTemp.Location = New System.Drawing.Point(8, 6)
        Me.chkTemp.Name = "chkTemp"
        Me.chkTemp.Size = New System.Drawing.Size(87, 19)
        Me.chkTemp.TabIndex = 0
        Me.chkTemp.Text = "Users Temp"
        Me.chkTemp.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Controls.Add(Me.PictureBox2)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.chkBrave)
        Me.TabPage2.Controls.Add(Me.PictureBox1)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.chkOpera)
        Me.TabPage2.Controls.Add(Me.PictureBox7)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.PictureBox6)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.PictureBox5)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.chkFirefox)
        Me.TabPage2.Controls.Add(Me.chkEdge)
        Me.TabPage2.Controls.Add(Me.chkChrome)
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(242, 572)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Przeglądarki internetowe"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(8, 195)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.TabIndex = 13
        Me.PictureBox2.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label2.Location = New System.Drawing.Point(23, 196)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(81, 15)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Brave Browser"
        '
        'chkBrave
        '
        Me.chkBrave.AutoSize = True
        Me.chkBrave.Checked = True
        Me.chkBrave.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBrave.Location = New System.Drawing.Point(21, 217)
        Me.chkBrave.Name = "chkBrave"
        Me.chkBrave.Size = New System.Drawing.Size(123, 19)
        Me.chkBrave.TabIndex = 12
        Me.chkBrave.Text = "Pamięć podręczna"
        Me.chkBrave.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(8, 148)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.TabIndex = 10
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label1.Location = New System.Drawing.Point(23, 149)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 15)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Opera / Opera GX"
        '
        'chkOpera
        '
        Me.chkOpera.AutoSize = True
        Me.chkOpera.Checked = True
        Me.chkOpera.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOpera.Location = New System.Drawing.Point(21, 170)
        Me.chkOpera.Name = "chkOpera"
        Me.chkOpera.Size = New System.Drawing.Size(123, 19)
        Me.chkOpera.TabIndex = 9
        Me.chkOpera.Text = "Pamięć podręczna"
        Me.chkOpera.UseVisualStyleBackColor = True
        '
        'PictureBox7
        '
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(8, 101)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox7.TabIndex = 7
        Me.PictureBox7.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label8.Location = New System.Drawing.Point(23, 102)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(85, 15)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Mozilla Firefox"
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(8, 53)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox6.TabIndex = 5
        Me.PictureBox6.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label7.Location = New System.Drawing.Point(23, 54)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(87, 15)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Microsoft Edge"
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(8, 6)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox5.TabIndex = 3
        Me.PictureBox5.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label9.Location = New System.Drawing.Point(23, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(90, 15)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Google Chrome"
        '
        'chkFirefox
        '
        Me.chkFirefox.AutoSize = True
        Me.chkFirefox.Checked = True
        Me.chkFirefox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFirefox.Location = New System.Drawing.Point(21, 123)
        Me.chkFirefox.Name = "chkFirefox"
        Me.chkFirefox.Size = New System.Drawing.Size(123, 19)
        Me.chkFirefox.TabIndex = 3
        Me.chkFirefox.Text = "Pamięć podręczna"
        Me.chkFirefox.UseVisualStyleBackColor = True
        '
        'chkEdge
        '
        Me.chkEdge.AutoSize = True
        Me.chkEdge.Checked = True
        Me.chkEdge.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEdge.Location = New System.Drawing.Point(21, 76)
        Me.chkEdge.Name = "chkEdge"
        Me.chkEdge.Size = New System.Drawing.Size(123, 19)
        Me.chkEdge.TabIndex = 2
        Me.chkEdge.Text = "Pamięć podręczna"
        Me.chkEdge.UseVisualStyleBackColor = True
        '
        'chkChrome
        '
        Me.chkChrome.AutoSize = True
        Me.chkChrome.Checked = True
        Me.chkChrome.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkChrome.Location = New System.Drawing.Point(21, 28)
        Me.chkChrome.Name = "chkChrome"
        Me.chkChrome.Size = New System.Drawing.Size(123, 19)
        Me.chkChrome.TabIndex = 1
        Me.chkChrome.Text = "Pamięć podręczna"
        Me.chkChrome.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(260, 486)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(666, 23)
        Me.ProgressBar1.TabIndex = 23
        '
        'ListView1
        '
        Me.ListView1.Location = New System.Drawing.Point(260, 24)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(666, 453)
        Me.ListView1.TabIndex = 24
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'btnScan
        '
        Me.btnScan.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnScan.Location = New System.Drawing.Point(260, 549)
        Me.btnScan.Name = "btnScan"
        Me.btnScan.Size = New System.Drawing.Size(130, 40)
        Me.btnScan.TabIndex = 19
        Me.btnScan.Text = "Analizuj"
        Me.btnScan.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(260, 512)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(43, 17)
        Me.lblStatus.TabIndex = 21
        Me.lblStatus.Text = "Status"
        '
        'btnClean
        '
        Me.btnClean.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClean.Location = New System.Drawing.Point(796, 549)
        Me.btnClean.Name = "btnClean"
        Me.btnClean.Size = New System.Drawing.Size(130, 40)
        Me.btnClean.TabIndex = 20
        Me.btnClean.Text = "Wyczyść"
        Me.btnClean.UseVisualStyleBackColor = True
        '
        'Czyszczenie_domyslne
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(939, 601)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Czyszczenie_domyslne"
        Me.Text = "Czyszczenie_domyslne"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents chkRecycleBin As CheckBox
    Friend WithEvents chkPrefetch As CheckBox
    Friend WithEvents chkWindowsTemp As CheckBox
    Friend WithEvents chkTemp As CheckBox
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents PictureBox7 As PictureBox
    Friend WithEvents Label8 As Label
    Friend WithEvents PictureBox6 As PictureBox
    Friend WithEvents Label7 As Label
    Friend WithEvents PictureBox5 As PictureBox
    Friend WithEvents Label9 As Label
    Friend WithEvents chkFirefox As CheckBox
    Friend WithEvents chkEdge As CheckBox
    Friend WithEvents chkChrome As CheckBox
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents ListView1 As ListView
    Friend WithEvents btnScan As Button
    Friend WithEvents lblStatus As Label
    Friend WithEvents btnClean As Button
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents Label2 As Label
    Friend WithEvents chkBrave As CheckBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Label1 As Label
    Friend WithEvents chkOpera As CheckBox
    Friend WithEvents chkLogs As CheckBox
End Class
