<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpdate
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtUDay = New WakoDateTimePicker.WakoDateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbSByoto = New WakoCombBoxEx.WakoComboBoxEx
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtSDay = New WakoDateTimePicker.WakoDateTimePicker
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdClose = New System.Windows.Forms.Button
        Me.cmdStart = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtUDay)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cmbSByoto)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtSDay)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 12)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(409, 156)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "条件"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(95, 102)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 15)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "↓　↓"
        '
        'txtUDay
        '
        Me.txtUDay.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtUDay.Location = New System.Drawing.Point(75, 120)
        Me.txtUDay.Name = "txtUDay"
        Me.txtUDay.Size = New System.Drawing.Size(103, 22)
        Me.txtUDay.TabIndex = 6
        Me.txtUDay.Value = New Date(2015, 11, 7, 15, 43, 48, 613)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 123)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 15)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "対象日"
        '
        'cmbSByoto
        '
        Me.cmbSByoto.BackColor = System.Drawing.Color.White
        Me.cmbSByoto.FormattingEnabled = True
        Me.cmbSByoto.Location = New System.Drawing.Point(75, 32)
        Me.cmbSByoto.Name = "cmbSByoto"
        Me.cmbSByoto.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.cmbSByoto.OutBackColor = System.Drawing.Color.White
        Me.cmbSByoto.Size = New System.Drawing.Size(154, 23)
        Me.cmbSByoto.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(23, 35)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 15)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "病棟"
        '
        'txtSDay
        '
        Me.txtSDay.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtSDay.Location = New System.Drawing.Point(75, 73)
        Me.txtSDay.Name = "txtSDay"
        Me.txtSDay.Size = New System.Drawing.Size(103, 22)
        Me.txtSDay.TabIndex = 3
        Me.txtSDay.Value = New Date(2015, 11, 7, 15, 43, 48, 613)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 76)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 15)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "基準日"
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(432, 102)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(102, 39)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.Text = "閉じる(&C)"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdStart
        '
        Me.cmdStart.Location = New System.Drawing.Point(432, 23)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(102, 39)
        Me.cmdStart.TabIndex = 2
        Me.cmdStart.Text = "開始(&S)"
        Me.cmdStart.UseVisualStyleBackColor = True
        '
        'frmUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(540, 173)
        Me.Controls.Add(Me.cmdStart)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUpdate"
        Me.Text = "定期処方更新"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbSByoto As WakoCombBoxEx.WakoComboBoxEx
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtSDay As WakoDateTimePicker.WakoDateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdStart As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtUDay As WakoDateTimePicker.WakoDateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
