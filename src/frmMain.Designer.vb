<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.Button1 = New System.Windows.Forms.Button
        Me.lstCSV = New System.Windows.Forms.ListBox
        Me.lstError = New System.Windows.Forms.ListBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.lstGoogle = New System.Windows.Forms.ListBox
        Me.lvMerge = New System.Windows.Forms.ListView
        Me.lstDelete = New System.Windows.Forms.ListBox
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker
        Me.lstAdd = New System.Windows.Forms.ListBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rdoGoogleLeave = New System.Windows.Forms.RadioButton
        Me.rdoGoogleDel = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.ToolToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.同期実行GToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.Google削除DToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.終了XToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtPWD = New System.Windows.Forms.TextBox
        Me.txtID = New System.Windows.Forms.TextBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Button6 = New System.Windows.Forms.Button
        Me.txtCSVPath = New System.Windows.Forms.TextBox
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtProxyAuthPwd = New System.Windows.Forms.TextBox
        Me.txtProxyAuthId = New System.Windows.Forms.TextBox
        Me.txtProxyPort = New System.Windows.Forms.TextBox
        Me.txtProxyUri = New System.Windows.Forms.TextBox
        Me.ckUseAuthProxy = New System.Windows.Forms.CheckBox
        Me.ckUseProxy = New System.Windows.Forms.CheckBox
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Button2 = New System.Windows.Forms.Button
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(563, 37)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 85)
        Me.Button1.TabIndex = 18
        Me.Button1.Text = "同期実行"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'lstCSV
        '
        Me.lstCSV.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lstCSV.FormattingEnabled = True
        Me.lstCSV.ItemHeight = 12
        Me.lstCSV.Location = New System.Drawing.Point(308, 218)
        Me.lstCSV.Name = "lstCSV"
        Me.lstCSV.Size = New System.Drawing.Size(73, 52)
        Me.lstCSV.Sorted = True
        Me.lstCSV.TabIndex = 2
        Me.lstCSV.TabStop = False
        '
        'lstError
        '
        Me.lstError.FormattingEnabled = True
        Me.lstError.ItemHeight = 12
        Me.lstError.Location = New System.Drawing.Point(387, 218)
        Me.lstError.Name = "lstError"
        Me.lstError.Size = New System.Drawing.Size(73, 52)
        Me.lstError.TabIndex = 3
        Me.lstError.TabStop = False
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(466, 247)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(86, 23)
        Me.Button3.TabIndex = 4
        Me.Button3.TabStop = False
        Me.Button3.Text = "CSV全件登録"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(466, 218)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(86, 23)
        Me.Button4.TabIndex = 5
        Me.Button4.TabStop = False
        Me.Button4.Text = "登録テスト"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'lstGoogle
        '
        Me.lstGoogle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lstGoogle.FormattingEnabled = True
        Me.lstGoogle.ItemHeight = 12
        Me.lstGoogle.Location = New System.Drawing.Point(229, 218)
        Me.lstGoogle.Name = "lstGoogle"
        Me.lstGoogle.Size = New System.Drawing.Size(73, 52)
        Me.lstGoogle.Sorted = True
        Me.lstGoogle.TabIndex = 6
        Me.lstGoogle.TabStop = False
        '
        'lvMerge
        '
        Me.lvMerge.Location = New System.Drawing.Point(13, 218)
        Me.lvMerge.Name = "lvMerge"
        Me.lvMerge.Size = New System.Drawing.Size(210, 110)
        Me.lvMerge.TabIndex = 8
        Me.lvMerge.TabStop = False
        Me.lvMerge.UseCompatibleStateImageBehavior = False
        '
        'lstDelete
        '
        Me.lstDelete.FormattingEnabled = True
        Me.lstDelete.ItemHeight = 12
        Me.lstDelete.Location = New System.Drawing.Point(229, 276)
        Me.lstDelete.Name = "lstDelete"
        Me.lstDelete.Size = New System.Drawing.Size(73, 52)
        Me.lstDelete.TabIndex = 9
        Me.lstDelete.TabStop = False
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Location = New System.Drawing.Point(7, 18)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(121, 19)
        Me.DateTimePicker1.TabIndex = 1
        '
        'lstAdd
        '
        Me.lstAdd.FormattingEnabled = True
        Me.lstAdd.ItemHeight = 12
        Me.lstAdd.Location = New System.Drawing.Point(308, 276)
        Me.lstAdd.Name = "lstAdd"
        Me.lstAdd.Size = New System.Drawing.Size(73, 52)
        Me.lstAdd.TabIndex = 12
        Me.lstAdd.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdoGoogleLeave)
        Me.GroupBox1.Controls.Add(Me.rdoGoogleDel)
        Me.GroupBox1.Location = New System.Drawing.Point(158, 29)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(160, 47)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "CSVに無いGoogleデータ"
        '
        'rdoGoogleLeave
        '
        Me.rdoGoogleLeave.AutoSize = True
        Me.rdoGoogleLeave.Location = New System.Drawing.Point(86, 18)
        Me.rdoGoogleLeave.Name = "rdoGoogleLeave"
        Me.rdoGoogleLeave.Size = New System.Drawing.Size(45, 16)
        Me.rdoGoogleLeave.TabIndex = 4
        Me.rdoGoogleLeave.TabStop = True
        Me.rdoGoogleLeave.Text = "残す"
        Me.rdoGoogleLeave.UseVisualStyleBackColor = True
        '
        'rdoGoogleDel
        '
        Me.rdoGoogleDel.AutoSize = True
        Me.rdoGoogleDel.Checked = True
        Me.rdoGoogleDel.Location = New System.Drawing.Point(14, 18)
        Me.rdoGoogleDel.Name = "rdoGoogleDel"
        Me.rdoGoogleDel.Size = New System.Drawing.Size(66, 16)
        Me.rdoGoogleDel.TabIndex = 3
        Me.rdoGoogleDel.TabStop = True
        Me.rdoGoogleDel.Text = "削除する"
        Me.rdoGoogleDel.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox2.Location = New System.Drawing.Point(9, 29)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(145, 47)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "この日以降を同期"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(649, 26)
        Me.MenuStrip1.TabIndex = 15
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ToolToolStripMenuItem
        '
        Me.ToolToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.同期実行GToolStripMenuItem, Me.ToolStripMenuItem1, Me.Google削除DToolStripMenuItem, Me.ToolStripSeparator1, Me.ToolStripMenuItem2, Me.ToolStripSeparator2, Me.終了XToolStripMenuItem1})
        Me.ToolToolStripMenuItem.Name = "ToolToolStripMenuItem"
        Me.ToolToolStripMenuItem.Size = New System.Drawing.Size(85, 22)
        Me.ToolToolStripMenuItem.Text = "ファイル(&F)"
        '
        '同期実行GToolStripMenuItem
        '
        Me.同期実行GToolStripMenuItem.Name = "同期実行GToolStripMenuItem"
        Me.同期実行GToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.同期実行GToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.同期実行GToolStripMenuItem.Text = "同期実行(&G)"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(191, 22)
        Me.ToolStripMenuItem1.Text = "Google2Csv(&R)"
        '
        'Google削除DToolStripMenuItem
        '
        Me.Google削除DToolStripMenuItem.Name = "Google削除DToolStripMenuItem"
        Me.Google削除DToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.Google削除DToolStripMenuItem.Text = "Google削除(&D)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(188, 6)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(191, 22)
        Me.ToolStripMenuItem2.Text = "About"
        '
        '終了XToolStripMenuItem1
        '
        Me.終了XToolStripMenuItem1.Name = "終了XToolStripMenuItem1"
        Me.終了XToolStripMenuItem1.Size = New System.Drawing.Size(191, 22)
        Me.終了XToolStripMenuItem1.Text = "終了(&X)"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtPWD)
        Me.GroupBox3.Controls.Add(Me.txtID)
        Me.GroupBox3.Location = New System.Drawing.Point(324, 29)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(233, 47)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Googleアカウント"
        '
        'txtPWD
        '
        Me.txtPWD.Location = New System.Drawing.Point(123, 18)
        Me.txtPWD.Name = "txtPWD"
        Me.txtPWD.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPWD.Size = New System.Drawing.Size(87, 19)
        Me.txtPWD.TabIndex = 7
        '
        'txtID
        '
        Me.txtID.Location = New System.Drawing.Point(4, 18)
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(113, 19)
        Me.txtID.TabIndex = 6
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Button6)
        Me.GroupBox4.Controls.Add(Me.txtCSVPath)
        Me.GroupBox4.Location = New System.Drawing.Point(10, 76)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(547, 46)
        Me.GroupBox4.TabIndex = 8
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "CSVファイル"
        '
        'Button6
        '
        Me.Button6.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button6.Location = New System.Drawing.Point(491, 17)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(41, 18)
        Me.Button6.TabIndex = 10
        Me.Button6.Text = "参照"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'txtCSVPath
        '
        Me.txtCSVPath.Location = New System.Drawing.Point(3, 17)
        Me.txtCSVPath.Name = "txtCSVPath"
        Me.txtCSVPath.Size = New System.Drawing.Size(481, 19)
        Me.txtCSVPath.TabIndex = 9
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label2)
        Me.GroupBox5.Controls.Add(Me.Label1)
        Me.GroupBox5.Controls.Add(Me.txtProxyAuthPwd)
        Me.GroupBox5.Controls.Add(Me.txtProxyAuthId)
        Me.GroupBox5.Controls.Add(Me.txtProxyPort)
        Me.GroupBox5.Controls.Add(Me.txtProxyUri)
        Me.GroupBox5.Controls.Add(Me.ckUseAuthProxy)
        Me.GroupBox5.Controls.Add(Me.ckUseProxy)
        Me.GroupBox5.Location = New System.Drawing.Point(9, 124)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(548, 63)
        Me.GroupBox5.TabIndex = 11
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Proxyサーバー"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(210, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 12)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "ポート："
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 12)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "サーパー："
        '
        'txtProxyAuthPwd
        '
        Me.txtProxyAuthPwd.Location = New System.Drawing.Point(454, 33)
        Me.txtProxyAuthPwd.Name = "txtProxyAuthPwd"
        Me.txtProxyAuthPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtProxyAuthPwd.Size = New System.Drawing.Size(80, 19)
        Me.txtProxyAuthPwd.TabIndex = 17
        '
        'txtProxyAuthId
        '
        Me.txtProxyAuthId.Location = New System.Drawing.Point(346, 33)
        Me.txtProxyAuthId.Name = "txtProxyAuthId"
        Me.txtProxyAuthId.Size = New System.Drawing.Size(102, 19)
        Me.txtProxyAuthId.TabIndex = 16
        '
        'txtProxyPort
        '
        Me.txtProxyPort.Location = New System.Drawing.Point(250, 33)
        Me.txtProxyPort.Name = "txtProxyPort"
        Me.txtProxyPort.Size = New System.Drawing.Size(57, 19)
        Me.txtProxyPort.TabIndex = 14
        '
        'txtProxyUri
        '
        Me.txtProxyUri.Location = New System.Drawing.Point(57, 34)
        Me.txtProxyUri.Name = "txtProxyUri"
        Me.txtProxyUri.Size = New System.Drawing.Size(138, 19)
        Me.txtProxyUri.TabIndex = 13
        '
        'ckUseAuthProxy
        '
        Me.ckUseAuthProxy.AutoSize = True
        Me.ckUseAuthProxy.Location = New System.Drawing.Point(346, 15)
        Me.ckUseAuthProxy.Name = "ckUseAuthProxy"
        Me.ckUseAuthProxy.Size = New System.Drawing.Size(72, 16)
        Me.ckUseAuthProxy.TabIndex = 15
        Me.ckUseAuthProxy.Text = "認証設定"
        Me.ckUseAuthProxy.UseVisualStyleBackColor = True
        '
        'ckUseProxy
        '
        Me.ckUseProxy.AutoSize = True
        Me.ckUseProxy.Location = New System.Drawing.Point(7, 15)
        Me.ckUseProxy.Name = "ckUseProxy"
        Me.ckUseProxy.Size = New System.Drawing.Size(81, 16)
        Me.ckUseProxy.TabIndex = 12
        Me.ckUseProxy.Text = "Proxyを使う"
        Me.ckUseProxy.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 343)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(649, 23)
        Me.StatusStrip1.TabIndex = 19
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(136, 18)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(563, 128)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(74, 58)
        Me.Button2.TabIndex = 19
        Me.Button2.Text = "終了(&Q)"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(188, 6)
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(649, 366)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lstAdd)
        Me.Controls.Add(Me.lstDelete)
        Me.Controls.Add(Me.lvMerge)
        Me.Controls.Add(Me.lstGoogle)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.lstError)
        Me.Controls.Add(Me.lstCSV)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lstCSV As System.Windows.Forms.ListBox
    Friend WithEvents lstError As System.Windows.Forms.ListBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents lstGoogle As System.Windows.Forms.ListBox
    Friend WithEvents lvMerge As System.Windows.Forms.ListView
    Friend WithEvents lstDelete As System.Windows.Forms.ListBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents lstAdd As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoGoogleLeave As System.Windows.Forms.RadioButton
    Friend WithEvents rdoGoogleDel As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPWD As System.Windows.Forms.TextBox
    Friend WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents txtCSVPath As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents 同期実行GToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Google削除DToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 終了XToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents ckUseProxy As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtProxyAuthPwd As System.Windows.Forms.TextBox
    Friend WithEvents txtProxyAuthId As System.Windows.Forms.TextBox
    Friend WithEvents txtProxyPort As System.Windows.Forms.TextBox
    Friend WithEvents txtProxyUri As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ckUseAuthProxy As System.Windows.Forms.CheckBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator

End Class
