<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKaniPass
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtProductID = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPassword = New WakoTextBoxEx.WakoTextBoxEx()
        Me.lblFreeDay = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblMemberHP = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdTrial = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "製品ID"
        '
        'txtProductID
        '
        Me.txtProductID.ReadOnly = True
        Me.txtProductID.TabStop = False
        Me.txtProductID.Location = New System.Drawing.Point(130, 17)
        Me.txtProductID.Name = "txtProductID"
        Me.txtProductID.Size = New System.Drawing.Size(230, 22)
        Me.txtProductID.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "パスワード"
        '
        'txtPassword
        '
        Me.txtPassword.BackColor = System.Drawing.Color.White
        Me.txtPassword.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Location = New System.Drawing.Point(130, 52)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtPassword.OutBackColor = System.Drawing.Color.White
        Me.txtPassword.Size = New System.Drawing.Size(230, 22)
        Me.txtPassword.TabIndex = 3
        '
        'lblFreeDay
        '
        Me.lblFreeDay.AutoSize = True
        Me.lblFreeDay.Location = New System.Drawing.Point(20, 92)
        Me.lblFreeDay.Name = "lblFreeDay"
        Me.lblFreeDay.Size = New System.Drawing.Size(0, 15)
        Me.lblFreeDay.TabIndex = 4
        Me.lblFreeDay.Text = ""
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 122)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(300, 15)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "パスワードは次の会員ページで取得して下さい。"
        '
        'lblMemberHP
        '
        Me.lblMemberHP.AutoSize = True
        Me.lblMemberHP.Location = New System.Drawing.Point(20, 144)
        Me.lblMemberHP.Name = "lblMemberHP"
        Me.lblMemberHP.Size = New System.Drawing.Size(0, 15)
        Me.lblMemberHP.TabIndex = 6
        Me.lblMemberHP.Text = ""
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(200, 180)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(100, 38)
        Me.cmdOK.TabIndex = 7
        Me.cmdOK.Text = "認証(&O)"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdTrial
        '
        Me.cmdTrial.Location = New System.Drawing.Point(310, 180)
        Me.cmdTrial.Name = "cmdTrial"
        Me.cmdTrial.Size = New System.Drawing.Size(100, 38)
        Me.cmdTrial.TabIndex = 8
        Me.cmdTrial.Text = "試用(&T)"
        Me.cmdTrial.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(420, 180)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(100, 38)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "終了(&X)"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmKaniPass
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(540, 232)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdTrial)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblMemberHP)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblFreeDay)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtProductID)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKaniPass"
        Me.Text = "パスワード認証"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtProductID As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents lblFreeDay As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblMemberHP As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdTrial As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
