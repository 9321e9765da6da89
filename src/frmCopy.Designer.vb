<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCopy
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkAll = New System.Windows.Forms.CheckBox()
        Me.cmdName = New System.Windows.Forms.Button()
        Me.txtSCode = New WakoTextBoxEx.WakoTextBoxEx()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbSByoto = New WakoCombBoxEx.WakoComboBoxEx()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdSearch = New System.Windows.Forms.Button()
        Me.txtSDay1 = New WakoDateTimePicker.WakoDateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.dgvData = New System.Windows.Forms.DataGridView()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.dgvData2 = New System.Windows.Forms.DataGridView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtNissu = New WakoTextBoxEx.WakoTextBoxEx()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtShinryoDay = New WakoDateTimePicker.WakoDateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmdOne = New System.Windows.Forms.Button()
        Me.cmdAll = New System.Windows.Forms.Button()
        Me.chk7Day = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgvData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dgvData2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 122.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox3, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 1, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 72.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 222.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(963, 743)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chk7Day)
        Me.GroupBox1.Controls.Add(Me.chkAll)
        Me.GroupBox1.Controls.Add(Me.cmdName)
        Me.GroupBox1.Controls.Add(Me.txtSCode)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cmbSByoto)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cmdSearch)
        Me.GroupBox1.Controls.Add(Me.txtSDay1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(835, 66)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "検索条件"
        '
        'chkAll
        '
        Me.chkAll.AutoSize = True
        Me.chkAll.Location = New System.Drawing.Point(239, 41)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(145, 19)
        Me.chkAll.TabIndex = 6
        Me.chkAll.Text = "全薬剤を対象とする"
        Me.chkAll.UseVisualStyleBackColor = True
        '
        'cmdName
        '
        Me.cmdName.Location = New System.Drawing.Point(713, 12)
        Me.cmdName.Name = "cmdName"
        Me.cmdName.Size = New System.Drawing.Size(89, 43)
        Me.cmdName.TabIndex = 9
        Me.cmdName.Text = "氏名(&N)"
        Me.cmdName.UseVisualStyleBackColor = True
        '
        'txtSCode
        '
        Me.txtSCode.BackColor = System.Drawing.Color.White
        Me.txtSCode.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSCode.Location = New System.Drawing.Point(479, 12)
        Me.txtSCode.Name = "txtSCode"
        Me.txtSCode.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtSCode.OutBackColor = System.Drawing.Color.White
        Me.txtSCode.Size = New System.Drawing.Size(112, 22)
        Me.txtSCode.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(406, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 15)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "患者番号"
        '
        'cmbSByoto
        '
        Me.cmbSByoto.BackColor = System.Drawing.Color.White
        Me.cmbSByoto.FormattingEnabled = True
        Me.cmbSByoto.Location = New System.Drawing.Point(230, 12)
        Me.cmbSByoto.Name = "cmbSByoto"
        Me.cmbSByoto.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.cmbSByoto.OutBackColor = System.Drawing.Color.White
        Me.cmbSByoto.Size = New System.Drawing.Size(154, 23)
        Me.cmbSByoto.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(187, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 15)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "病棟"
        '
        'cmdSearch
        '
        Me.cmdSearch.Location = New System.Drawing.Point(614, 12)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(89, 43)
        Me.cmdSearch.TabIndex = 8
        Me.cmdSearch.Text = "検索(&S)"
        Me.cmdSearch.UseVisualStyleBackColor = True
        '
        'txtSDay1
        '
        Me.txtSDay1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtSDay1.Location = New System.Drawing.Point(58, 14)
        Me.txtSDay1.Name = "txtSDay1"
        Me.txtSDay1.Size = New System.Drawing.Size(103, 22)
        Me.txtSDay1.TabIndex = 1
        Me.txtSDay1.Value = New Date(2015, 11, 7, 15, 43, 48, 613)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "対象日"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cmdClose)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(844, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(116, 66)
        Me.Panel2.TabIndex = 3
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(5, 12)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(101, 43)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.Text = "閉じる(&C)"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dgvData)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(3, 75)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(835, 443)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "該当患者"
        '
        'dgvData
        '
        Me.dgvData.AllowUserToAddRows = False
        Me.dgvData.AllowUserToDeleteRows = False
        Me.dgvData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvData.Location = New System.Drawing.Point(3, 18)
        Me.dgvData.MultiSelect = False
        Me.dgvData.Name = "dgvData"
        Me.dgvData.ReadOnly = True
        Me.dgvData.RowTemplate.Height = 21
        Me.dgvData.Size = New System.Drawing.Size(829, 422)
        Me.dgvData.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.dgvData2)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(3, 524)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(835, 216)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "処方データ"
        '
        'dgvData2
        '
        Me.dgvData2.AllowUserToAddRows = False
        Me.dgvData2.AllowUserToDeleteRows = False
        Me.dgvData2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvData2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvData2.Location = New System.Drawing.Point(3, 18)
        Me.dgvData2.Name = "dgvData2"
        Me.dgvData2.ReadOnly = True
        Me.dgvData2.RowTemplate.Height = 21
        Me.dgvData2.Size = New System.Drawing.Size(829, 195)
        Me.dgvData2.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(844, 524)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(116, 216)
        Me.Panel1.TabIndex = 7
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Button1)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.txtNissu)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.txtShinryoDay)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.cmdOne)
        Me.Panel3.Controls.Add(Me.cmdAll)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(844, 75)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(116, 443)
        Me.Panel3.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(69, 86)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(37, 15)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "日間"
        '
        'txtNissu
        '
        Me.txtNissu.BackColor = System.Drawing.Color.White
        Me.txtNissu.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtNissu.Location = New System.Drawing.Point(18, 83)
        Me.txtNissu.Name = "txtNissu"
        Me.txtNissu.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtNissu.OutBackColor = System.Drawing.Color.White
        Me.txtNissu.Size = New System.Drawing.Size(48, 22)
        Me.txtNissu.TabIndex = 7
        Me.txtNissu.Text = "1"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(5, 61)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(29, 15)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "から"
        '
        'txtShinryoDay
        '
        Me.txtShinryoDay.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtShinryoDay.Location = New System.Drawing.Point(8, 27)
        Me.txtShinryoDay.Name = "txtShinryoDay"
        Me.txtShinryoDay.Size = New System.Drawing.Size(103, 22)
        Me.txtShinryoDay.TabIndex = 5
        Me.txtShinryoDay.Value = New Date(2015, 11, 7, 15, 43, 48, 613)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 15)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "診療日"
        '
        'cmdOne
        '
        Me.cmdOne.Location = New System.Drawing.Point(6, 169)
        Me.cmdOne.Name = "cmdOne"
        Me.cmdOne.Size = New System.Drawing.Size(101, 43)
        Me.cmdOne.TabIndex = 3
        Me.cmdOne.Text = "単独(&T)"
        Me.cmdOne.UseVisualStyleBackColor = True
        '
        'cmdAll
        '
        Me.cmdAll.Location = New System.Drawing.Point(6, 120)
        Me.cmdAll.Name = "cmdAll"
        Me.cmdAll.Size = New System.Drawing.Size(102, 43)
        Me.cmdAll.TabIndex = 2
        Me.cmdAll.Text = "一括(&A)"
        Me.cmdAll.UseVisualStyleBackColor = True
        '
        'chk7Day
        '
        Me.chk7Day.AutoSize = True
        Me.chk7Day.Location = New System.Drawing.Point(409, 41)
        Me.chk7Day.Name = "chk7Day"
        Me.chk7Day.Size = New System.Drawing.Size(167, 19)
        Me.chk7Day.TabIndex = 7
        Me.chk7Day.Text = "7日投与のみ対象とする"
        Me.chk7Day.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(6, 242)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(101, 43)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = "次"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'frmCopy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(963, 743)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimizeBox = False
        Me.Name = "frmCopy"
        Me.Text = "定期処方作成"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.dgvData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.dgvData2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdName As System.Windows.Forms.Button
    Friend WithEvents txtSCode As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbSByoto As WakoCombBoxEx.WakoComboBoxEx
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdSearch As System.Windows.Forms.Button
    Friend WithEvents txtSDay1 As WakoDateTimePicker.WakoDateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvData As System.Windows.Forms.DataGridView
    Friend WithEvents dgvData2 As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents cmdOne As System.Windows.Forms.Button
    Friend WithEvents cmdAll As System.Windows.Forms.Button
    Friend WithEvents txtShinryoDay As WakoDateTimePicker.WakoDateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtNissu As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkAll As System.Windows.Forms.CheckBox
    Friend WithEvents chk7Day As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
