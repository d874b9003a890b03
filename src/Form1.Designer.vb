<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmbPortName = New System.Windows.Forms.ComboBox()
        Me.cmbBaudRate = New System.Windows.Forms.ComboBox()
        Me.CmbFreqWidth = New System.Windows.Forms.ComboBox()
        Me.CenterFreqBox = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.StartButton = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ConnectButton = New System.Windows.Forms.Button()
        Me.ExitButton = New System.Windows.Forms.Button()
        Me.groupSetting = New System.Windows.Forms.GroupBox()
        Me.CCopyBtn = New System.Windows.Forms.Button()
        Me.RadioBtnCW = New System.Windows.Forms.RadioButton()
        Me.GroupFreqSet = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.StopFreqBox = New System.Windows.Forms.TextBox()
        Me.StartFreqBox = New System.Windows.Forms.TextBox()
        Me.RadioBtnSS = New System.Windows.Forms.RadioButton()
        Me.TxtPicComment = New System.Windows.Forms.TextBox()
        Me.GroupSweepSetting = New System.Windows.Forms.GroupBox()
        Me.CheckBoxSwr = New System.Windows.Forms.CheckBox()
        Me.CheckBoxOverlap = New System.Windows.Forms.CheckBox()
        Me.RadioBtnGraph3 = New System.Windows.Forms.RadioButton()
        Me.RadioBtnGraph2 = New System.Windows.Forms.RadioButton()
        Me.LabelSweepTime = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.RadioBtnGraph1 = New System.Windows.Forms.RadioButton()
        Me.RadioBtnCALB = New System.Windows.Forms.RadioButton()
        Me.LabelLmus = New System.Windows.Forms.Label()
        Me.Labelm60dB = New System.Windows.Forms.Label()
        Me.LabelLowF = New System.Windows.Forms.Label()
        Me.Labelm70dB = New System.Windows.Forms.Label()
        Me.Labelm80dB = New System.Windows.Forms.Label()
        Me.Labelm90dB = New System.Windows.Forms.Label()
        Me.LabelCenterF = New System.Windows.Forms.Label()
        Me.LabelDiv = New System.Windows.Forms.Label()
        Me.LabelHighF = New System.Windows.Forms.Label()
        Me.LabelSmus = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.PictureBoxM3 = New System.Windows.Forms.PictureBox()
        Me.PictureBoxM2 = New System.Windows.Forms.PictureBox()
        Me.PictureBoxM1 = New System.Windows.Forms.PictureBox()
        Me.PictureBoxG3 = New System.Windows.Forms.PictureBox()
        Me.PictureBoxG2 = New System.Windows.Forms.PictureBox()
        Me.PictureBoxG1 = New System.Windows.Forms.PictureBox()
        Me.Label10dBdiv = New System.Windows.Forms.Label()
        Me.Labelm50dB = New System.Windows.Forms.Label()
        Me.Labelm40dB = New System.Windows.Forms.Label()
        Me.Labelm30dB = New System.Windows.Forms.Label()
        Me.Labelm20dB = New System.Windows.Forms.Label()
        Me.Labelm10dB = New System.Windows.Forms.Label()
        Me.Labelpm0dB = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelCmus = New System.Windows.Forms.Label()
        Me.PictureBoxGraphMark = New System.Windows.Forms.PictureBox()
        Me.LabelSwr50 = New System.Windows.Forms.Label()
        Me.LabelSwr30 = New System.Windows.Forms.Label()
        Me.LabelSwr20 = New System.Windows.Forms.Label()
        Me.LabelSwr15 = New System.Windows.Forms.Label()
        Me.LabelSwr11 = New System.Windows.Forms.Label()
        Me.groupSetting.SuspendLayout()
        Me.GroupFreqSet.SuspendLayout()
        Me.GroupSweepSetting.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBoxM3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxM2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxM1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxG3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxG2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxG1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxGraphMark, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SerialPort1
        '
        Me.SerialPort1.WriteBufferSize = 4096
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label14.Location = New System.Drawing.Point(135, 653)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(292, 15)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "Frequency Response Analysis Tool (C) 2019 obvemex.jp"
        '
        'cmbPortName
        '
        Me.cmbPortName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPortName.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbPortName.FormattingEnabled = True
        Me.cmbPortName.Location = New System.Drawing.Point(6, 17)
        Me.cmbPortName.Name = "cmbPortName"
        Me.cmbPortName.Size = New System.Drawing.Size(76, 23)
        Me.cmbPortName.TabIndex = 0
        '
        'cmbBaudRate
        '
        Me.cmbBaudRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBaudRate.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbBaudRate.FormattingEnabled = True
        Me.cmbBaudRate.Location = New System.Drawing.Point(87, 17)
        Me.cmbBaudRate.Name = "cmbBaudRate"
        Me.cmbBaudRate.Size = New System.Drawing.Size(106, 23)
        Me.cmbBaudRate.TabIndex = 1
        '
        'CmbFreqWidth
        '
        Me.CmbFreqWidth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbFreqWidth.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmbFreqWidth.FormattingEnabled = True
        Me.CmbFreqWidth.Location = New System.Drawing.Point(199, 26)
        Me.CmbFreqWidth.Name = "CmbFreqWidth"
        Me.CmbFreqWidth.Size = New System.Drawing.Size(81, 23)
        Me.CmbFreqWidth.TabIndex = 7
        '
        'CenterFreqBox
        '
        Me.CenterFreqBox.AcceptsReturn = True
        Me.CenterFreqBox.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CenterFreqBox.Location = New System.Drawing.Point(112, 26)
        Me.CenterFreqBox.MaxLength = 7
        Me.CenterFreqBox.Multiline = True
        Me.CenterFreqBox.Name = "CenterFreqBox"
        Me.CenterFreqBox.Size = New System.Drawing.Size(73, 24)
        Me.CenterFreqBox.TabIndex = 6
        Me.CenterFreqBox.Text = "100,000"
        Me.CenterFreqBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(110, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 14)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Center(KHz)"
        '
        'StartButton
        '
        Me.StartButton.BackColor = System.Drawing.Color.WhiteSmoke
        Me.StartButton.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StartButton.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.StartButton.Location = New System.Drawing.Point(170, 11)
        Me.StartButton.Name = "StartButton"
        Me.StartButton.Size = New System.Drawing.Size(69, 24)
        Me.StartButton.TabIndex = 5
        Me.StartButton.Text = "Start"
        Me.StartButton.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(197, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 14)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Width"
        '
        'ConnectButton
        '
        Me.ConnectButton.BackColor = System.Drawing.Color.Aqua
        Me.ConnectButton.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ConnectButton.Location = New System.Drawing.Point(199, 17)
        Me.ConnectButton.Name = "ConnectButton"
        Me.ConnectButton.Size = New System.Drawing.Size(89, 24)
        Me.ConnectButton.TabIndex = 3
        Me.ConnectButton.Text = "Connect"
        Me.ConnectButton.UseVisualStyleBackColor = False
        '
        'ExitButton
        '
        Me.ExitButton.BackColor = System.Drawing.Color.NavajoWhite
        Me.ExitButton.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ExitButton.Location = New System.Drawing.Point(294, 17)
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.Size = New System.Drawing.Size(164, 23)
        Me.ExitButton.TabIndex = 7
        Me.ExitButton.Text = "End"
        Me.ExitButton.UseVisualStyleBackColor = False
        '
        'groupSetting
        '
        Me.groupSetting.Controls.Add(Me.ExitButton)
        Me.groupSetting.Controls.Add(Me.ConnectButton)
        Me.groupSetting.Controls.Add(Me.CCopyBtn)
        Me.groupSetting.Controls.Add(Me.cmbBaudRate)
        Me.groupSetting.Controls.Add(Me.cmbPortName)
        Me.groupSetting.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.groupSetting.Location = New System.Drawing.Point(10, 18)
        Me.groupSetting.Name = "groupSetting"
        Me.groupSetting.Size = New System.Drawing.Size(539, 48)
        Me.groupSetting.TabIndex = 3
        Me.groupSetting.TabStop = False
        Me.groupSetting.Text = "COM port setting && operation"
        '
        'CCopyBtn
        '
        Me.CCopyBtn.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CCopyBtn.Location = New System.Drawing.Point(464, 17)
        Me.CCopyBtn.Name = "CCopyBtn"
        Me.CCopyBtn.Size = New System.Drawing.Size(69, 24)
        Me.CCopyBtn.TabIndex = 22
        Me.CCopyBtn.Text = "CutCopy"
        Me.CCopyBtn.UseVisualStyleBackColor = True
        '
        'RadioBtnCW
        '
        Me.RadioBtnCW.AutoSize = True
        Me.RadioBtnCW.Checked = True
        Me.RadioBtnCW.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioBtnCW.Location = New System.Drawing.Point(6, 27)
        Me.RadioBtnCW.Name = "RadioBtnCW"
        Me.RadioBtnCW.Size = New System.Drawing.Size(103, 34)
        Me.RadioBtnCW.TabIndex = 24
        Me.RadioBtnCW.TabStop = True
        Me.RadioBtnCW.Text = "Center/Width" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Spot/W0)"
        Me.RadioBtnCW.UseVisualStyleBackColor = True
        '
        'GroupFreqSet
        '
        Me.GroupFreqSet.BackColor = System.Drawing.Color.LavenderBlush
        Me.GroupFreqSet.Controls.Add(Me.Label5)
        Me.GroupFreqSet.Controls.Add(Me.Label4)
        Me.GroupFreqSet.Controls.Add(Me.StopFreqBox)
        Me.GroupFreqSet.Controls.Add(Me.StartFreqBox)
        Me.GroupFreqSet.Controls.Add(Me.RadioBtnSS)
        Me.GroupFreqSet.Controls.Add(Me.RadioBtnCW)
        Me.GroupFreqSet.Controls.Add(Me.CenterFreqBox)
        Me.GroupFreqSet.Controls.Add(Me.Label2)
        Me.GroupFreqSet.Controls.Add(Me.CmbFreqWidth)
        Me.GroupFreqSet.Controls.Add(Me.Label3)
        Me.GroupFreqSet.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupFreqSet.Location = New System.Drawing.Point(10, 72)
        Me.GroupFreqSet.Name = "GroupFreqSet"
        Me.GroupFreqSet.Size = New System.Drawing.Size(288, 103)
        Me.GroupFreqSet.TabIndex = 43
        Me.GroupFreqSet.TabStop = False
        Me.GroupFreqSet.Text = "Frequency setting"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(197, 53)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 14)
        Me.Label5.TabIndex = 29
        Me.Label5.Text = "Stop(KHz)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(110, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 14)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "Start(KHz)"
        '
        'StopFreqBox
        '
        Me.StopFreqBox.AcceptsReturn = True
        Me.StopFreqBox.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StopFreqBox.Location = New System.Drawing.Point(199, 68)
        Me.StopFreqBox.MaxLength = 7
        Me.StopFreqBox.Multiline = True
        Me.StopFreqBox.Name = "StopFreqBox"
        Me.StopFreqBox.Size = New System.Drawing.Size(81, 24)
        Me.StopFreqBox.TabIndex = 27
        Me.StopFreqBox.Text = "200,000"
        Me.StopFreqBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'StartFreqBox
        '
        Me.StartFreqBox.AcceptsReturn = True
        Me.StartFreqBox.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.StartFreqBox.Location = New System.Drawing.Point(112, 68)
        Me.StartFreqBox.MaxLength = 7
        Me.StartFreqBox.Multiline = True
        Me.StartFreqBox.Name = "StartFreqBox"
        Me.StartFreqBox.Size = New System.Drawing.Size(73, 24)
        Me.StartFreqBox.TabIndex = 26
        Me.StartFreqBox.Text = "100"
        Me.StartFreqBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RadioBtnSS
        '
        Me.RadioBtnSS.AutoSize = True
        Me.RadioBtnSS.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioBtnSS.Location = New System.Drawing.Point(6, 68)
        Me.RadioBtnSS.Name = "RadioBtnSS"
        Me.RadioBtnSS.Size = New System.Drawing.Size(88, 19)
        Me.RadioBtnSS.TabIndex = 25
        Me.RadioBtnSS.TabStop = True
        Me.RadioBtnSS.Text = "Start/Stop"
        Me.RadioBtnSS.UseVisualStyleBackColor = True
        '
        'TxtPicComment
        '
        Me.TxtPicComment.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxtPicComment.Location = New System.Drawing.Point(8, 181)
        Me.TxtPicComment.Name = "TxtPicComment"
        Me.TxtPicComment.Size = New System.Drawing.Size(499, 23)
        Me.TxtPicComment.TabIndex = 44
        Me.TxtPicComment.Text = "Comments on CutCopy"
        '
        'GroupSweepSetting
        '
        Me.GroupSweepSetting.BackColor = System.Drawing.Color.LavenderBlush
        Me.GroupSweepSetting.Controls.Add(Me.CheckBoxSwr)
        Me.GroupSweepSetting.Controls.Add(Me.CheckBoxOverlap)
        Me.GroupSweepSetting.Controls.Add(Me.RadioBtnGraph3)
        Me.GroupSweepSetting.Controls.Add(Me.RadioBtnGraph2)
        Me.GroupSweepSetting.Controls.Add(Me.LabelSweepTime)
        Me.GroupSweepSetting.Controls.Add(Me.TextBox1)
        Me.GroupSweepSetting.Controls.Add(Me.RadioBtnGraph1)
        Me.GroupSweepSetting.Controls.Add(Me.RadioBtnCALB)
        Me.GroupSweepSetting.Controls.Add(Me.StartButton)
        Me.GroupSweepSetting.Font = New System.Drawing.Font("Meiryo UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupSweepSetting.Location = New System.Drawing.Point(304, 72)
        Me.GroupSweepSetting.Name = "GroupSweepSetting"
        Me.GroupSweepSetting.Size = New System.Drawing.Size(245, 103)
        Me.GroupSweepSetting.TabIndex = 45
        Me.GroupSweepSetting.TabStop = False
        Me.GroupSweepSetting.Text = "Sweep setting && operation"
        '
        'CheckBoxSwr
        '
        Me.CheckBoxSwr.AutoSize = True
        Me.CheckBoxSwr.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxSwr.Location = New System.Drawing.Point(93, 33)
        Me.CheckBoxSwr.Name = "CheckBoxSwr"
        Me.CheckBoxSwr.Size = New System.Drawing.Size(60, 21)
        Me.CheckBoxSwr.TabIndex = 52
        Me.CheckBoxSwr.Text = "SWR"
        Me.CheckBoxSwr.UseVisualStyleBackColor = True
        '
        'CheckBoxOverlap
        '
        Me.CheckBoxOverlap.AutoSize = True
        Me.CheckBoxOverlap.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CheckBoxOverlap.Location = New System.Drawing.Point(93, 73)
        Me.CheckBoxOverlap.Name = "CheckBoxOverlap"
        Me.CheckBoxOverlap.Size = New System.Drawing.Size(71, 19)
        Me.CheckBoxOverlap.TabIndex = 51
        Me.CheckBoxOverlap.Text = "Overlap"
        Me.CheckBoxOverlap.UseVisualStyleBackColor = True
        '
        'RadioBtnGraph3
        '
        Me.RadioBtnGraph3.AutoSize = True
        Me.RadioBtnGraph3.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioBtnGraph3.ForeColor = System.Drawing.Color.DarkOrange
        Me.RadioBtnGraph3.Location = New System.Drawing.Point(4, 75)
        Me.RadioBtnGraph3.Name = "RadioBtnGraph3"
        Me.RadioBtnGraph3.Size = New System.Drawing.Size(67, 19)
        Me.RadioBtnGraph3.TabIndex = 50
        Me.RadioBtnGraph3.TabStop = True
        Me.RadioBtnGraph3.Text = "Graph3"
        Me.RadioBtnGraph3.UseVisualStyleBackColor = True
        '
        'RadioBtnGraph2
        '
        Me.RadioBtnGraph2.AutoSize = True
        Me.RadioBtnGraph2.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioBtnGraph2.ForeColor = System.Drawing.Color.DarkMagenta
        Me.RadioBtnGraph2.Location = New System.Drawing.Point(4, 55)
        Me.RadioBtnGraph2.Name = "RadioBtnGraph2"
        Me.RadioBtnGraph2.Size = New System.Drawing.Size(67, 19)
        Me.RadioBtnGraph2.TabIndex = 49
        Me.RadioBtnGraph2.TabStop = True
        Me.RadioBtnGraph2.Text = "Graph2"
        Me.RadioBtnGraph2.UseVisualStyleBackColor = True
        '
        'LabelSweepTime
        '
        Me.LabelSweepTime.AutoSize = True
        Me.LabelSweepTime.Location = New System.Drawing.Point(168, 56)
        Me.LabelSweepTime.Name = "LabelSweepTime"
        Me.LabelSweepTime.Size = New System.Drawing.Size(69, 14)
        Me.LabelSweepTime.TabIndex = 48
        Me.LabelSweepTime.Text = "SweepTime"
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(170, 71)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(69, 24)
        Me.TextBox1.TabIndex = 47
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RadioBtnGraph1
        '
        Me.RadioBtnGraph1.AutoSize = True
        Me.RadioBtnGraph1.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioBtnGraph1.ForeColor = System.Drawing.Color.Red
        Me.RadioBtnGraph1.Location = New System.Drawing.Point(4, 34)
        Me.RadioBtnGraph1.Name = "RadioBtnGraph1"
        Me.RadioBtnGraph1.Size = New System.Drawing.Size(72, 19)
        Me.RadioBtnGraph1.TabIndex = 26
        Me.RadioBtnGraph1.TabStop = True
        Me.RadioBtnGraph1.Text = "G1&&Mrk"
        Me.RadioBtnGraph1.UseVisualStyleBackColor = True
        '
        'RadioBtnCALB
        '
        Me.RadioBtnCALB.AutoSize = True
        Me.RadioBtnCALB.Checked = True
        Me.RadioBtnCALB.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioBtnCALB.ForeColor = System.Drawing.Color.DimGray
        Me.RadioBtnCALB.Location = New System.Drawing.Point(4, 14)
        Me.RadioBtnCALB.Name = "RadioBtnCALB"
        Me.RadioBtnCALB.Size = New System.Drawing.Size(88, 19)
        Me.RadioBtnCALB.TabIndex = 25
        Me.RadioBtnCALB.TabStop = True
        Me.RadioBtnCALB.Text = "CALB/Spot"
        Me.RadioBtnCALB.UseVisualStyleBackColor = True
        '
        'LabelLmus
        '
        Me.LabelLmus.AutoSize = True
        Me.LabelLmus.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelLmus.ForeColor = System.Drawing.Color.Blue
        Me.LabelLmus.Location = New System.Drawing.Point(48, 209)
        Me.LabelLmus.Name = "LabelLmus"
        Me.LabelLmus.Size = New System.Drawing.Size(113, 15)
        Me.LabelLmus.TabIndex = 17
        Me.LabelLmus.Text = "■Left MOUSE Btn"
        '
        'Labelm60dB
        '
        Me.Labelm60dB.AutoSize = True
        Me.Labelm60dB.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Labelm60dB.Location = New System.Drawing.Point(23, 497)
        Me.Labelm60dB.Name = "Labelm60dB"
        Me.Labelm60dB.Size = New System.Drawing.Size(26, 15)
        Me.Labelm60dB.TabIndex = 16
        Me.Labelm60dB.Text = "-60"
        '
        'LabelLowF
        '
        Me.LabelLowF.AutoSize = True
        Me.LabelLowF.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelLowF.Location = New System.Drawing.Point(47, 630)
        Me.LabelLowF.Name = "LabelLowF"
        Me.LabelLowF.Size = New System.Drawing.Size(41, 17)
        Me.LabelLowF.TabIndex = 8
        Me.LabelLowF.Text = "LowF"
        '
        'Labelm70dB
        '
        Me.Labelm70dB.AutoSize = True
        Me.Labelm70dB.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Labelm70dB.Location = New System.Drawing.Point(23, 537)
        Me.Labelm70dB.Name = "Labelm70dB"
        Me.Labelm70dB.Size = New System.Drawing.Size(26, 15)
        Me.Labelm70dB.TabIndex = 15
        Me.Labelm70dB.Text = "-70"
        '
        'Labelm80dB
        '
        Me.Labelm80dB.AutoSize = True
        Me.Labelm80dB.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Labelm80dB.Location = New System.Drawing.Point(23, 577)
        Me.Labelm80dB.Name = "Labelm80dB"
        Me.Labelm80dB.Size = New System.Drawing.Size(26, 15)
        Me.Labelm80dB.TabIndex = 14
        Me.Labelm80dB.Text = "-80"
        '
        'Labelm90dB
        '
        Me.Labelm90dB.AutoSize = True
        Me.Labelm90dB.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Labelm90dB.Location = New System.Drawing.Point(23, 617)
        Me.Labelm90dB.Name = "Labelm90dB"
        Me.Labelm90dB.Size = New System.Drawing.Size(26, 15)
        Me.Labelm90dB.TabIndex = 13
        Me.Labelm90dB.Text = "-90"
        '
        'LabelCenterF
        '
        Me.LabelCenterF.AutoSize = True
        Me.LabelCenterF.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelCenterF.Location = New System.Drawing.Point(266, 630)
        Me.LabelCenterF.Name = "LabelCenterF"
        Me.LabelCenterF.Size = New System.Drawing.Size(58, 17)
        Me.LabelCenterF.TabIndex = 9
        Me.LabelCenterF.Text = "CenterF"
        '
        'LabelDiv
        '
        Me.LabelDiv.AutoSize = True
        Me.LabelDiv.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelDiv.Location = New System.Drawing.Point(141, 630)
        Me.LabelDiv.Name = "LabelDiv"
        Me.LabelDiv.Size = New System.Drawing.Size(54, 17)
        Me.LabelDiv.TabIndex = 11
        Me.LabelDiv.Text = "(  /Div)"
        '
        'LabelHighF
        '
        Me.LabelHighF.AutoSize = True
        Me.LabelHighF.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelHighF.Location = New System.Drawing.Point(462, 630)
        Me.LabelHighF.Name = "LabelHighF"
        Me.LabelHighF.Size = New System.Drawing.Size(44, 17)
        Me.LabelHighF.TabIndex = 10
        Me.LabelHighF.Text = "HighF"
        '
        'LabelSmus
        '
        Me.LabelSmus.AutoSize = True
        Me.LabelSmus.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelSmus.ForeColor = System.Drawing.Color.Green
        Me.LabelSmus.Location = New System.Drawing.Point(210, 209)
        Me.LabelSmus.Name = "LabelSmus"
        Me.LabelSmus.Size = New System.Drawing.Size(103, 15)
        Me.LabelSmus.TabIndex = 19
        Me.LabelSmus.Text = "■Shift+Left Btn"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.PictureBoxM3)
        Me.GroupBox2.Controls.Add(Me.PictureBoxM2)
        Me.GroupBox2.Controls.Add(Me.PictureBoxM1)
        Me.GroupBox2.Controls.Add(Me.PictureBoxG3)
        Me.GroupBox2.Controls.Add(Me.PictureBoxG2)
        Me.GroupBox2.Controls.Add(Me.PictureBoxG1)
        Me.GroupBox2.Location = New System.Drawing.Point(49, 225)
        Me.GroupBox2.MaximumSize = New System.Drawing.Size(501, 401)
        Me.GroupBox2.MinimumSize = New System.Drawing.Size(501, 401)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(501, 401)
        Me.GroupBox2.TabIndex = 39
        Me.GroupBox2.TabStop = False
        '
        'PictureBoxM3
        '
        Me.PictureBoxM3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBoxM3.Location = New System.Drawing.Point(0, 0)
        Me.PictureBoxM3.MaximumSize = New System.Drawing.Size(501, 401)
        Me.PictureBoxM3.MinimumSize = New System.Drawing.Size(501, 401)
        Me.PictureBoxM3.Name = "PictureBoxM3"
        Me.PictureBoxM3.Size = New System.Drawing.Size(501, 401)
        Me.PictureBoxM3.TabIndex = 10
        Me.PictureBoxM3.TabStop = False
        '
        'PictureBoxM2
        '
        Me.PictureBoxM2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBoxM2.Location = New System.Drawing.Point(0, 0)
        Me.PictureBoxM2.MaximumSize = New System.Drawing.Size(501, 401)
        Me.PictureBoxM2.MinimumSize = New System.Drawing.Size(501, 401)
        Me.PictureBoxM2.Name = "PictureBoxM2"
        Me.PictureBoxM2.Size = New System.Drawing.Size(501, 401)
        Me.PictureBoxM2.TabIndex = 9
        Me.PictureBoxM2.TabStop = False
        '
        'PictureBoxM1
        '
        Me.PictureBoxM1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBoxM1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBoxM1.MaximumSize = New System.Drawing.Size(501, 401)
        Me.PictureBoxM1.MinimumSize = New System.Drawing.Size(501, 401)
        Me.PictureBoxM1.Name = "PictureBoxM1"
        Me.PictureBoxM1.Size = New System.Drawing.Size(501, 401)
        Me.PictureBoxM1.TabIndex = 8
        Me.PictureBoxM1.TabStop = False
        '
        'PictureBoxG3
        '
        Me.PictureBoxG3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBoxG3.Location = New System.Drawing.Point(0, 0)
        Me.PictureBoxG3.MaximumSize = New System.Drawing.Size(501, 401)
        Me.PictureBoxG3.MinimumSize = New System.Drawing.Size(501, 401)
        Me.PictureBoxG3.Name = "PictureBoxG3"
        Me.PictureBoxG3.Size = New System.Drawing.Size(501, 401)
        Me.PictureBoxG3.TabIndex = 11
        Me.PictureBoxG3.TabStop = False
        '
        'PictureBoxG2
        '
        Me.PictureBoxG2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBoxG2.Location = New System.Drawing.Point(0, 0)
        Me.PictureBoxG2.MaximumSize = New System.Drawing.Size(501, 401)
        Me.PictureBoxG2.MinimumSize = New System.Drawing.Size(501, 401)
        Me.PictureBoxG2.Name = "PictureBoxG2"
        Me.PictureBoxG2.Size = New System.Drawing.Size(501, 401)
        Me.PictureBoxG2.TabIndex = 12
        Me.PictureBoxG2.TabStop = False
        '
        'PictureBoxG1
        '
        Me.PictureBoxG1.BackColor = System.Drawing.SystemColors.Window
        Me.PictureBoxG1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBoxG1.MaximumSize = New System.Drawing.Size(501, 401)
        Me.PictureBoxG1.MinimumSize = New System.Drawing.Size(501, 401)
        Me.PictureBoxG1.Name = "PictureBoxG1"
        Me.PictureBoxG1.Size = New System.Drawing.Size(501, 401)
        Me.PictureBoxG1.TabIndex = 7
        Me.PictureBoxG1.TabStop = False
        '
        'Label10dBdiv
        '
        Me.Label10dBdiv.AutoSize = True
        Me.Label10dBdiv.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10dBdiv.Location = New System.Drawing.Point(5, 220)
        Me.Label10dBdiv.Name = "Label10dBdiv"
        Me.Label10dBdiv.Size = New System.Drawing.Size(44, 30)
        Me.Label10dBdiv.TabIndex = 40
        Me.Label10dBdiv.Text = "(10dB" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  /Div)"
        Me.Label10dBdiv.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Labelm50dB
        '
        Me.Labelm50dB.AutoSize = True
        Me.Labelm50dB.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Labelm50dB.Location = New System.Drawing.Point(23, 457)
        Me.Labelm50dB.Name = "Labelm50dB"
        Me.Labelm50dB.Size = New System.Drawing.Size(26, 15)
        Me.Labelm50dB.TabIndex = 41
        Me.Labelm50dB.Text = "-50"
        '
        'Labelm40dB
        '
        Me.Labelm40dB.AutoSize = True
        Me.Labelm40dB.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Labelm40dB.Location = New System.Drawing.Point(23, 417)
        Me.Labelm40dB.Name = "Labelm40dB"
        Me.Labelm40dB.Size = New System.Drawing.Size(26, 15)
        Me.Labelm40dB.TabIndex = 42
        Me.Labelm40dB.Text = "-40"
        '
        'Labelm30dB
        '
        Me.Labelm30dB.AutoSize = True
        Me.Labelm30dB.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Labelm30dB.Location = New System.Drawing.Point(23, 377)
        Me.Labelm30dB.Name = "Labelm30dB"
        Me.Labelm30dB.Size = New System.Drawing.Size(26, 15)
        Me.Labelm30dB.TabIndex = 17
        Me.Labelm30dB.Text = "-30"
        '
        'Labelm20dB
        '
        Me.Labelm20dB.AutoSize = True
        Me.Labelm20dB.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Labelm20dB.Location = New System.Drawing.Point(23, 337)
        Me.Labelm20dB.Name = "Labelm20dB"
        Me.Labelm20dB.Size = New System.Drawing.Size(26, 15)
        Me.Labelm20dB.TabIndex = 17
        Me.Labelm20dB.Text = "-20"
        '
        'Labelm10dB
        '
        Me.Labelm10dB.AutoSize = True
        Me.Labelm10dB.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Labelm10dB.Location = New System.Drawing.Point(23, 297)
        Me.Labelm10dB.Name = "Labelm10dB"
        Me.Labelm10dB.Size = New System.Drawing.Size(26, 15)
        Me.Labelm10dB.TabIndex = 17
        Me.Labelm10dB.Text = "-10"
        '
        'Labelpm0dB
        '
        Me.Labelpm0dB.AutoSize = True
        Me.Labelpm0dB.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Labelpm0dB.Location = New System.Drawing.Point(23, 257)
        Me.Labelpm0dB.Name = "Labelpm0dB"
        Me.Labelpm0dB.Size = New System.Drawing.Size(26, 15)
        Me.Labelpm0dB.TabIndex = 17
        Me.Labelpm0dB.Text = "   0"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Yu Gothic UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveBorder
        Me.Label1.Location = New System.Drawing.Point(513, 187)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 17)
        Me.Label1.TabIndex = 46
        Me.Label1.Text = "FRAT"
        '
        'LabelCmus
        '
        Me.LabelCmus.AutoSize = True
        Me.LabelCmus.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelCmus.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabelCmus.Location = New System.Drawing.Point(379, 209)
        Me.LabelCmus.Name = "LabelCmus"
        Me.LabelCmus.Size = New System.Drawing.Size(97, 15)
        Me.LabelCmus.TabIndex = 47
        Me.LabelCmus.Text = "■Ctrl+Left Btn"
        '
        'PictureBoxGraphMark
        '
        Me.PictureBoxGraphMark.Location = New System.Drawing.Point(551, 224)
        Me.PictureBoxGraphMark.Name = "PictureBoxGraphMark"
        Me.PictureBoxGraphMark.Size = New System.Drawing.Size(9, 401)
        Me.PictureBoxGraphMark.TabIndex = 48
        Me.PictureBoxGraphMark.TabStop = False
        '
        'LabelSwr50
        '
        Me.LabelSwr50.AutoSize = True
        Me.LabelSwr50.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelSwr50.Location = New System.Drawing.Point(23, 365)
        Me.LabelSwr50.Name = "LabelSwr50"
        Me.LabelSwr50.Size = New System.Drawing.Size(25, 15)
        Me.LabelSwr50.TabIndex = 49
        Me.LabelSwr50.Text = "5.0"
        '
        'LabelSwr30
        '
        Me.LabelSwr30.AutoSize = True
        Me.LabelSwr30.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelSwr30.Location = New System.Drawing.Point(23, 445)
        Me.LabelSwr30.Name = "LabelSwr30"
        Me.LabelSwr30.Size = New System.Drawing.Size(25, 15)
        Me.LabelSwr30.TabIndex = 50
        Me.LabelSwr30.Text = "3.0"
        '
        'LabelSwr20
        '
        Me.LabelSwr20.AutoSize = True
        Me.LabelSwr20.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelSwr20.Location = New System.Drawing.Point(23, 509)
        Me.LabelSwr20.Name = "LabelSwr20"
        Me.LabelSwr20.Size = New System.Drawing.Size(25, 15)
        Me.LabelSwr20.TabIndex = 51
        Me.LabelSwr20.Text = "2.0"
        '
        'LabelSwr15
        '
        Me.LabelSwr15.AutoSize = True
        Me.LabelSwr15.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelSwr15.Location = New System.Drawing.Point(23, 554)
        Me.LabelSwr15.Name = "LabelSwr15"
        Me.LabelSwr15.Size = New System.Drawing.Size(25, 15)
        Me.LabelSwr15.TabIndex = 52
        Me.LabelSwr15.Text = "1.5"
        '
        'LabelSwr11
        '
        Me.LabelSwr11.AutoSize = True
        Me.LabelSwr11.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelSwr11.Location = New System.Drawing.Point(23, 602)
        Me.LabelSwr11.Name = "LabelSwr11"
        Me.LabelSwr11.Size = New System.Drawing.Size(25, 15)
        Me.LabelSwr11.TabIndex = 53
        Me.LabelSwr11.Text = "1.1"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(564, 679)
        Me.Controls.Add(Me.LabelSwr11)
        Me.Controls.Add(Me.LabelSwr15)
        Me.Controls.Add(Me.LabelSwr20)
        Me.Controls.Add(Me.LabelSwr30)
        Me.Controls.Add(Me.LabelSwr50)
        Me.Controls.Add(Me.PictureBoxGraphMark)
        Me.Controls.Add(Me.LabelCmus)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupSweepSetting)
        Me.Controls.Add(Me.TxtPicComment)
        Me.Controls.Add(Me.GroupFreqSet)
        Me.Controls.Add(Me.Labelpm0dB)
        Me.Controls.Add(Me.Labelm10dB)
        Me.Controls.Add(Me.Labelm20dB)
        Me.Controls.Add(Me.Labelm30dB)
        Me.Controls.Add(Me.Labelm40dB)
        Me.Controls.Add(Me.Labelm50dB)
        Me.Controls.Add(Me.Label10dBdiv)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.LabelSmus)
        Me.Controls.Add(Me.LabelHighF)
        Me.Controls.Add(Me.LabelDiv)
        Me.Controls.Add(Me.LabelCenterF)
        Me.Controls.Add(Me.Labelm90dB)
        Me.Controls.Add(Me.Labelm80dB)
        Me.Controls.Add(Me.Labelm70dB)
        Me.Controls.Add(Me.LabelLowF)
        Me.Controls.Add(Me.Labelm60dB)
        Me.Controls.Add(Me.LabelLmus)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.groupSetting)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(580, 718)
        Me.MinimumSize = New System.Drawing.Size(580, 718)
        Me.Name = "Form1"
        Me.Text = "FRAT (Ver. )"
        Me.groupSetting.ResumeLayout(False)
        Me.GroupFreqSet.ResumeLayout(False)
        Me.GroupFreqSet.PerformLayout()
        Me.GroupSweepSetting.ResumeLayout(False)
        Me.GroupSweepSetting.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.PictureBoxM3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxM2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxM1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxG3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxG2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxG1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxGraphMark, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cmbPortName As ComboBox
    Friend WithEvents cmbBaudRate As ComboBox
    Friend WithEvents CmbFreqWidth As ComboBox
    Friend WithEvents CenterFreqBox As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents StartButton As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents ConnectButton As Button
    Friend WithEvents ExitButton As Button
    Friend WithEvents groupSetting As GroupBox
    Friend WithEvents RadioBtnCW As RadioButton
    Friend WithEvents GroupFreqSet As GroupBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents StopFreqBox As TextBox
    Friend WithEvents StartFreqBox As TextBox
    Friend WithEvents RadioBtnSS As RadioButton
    Friend WithEvents TxtPicComment As TextBox
    Friend WithEvents GroupSweepSetting As GroupBox
    Friend WithEvents RadioBtnGraph1 As RadioButton
    Friend WithEvents RadioBtnCALB As RadioButton
    Friend WithEvents CCopyBtn As Button
    Friend WithEvents LabelLmus As Label
    Friend WithEvents Labelm60dB As Label
    Friend WithEvents LabelLowF As Label
    Friend WithEvents Labelm70dB As Label
    Friend WithEvents Labelm80dB As Label
    Friend WithEvents Labelm90dB As Label
    Friend WithEvents LabelCenterF As Label
    Friend WithEvents LabelDiv As Label
    Friend WithEvents LabelHighF As Label
    Friend WithEvents LabelSmus As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents PictureBoxM2 As PictureBox
    Friend WithEvents PictureBoxM1 As PictureBox
    Friend WithEvents PictureBoxG1 As PictureBox
    Friend WithEvents Label10dBdiv As Label
    Friend WithEvents Labelm50dB As Label
    Friend WithEvents Labelm40dB As Label
    Friend WithEvents Labelm30dB As Label
    Friend WithEvents Labelm20dB As Label
    Friend WithEvents Labelm10dB As Label
    Friend WithEvents Labelpm0dB As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents LabelSweepTime As Label
    Friend WithEvents PictureBoxM3 As PictureBox
    Friend WithEvents LabelCmus As Label
    Public WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents PictureBoxG3 As PictureBox
    Friend WithEvents PictureBoxG2 As PictureBox
    Friend WithEvents CheckBoxOverlap As CheckBox
    Friend WithEvents RadioBtnGraph3 As RadioButton
    Friend WithEvents RadioBtnGraph2 As RadioButton
    Friend WithEvents PictureBoxGraphMark As PictureBox
    Friend WithEvents LabelSwr50 As Label
    Friend WithEvents LabelSwr30 As Label
    Friend WithEvents LabelSwr20 As Label
    Friend WithEvents LabelSwr15 As Label
    Friend WithEvents LabelSwr11 As Label
    Friend WithEvents CheckBoxSwr As CheckBox

End Class
