<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptionORCA_API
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtPassword = New WakoTextBoxEx.WakoTextBoxEx()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtUserName = New WakoTextBoxEx.WakoTextBoxEx()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPortNumber = New WakoTextBoxEx.WakoTextBoxEx()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtHostName = New WakoTextBoxEx.WakoTextBoxEx()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtInterval = New WakoTextBoxEx.WakoTextBoxEx()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtInterval)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtPassword)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtUserName)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtPortNumber)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtHostName)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(373, 227)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "仕様設定"
        '
        'txtPassword
        '
        Me.txtPassword.BackColor = System.Drawing.Color.White
        Me.txtPassword.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPassword.Location = New System.Drawing.Point(102, 151)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtPassword.OutBackColor = System.Drawing.Color.White
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(233, 22)
        Me.txtPassword.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 154)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 15)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "パスワード"
        '
        'txtUserName
        '
        Me.txtUserName.BackColor = System.Drawing.Color.White
        Me.txtUserName.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtUserName.Location = New System.Drawing.Point(102, 112)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtUserName.OutBackColor = System.Drawing.Color.White
        Me.txtUserName.Size = New System.Drawing.Size(233, 22)
        Me.txtUserName.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 115)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 15)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "ユーザー名"
        '
        'txtPortNumber
        '
        Me.txtPortNumber.BackColor = System.Drawing.Color.White
        Me.txtPortNumber.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPortNumber.Location = New System.Drawing.Point(102, 72)
        Me.txtPortNumber.Name = "txtPortNumber"
        Me.txtPortNumber.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtPortNumber.OutBackColor = System.Drawing.Color.White
        Me.txtPortNumber.Size = New System.Drawing.Size(78, 22)
        Me.txtPortNumber.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 75)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "ポート番号"
        '
        'txtHostName
        '
        Me.txtHostName.BackColor = System.Drawing.Color.White
        Me.txtHostName.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHostName.Location = New System.Drawing.Point(102, 29)
        Me.txtHostName.Name = "txtHostName"
        Me.txtHostName.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtHostName.OutBackColor = System.Drawing.Color.White
        Me.txtHostName.Size = New System.Drawing.Size(233, 22)
        Me.txtHostName.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "ホスト名"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(393, 24)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(100, 38)
        Me.cmdSave.TabIndex = 1
        Me.cmdSave.Text = "保存(&S)"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(393, 75)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(100, 38)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "キャンセル"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(180, 191)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 15)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "秒 (1-60）"
        '
        'txtInterval
        '
        Me.txtInterval.BackColor = System.Drawing.Color.White
        Me.txtInterval.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtInterval.Location = New System.Drawing.Point(123, 188)
        Me.txtInterval.Name = "txtInterval"
        Me.txtInterval.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtInterval.OutBackColor = System.Drawing.Color.White
        Me.txtInterval.Size = New System.Drawing.Size(41, 22)
        Me.txtInterval.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(16, 191)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(89, 15)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "API送信間隔"
        '
        'frmOptionORCA_API
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(497, 248)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptionORCA_API"
        Me.Text = "ORCA APIの設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPassword As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtUserName As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPortNumber As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtHostName As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtInterval As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
