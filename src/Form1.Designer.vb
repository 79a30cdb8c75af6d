<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.ResourceTBox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.LogBox = New System.Windows.Forms.RichTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.basePtfTBox = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.fontTBox = New System.Windows.Forms.TextBox()
        Me.SelResourceBtn = New System.Windows.Forms.Button()
        Me.SelBasePtfBtn = New System.Windows.Forms.Button()
        Me.SelFontBtn = New System.Windows.Forms.Button()
        Me.OpenFontDialog = New System.Windows.Forms.OpenFileDialog()
        Me.OpenPtfDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.SelThemeBtn = New System.Windows.Forms.Button()
        Me.themeTBox = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ResourceTBox
        '
        Me.ResourceTBox.Location = New System.Drawing.Point(90, 12)
        Me.ResourceTBox.Name = "ResourceTBox"
        Me.ResourceTBox.ReadOnly = True
        Me.ResourceTBox.Size = New System.Drawing.Size(185, 20)
        Me.ResourceTBox.TabIndex = 1
        Me.ResourceTBox.Text = "resource\"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(28, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Resource:"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(15, 130)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(342, 23)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Kompiluj Motyw"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'LogBox
        '
        Me.LogBox.BackColor = System.Drawing.Color.Black
        Me.LogBox.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LogBox.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LogBox.ForeColor = System.Drawing.Color.White
        Me.LogBox.Location = New System.Drawing.Point(0, 166)
        Me.LogBox.Name = "LogBox"
        Me.LogBox.Size = New System.Drawing.Size(369, 168)
        Me.LogBox.TabIndex = 6
        Me.LogBox.Text = ""
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Bazowy PTF:"
        '
        'basePtfTBox
        '
        Me.basePtfTBox.Location = New System.Drawing.Point(90, 70)
        Me.basePtfTBox.Name = "basePtfTBox"
        Me.basePtfTBox.ReadOnly = True
        Me.basePtfTBox.Size = New System.Drawing.Size(185, 20)
        Me.basePtfTBox.TabIndex = 8
        Me.basePtfTBox.Text = "base.ptf"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 44)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Czcionka PGF:"
        '
        'fontTBox
        '
        Me.fontTBox.Location = New System.Drawing.Point(90, 41)
        Me.fontTBox.Name = "fontTBox"
        Me.fontTBox.ReadOnly = True
        Me.fontTBox.Size = New System.Drawing.Size(185, 20)
        Me.fontTBox.TabIndex = 10
        Me.fontTBox.Text = "ltn0.pgf"
        '
        'SelResourceBtn
        '
        Me.SelResourceBtn.Location = New System.Drawing.Point(282, 10)
        Me.SelResourceBtn.Name = "SelResourceBtn"
        Me.SelResourceBtn.Size = New System.Drawing.Size(75, 23)
        Me.SelResourceBtn.TabIndex = 11
        Me.SelResourceBtn.Text = "Wybierz"
        Me.SelResourceBtn.UseVisualStyleBackColor = True
        '
        'SelBasePtfBtn
        '
        Me.SelBasePtfBtn.Location = New System.Drawing.Point(282, 68)
        Me.SelBasePtfBtn.Name = "SelBasePtfBtn"
        Me.SelBasePtfBtn.Size = New System.Drawing.Size(75, 23)
        Me.SelBasePtfBtn.TabIndex = 12
        Me.SelBasePtfBtn.Text = "Wybierz"
        Me.SelBasePtfBtn.UseVisualStyleBackColor = True
        '
        'SelFontBtn
        '
        Me.SelFontBtn.Location = New System.Drawing.Point(282, 39)
        Me.SelFontBtn.Name = "SelFontBtn"
        Me.SelFontBtn.Size = New System.Drawing.Size(75, 23)
        Me.SelFontBtn.TabIndex = 13
        Me.SelFontBtn.Text = "Wybierz"
        Me.SelFontBtn.UseVisualStyleBackColor = True
        '
        'OpenFontDialog
        '
        Me.OpenFontDialog.FileName = "ltn0.pgf"
        Me.OpenFontDialog.Filter = ".pgf|*.pgf"
        Me.OpenFontDialog.Title = "Wybierz plik czcionki..."
        '
        'OpenPtfDialog
        '
        Me.OpenPtfDialog.FileName = "base.ptf"
        Me.OpenPtfDialog.Filter = ".ptf|*.ptf"
        Me.OpenPtfDialog.Title = "Wybierz plik motywu..."
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.FileName = "Polskie-XMB"
        Me.SaveFileDialog1.Filter = ".CTF|*.ctf"
        Me.SaveFileDialog1.Title = "Wybierz gdzie zapisać plik..."
        '
        'SelThemeBtn
        '
        Me.SelThemeBtn.Enabled = False
        Me.SelThemeBtn.Location = New System.Drawing.Point(282, 97)
        Me.SelThemeBtn.Name = "SelThemeBtn"
        Me.SelThemeBtn.Size = New System.Drawing.Size(75, 23)
        Me.SelThemeBtn.TabIndex = 16
        Me.SelThemeBtn.Text = "Wybierz"
        Me.SelThemeBtn.UseVisualStyleBackColor = True
        '
        'themeTBox
        '
        Me.themeTBox.Enabled = False
        Me.themeTBox.Location = New System.Drawing.Point(90, 99)
        Me.themeTBox.Name = "themeTBox"
        Me.themeTBox.ReadOnly = True
        Me.themeTBox.Size = New System.Drawing.Size(185, 20)
        Me.themeTBox.TabIndex = 15
        Me.themeTBox.Text = "Domyślne XMB"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Enabled = False
        Me.Label2.Location = New System.Drawing.Point(20, 102)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Motyw CTF:"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(369, 334)
        Me.Controls.Add(Me.SelThemeBtn)
        Me.Controls.Add(Me.themeTBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.SelFontBtn)
        Me.Controls.Add(Me.SelBasePtfBtn)
        Me.Controls.Add(Me.SelResourceBtn)
        Me.Controls.Add(Me.fontTBox)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.basePtfTBox)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.LogBox)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ResourceTBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PSP XMBTranslToolKit"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ResourceTBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents LogBox As System.Windows.Forms.RichTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents basePtfTBox As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents fontTBox As System.Windows.Forms.TextBox
    Friend WithEvents SelResourceBtn As System.Windows.Forms.Button
    Friend WithEvents SelBasePtfBtn As System.Windows.Forms.Button
    Friend WithEvents SelFontBtn As System.Windows.Forms.Button
    Friend WithEvents OpenFontDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents OpenPtfDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SelThemeBtn As System.Windows.Forms.Button
    Friend WithEvents themeTBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label

End Class
