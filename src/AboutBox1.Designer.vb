<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutBox1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AboutBox1))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TextBoxDescription = New System.Windows.Forms.TextBox
        Me.LabelCopyright = New System.Windows.Forms.Label
        Me.LabelVersion = New System.Windows.Forms.Label
        Me.LabelProductName = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TrackBar_Tone = New System.Windows.Forms.TrackBar
        Me.TrackBar_Vol = New System.Windows.Forms.TrackBar
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CheckBox_Minimize = New System.Windows.Forms.CheckBox
        Me.CheckBox_Crlf = New System.Windows.Forms.CheckBox
        Me.CheckBox_Kuten = New System.Windows.Forms.CheckBox
        Me.CheckBox_Kigou = New System.Windows.Forms.CheckBox
        Me.CheckBox_XML = New System.Windows.Forms.CheckBox
        Me.Button_OK = New System.Windows.Forms.Button
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.TrackBar_Tone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar_Vol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(2, 4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(348, 191)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.TextBoxDescription)
        Me.TabPage1.Controls.Add(Me.LabelCopyright)
        Me.TabPage1.Controls.Add(Me.LabelVersion)
        Me.TabPage1.Controls.Add(Me.LabelProductName)
        Me.TabPage1.Controls.Add(Me.PictureBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(340, 165)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "バージョン"
        '
        'TextBoxDescription
        '
        Me.TextBoxDescription.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBoxDescription.Location = New System.Drawing.Point(59, 84)
        Me.TextBoxDescription.Multiline = True
        Me.TextBoxDescription.Name = "TextBoxDescription"
        Me.TextBoxDescription.ReadOnly = True
        Me.TextBoxDescription.Size = New System.Drawing.Size(275, 46)
        Me.TextBoxDescription.TabIndex = 15
        Me.TextBoxDescription.TabStop = False
        '
        'LabelCopyright
        '
        Me.LabelCopyright.AutoSize = True
        Me.LabelCopyright.Location = New System.Drawing.Point(57, 63)
        Me.LabelCopyright.Name = "LabelCopyright"
        Me.LabelCopyright.Size = New System.Drawing.Size(54, 12)
        Me.LabelCopyright.TabIndex = 14
        Me.LabelCopyright.Text = "Copyright"
        '
        'LabelVersion
        '
        Me.LabelVersion.AutoSize = True
        Me.LabelVersion.Location = New System.Drawing.Point(57, 42)
        Me.LabelVersion.Name = "LabelVersion"
        Me.LabelVersion.Size = New System.Drawing.Size(44, 12)
        Me.LabelVersion.TabIndex = 13
        Me.LabelVersion.Text = "Version"
        '
        'LabelProductName
        '
        Me.LabelProductName.AutoSize = True
        Me.LabelProductName.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelProductName.Location = New System.Drawing.Point(56, 17)
        Me.LabelProductName.Name = "LabelProductName"
        Me.LabelProductName.Size = New System.Drawing.Size(56, 16)
        Me.LabelProductName.TabIndex = 12
        Me.LabelProductName.Text = "製品名"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(8, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(33, 34)
        Me.PictureBox1.TabIndex = 11
        Me.PictureBox1.TabStop = False
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.ComboBox1)
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(340, 165)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "設定"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TrackBar_Tone)
        Me.GroupBox1.Controls.Add(Me.TrackBar_Vol)
        Me.GroupBox1.Location = New System.Drawing.Point(234, -2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(105, 132)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 12)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "音量"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(25, 12)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "高さ"
        '
        'TrackBar_Tone
        '
        Me.TrackBar_Tone.LargeChange = 1
        Me.TrackBar_Tone.Location = New System.Drawing.Point(6, 26)
        Me.TrackBar_Tone.Maximum = 5
        Me.TrackBar_Tone.Minimum = 1
        Me.TrackBar_Tone.Name = "TrackBar_Tone"
        Me.TrackBar_Tone.Size = New System.Drawing.Size(91, 45)
        Me.TrackBar_Tone.TabIndex = 7
        Me.TrackBar_Tone.Value = 3
        '
        'TrackBar_Vol
        '
        Me.TrackBar_Vol.LargeChange = 1
        Me.TrackBar_Vol.Location = New System.Drawing.Point(6, 85)
        Me.TrackBar_Vol.Name = "TrackBar_Vol"
        Me.TrackBar_Vol.Size = New System.Drawing.Size(91, 45)
        Me.TrackBar_Vol.TabIndex = 8
        Me.TrackBar_Vol.Value = 5
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckBox_Minimize)
        Me.GroupBox2.Controls.Add(Me.CheckBox_Crlf)
        Me.GroupBox2.Controls.Add(Me.CheckBox_Kuten)
        Me.GroupBox2.Controls.Add(Me.CheckBox_Kigou)
        Me.GroupBox2.Controls.Add(Me.CheckBox_XML)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(219, 130)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        '
        'CheckBox_Minimize
        '
        Me.CheckBox_Minimize.AutoSize = True
        Me.CheckBox_Minimize.Location = New System.Drawing.Point(6, 106)
        Me.CheckBox_Minimize.Name = "CheckBox_Minimize"
        Me.CheckBox_Minimize.Size = New System.Drawing.Size(96, 16)
        Me.CheckBox_Minimize.TabIndex = 6
        Me.CheckBox_Minimize.Text = "起動時最小化"
        Me.CheckBox_Minimize.UseVisualStyleBackColor = True
        '
        'CheckBox_Crlf
        '
        Me.CheckBox_Crlf.AutoSize = True
        Me.CheckBox_Crlf.Location = New System.Drawing.Point(6, 84)
        Me.CheckBox_Crlf.Name = "CheckBox_Crlf"
        Me.CheckBox_Crlf.Size = New System.Drawing.Size(138, 16)
        Me.CheckBox_Crlf.TabIndex = 5
        Me.CheckBox_Crlf.Text = "改行を文の区切りとする"
        Me.CheckBox_Crlf.UseVisualStyleBackColor = True
        '
        'CheckBox_Kuten
        '
        Me.CheckBox_Kuten.AutoSize = True
        Me.CheckBox_Kuten.Location = New System.Drawing.Point(24, 62)
        Me.CheckBox_Kuten.Name = "CheckBox_Kuten"
        Me.CheckBox_Kuten.Size = New System.Drawing.Size(91, 16)
        Me.CheckBox_Kuten.TabIndex = 4
        Me.CheckBox_Kuten.Text = "句読点も読む"
        Me.CheckBox_Kuten.UseVisualStyleBackColor = True
        '
        'CheckBox_Kigou
        '
        Me.CheckBox_Kigou.AutoSize = True
        Me.CheckBox_Kigou.Location = New System.Drawing.Point(6, 40)
        Me.CheckBox_Kigou.Name = "CheckBox_Kigou"
        Me.CheckBox_Kigou.Size = New System.Drawing.Size(150, 16)
        Me.CheckBox_Kigou.TabIndex = 3
        Me.CheckBox_Kigou.Text = "すべての記号を読み上げる"
        Me.CheckBox_Kigou.UseVisualStyleBackColor = True
        '
        'CheckBox_XML
        '
        Me.CheckBox_XML.AutoSize = True
        Me.CheckBox_XML.Location = New System.Drawing.Point(6, 18)
        Me.CheckBox_XML.Name = "CheckBox_XML"
        Me.CheckBox_XML.Size = New System.Drawing.Size(207, 16)
        Me.CheckBox_XML.TabIndex = 2
        Me.CheckBox_XML.Text = "読み上げ文書のXMLコマンドをサポート"
        Me.CheckBox_XML.UseVisualStyleBackColor = True
        '
        'Button_OK
        '
        Me.Button_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button_OK.Location = New System.Drawing.Point(294, 201)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(51, 23)
        Me.Button_OK.TabIndex = 9
        Me.Button_OK.Text = "OK"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(90, 136)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(241, 20)
        Me.ComboBox1.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 139)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 12)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Audio Output"
        '
        'AboutBox1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(351, 235)
        Me.Controls.Add(Me.Button_OK)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutBox1"
        Me.Padding = New System.Windows.Forms.Padding(9, 8, 9, 8)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "AboutBox1"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.TrackBar_Tone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar_Vol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TextBoxDescription As System.Windows.Forms.TextBox
    Friend WithEvents LabelCopyright As System.Windows.Forms.Label
    Friend WithEvents LabelVersion As System.Windows.Forms.Label
    Friend WithEvents LabelProductName As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox_Crlf As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Kuten As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Kigou As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_XML As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TrackBar_Vol As System.Windows.Forms.TrackBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TrackBar_Tone As System.Windows.Forms.TrackBar
    Friend WithEvents Button_OK As System.Windows.Forms.Button
    Friend WithEvents CheckBox_Minimize As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox

End Class
