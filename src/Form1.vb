' Drives a serial-connected sweep device from a Windows Forms window and plots its replies as dB
' or SWR curves. StartButton_Click turns the chosen range into about 500 frequency steps and sends
' each one as an 8-byte packed-BCD frame. Meanwhile SerialPort1_DataReceived parses reply frames
' into CalbVal or one of three graph arrays, and the two sides share sndCount and rcvCount.
' ImgPlot or ImgPlotSpot0 then draws into stacked picture boxes over a grid, and mouse clicks
' place up to three markers that VlineDraw reads out. A calibration sweep must come first: changes
' to frequency, width or mode clear CalbVal and Calibrated, and RadioBtnChk holds calibration mode
' until one finishes.
Imports System.IO.Ports
Imports System.Threading
Imports System.Text

Public Class Form1

#Region "共有領域"
    ''' <summary>
    ''' Raw bytes read from the port. Each DataReceived call reads at most 512 of them, so only the
    ''' start of this buffer is ever filled.
    ''' </summary>
    Private RxBuf(10240) As Byte        ' 受信データバッファー
    ''' <summary>
    ''' The five packed-BCD digit pairs of the current frequency in Hz, most significant pair first.
    ''' They are rebuilt for each step before being framed into TxBuf.
    ''' </summary>
    Private VfoNow(5) As Byte           ' 信号周波数変換
    ''' <summary>
    ''' Outgoing frame. On every step it is replaced by an 8-byte array: FE FE, the five BCD bytes,
    ''' then FD. The declared size plays no part in what is sent.
    ''' </summary>
    Private TxBuf(10) As Byte           ' 送信バッファー

    ''' <summary>
    ''' Sweep bounds and step in Hz. StartButton_Click recomputes all of them from the text boxes on
    ''' each run, and FreqNow walks upward from FreqLow by FreqStep.
    ''' </summary>
    Private FreqLow As Integer          ' Sweep最低周波数
    Private FreqHigh As Integer         ' Sweep最高周波数
    Private FreqStep As Integer         ' Sweepステップ周波数
    Private FreqNow As Integer          ' 現在の周波数
    ''' <summary>
    ''' The same bounds in kHz, used for the frequency labels under the plot.
    ''' </summary>
    Private FreqLowKH As Integer        ' 最低周波数（KHz）
    Private FreqCenterKH As Integer     ' 中心周波数（KHz）
    Private FreqHighKH As Integer       ' 最高周波数（KHz）
    ''' <summary>
    ''' Half-width of the sweep around the center. The sweep covers center minus this to center plus
    ''' this, and 0 selects the single-frequency spot mode.
    ''' </summary>
    Private FreqWidthKH As Integer      ' 幅(KHz)
    ''' <summary>
    ''' kHz per grid column: one tenth of the span, matching the ten 50-pixel columns of the grid.
    ''' </summary>
    Private FreqDivKH As Integer        ' Lable2に表示(KHz)
    Private DispFreqCenterKH As Integer ' 表示中心周波数

    ''' <summary>
    ''' Scale from reading counts to pixels. A 40-pixel grid row holds 40 × 7.7557 ≈ 310.2 counts,
    ''' and AdcValPer1dB turns that into 310.2 / 31.0227 = 10 dB, so one row is 10 dB.
    ''' </summary>
    Private AdcValPer1Dot As Single = 7.7557F     ' ADC値を1ドットにする       20200911変更
    ''' <summary>
    ''' Counts per dB. Combined with the 2792 offset in the plot code, a reading equal to its
    ''' calibration value maps to 2792 / 31.0227 - 90, about 0 dB.
    ''' </summary>
    Private AdcValPer1dB As Single = 31.0227F     ' ADC値を1dBにする          20200911変更
    ''' <summary>
    ''' Plot area size in pixels. There is one pixel column per sweep index (500 / Xstep500 = 1) and
    ''' ten 40-pixel rows.
    ''' </summary>
    Private ReadOnly psizeX As Integer = 500   ' ３つの picturebox の X size
    Private ReadOnly psizeY As Integer = 400   ' ３つの picturebox の Y size
    ''' <summary>
    ''' Center limits in kHz for center/width mode; a center outside them is replaced by 100000.
    ''' UpperLimitFreqKH also caps the start and stop values in start/stop mode.
    ''' </summary>
    Private ReadOnly LowerLimitFreqKH As Integer = 100      ' 100KHz 固定
    Private ReadOnly UpperLimitFreqKH As Integer = 200000   ' 200MHzPLL固定
    ''' <summary>
    ''' XstepMax is the upper index for the loops that clear CalbVal and walk Mark. Xstep500 is the
    ''' number of steps a sweep is divided into and the divisor for FreqStep.
    ''' </summary>
    Private XstepMax As Integer = psizeX    ' 現在設定
    Private Xstep500 As Integer = 500       ' 500ドット固定

    ''' <summary>
    ''' Per-index arrays filled by one sweep. FreqVal holds the Hz sent at each index, CalbVal the
    ''' calibration reading, and RetnGraph1 to 3 the measured readings. A value of 9999 means no
    ''' data and breaks the curve at that point. A sweep sends up to 502 frames, using indices 0 to
    ''' 501.
    ''' </summary>
    Private FreqVal(512) As Integer        ' 周波数入れる
    Private RetnGraph1(512) As Integer     ' 測定した値 x xstepMax
    Private RetnGraph2(512) As Integer     ' 測定した値 x xstepMax
    Private RetnGraph3(512) As Integer     ' 測定した値 x xstepMax
    Private CalbVal(512) As Integer        ' キャリブレーション用逆特性
    ''' <summary>
    ''' Marker flags per pixel column: bit 1 is the plain-click marker, bit 2 the Shift-click marker
    ''' and bit 4 the Ctrl-click marker. The mouse handler keeps each bit set in at most one column.
    ''' </summary>
    Private Mark(1024) As Integer          ' mark flag

    ''' <summary>
    ''' Next write index for FreqVal on the sending side (FMaxIdx) and for the reply arrays on the
    ''' receiving side (RMaxIdx). Both are reset to 0 at the start of each sweep.
    ''' </summary>
    Private FMaxIdx As Integer          ' 最後に点灯したランプの位置
    Private RMaxIdx As Integer

    ''' <summary>
    ''' Received bytes as uppercase hex text, two characters per byte. The text is kept between
    ''' DataReceived calls, so a frame split across two reads is completed on the next call.
    ''' </summary>
    Private CEdata As String = ""     ' 受信データ (低いbyteから並ぶ)

    ''' <summary>
    ''' Y of the last plotted point of the calibration curve (yg0) and of graphs 1 to 3, drawn as
    ''' side ticks by GraphMark. The value 999 lies outside 0 to 401 and hides the tick.
    ''' </summary>
    Private yg0 As Integer = 999   ' グラフ上のカーソルY位置（単純Y位置）
    Private yg1 As Integer = 999   ' グラフ上のカーソルY位置（単純Y位置）
    Private yg2 As Integer = 999   ' グラフ上のカーソルY位置（単純Y位置）
    Private yg3 As Integer = 999   ' グラフ上のカーソルY位置（単純Y位置）

    '制御変数
    Private FreqModeFlg As Byte = 0     ' 周波数設定 0=中心と幅 1=下限と上限
    ''' <summary>
    ''' Start/stop mode bounds in kHz, read from and written back to the INI file. StartButton_Click
    ''' rounds and clamps them before use.
    ''' </summary>
    Private FreqStartKH As Integer      ' 周波数下限(KHz)
    Private FreqStopKH As Integer       ' 周波数上限(KHz)

    ''' <summary>
    ''' Routes each reply in DataReceived: 0 stores into CalbVal, 1 to 3 into RetnGraph1 to 3.
    ''' RadioBtnChk sets it from the radio buttons.
    ''' </summary>
    Private SweepModeFlg As Byte = 0    ' ネットワークSweep  0=キャリブレーション 1=測定
    Private mCal As Single              '20200912追加
    ''' <summary>
    ''' Set to 1 only after a calibration sweep finishes. Every frequency or mode handler resets it
    ''' to 0. While it is 0, RadioBtnChk forces calibration mode and mouse markers do nothing.
    ''' </summary>
    Private Calibrated As Integer = 0   ' 1=キャリブレーション後
    Private b4SwrYposi As Single        ' Swr位置合わせで使用

    ''' <summary>
    ''' Set by Adc2SwrVal when a reading comes out 6 dB or more above its calibration. Each plot
    ''' routine shows the warning once after drawing and then clears the flag.
    ''' </summary>
    Private SwrCalInv As Integer = 0   ' LOGの描画式で log値1未満になったときに1にする

    ''' <summary>
    ''' Number used in the next screenshot file name. It is saved to the INI file so numbering
    ''' carries over between runs.
    ''' </summary>
    Private ImageSerialNumber As Integer = 0

    '送受信関数
    Private sndCount As Integer     ' Start送信数
    ''' <summary>
    ''' Frames sent and reply frames accepted in this sweep. StartButton_Click waits until the two
    ''' match, and with extUART it also pauses sending while more than 10 replies are outstanding.
    ''' </summary>
    Private rcvCount As Integer     ' Start受信数

    ''' <summary>
    ''' Set while a Start click is handled, so a second click that DoEvents lets through during the
    ''' sweep returns at once. Application_Idle clears it.
    ''' </summary>
    Private buttonProcessing As Boolean

    ''' <summary>
    ''' Default texts restored on the marker and frequency labels when no marker is set or no sweep
    ''' range applies.
    ''' </summary>
    Private InitLabelLmus As String = "■Left MOUSE Btn"
    Private InitLabelSmus As String = "■Shift+Left Btn"
    Private InitLabelCmus As String = "■Ctrl+Left Btn"
    Private InitLabelLowF As String = "LowF"
    Private InitLabelHighF As String = "HighF"
    Private InitLabelDiv As String = "(  /Div)"

#End Region

    'Constructor
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Hooks Application.Idle so that buttonProcessing is cleared once queued messages have
        ' been handled.
        AddHandler Application.Idle, AddressOf Application_Idle

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
    End Sub
    Private Sub Application_Idle(ByVal sender As Object, ByVal e As EventArgs)
        buttonProcessing = False
    End Sub

#Region "Form1初期化処理 & Exit"
    ''' <summary>
    ''' Order matters here. IniGet fills comName, comRate, fWidthKHz and the frequency fields first,
    ''' so each combo box and text box can select its saved value. Assigning the text boxes fires
    ''' their TextChanged handlers, which clear calibration and flip the CW/SS radios. That is why
    ''' the saved FreqModeFlg is applied to the radios after those assignments.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        iniFileName = "FRAT.ini"
        ' The INI file sits next to the executable. A backslash is added only when the startup
        ' path does not already end in one.
        Dim startUpPath As String = System.Windows.Forms.Application.StartupPath
        If startUpPath.EndsWith("\") = False Then
            startUpPath &= "\"
        End If
        iniFileName = startUpPath & iniFileName

        Me.Text = "FRAT V.2019.07.15"

        IniGet()                        ' INIファイル処理

        'COMポート名設定
        Dim portCount As Integer = 0
        ' 内部変数 ports に検索されたシリアルポート名の配列を入れる
        Dim ports As String() = SerialPort.GetPortNames()

        ' comboBox1 にポート名を追加してく
        cmbPortName.Items.Clear()
        ' Each port name reported by the system becomes an entry. The first entry is selected,
        ' then replaced by the saved name from the INI file if that name is in the list.
        For Each port As String In ports
            ' comboBox1 に一つずつ追加
            cmbPortName.Items.Add(port)
            portCount += 1
        Next
        If cmbPortName.Items.Count > 0 Then cmbPortName.SelectedIndex = 0

        For cbi As Integer = 0 To portCount - 1
            If (cmbPortName.Items(cbi)) = comName Then
                cmbPortName.SelectedIndex = cbi
                Exit For
            End If
        Next

        'COMポート速度設定
        cmbBaudRate.Items.Clear()
        ' The two entries differ only in their BAUDRATE marker: 921600 for extUART and 921601 for
        ' STM32_USB. The marker is also handed to SerialPort1.BaudRate, and StartButton_Click
        ' compares it with 921601 to decide whether to throttle sending.
        Dim rateitem0 As New BaudRateItem()
        rateitem0.NAME = "extUART"      ' ダミー    CPUに配線されたFT232RLの使用
        rateitem0.BAUDRATE = 921600     ' ボーレート 921600=使ってない。単純目印
        cmbBaudRate.Items.Add(rateitem0)

        Dim rateitem1 As New BaudRateItem()
        rateitem1.NAME = "STM32_USB"    ' 実際のUSB
        rateitem1.BAUDRATE = 921601     ' ボーレート   921601=使ってない。単純目印
        cmbBaudRate.Items.Add(rateitem1)

        ' A saved rate that matches neither marker falls back to STM32_USB.
        Select Case comRate
            Case 921600
                cmbBaudRate.SelectedIndex = 0
            Case 921601
                cmbBaudRate.SelectedIndex = 1
            Case Else
                cmbBaudRate.SelectedIndex = 1
        End Select

        '周波数幅設定
        '     KHz   INIからの初期値を追加
        Dim fwitem0 As New FreqWidthItem()
        ' Each FREQWIDTH is a half-width in kHz, so ±500KHz sweeps a 1 MHz span around the center.
        ' 0 selects spot mode.
        fwitem0.NAME = "Spot/0Hz"        ' 切替0=Spot動作
        fwitem0.FREQWIDTH = 0           ' 周波数幅(KHz)
        CmbFreqWidth.Items.Add(fwitem0)

        Dim fwitem1 As New FreqWidthItem()
        fwitem1.NAME = "±125KHz"
        fwitem1.FREQWIDTH = 125           ' 周波数幅(KHz)    0以外=Sweep幅
        CmbFreqWidth.Items.Add(fwitem1)

        Dim fwitem2 As New FreqWidthItem()
        fwitem2.NAME = "±250KHz"
        fwitem2.FREQWIDTH = 250           ' 周波数幅(KHz)    0以外=Sweep幅
        CmbFreqWidth.Items.Add(fwitem2)

        Dim fwitem3 As New FreqWidthItem()
        fwitem3.NAME = "±500KHz"        'Default
        fwitem3.FREQWIDTH = 500           ' 周波数幅(KHz)    0以外=Sweep幅
        CmbFreqWidth.Items.Add(fwitem3)

        Dim fwitem4 As New FreqWidthItem()
        fwitem4.NAME = "±1MHz"
        fwitem4.FREQWIDTH = 1000            ' 周波数幅(KHz)    0以外=Sweep幅
        CmbFreqWidth.Items.Add(fwitem4)

        Dim fwitem5 As New FreqWidthItem()
        fwitem5.NAME = "±2MHz"
        fwitem5.FREQWIDTH = 2000            ' 周波数幅(KHz)    0以外=Sweep幅
        CmbFreqWidth.Items.Add(fwitem5)

        Dim fwitem6 As New FreqWidthItem()
        fwitem6.NAME = "±5MHz"
        fwitem6.FREQWIDTH = 5000            ' 周波数幅(KHz)    0以外=Sweep幅
        CmbFreqWidth.Items.Add(fwitem6)

        Dim fwitem7 As New FreqWidthItem()
        fwitem7.NAME = "±10MHz"
        fwitem7.FREQWIDTH = 10000            ' 周波数幅(KHz)    0以外=Sweep幅
        CmbFreqWidth.Items.Add(fwitem7)

        Dim fwitem8 As New FreqWidthItem()
        fwitem8.NAME = "±20MHz"
        fwitem8.FREQWIDTH = 20000            ' 周波数幅(KHz)    0以外=Sweep幅
        CmbFreqWidth.Items.Add(fwitem8)

        Dim fwitem9 As New FreqWidthItem()
        fwitem9.NAME = "±50MHz"
        fwitem9.FREQWIDTH = 50000            ' 周波数幅(KHz)    0以外=Sweep幅
        CmbFreqWidth.Items.Add(fwitem9)

        Dim fwitem10 As New FreqWidthItem()
        fwitem10.NAME = "±100MHz"
        fwitem10.FREQWIDTH = 100000            ' 周波数幅(KHz)    0以外=Sweep幅
        CmbFreqWidth.Items.Add(fwitem10)

        ' Only an exact saved width matches an entry; any other value selects ±500KHz. Setting
        ' SelectedIndex fires CmbFreqWidth_SelectedIndexChanged, which clears calibration.
        Select Case fWidthKHz
            Case 0
                CmbFreqWidth.SelectedIndex = 0
            Case 125
                CmbFreqWidth.SelectedIndex = 1
            Case 250
                CmbFreqWidth.SelectedIndex = 2
            Case 500
                CmbFreqWidth.SelectedIndex = 3
            Case 1000
                CmbFreqWidth.SelectedIndex = 4
            Case 2000
                CmbFreqWidth.SelectedIndex = 5
            Case 5000
                CmbFreqWidth.SelectedIndex = 6
            Case 10000
                CmbFreqWidth.SelectedIndex = 7
            Case 20000
                CmbFreqWidth.SelectedIndex = 8
            Case 50000
                CmbFreqWidth.SelectedIndex = 9
            Case 100000
                CmbFreqWidth.SelectedIndex = 10
            Case Else
                CmbFreqWidth.SelectedIndex = 3      'Default
        End Select


        '各グラフの重ね方設定
        PictureBoxG2.Parent = PictureBoxG1            ' PictureBoxG1 is the parent of PictureBoxG2
        ' Chains the boxes as parent and child so their images stack. The grid is PictureBoxG1's
        ' BackgroundImage, the three curves are the images of G1 to G3, and the three marker lines
        ' are the images of M1 to M3. M3 is on top and receives the mouse clicks.
        PictureBoxG3.Parent = PictureBoxG2
        PictureBoxM1.Parent = PictureBoxG3
        PictureBoxM2.Parent = PictureBoxM1
        PictureBoxM3.Parent = PictureBoxM2

        '最後に中心周波数とSweep周波数の固定をINIの値
        ' KHz単位でおく。内部変数で使っている
        ' 単位Hzまたは単位KHzを注意
        CenterFreqBox.Text = FreqCenterKH.ToString("#,0")
        ' These assignments fire the TextChanged handlers, which reset calibration and leave
        ' RadioBtnSS checked. The FreqModeFlg test that follows restores the saved mode.
        StartFreqBox.Text = FreqStartKH.ToString("#,0")
        StopFreqBox.Text = FreqStopKH.ToString("#,0")

        If FreqModeFlg = 0 Then
            RadioBtnCW.Checked = True
        Else
            RadioBtnSS.Checked = True
        End If

        'mark初期値設定
        Dim i As Integer
        ' Clears the marker flags for every column a sweep can fill (0 to 502).
        For i = 0 To 502
            Mark(i) = 0                         ' mark初期化
        Next
        'sweepmode初期値
        RadioBtnCALB.Checked = True

        'grid書く
        ImgGridSel()

        'ツールチップの設定
        Dim ToolTip1 As New ToolTip(components)
        'ToolTipの設定を行う
        ToolTip1.InitialDelay = 2000      ' 遅延時間
        ToolTip1.ReshowDelay = 1000       ' 再表示時間
        ToolTip1.AutoPopDelay = 10000     ' 表示時間
        ToolTip1.ShowAlways = True
        ' マウスがコントロールの上にある時に表示するテキストの設定
        ToolTip1.SetToolTip(cmbPortName, "FRATのCOMポート番号を選択します" & vbCrLf &
                            "COMポートの準備が出来ていない時はリストに現れません。" & vbCrLf &
                             "その時は、本ソフトを終了して再起動が必要です。")
        ToolTip1.SetToolTip(cmbBaudRate, "COMポートのボーレートを「STM32USB」か「extUART」の選択で設定します。")
        ToolTip1.SetToolTip(ConnectButton, "COMポートをオープンします。" & vbCrLf &
                            "オープン中は「Disconnect」を表示してCOMポートのクローズに使用します。")
        ToolTip1.SetToolTip(ExitButton, "COMポートのクローズ処理後に、本プログラムを終了します。（右上の[X]も同様）")
        ToolTip1.SetToolTip(CCopyBtn, "FRAT画面を切取り（Shiftキーが押されていたらForm全体）jpegファイルで保管します。（FRAT.exe と同じ場所）")
        ToolTip1.SetToolTip(RadioBtnCW, "測定周波数を中心周波数とその幅で指定します。")
        ToolTip1.SetToolTip(RadioBtnSS, "測定周波数を下限と上限周波数で指定します。")
        ToolTip1.SetToolTip(CmbFreqWidth, "Center/Widthモード中のSweep幅(Width)を設定します。" & vbCrLf &
                            "ここでSpot/0Hzを選んだらスポット発振モードになります。")
        ToolTip1.SetToolTip(RadioBtnCALB, "最初及び測定周波数等を変更したときにキャリブレーション（校正）を行います。" & vbCrLf &
                            "また、必ず一回このキャリブレーションを実施する必要があります。")
        ToolTip1.SetToolTip(RadioBtnGraph1, "通常の測定で基本となる第1グラフ層を選択します。" & vbCrLf &
                            "また、マーカー(Mrk)はこのグラフ層の値を指します。")
        ToolTip1.SetToolTip(RadioBtnGraph2, "重ね描画用に第2グラフ層を選択します。" & vbCrLf &
                            "また、Shiftを押しながら選択すると第2グラフ層を消去します。")
        ToolTip1.SetToolTip(RadioBtnGraph3, "重ね描画用に第3グラフ層を選択します。" & vbCrLf &
                            "また、Shiftを押しながら選択すると第3グラフ層を消去します。")
        ToolTip1.SetToolTip(CheckBoxOverlap, "第1グラフ層(G1)から第3グラフ層(Graph3)までを重ねて表示します。")
        ToolTip1.SetToolTip(StartButton, "Sweep動作を開始します。Sweep中はRunningと表示して動作中を表します。")
        ToolTip1.SetToolTip(LabelLmus, "第1グラフ層を選択時に、描画エリアでマウスの左ボタンを押すと、" & vbCrLf &
                            "縦破線のマーカーを描画しこの場所へその周波数と測定値を示します。")
        ToolTip1.SetToolTip(LabelSmus, "第1グラフ層を選択時に、描画エリアでシフトキー＋マウスの左ボタンを押すと、" & vbCrLf &
                            "縦破線のマーカーを描画しこの場所へその周波数と測定値を示します。")
        ToolTip1.SetToolTip(LabelCmus, "第1グラフ層を選択時に、描画エリアでコントロールキー＋マウスの左ボタンを押すと、" & vbCrLf &
                            "縦破線のマーカーを描画しこの場所へその周波数と測定値を示します。")
        ToolTip1.SetToolTip(LabelLowF, "描画エリアの下限周波数を表します。" &
                            "指定値が中途半端な数値の場合は丸めを行います。最小値=0Hz")
        ToolTip1.SetToolTip(LabelCenterF, "描画エリアの中心周波数を表します。（ピンクの破線）")
        ToolTip1.SetToolTip(LabelHighF, "描画エリアの上限周波数を表します。" &
                            "指定値が中途半端な数値の場合は丸めを行います。最大値=200MHz")
        ToolTip1.SetToolTip(LabelDiv, "描画エリアの一枡(Div)当たりの周波数を表します。")
        ToolTip1.SetToolTip(PictureBoxM3, "応答特性のグラフやスポットのマーカーを描く描画エリアです。")
        ToolTip1.SetToolTip(CheckBoxSwr, "描画エリアを、ＳＷＲ目盛とＳＷＲ値のグラフに切り替えます。")


        '各ボタン　色・フォント設定
        RadioBtnCALB.Font = New Font("Meiryo UI", 9, FontStyle.Bold)
        RadioBtnCALB.ForeColor = Color.DimGray
        RadioBtnGraph1.Font = New Font("Meiryo UI", 9, FontStyle.Bold)
        RadioBtnGraph1.ForeColor = Color.Red
        RadioBtnGraph2.Font = New Font("Meiryo UI", 9, FontStyle.Bold)
        RadioBtnGraph2.ForeColor = Color.DarkMagenta
        RadioBtnGraph3.Font = New Font("Meiryo UI", 9, FontStyle.Bold)
        RadioBtnGraph3.ForeColor = Color.DarkOrange

        '       Center   Start   Stop       IMEモードを「無効」デフォルトにする
        CenterFreqBox.ImeMode = ImeMode.Disable
        StartFreqBox.ImeMode = ImeMode.Disable
        StopFreqBox.ImeMode = ImeMode.Disable

    End Sub
    ''' <summary>
    ''' Closing the form by any route releases the port and saves settings. ExitButton calls
    ''' CloseExit itself and then Close, which also reaches this handler, so on that path the INI
    ''' file is written twice.
    ''' </summary>
    Private Sub Form1_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        CloseExit()
    End Sub
    ' EXIT ボタン
    Private Sub ExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        CloseExit()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Closes the port if it is open, then writes the INI settings. IniPut reads the selected items
    ''' of the rate and width combos, which Form1_Load always sets.
    ''' </summary>
    Private Sub CloseExit()
        If SerialPort1.IsOpen = True Then
            SerialPort1.Close()
        End If
        IniPut()
    End Sub

    'Connectボタン処理
    Private Sub ConnectButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnectButton.Click
        ' Works as a toggle. An open port is closed and Start is greyed. Otherwise the port is
        ' opened with the selected name, the BAUDRATE marker as its rate, 8 data bits, no parity,
        ' one stop bit and no handshake.
        If SerialPort1.IsOpen = True Then
            ' Portはオープン中なのでクローズする
            SerialPort1.Close()
            ConnectButton.Text = "Connect"
            ConnectButton.BackColor = Color.Aqua
            StartBtnColorNotReady()
        Else
            ' Nothing to open when no port was found.
            If cmbPortName.SelectedItem Is Nothing Then Exit Sub
            SerialPort1.PortName = cmbPortName.SelectedItem.ToString
            Dim rateitem As BaudRateItem = cmbBaudRate.SelectedItem
            SerialPort1.BaudRate = rateitem.BAUDRATE
            SerialPort1.DataBits = 8
            SerialPort1.Parity = Parity.None
            SerialPort1.StopBits = StopBits.One
            SerialPort1.Handshake = Handshake.None
            SerialPort1.DtrEnable = True            ' Windows9x/Meの場合設定すること
            SerialPort1.Encoding = Encoding.Unicode ' デフォルトと同じ
            ' Pt records the step reached, so the error box names where opening failed.
            Dim Pt As String = "「Try前」"
            Try
                Pt = "「ポート番号のオープン」"
                SerialPort1.Open()          ' ポートをオープン(true)
                ConnectButton.Text = "Disconnect"
                ConnectButton.BackColor = Color.Yellow
                Pt = " 「背景色変更デリゲート」"

                StartBtnColorReady()
            Catch ex As Exception
                MsgBox("ConnectButton_Click:" & Pt & ex.Message)
            End Try
            ' Pumps messages for about 30 ms after any open attempt, whether or not it succeeded.
            WaitRecv()
        End If
    End Sub

    ''' <summary>
    ''' Runs one whole sweep on the UI thread. It clears the target array, derives FreqLow, FreqHigh
    ''' and FreqStep from the mode, sends one frame per step while DataReceived counts replies,
    ''' waits for the counts to match, then plots. A write error stops sending early, and either
    ''' wait running past its limit closes the port without plotting.
    ''' </summary>
    Private Sub StartButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartButton.Click
        ' Rejects a click that arrives while DoEvents in the wait loops lets the UI run.
        If buttonProcessing = True Then Exit Sub '       20200620
        buttonProcessing = True                 '        20200620

        Dim onset As DateTime
        Dim profT As TimeSpan

        ' Start time for the elapsed-time readout written to TextBox1 at the end.
        onset = System.DateTime.Now               '計測開始

        Dim StartTime As Integer = 0
        Dim TOut As Integer = 0
        Dim pair As Integer
        If SerialPort1.IsOpen = True Then
            StartButton.Text = "Running"
            StartButton.BackColor = Color.Red

            '周波数0WIDTH=0スポットのとき モードを CALB に変更
            If FreqModeFlg = 0 And FreqWidthKH = 0 Then
                RadioBtnCALB.Checked = True
            End If

            ' Refreshes FreqModeFlg and SweepModeFlg from the radios; before the first calibration
            ' this forces mode 0.
            RadioBtnChk()
            ' Only the array this sweep fills is zeroed, so the other graphs survive for overlap
            ' display. Modes 0 and 1 both fall to the Else branch and zero RetnGraph1.
            For i As Integer = 0 To 502
                FreqVal(i) = 0
                If SweepModeFlg = 2 Then
                    RetnGraph2(i) = 0                   ' グラフ初期化
                ElseIf SweepModeFlg = 3 Then
                    RetnGraph3(i) = 0                   ' グラフ初期化
                Else
                    RetnGraph1(i) = 0                   ' グラフ初期化
                End If
            Next

            ' Counters and indices start at 0 for this sweep; DataReceived advances rcvCount and
            ' RMaxIdx as replies arrive.
            sndCount = 0
            rcvCount = 0
            FMaxIdx = 0
            RMaxIdx = 0

            ' データ送信
            If FreqModeFlg = 0 Then
                ' cw mode  中心と幅   スポットのときは幅=0 になっている
                ' 単位はKHz 中心 = Center.Text
                '        幅     CmbFreqWidth.SelectedItem
                Dim cFreqS As String = "0"          ' Sweep下限
                ' Keeps only digits, appended after a leading "0", so the separators written back
                ' by ToString("#,0") are ignored. For example, "7,000" becomes "07000", which
                ' parses to 7000, and text with no digits parses to 0.
                Dim charS As Char
                For Each charS In CenterFreqBox.Text
                    If (charS >= "0" And charS <= "9") Then ' 数値文字　"0～9"　を取り出す
                        cFreqS &= charS
                        If cFreqS = "0" Then cFreqS = ""
                    End If
                Next
                If cFreqS = "" Then cFreqS = "100000"

                FreqCenterKH = Integer.Parse(cFreqS)           ' 文字列→数値
                Dim fwitem As FreqWidthItem = CmbFreqWidth.SelectedItem
                FreqWidthKH = fwitem.FREQWIDTH          ' 数値(KHz)

                ' 周波数幅=0でスポット動作
                If (FreqWidthKH = 0) Then
                    ' Spot mode sends a single frequency, and a center outside the limits becomes
                    ' 100000 kHz.
                    RadioBtnCALB.Checked = True

                    ' 範囲チェック 中心指定
                    If FreqCenterKH < LowerLimitFreqKH Or FreqCenterKH > UpperLimitFreqKH Then
                        FreqCenterKH = 100000
                    End If
                    CenterFreqBox.Text = FreqCenterKH.ToString("#,0")

                    '周波数設定（タスクコントローラからシリアル送信）
                    FreqLow = FreqCenterKH * 1000
                    FreqHigh = FreqCenterKH * 1000
                    FreqStep = 250          ' 250Hz step 4096 特性

                    FreqDivKH = 0                           ' Div周幅0
                    FreqLowKH = FreqCenterKH                ' 最低周波数
                    FreqHighKH = FreqCenterKH               ' 最高周波数
                    DispFreqCenterKH = FreqCenterKH         ' 中心周波数

                Else
                    ' スポット動作でないとき

                    ' 範囲チェック 中心-幅 < 0 幅再設定
                    If FreqCenterKH - FreqWidthKH < 0 Then
                        FreqCenterKH = FreqWidthKH
                    End If

                    ' 範囲チェック 中心指定 FREQ_LOW未満値 あるいは FREQ_HI以上値ならば100MHzに設定
                    If (FreqCenterKH < LowerLimitFreqKH) Or (FreqCenterKH > UpperLimitFreqKH) Then
                        FreqCenterKH = 100000
                    End If
                    CenterFreqBox.Text = FreqCenterKH.ToString("#,0")

                    '周波数設定（タスクコントローラからシリアル送信）
                    FreqLow = (FreqCenterKH - FreqWidthKH) * 1000
                    FreqHigh = (FreqCenterKH + FreqWidthKH) * 1000
                    FreqStep = FreqWidthKH * 2000 / Xstep500

                    FreqDivKH = FreqWidthKH / 5                 ' Div周幅  up 20200928

                    FreqLowKH = FreqCenterKH - FreqWidthKH      ' 最低周波数
                    FreqHighKH = FreqCenterKH + FreqWidthKH     ' 最高周波数
                    DispFreqCenterKH = FreqCenterKH             ' 中心周波数

                End If

            Else
                ' frequency mode = 1
                ' SS mode 下限と上限
                ' 単位はKHz 下限 = StartFreqBox.Text
                '           上限 = StopFreqBox.Text

                Dim cFreqS As String = "0"          ' Sweep下限
                Dim charS As Char
                ' Start/stop mode filters the start text to digits the same way as the center box.
                For Each charS In StartFreqBox.Text
                    If (charS >= "0" And charS <= "9") Then ' 数値文字　"0～9"　を取り出す
                        cFreqS &= charS
                    End If
                Next

                ' Start below 1000 kHz becomes 0, and start is capped at 199000 kHz so a 1000 kHz
                ' span still fits. It is then rounded down to a 100 kHz boundary, so 3550 becomes
                ' 3500.
                FreqStartKH = Integer.Parse(cFreqS)           ' 文字列→数値  単位KHz
                If FreqStartKH < 1000 Then FreqStartKH = 0                              '周波数下限は、0KHz～
                If (FreqStartKH > UpperLimitFreqKH - 1000) Then FreqStartKH = UpperLimitFreqKH - 1000  '上限-1000KHz
                If FreqStartKH Mod 100 <> 0 Then        ' 20210118          丸め(100KHz単位)
                    FreqStartKH = (FreqStartKH \ 100) * 100
                End If
                StartFreqBox.Text = FreqStartKH.ToString("#,0")


                cFreqS = "0"          ' Sweep上限
                For Each charS In StopFreqBox.Text
                    If (charS >= "0" And charS <= "9") Then ' 数値文字　"0～9"　を取り出す
                        cFreqS &= charS
                    End If
                Next

                FreqStopKH = Integer.Parse(cFreqS)          ' 数値
                ' Stop is rounded up to a 100 kHz boundary, kept within 1000 to 200000 kHz, and
                ' forced at least 1000 kHz above start. With start 3500, stop 3820 rounds to 3900
                ' and is then raised to 4500.
                If FreqStopKH Mod 100 <> 0 Then
                    FreqStopKH = (FreqStopKH \ 100 + 1) * 100
                End If

                If FreqStopKH < 1000 Then FreqStopKH = 1000                 '最小値1MHz
                If FreqStopKH > UpperLimitFreqKH Then FreqStopKH = UpperLimitFreqKH     '最大値200MHz
                If FreqStopKH < FreqStartKH + 1000 Then FreqStopKH = FreqStartKH + 1000   '下限より1000KHz上

                StopFreqBox.Text = FreqStopKH.ToString("#,0")

                ' For 3500 to 4500 kHz the span is 1,000,000 Hz, so FreqStep = 1,000,000 \ 500 =
                ' 2000 Hz and FreqDivKH = 1,000,000 \ 10000 = 100 kHz per column. The display
                ' center is (500,000 + 3,500,000) \ 1000 = 4000 kHz. Integer division drops any
                ' remainder of the step.
                FreqLow = FreqStartKH * 1000
                FreqHigh = FreqStopKH * 1000
                FreqStep = (FreqHigh - FreqLow) \ Xstep500
                FreqDivKH = (FreqHigh - FreqLow) \ 10000        ' Div周幅
                FreqLowKH = FreqStartKH                         ' KH単位の最低周波数
                FreqHighKH = FreqStopKH                         '       最高周波数
                DispFreqCenterKH = ((FreqHigh - FreqLow) \ 2 + FreqLow) \ 1000  'KH単位の中心周波数
            End If


            ' Spot mode has no range, so the edge and division labels go back to their defaults
            ' and only the center is shown.
            If FreqModeFlg = 0 And FreqWidthKH = 0 Then
                LabelLowF.Text = InitLabelLowF
                LabelHighF.Text = InitLabelHighF
                LabelCenterF.Text = DispFreqCenterKH.ToString("#,0") & "KHz"   ' 中心周波数表示
                LabelDiv.Text = InitLabelDiv
            Else
                LabelLowF.Text = FreqLowKH.ToString("#,0") & "KHz"                             ' 下限周波数表示
                LabelHighF.Text = FreqHighKH.ToString("#,0") & "KHz"                           ' 上限周波数表示
                LabelCenterF.Text = DispFreqCenterKH.ToString("#,0") & "KHz"                           ' 中心周波数表示
                LabelDiv.Text = "(" & FreqDivKH.ToString("#,0") & "KHz/Div)"                             ' 1目盛周波数
            End If
            FreqNow = FreqLow

            ' The loop runs while FreqNow is at most FreqHigh + FreqStep, so a 500-step range
            ' sends 502 frames, filling indices 0 to 501.
            Do While FreqNow <= FreqHigh + FreqStep
                ' 周波数をVFO WORD データー送信
                Dim FreqNowA As Integer = FreqNow
                pair = FreqNowA \ 100000000
                VfoNow(0) = IntToBcd(pair)

                FreqNowA = FreqNowA - (pair * 100000000)
                pair = FreqNowA \ 1000000
                VfoNow(1) = IntToBcd(pair)

                FreqNowA = FreqNowA - (pair * 1000000)
                pair = (FreqNowA) \ 10000
                VfoNow(2) = IntToBcd(pair)

                FreqNowA = (FreqNowA) - (pair * 10000)
                pair = (FreqNowA) \ 100
                VfoNow(3) = IntToBcd(pair)

                ' The last pair is the remainder below 100; in the example, 250 - 2 × 100 = 50.
                pair = (FreqNowA) - (pair * 100)
                VfoNow(4) = IntToBcd(pair)

                TxBuf = New Byte() {&HFE, &HFE, VfoNow(0), VfoNow(1), VfoNow(2),
                                             VfoNow(3), VfoNow(4), &HFD}
                ' The frame is counted before the write, so the wait loops compare against every
                ' frame handed to the port, including one whose write then fails.
                sndCount += 1
                Try
                    SerialPort1.Write(TxBuf, 0, 8)
                Catch ex As Exception
                    MsgBox("SerialPort1_Write:" & ex.Message)
                    ' After a failed write the frame still counts as sent, so the final wait
                    ' usually runs to its limit, shows the timeout box and closes the port.
                    TOut = 1
                    Exit Do
                End Try

                'Wait Sweep device receive finished.
                Do While ((SerialPort1.BaudRate <> 921601) And (sndCount > rcvCount + 10)) '                           20200119
                    ' ・・STM32 USB通信のとき return まで
                    WaitRecv0()
                    StartTime += 1
                    If StartTime > 200 Then GoTo TIloop
                Loop
                ' Each frame gets a fresh wait budget.
                StartTime = 0

                ' Spot run: every graph entry becomes 9999 so nothing else plots, and FreqVal(250)
                ' records the frequency at the center column. The loop ends after this single
                ' frame.
                If FreqModeFlg = 0 And FreqWidthKH = 0 Then             'Spot CALB mode 20201001
                    For i As Integer = 0 To 502
                        FreqVal(i) = 0
                        If RadioBtnGraph2.Checked = True Then
                            RetnGraph2(i) = 9999
                        ElseIf RadioBtnGraph3.Checked = True Then
                            RetnGraph3(i) = 9999
                        Else
                            RetnGraph1(i) = 9999
                        End If
                    Next
                    FreqVal(250) = FreqNow
                    Exit Do
                Else                                                    ' Sweep mode
                    ' Sweep run: FreqVal keeps the Hz sent at each index so markers can show it
                    ' later.
                    FreqVal(FMaxIdx) = FreqNow
                    FMaxIdx += 1
                    FreqNow += FreqStep
                End If
                If TOut = 1 Then Exit Do ' 通信途中エラー
            Loop

' Drains the remaining replies. Each pass sleeps about 1 ms and pumps messages so DataReceived and
' UI events get handled. After about 200 passes it reports both counts and gives up.
TIloop:
            'Timeout
            Do While (sndCount <> rcvCount)

                WaitRecv0()

                StartTime += 1
                If StartTime > 200 Then          '処理時間400mS程度
                    MsgBox("一定時間以内に受信が完了しませんでした:snd=" & CStr(sndCount) & " rcv=" & CStr(rcvCount))
                    TOut = 1
                    Exit Do
                End If
            Loop

            StartButton.Text = "Start"
            StartButton.BackColor = Color.Yellow

            ' A timeout in either wait closes the port and greys Start, and the previous plot
            ' stays on screen.
            If StartTime > 200 Then
                SerialForcedClose()
                StartButton.BackColor = Color.WhiteSmoke
                Exit Sub
            End If
            If TOut > 0 Then Exit Sub
            ' A finished calibration enables measurement: with Calibrated = 1, RadioBtnChk can
            ' pick a graph on the next run. All three graphs are set to 9999 so curves taken
            ' against an earlier calibration no longer plot.
            If SweepModeFlg = 0 Then
                ' Calb mode 20200919 で キャリブレーションした
                Calibrated = 1                  ' グラフ描いたら有効

                GroupSweepSetting.BackColor = Color.LightCyan   ' SweepエリアでCALB後背景色LightCyan

                For i As Integer = 0 To 502
                    RetnGraph1(i) = 9999
                    RetnGraph2(i) = 9999
                    RetnGraph3(i) = 9999

                Next
            End If

            ' A spot run draws a single bar. A sweep redraws the curves and then the markers,
            ' whose labels read the new values.
            If FreqModeFlg = 0 And FreqWidthKH = 0 Then             'Spot 20201001          add
                ImgPlotSpot0()
            Else
                ImgPlot()
                VlineDraw()                     ' up 20200918
            End If

            ' Elapsed time of the whole click, including plotting, in milliseconds.
            profT = DateTime.Now - onset
            TextBox1.Text = Format(profT.TotalMilliseconds, "#,##0.0mS")

        End If

    End Sub


    '//////////////////////////////////////////////
    '//                                          //
    '//  受信デリゲート 　受信データー処理       //
    '//                  END文字までが来る       //
    '//////////////////////////////////////////////
    Private Sub SerialPort1_DataReceived(ByVal sender As System.Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived

        'SYNC受信-------------------------
        Dim i As Integer
        ' SerialPort raises this handler on a worker thread, not the UI thread. It appends
        ' whatever has arrived to CEdata as hex text and takes complete frames off the front. Each
        ' accepted value goes to CalbVal(250) in spot mode; otherwise it goes to the array chosen
        ' by SweepModeFlg, at RMaxIdx. rcvCount advances once per accepted frame.
        Dim sync As Integer = 0
        Dim Z As Integer = 0
        Dim RetnDat As Integer              ' 返事から取り出す値 Integer
        Dim RetnSrc As String = ""

        If SerialPort1.IsOpen Then              ' OPENされていなかったら受信ルーチンに入らない
            Try
                'SerialPort ReceiveBufferに何もデータが受信されてなくても
                'エラーになることは無いのでとりあえず 512Byte読み込む
                Dim rx As Integer = SerialPort1.Read(RxBuf, 0, 512)

                ' Read returns the number of bytes actually copied, up to 512, and only those
                ' bytes are appended.
                For i = 0 To rx - 1
                    CEdata &= ByteToHex(RxBuf(i))
                Next

                'sync Recv dataget ....... 'FEFE35DA42C0A35A01000801FD
                sync = 0
                RetnSrc = "f1  "
Retry5:
                ' Finds the first FD and the first FEFE in the text. A frame is accepted only when
                ' FEFE starts exactly 8 characters before that FD, which means two payload bytes
                ' between them. Otherwise nothing is stored or counted, but the text through that
                ' FD is still dropped.
                sync = CEdata.IndexOf("FD", 0)
                If sync = -1 Then GoTo X5RTN ' 該当データ無し終了処理

                Z = CEdata.IndexOf("FEFE", 0)
                If Z > -1 And Z + 8 = sync Then
                    ' Val reads each two-character pair as a decimal number, which recovers the
                    ' BCD value. For example, FE FE 27 92 FD gives 27 × 100 + 92 = 2792.
                    RetnDat = CInt(Val(CEdata.Substring(Z + 4, 2)) * 100)
                    RetnDat += Val(CEdata.Substring(Z + 6, 2))

                    If FreqModeFlg = 0 And FreqWidthKH = 0 Then             'Spot CALB mode 20201001     add

                        CalbVal(250) = RetnDat
                    Else
                        If SweepModeFlg = 0 Then
                            CalbVal(RMaxIdx) = RetnDat
                        ElseIf SweepModeFlg = 1 Then
                            RetnGraph1(RMaxIdx) = RetnDat                 ' グラフ用数列何個も重ねる
                        ElseIf SweepModeFlg = 2 Then
                            RetnGraph2(RMaxIdx) = RetnDat                 ' グラフ用数列何個も重ねる
                        ElseIf SweepModeFlg = 3 Then
                            RetnGraph3(RMaxIdx) = RetnDat
                        End If
                        RMaxIdx += 1
                    End If
                    rcvCount += 1                               ' 受信数カウント

                End If
                'Delete byte
                RetnSrc = "f4  "
                ' Removes everything through the FD and looks for the next frame. When no FD is
                ' left the loop ends, and the tail waits in CEdata for the next call.
                CEdata = CEdata.Remove(0, sync + 2)
                GoTo Retry5

X5RTN:
                RetnSrc = "f5  "

            Catch ex As Exception
                MsgBox(RetnSrc & "SerialPort1_DataReceived:" & ex.Message)
            End Try
        End If

    End Sub

    'タイムオーバー閉じ
    Private Sub SerialForcedClose()
        ' Closes the port after a timeout or a port or rate change, and resets the Connect button.
        ' The Start button color is left to the caller.
        If SerialPort1.IsOpen = True Then
            ' Portはオープン中なのでクローズする
            SerialPort1.Close()
            ConnectButton.Text = "Connect"
            ConnectButton.BackColor = Color.Aqua
        End If
    End Sub


#End Region

#Region "文字列　&　数値"

    'Start button 色設定
    Private Sub StartBtnColorReady()
        StartButton.BackColor = Color.Yellow
    End Sub
    Private Sub StartBtnColorNotReady()
        StartButton.BackColor = Color.WhiteSmoke
    End Sub


    ''' <summary>
    ''' Returns two uppercase hex characters, high nibble first: &amp;HFD gives "FD" and &amp;H07
    ''' gives "07".
    ''' </summary>
    Private Function ByteToHex(ByVal bin As Byte) As String

        Dim strHex As String
        Dim strHexData As String = "0123456789ABCDEF"

        strHex = strHexData.Substring(bin >> 4, 1) & strHexData.Substring((bin And &HF), 1)

        Return strHex

    End Function
    ''' <summary>
    ''' Packs a value from 0 to 99 into one BCD byte with the tens in the high nibble, so 47 becomes
    ''' &amp;H47. The decimal pairs built in StartButton_Click stay in that range.
    ''' </summary>
    Private Function IntToBcd(ByVal int As Integer) As Byte
        Dim int2 As Byte = CType(int, Byte)
        Return CType((((int2 \ 10) << 4) Or (int2 Mod 10)), Byte)
    End Function
    ''' <summary>
    ''' Shows a value from 0 to 99 as the two hex digits of its BCD byte, so 47 gives "47".
    ''' </summary>
    Private Function IntToHex(ByVal int As Integer) As String
        Dim bcdVal As Byte = IntToBcd(int)
        Return ByteToHex(bcdVal)
    End Function
    ''' <summary>
    ''' Parses up to two hex digits into a byte. Empty text gives 0, longer text keeps its first two
    ''' characters, and any non-hex character makes the result 0. For example, "fd" gives 253 and
    ''' "1G" gives 0.
    ''' </summary>
    Private Function Str2Byte(ByVal StrTmp As String) As Byte
        If StrTmp.Length = 0 Then
            StrTmp = "00"
        ElseIf StrTmp.Length >= 3 Then
            StrTmp = StrTmp.Substring(0, 2)
        End If

        Dim index As Integer = 0
        Do While index < StrTmp.Length
            If (StrTmp.Substring((index), 1) >= "0" And StrTmp.Substring((index), 1) <= "9" Or
                StrTmp.Substring((index), 1) >= "A" And StrTmp.Substring((index), 1) <= "F" Or
                StrTmp.Substring((index), 1) >= "a" And StrTmp.Substring((index), 1) <= "f") Then
                index += 1
            Else
                StrTmp = "00"
                Exit Do
            End If
        Loop

        Return CByte("&H" & StrTmp)

    End Function
#End Region

#Region "画面設定"
    'CutCopy ボタン 画面を切取りjpegファイルで保管
    Private Sub CCopyBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CCopyBtn.Click
        ' The form is first shrunk to its minimum size, so the fixed cut rectangle (x 10, y 208,
        ' 560 × 500) is taken from the same layout every time.
        Me.Size = Me.MinimumSize
        Dim fileName As String
        Dim bmpAll As New Bitmap(Me.Width, Me.Height)
        Me.DrawToBitmap(bmpAll, New Rectangle(0, 0, Me.Width, Me.Height))
        Dim cutRect As New Rectangle(10, 208, 560, 500)
        Dim bmpCut As Bitmap = bmpAll.Clone(cutRect, bmpAll.PixelFormat)
        ' Names run FRAT000.jpg, FRAT001.jpg and so on; if a name is taken, (1), (2) and so on is
        ' added until a free name is found. The path is relative, so files go to the current
        ' directory. Holding Shift saves the whole form instead of the cut-out.
        fileName = "FRAT" & Format(ImageSerialNumber, "000") & ".jpg"
        Dim n As Integer = 1
        Do While System.IO.File.Exists(fileName)
            fileName = "FRAT" & Format(ImageSerialNumber, "000") & Format(n, "(0)") & ".jpg"
            n += 1
        Loop
        If (ModifierKeys And Keys.Shift) = Keys.Shift Then
            bmpAll.Save(fileName, Imaging.ImageFormat.Jpeg)      ' Form全体
        Else
            bmpCut.Save(fileName, Imaging.ImageFormat.Jpeg)      ' 切取り
        End If
        ' The counter advances after each save and is written back to the INI file when the
        ' program closes.
        ImageSerialNumber += 1
        bmpAll.Dispose()
        bmpCut.Dispose()
    End Sub

    'Radio button CW SS チェック動作 広く使われてるやつ
    Private Sub RadioBtnChk()
        ' Sweep方法選択
        Select Case True
            ' CW (center/width) gives FreqModeFlg 0 and SS (start/stop) gives 1. If neither radio
            ' is checked, CW is forced.
            Case RadioBtnCW.Checked
                FreqModeFlg = 0
            Case RadioBtnSS.Checked
                FreqModeFlg = 1
            Case Else
                FreqModeFlg = 0
                RadioBtnCW.Checked = True
        End Select

        ' 初回の動作の時は Calbモードにする
        If Calibrated = 0 Then            ' 初回の動作の時
            RadioBtnCALB.Checked = True
            SweepModeFlg = 0                            ' Calbモード
        Else ' 2回目以降

            ' Sweepグラフ指定 ラジオボタン選択
            ' SweepModeFlg  0=キャリブレーション 1=Gr1 2=Gr2 3=Gr3
            Select Case True
                Case RadioBtnGraph1.Checked
                    SweepModeFlg = 1
                Case RadioBtnGraph2.Checked
                    SweepModeFlg = 2
                Case RadioBtnGraph3.Checked
                    SweepModeFlg = 3
                Case Else
                    SweepModeFlg = 0
            End Select

        End If

    End Sub

    'Vals refresh ３つの重なったグラフの値を書き換える条件
    Private Sub CenterFreqBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CenterFreqBox.TextChanged
        ' Any edit to the center invalidates calibration: CalbVal columns 0 to XstepMax are
        ' zeroed, Calibrated drops to 0, and the next Start runs in calibration mode. The width,
        ' mode and start/stop handlers below repeat this reset. They fire whenever the text or
        ' selection actually changes, including when StartButton_Click writes back a reformatted
        ' value.
        Dim i As Integer
        For i = 0 To XstepMax
            CalbVal(i) = 0                          ' 周波数変更でキャリブレーション無→Calb有
        Next
        SweepModeFlg = 0                            ' Calbモード
        Calibrated = 0
        RadioBtnCW.Checked = True                   ' CW選択（フラグ扱い）
        RadioBtnCALB.Checked = True                 ' ラジオボタンCalb 表示する
        GroupSweepSetting.BackColor = Color.LavenderBlush   'Sweepエリア背景色Cal後でなくなったのでデフォルト
    End Sub

    ''' <summary>
    ''' A new width resets calibration the same way and selects center/width mode.
    ''' </summary>
    Private Sub CmbFreqWidth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbFreqWidth.SelectedIndexChanged
        Dim i As Integer
        For i = 0 To XstepMax
            CalbVal(i) = 0                          ' 周波数変更でキャリブレーション無→Calb有
        Next
        SweepModeFlg = 0                            ' Calbモード
        Calibrated = 0
        RadioBtnCW.Checked = True                   ' CW選択
        RadioBtnCALB.Checked = True                 ' ラジオボタンCalb 表示する
        GroupSweepSetting.BackColor = Color.LavenderBlush   ' Sweepエリア背景色Cal後でなくなったのでデフォルト
    End Sub
    ''' <summary>
    ''' CheckedChanged fires on both checking and unchecking, so switching between CW and SS runs
    ''' both this handler and RadioBtnSS_CheckedChanged.
    ''' </summary>
    Private Sub RadioBtnCW_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioBtnCW.CheckedChanged
        Dim i As Integer
        For i = 0 To XstepMax
            CalbVal(i) = 0                          ' 周波数変更でキャリブレーション無→Calb有
        Next
        SweepModeFlg = 0                            ' Calbモード
        Calibrated = 0
        RadioBtnCALB.Checked = True                 ' Calb選択
        GroupSweepSetting.BackColor = Color.LavenderBlush   ' Sweepエリア背景色Cal後でなくなったのでデフォルト
    End Sub

    ''' <summary>
    ''' Editing start (or stop, below) also selects SS mode, so typed start/stop values are used on
    ''' the next Start.
    ''' </summary>
    Private Sub StartFreqBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartFreqBox.TextChanged
        Dim i As Integer
        For i = 0 To XstepMax
            CalbVal(i) = 0                          ' 周波数変更でキャリブレーション無→Calb有
        Next
        SweepModeFlg = 0                            ' Calbモード
        Calibrated = 0
        RadioBtnSS.Checked = True                   ' SS選択
        RadioBtnCALB.Checked = True                 ' ラジオボタンCalb 表示する
        GroupSweepSetting.BackColor = Color.LavenderBlush
    End Sub
    Private Sub StopFreqBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopFreqBox.TextChanged
        Dim i As Integer
        For i = 0 To XstepMax
            CalbVal(i) = 0                          ' 周波数変更でキャリブレーション無→Calb有
        Next
        SweepModeFlg = 0                            ' Calbモード
        Calibrated = 0
        RadioBtnSS.Checked = True                   ' SS選択
        RadioBtnCALB.Checked = True                 ' ラジオボタンCalb 表示する
        GroupSweepSetting.BackColor = Color.LavenderBlush   ' Sweepエリア背景色Cal後でなくなったのでデフォルト

    End Sub
    Private Sub RadioBtnSS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioBtnSS.CheckedChanged
        Dim i As Integer
        For i = 0 To XstepMax
            CalbVal(i) = 0                          ' 周波数変更でキャリブレーション無→Calb有
        Next
        SweepModeFlg = 0                            ' Calbモード
        Calibrated = 0
        RadioBtnCALB.Checked = True                 ' ラジオボタンCalb 表示する
        GroupSweepSetting.BackColor = Color.LavenderBlush   ' Sweepエリア背景色Cal後でなくなったのでデフォルト

    End Sub

    Private Sub CmbSweepStep_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim i As Integer
        For i = 0 To XstepMax
            CalbVal(i) = 0                          ' 周波数変更でキャリブレーション無→Calb有
        Next
        SweepModeFlg = 0                            ' Calbモード
        Calibrated = 0
        RadioBtnCALB.Checked = True                 ' ラジオボタンCalb 表示する
        GroupSweepSetting.BackColor = Color.LavenderBlush ' Sweepエリア背景色Cal後でなくなったのでデフォルト
    End Sub

    'COM port または、baud rate 変更された時
    Private Sub cmbPortName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPortName.SelectedIndexChanged
        ' A new port or rate takes effect only on the next Connect, so any open port is closed now
        ' and Start is greyed.
        SerialForcedClose()                                 ' シリアルポートをクローズする
        StartBtnColorNotReady()                             ' START ボタン グレイ
    End Sub
    Private Sub cmbBaudRate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBaudRate.SelectedIndexChanged
        SerialForcedClose()                             ' シリアルポートをクローズする
        StartBtnColorNotReady()                             ' START ボタン グレイ
    End Sub
    '処理中断
    Private Sub WaitRecv0()

        ' One short sleep plus one message pump. The wait loops in StartButton_Click count these
        ' passes as their timeout, and Sleep(1) may last longer than 1 ms.
        System.Threading.Thread.Sleep(1)
        Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Three 10 ms pauses with message pumping, about 30 ms in all.
    ''' </summary>
    Private Sub WaitRecv()
        Dim StartTimeO As Integer
        For StartTimeO = 0 To 2
            System.Threading.Thread.Sleep(10)
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>
    ''' Switches only the grid and the scale labels. Curves already drawn keep their old scale until
    ''' the next plot.
    ''' </summary>
    Private Sub CheckBoxSwr_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxSwr.CheckedChanged

        ImgGridSel()

    End Sub


#End Region

#Region "描画エリア"

    ''' <summary>
    ''' Chooses the dB grid or the SWR grid and rewrites the Y-axis labels to match. In SWR mode the
    ''' dB labels are blanked except the top (10) and bottom (1.0), and the five SWR labels name the
    ''' extra grid lines.
    ''' </summary>
    Private Sub ImgGridSel()                        '20201003 add

        If CheckBoxSwr.Checked = True Then
            ImgGridSwr()
            Label10dBdiv.Text = "　 12.9" & vbCrLf &
                                " SWR"
            Labelpm0dB.Text = " 10"
            Labelm10dB.Text = ""
            Labelm20dB.Text = ""
            Labelm30dB.Text = ""
            Labelm40dB.Text = ""
            Labelm50dB.Text = ""
            Labelm60dB.Text = ""
            Labelm70dB.Text = ""
            Labelm80dB.Text = ""
            Labelm90dB.Text = "1.0"
            LabelSwr50.Text = "5.0"
            LabelSwr30.Text = "3.0"
            LabelSwr20.Text = "2.0"
            LabelSwr15.Text = "1.5"
            LabelSwr11.Text = "1.1"


        Else
            ImgGrid()
            Label10dBdiv.Text = "(10dB" & vbCrLf &
                                " /Div)"
            Labelpm0dB.Text = "　 0"
            Labelm10dB.Text = "-10"
            Labelm20dB.Text = "-20"
            Labelm30dB.Text = "-30"
            Labelm40dB.Text = "-40"
            Labelm50dB.Text = "-50"
            Labelm60dB.Text = "-60"
            Labelm70dB.Text = "-70"
            Labelm80dB.Text = "-80"
            Labelm90dB.Text = "-90"
            LabelSwr50.Text = ""
            LabelSwr30.Text = ""
            LabelSwr20.Text = ""
            LabelSwr15.Text = ""
            LabelSwr11.Text = ""

        End If


    End Sub

    ''' <summary>
    ''' Draws the dB grid into PictureBoxG1's BackgroundImage. It has a border, dotted verticals
    ''' every 50 pixels with a dashed magenta center line at 250, and dotted horizontals every 40
    ''' pixels. That gives ten 10 dB rows, with a reading equal to its calibration landing on y =
    ''' 40.
    ''' </summary>
    Private Sub ImgGrid()                       '20201003 add      ImgGridsSet

        ' Function to draw grid

        Dim bmp As New Bitmap(psizeX + 1, psizeY + 1)
        Dim g As Graphics = Graphics.FromImage(bmp)

        Dim Lc As Integer
        ' ペンの生成
        Dim myPen As New Pen(Color.Black, 1)
        myPen.DashStyle = Drawing2D.DashStyle.Dot
        Dim myPen2 As New Pen(Color.DarkMagenta, 1)
        myPen2.DashStyle = Drawing2D.DashStyle.Dash

        ' 四角を描く()
        ' ペンは黒(Black)、マス目は1(p.i)、点線
        With g
            .DrawRectangle(myPen, 0, 0, psizeX - 1, psizeY - 1)
            'vertical lines
            Lc = 50
Vl:         Do While Lc < psizeX
                If Lc <> 250 Then
                    .DrawLine(myPen, Lc, 0, Lc, psizeY)
                Else
                    .DrawLine(myPen2, Lc, 0, Lc, psizeY)
                End If
                Lc = Lc + 50
            Loop

            Lc = 40
Vh:         Do While Lc < psizeY
                myPen.DashStyle = Drawing2D.DashStyle.Dot
                .DrawLine(myPen, 0, Lc, psizeX, Lc)
                Lc = Lc + 40
            Loop

            ' 後片付け
            myPen.Dispose()
            myPen2.Dispose()
            .Dispose()
        End With

        PictureBoxG1.BackgroundImage = bmp

    End Sub

    ''' <summary>
    ''' SWR grid: the same verticals, plus horizontals at y = 400 - round(log10(SWR) × 360), as in
    ''' Swr2Yposi. The offsets 360, 252, 172, 108, 63 and 15 are SWR 10, 5, 3, 2, 1.5 and 1.1. For
    ''' example, SWR 2 gives 0.301 × 360 ≈ 108, so y = 292.
    ''' </summary>
    Private Sub ImgGridSwr()                        '20201002          add

        Dim bmp As New Bitmap(psizeX + 1, psizeY + 1)
        Dim g As Graphics = Graphics.FromImage(bmp)

        Dim Lc As Integer
        ' ペンの生成
        Dim myPen As New Pen(Color.Black, 1)
        myPen.DashStyle = Drawing2D.DashStyle.Dot
        Dim myPen2 As New Pen(Color.DarkMagenta, 1)
        myPen2.DashStyle = Drawing2D.DashStyle.Dash

        ' 四角を描く()
        ' ペンは黒(Black)、マス目は1(p.i)、点線
        With g
            .DrawRectangle(myPen, 0, 0, psizeX - 1, psizeY - 1)
            'vertical lines
            Lc = 50
Vls:        Do While Lc < psizeX
                If Lc <> 250 Then
                    .DrawLine(myPen, Lc, 0, Lc, psizeY)
                Else
                    .DrawLine(myPen2, Lc, 0, Lc, psizeY)
                End If
                Lc = Lc + 50
            Loop

            'SWR grid
            Lc = psizeY - 360 '  40
            .DrawLine(myPen2, 0, Lc, psizeX, Lc)
            Lc = psizeY - 252 '  148
            .DrawLine(myPen, 0, Lc, psizeX, Lc)
            Lc = psizeY - 172 '  228
            .DrawLine(myPen, 0, Lc, psizeX, Lc)
            Lc = psizeY - 108 '  292
            .DrawLine(myPen, 0, Lc, psizeX, Lc)
            Lc = psizeY - 63 '  337
            .DrawLine(myPen, 0, Lc, psizeX, Lc)
            Lc = psizeY - 15 '  385
            .DrawLine(myPen, 0, Lc, psizeX, Lc)

            ' 後片付け
            myPen.Dispose()
            myPen2.Dispose()
            .Dispose()
        End With

        PictureBoxG1.BackgroundImage = bmp

    End Sub

    ''' <summary>
    ''' Shift-click clears graph 2: its image goes, every entry becomes 9999 so it will not replot,
    ''' and its side tick is removed. A plain click only selects it for the next sweep.
    ''' </summary>
    Private Sub RadioBtnGraph2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioBtnGraph2.Click
        If (ModifierKeys And Keys.Shift) = Keys.Shift Then
            PictureBoxG2.Image = Nothing
            For k As Integer = 0 To 502
                RetnGraph2(k) = 9999
            Next
            yg2 = 999
            GraphMark()
        End If

    End Sub
    ''' <summary>
    ''' Shift-click clears graph 3 in the same way.
    ''' </summary>
    Private Sub RadioBtnGraph3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioBtnGraph3.Click
        If (ModifierKeys And Keys.Shift) = Keys.Shift Then
            PictureBoxG3.Image = Nothing
            For k As Integer = 0 To 502
                RetnGraph3(k) = 9999
            Next
            yg3 = 999
            GraphMark()
        End If
    End Sub
    ''' <summary>
    ''' Redraws with or without overlap, then resyncs the mode flags.
    ''' </summary>
    Private Sub CheckBoxOverlap_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxOverlap.CheckedChanged
        ImgPlot()
        RadioBtnChk()
    End Sub

    ''' <summary>
    ''' With overlap checked, all three layers and the side ticks are drawn. Otherwise only the
    ''' selected graph is drawn, graph 1 when neither 2 nor 3 is checked (calibration mode
    ''' included), and the other layers and ticks are cleared.
    ''' </summary>
    Private Sub ImgPlot()                   '20200926     from imgPlotG123

        If CheckBoxOverlap.Checked = True Then
            ImgPlotG1()
            ImgPlotG2()
            ImgPlotG3()
            GraphMark()
        Else
            If RadioBtnGraph2.Checked = True Then
                Call ImgPlotG2()                                        '20200926
                PictureBoxG1.Image = Nothing
                PictureBoxG3.Image = Nothing
            ElseIf RadioBtnGraph3.Checked = True Then
                Call ImgPlotG3()                                        '20200926
                PictureBoxG1.Image = Nothing
                PictureBoxG2.Image = Nothing
            Else
                Call ImgPlotG1()                                        '20200926
                PictureBoxG2.Image = Nothing
                PictureBoxG3.Image = Nothing
            End If
            PictureBoxGraphMark.Image = Nothing
        End If
    End Sub


    ''' <summary>
    ''' Draws the spot result as vertical bars after clearing every layer. Each CalbVal entry other
    ''' than 9999 gets a bar at x = index, rising from the bottom by reading / 7.7557 pixels. Bars
    ''' are drawn only in calibration mode.
    ''' </summary>
    Private Sub ImgPlotSpot0()                'up 20201001

        'Spot frequency drowing
        Dim bmp As New Bitmap(psizeX, psizeY)
        Dim g As Graphics = Graphics.FromImage(bmp)

        Dim myPen4 As New Pen(Color.DimGray, 5)

        Dim A01 As Integer              ' plot loop counter x
        Dim B01 As Integer              ' plot loop counter y
        Dim Plx As Integer              ' draw position X
        Dim Ply As Integer              ' draw position Y

        Dim Ht As Integer
        Dim Pt As Integer = psizeY
        Dim Xs As Integer

        ' graph pieace
        PictureBoxGraphMark.Image = Nothing
        PictureBoxG1.Image = Nothing
        PictureBoxG2.Image = Nothing
        PictureBoxG3.Image = Nothing
        PictureBoxM1.Image = Nothing
        PictureBoxM2.Image = Nothing
        PictureBoxM3.Image = Nothing


        Xs = Xstep500
        For A01 = 0 To Xstep500                                 ' plot loop counter  for X Axis
            B01 = A01
            If SweepModeFlg = 0 Then
                Ht = CalbVal(B01) / AdcValPer1Dot                         'Unit on one point (L)   修正1
                Plx = (psizeX / Xs) * B01                                  'Array point (X)
                Ply = (psizeY / Pt) * Ht                          'Setup point (L)
                Ply = psizeY - Ply                                   'Draw point (Y)
                If CalbVal(B01) <> 9999 Then
                    g.DrawLine(myPen4, Plx, psizeY, Plx, Ply)               'Draw
                End If
            End If
        Next A01

        ' 後片付け
        myPen4.Dispose()
        g.Dispose()

        PictureBoxG1.Image = bmp

        If SwrCalInv > 0 Then SwrCalbErr()                      '20201008
        b4SwrYposi = 0                          ' 20200929
        SwrCalInv = 0

    End Sub
    ''' <summary>
    ''' Draws the PictureBoxG1 layer: the raw CalbVal curve in grey in calibration mode, otherwise
    ''' graph 1 in red as dB or SWR. A point is joined to the previous one unless either is 9999,
    ''' and Ply = -1 marks "no previous point". The Y of the last point goes to yg0 or yg1 for
    ''' GraphMark.
    ''' </summary>
    Private Sub ImgPlotG1()

        Dim bmp As New Bitmap(psizeX, psizeY)
        Dim g As Graphics = Graphics.FromImage(bmp)

        Dim myPen As Pen = New Pen(Color.Red, 3)
        Dim myPen2 As Pen = New Pen(Color.DimGray, 3)
        Dim A01 As Integer              ' plot loop counter x
        Dim B01 As Integer              ' plot loop counter y
        Dim Plx As Integer              ' draw position X
        Dim Ply As Integer              ' draw position Y
        Dim Plx2 As Integer
        Dim Ply2 As Integer

        Dim Ht As Integer
        Dim Pt As Integer = psizeY
        Dim Xs As Integer
        Dim SwrPtr As Single

        Xs = Xstep500
        A01 = 0
        If SweepModeFlg = 0 Then
            If CalbVal(A01) <> 9999 Then                                        '修正2
                Ht = CalbVal(A01) / AdcValPer1Dot                          'Unit on one point (L)
                Plx = (psizeX / Xs) * A01                                  'Array point (X)
                Ply = psizeY - ((psizeY / Pt) * Ht)                          'Setup point (L)
            Else
                Ply = -1
            End If

        Else
            If RetnGraph1(A01) <> 9999 Then

                ' SWRか？
                If CheckBoxSwr.Checked Then
                    SwrPtr = Adc2SwrVal(RetnGraph1(A01), CalbVal(A01))          '20200921 add
                    Ply = Swr2Yposi(SwrPtr)                                     '20200921 add
                    Plx = (psizeX / Xs) * A01
                Else
                    ' Calibration-relative value: the reading minus its calibration, plus 2792. An
                    ' equal reading sits at 2792, which is 360 pixels up (y = 40). A reading 310
                    ' counts under its calibration gives 2482, which is 320 pixels up at y = 80,
                    ' one 10 dB row lower.
                    mCal = RetnGraph1(A01) - (CalbVal(A01) - 2792)
                    Ht = mCal / AdcValPer1Dot                          'Unit on one point (L)
                    Plx = (psizeX / Xs) * A01                                  'Array point (X)
                    Ply = psizeY - ((psizeY / Pt) * Ht)                          'Setup point (L)

                End If
            Else
                Ply = -1
            End If
        End If

        ' Columns 1 to 500 are each joined to the previous point. Plx equals the index, since
        ' psizeX / Xstep500 is 1.
        For A01 = 1 To Xstep500                                 ' plot loop counter  for X Axis
            B01 = A01
            If SweepModeFlg = 0 Then
                If CalbVal(B01) <> 9999 Then
                    Ht = CalbVal(B01) / AdcValPer1Dot                         'Unit on one point (L)   修正1
                    Plx2 = psizeX / Xs * B01                                   'Array point (X)
                    Ply2 = psizeY - ((psizeY / Pt) * Ht)                          'Setup point (L)
                    'Y値が0より小さくなることがあるので表示抑制　20200926             (修正7)
                    If Ply <> -1 Then                                  '修正9
                        g.DrawLine(myPen2, Plx, Ply, Plx2, Ply2)
                    End If
                    Plx = Plx2                                      'for next loop start point
                    Ply = Ply2
                Else
                    Ply = -1
                End If
            Else
                If RetnGraph1(B01) <> 9999 Then                    '修正3
                    If CheckBoxSwr.Checked Then
                        SwrPtr = Adc2SwrVal(RetnGraph1(B01), CalbVal(B01))  ' 20200921 add 修正6
                        Ply2 = Swr2Yposi(SwrPtr)                                     '20200921 add
                        Plx2 = psizeX / Xs * B01
                    Else
                        mCal = RetnGraph1(B01) - (CalbVal(B01) - 2792)
                        Ht = mCal / AdcValPer1Dot                         'Unit on one point (L)
                        Plx2 = psizeX / Xs * B01                                   'Array point (X)
                        Ply2 = psizeY - ((psizeY / Pt) * Ht)                          'Setup point (L)
                    End If
                    'Draw graph one line
                    If Ply <> -1 Then
                        g.DrawLine(myPen, Plx, Ply, Plx2, Ply2)               'Draw
                    End If
                    Plx = Plx2                                      'for next loop start point
                    Ply = Ply2
                Else
                    Ply = -1
                End If
            End If
        Next A01

        ' Only a last point inside the plot gets a side tick; otherwise 999 hides it.
        If Ply2 >= 0 And Ply2 <= 401 Then
            If SweepModeFlg = 0 Then
                yg0 = Ply2
            Else
                yg1 = Ply2
            End If
        Else
            If SweepModeFlg = 0 Then
                yg0 = 999
            Else
                yg1 = 999
            End If
        End If

        ' 後片付け
        myPen.Dispose()
        myPen2.Dispose()
        g.Dispose()

        PictureBoxG1.Image = bmp

        ' Shows the 6 dB warning if Adc2SwrVal raised the flag during this plot, then clears the
        ' flags for the next plot.
        If SwrCalInv > 0 Then SwrCalbErr()                      '20201008
        b4SwrYposi = 0                          ' 20200929
        SwrCalInv = 0

    End Sub
    ''' <summary>
    ''' Same as the measurement branch of ImgPlotG1, for graph 2 in dark magenta; its last Y goes to
    ''' yg2.
    ''' </summary>
    Private Sub ImgPlotG2()

        Dim bmp As New Bitmap(psizeX, psizeY)
        Dim g As Graphics = Graphics.FromImage(bmp)

        Dim myPen As Pen = New Pen(Color.DarkMagenta, 3)
        Dim A01 As Integer              ' plot loop counter x
        Dim B01 As Integer              ' plot loop counter y
        Dim Plx As Integer              ' draw position X
        Dim Ply As Integer              ' draw position Y
        Dim Plx2 As Integer
        Dim Ply2 As Integer

        Dim Ht As Integer
        Dim Pt As Integer = psizeY
        Dim Xs As Integer
        Dim SwrPtr As Single

        Xs = Xstep500
        B01 = 0
        If RetnGraph2(B01) <> 9999 Then                    '修正3
            If CheckBoxSwr.Checked Then
                SwrPtr = Adc2SwrVal(RetnGraph2(B01), CalbVal(B01))          '修正4
                Ply = Swr2Yposi(SwrPtr)
                Plx = psizeX / Xs * B01
            Else
                mCal = RetnGraph2(B01) - (CalbVal(B01) - 2792)
                Ht = mCal / AdcValPer1Dot                         'Unit on one point (L)
                Plx = psizeX / Xs * B01                                   'Array point (X)
                Ply = psizeY - ((psizeY / Pt) * Ht)                          'Setup point (L)
            End If
        Else
            Ply = -1
        End If


        For A01 = 1 To Xstep500                                 ' plot loop counter  for X Axis
            B01 = A01
            If RetnGraph2(B01) <> 9999 Then                    '修正3
                If CheckBoxSwr.Checked Then
                    SwrPtr = Adc2SwrVal(RetnGraph2(B01), CalbVal(B01))       '修正5
                    Ply2 = Swr2Yposi(SwrPtr)
                    Plx2 = psizeX / Xs * B01
                Else
                    mCal = RetnGraph2(B01) - (CalbVal(B01) - 2792)
                    Ht = mCal / AdcValPer1Dot                         'Unit on one point (L)
                    Plx2 = psizeX / Xs * B01                                   'Array point (X)
                    Ply2 = psizeY - ((psizeY / Pt) * Ht)                          'Setup point (L)
                End If
                'Draw graph one line
                If Ply <> -1 Then
                    g.DrawLine(myPen, Plx, Ply, Plx2, Ply2)                    'Draw
                End If
                Plx = Plx2                                      'for next loop start point
                Ply = Ply2
            Else
                Ply = -1
            End If
        Next A01

        If Ply2 >= 0 And Ply2 <= 401 Then
            yg2 = Ply2
        Else
            yg2 = 999
        End If

        ' 後片付け
        myPen.Dispose()
        g.Dispose()

        PictureBoxG2.Image = bmp

        If SwrCalInv > 0 Then SwrCalbErr()                      '20201008
        b4SwrYposi = 0                          ' 20200929
        SwrCalInv = 0

    End Sub
    ''' <summary>
    ''' Same again for graph 3 in dark orange; its last Y goes to yg3.
    ''' </summary>
    Private Sub ImgPlotG3()

        Dim bmp As New Bitmap(psizeX, psizeY)
        Dim g As Graphics = Graphics.FromImage(bmp)

        Dim myPen As Pen = New Pen(Color.DarkOrange, 3)
        Dim A01 As Integer              ' plot loop counter x
        Dim B01 As Integer              ' plot loop counter y
        Dim Plx As Integer              ' draw position X
        Dim Ply As Integer              ' draw position Y
        Dim Plx2 As Integer
        Dim Ply2 As Integer

        Dim Ht As Integer
        Dim Pt As Integer = psizeY
        Dim Xs As Integer
        Dim SwrPtr As Single

        Xs = Xstep500
        B01 = 0
        If RetnGraph3(B01) <> 9999 Then                    '修正3
            If CheckBoxSwr.Checked Then
                SwrPtr = Adc2SwrVal(RetnGraph3(B01), CalbVal(B01))          '修正4
                Ply = Swr2Yposi(SwrPtr)
                Plx = psizeX / Xs * B01
            Else
                mCal = RetnGraph3(B01) - (CalbVal(B01) - 2792)
                Ht = mCal / AdcValPer1Dot                          'Unit on one point (L)
                Plx = psizeX / Xs * B01                                   'Array point (X)
                Ply = psizeY - ((psizeY / Pt) * Ht)                         'Setup point (L)
            End If
        Else
            Ply = -1
        End If


        For A01 = 1 To Xstep500                                 ' plot loop counter  for X Axis
            B01 = A01
            If RetnGraph3(B01) <> 9999 Then
                If CheckBoxSwr.Checked Then
                    SwrPtr = Adc2SwrVal(RetnGraph3(B01), CalbVal(B01))              '修正5
                    Ply2 = Swr2Yposi(SwrPtr)
                    Plx2 = psizeX / Xs * B01
                Else
                    mCal = RetnGraph3(B01) - (CalbVal(B01) - 2792)
                    Ht = mCal / AdcValPer1Dot                         'Unit on one point (L)
                    Plx2 = psizeX / Xs * B01                                 'Array point (X)
                    Ply2 = psizeY - ((psizeY / Pt) * Ht)                          'Setup point (L)
                End If
                'Draw graph one line
                If Ply <> -1 Then
                    g.DrawLine(myPen, Plx, Ply, Plx2, Ply2)             'Draw
                End If
                Plx = Plx2                                  'for next loop start point
                Ply = Ply2
            Else
                Ply = -1
            End If
        Next A01

        If Ply2 >= 0 And Ply2 <= 401 Then
            yg3 = Ply2
        Else
            yg3 = 999
        End If

        ' 後片付け
        myPen.Dispose()
        g.Dispose()

        PictureBoxG3.Image = bmp

        If SwrCalInv > 0 Then SwrCalbErr()                      '20201008
        b4SwrYposi = 0                          ' 20200929
        SwrCalInv = 0

    End Sub

    ''' <summary>
    ''' Shown after a plot in which some reading came out 6 dB or more above its calibration value.
    ''' </summary>
    Private Sub SwrCalbErr()                               '20201008

        MsgBox("■注意■" & vbCrLf &
               "反射値がキャリブレーション値より6dB以上高い。" & vbCrLf &
               "キャリブレーションをやり直してください。", MsgBoxStyle.Exclamation)

    End Sub

    ''' <summary>
    ''' Draws the side ticks in a 9 × 401 strip at each stored last-point Y. Calibration is a short
    ''' tick at x = 1, graph 1 at x = 1 reaching further up, graph 2 at x = 4 reaching further down,
    ''' and graph 3 at x = 7 reaching up. An out-of-range Y draws nothing.
    ''' </summary>
    Private Sub GraphMark()

        Dim bmp As New Bitmap(9, 401)
        Dim g As Graphics = Graphics.FromImage(bmp)

        Dim myPen1 As New Pen(Color.DimGray, 3)     'main cursor
        Dim myPen2 As New Pen(Color.Red, 3)         'main cursor
        Dim myPen3 As New Pen(Color.DarkMagenta, 3)         ' cursor
        Dim myPen4 As New Pen(Color.DarkOrange, 3)         ' cursor
        PictureBoxGraphMark.Image = Nothing

        If yg0 >= 0 And yg0 <= 401 Then
            g.DrawLine(myPen1, 1, yg0 - 3, 1, yg0 + 3)          '通常時 dim gray 色
        End If

        If yg1 >= 0 And yg1 <= 401 Then
            g.DrawLine(myPen2, 1, yg1 - 7, 1, yg1 + 3)          'Graph1 mark用
        End If

        If yg2 >= 0 And yg2 <= 401 Then
            g.DrawLine(myPen3, 4, yg2 - 3, 4, yg2 + 7)
        End If

        If yg3 >= 0 And yg3 <= 401 Then
            g.DrawLine(myPen4, 7, yg3 - 7, 7, yg3 + 3)
        End If

        myPen1.Dispose()
        myPen2.Dispose()
        myPen3.Dispose()
        myPen4.Dispose()
        g.Dispose()

        PictureBoxGraphMark.Image = bmp

    End Sub

    ''' <summary>
    ''' Active only for graph 1 after calibration. A left click moves one marker to the clicked
    ''' column: plain uses bit 1, Shift bit 2, Ctrl bit 4, and Shift wins when both are held. The
    ''' bit is cleared in every column before being added at the click, so each marker exists at
    ''' most once. A right click with the same modifier removes that marker.
    ''' </summary>
    Private Sub PictureBox_MouseDown(ByVal sender As Object,
                   ByVal e As System.Windows.Forms.MouseEventArgs) _
                   Handles PictureBoxM3.MouseDown
        ' SweepMode グラフ指定 ラジオボタン選択
        ' SweepModeFlg  0=キャリブレーション 1=Gr1 2=Gr2 3=Gr3
        RadioBtnChk()
        If SweepModeFlg = 1 And Calibrated = 1 Then
            Dim current As Integer

            If e.Button = MouseButtons.Left Then
                '左ボタンが押されたときの処理
                If (ModifierKeys And Keys.Shift) = Keys.Shift Then '2 20200910
                    ' Column from X: psizeX \ Xstep500 is 1, so the column is e.X.
                    current = e.X \ (psizeX \ Xstep500) '20200911

                    For index As Integer = 0 To XstepMax
                        ' 2のビットが立っているとき2を引く
                        If Mark(index) = 2 Or Mark(index) = 3 Or Mark(index) = 6 Or Mark(index) = 7 Then
                            Mark(index) -= 2
                        End If
                        If Mark(index) < 0 Then Mark(index) = 0
                    Next

                    Mark(current) += 2
                ElseIf (ModifierKeys And Keys.Control) = Keys.Control Then '4
                    current = e.X \ (psizeX \ Xstep500) '20200911

                    For index As Integer = 0 To XstepMax
                        If Mark(index) = 4 Or Mark(index) = 5 Or Mark(index) = 6 Or Mark(index) = 7 Then
                            Mark(index) -= 4
                        End If
                        If Mark(index) < 0 Then Mark(index) = 0
                    Next

                    Mark(current) += 4
                Else
                    current = e.X \ (psizeX \ Xstep500) '20200911

                    For index As Integer = 0 To XstepMax
                        If Mark(index) = 1 Or Mark(index) = 3 Or Mark(index) = 5 Or Mark(index) = 7 Then
                            Mark(index) -= 1
                        End If
                        If Mark(index) < 0 Then Mark(index) = 0
                    Next

                    Mark(current) += 1

                End If

                VlineDraw()

            End If

            If e.Button = MouseButtons.Right Then
                If (ModifierKeys And Keys.Shift) = Keys.Shift Then
                    For index As Integer = 0 To XstepMax
                        If Mark(index) = 2 Or Mark(index) = 3 Or Mark(index) = 6 Or Mark(index) = 7 Then
                            Mark(index) -= 2
                        End If
                        If Mark(index) < 0 Then Mark(index) = 0
                    Next

                ElseIf (ModifierKeys And Keys.Control) = Keys.Control Then
                    For index As Integer = 0 To XstepMax
                        If Mark(index) = 4 Or Mark(index) = 5 Or Mark(index) = 6 Or Mark(index) = 7 Then
                            Mark(index) -= 4
                        End If
                        If Mark(index) < 0 Then Mark(index) = 0
                    Next

                Else
                    For index As Integer = 0 To XstepMax
                        If Mark(index) = 1 Or Mark(index) = 3 Or Mark(index) = 5 Or Mark(index) = 7 Then
                            Mark(index) -= 1
                        End If
                        If Mark(index) < 0 Then Mark(index) = 0
                    Next

                End If

                VlineDraw()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Redraws the three marker layers from Mark for graph 1. For each set bit, the label shows
    ''' FreqVal in Hz with the dB value (offset reading / 31.0227 - 90) or the SWR, and a dashed
    ''' line goes at x = index on that marker's layer. A column holding 9999 shows an out-of-range
    ''' text instead. A marker set nowhere gets its default label and no line.
    ''' </summary>
    Private Sub VlineDraw()                               '20200823

        Dim bmp1 As New Bitmap(psizeX, psizeY)
        Dim bmp2 As New Bitmap(psizeX, psizeY)
        Dim bmp3 As New Bitmap(psizeX, psizeY)

        Dim F1flg As Integer = 0
        Dim F2flg As Integer = 0
        Dim F3flg As Integer = 0

        Dim g1 As Graphics = Graphics.FromImage(bmp1)           ' Main Cursor
        Dim myP1 As New Pen(Color.Blue, 2)
        myP1.DashStyle = Drawing2D.DashStyle.Dash

        Dim g2 As Graphics = Graphics.FromImage(bmp2)           ' Sub Cursor
        Dim myP2 As New Pen(Color.Green, 2)
        myP2.DashStyle = Drawing2D.DashStyle.DashDot

        Dim g3 As Graphics = Graphics.FromImage(bmp3)           ' 3rd Cursor
        Dim myP3 As New Pen(Color.SaddleBrown, 2)
        myP3.DashStyle = Drawing2D.DashStyle.DashDotDot

        ' Before calibration, or with graph 2, 3 or CALB selected, nothing changes and the new
        ' bitmaps are discarded below.
        RadioBtnChk()

        If SweepModeFlg = 1 And Calibrated = 1 Then         ' Main cursor 1

            Dim index As Integer
            Dim wx As Integer
            Dim fv As Integer
            Dim mf As Single
            Dim sf As Single
            For index = 0 To XstepMax
                If Mark(index) = 1 Or Mark(index) = 3 Or Mark(index) = 5 Or Mark(index) = 7 Then
                    ' Calb or Retning abnormali
                    If RetnGraph1(index) <> 9999 Then

                        fv = FreqVal(index)
                        If CheckBoxSwr.Checked Then
                            sf = Adc2SwrVal(RetnGraph1(index), CalbVal(index))
                            LabelLmus.Text = "■" & fv.ToString("#,0") & "Hz Swr" & (sf.ToString("0.00"))
                        Else
                            mCal = RetnGraph1(index) - (CalbVal(index) - 2792)
                            mf = mCal / AdcValPer1dB - 90

                            LabelLmus.Text = "■" & fv.ToString("#,0") & "Hz " & mf.ToString("0.0") & "dB"
                        End If

                        wx = (index * (psizeX \ Xstep500))
                        g1.DrawLine(myP1, wx, 1, wx, 399)       ' VerticalLineDraw
                        ' The pen and Graphics are released right after this line is drawn. That
                        ' works because the mouse handler keeps each bit in one column only.
                        myP1.Dispose()
                        g1.Dispose()
                        PictureBoxM1.Image = bmp1
                    Else
                        PictureBoxM1.Image = Nothing
                        LabelLmus.Text = "■Out of frequency range"
                    End If
                    F1flg = 1

                End If

                If Mark(index) = 2 Or Mark(index) = 3 Or Mark(index) = 6 Or Mark(index) = 7 Then
                    If RetnGraph1(index) <> 9999 Then
                        fv = FreqVal(index)
                        If CheckBoxSwr.Checked Then
                            sf = Adc2SwrVal(RetnGraph1(index), CalbVal(index))
                            LabelSmus.Text = "■" & fv.ToString("#,0") & "Hz Swr" & (sf.ToString("0.00"))
                        Else
                            mCal = RetnGraph1(index) - (CalbVal(index) - 2792)
                            mf = mCal / AdcValPer1dB - 90
                            LabelSmus.Text = "■" & fv.ToString("#,0") & "Hz " & mf.ToString("0.0") & "dB"
                        End If
                        wx = (index * (psizeX \ Xstep500))
                        g2.DrawLine(myP2, wx, 3, wx, 399)       ' VerticalLineDraw
                        myP2.Dispose()
                        g2.Dispose()
                        PictureBoxM2.Image = bmp2

                    Else
                        PictureBoxM2.Image = Nothing
                        LabelSmus.Text = "■Out of frequency range"
                    End If
                    F2flg = 1

                End If
                If Mark(index) = 4 Or Mark(index) = 5 Or Mark(index) = 6 Or Mark(index) = 7 Then
                    If RetnGraph1(index) <> 9999 Then
                        fv = FreqVal(index)
                        If CheckBoxSwr.Checked Then
                            sf = Adc2SwrVal(RetnGraph1(index), CalbVal(index))
                            LabelCmus.Text = "■" & fv.ToString("#,0") & "Hz Swr" & (sf.ToString("0.00"))
                        Else
                            mCal = RetnGraph1(index) - (CalbVal(index) - 2792)
                            mf = mCal / AdcValPer1dB - 90
                            LabelCmus.Text = "■" & fv.ToString("#,0") & "Hz " & mf.ToString("0.0") & "dB"
                        End If
                        wx = (index * (psizeX \ Xstep500))
                        g3.DrawLine(myP3, wx, 5, wx, 399)       ' VerticalLineDraw
                        myP3.Dispose()
                        g3.Dispose()
                        PictureBoxM3.Image = bmp3

                    Else
                        PictureBoxM3.Image = Nothing
                        LabelCmus.Text = "■Out of frequency range"
                    End If
                    F3flg = 1


                End If

            Next
            If F1flg = 0 Then
                PictureBoxM1.Image = Nothing
                LabelLmus.Text = InitLabelLmus
            End If
            If F2flg = 0 Then
                PictureBoxM2.Image = Nothing
                LabelSmus.Text = InitLabelSmus
            End If
            If F3flg = 0 Then
                PictureBoxM3.Image = Nothing
                LabelCmus.Text = InitLabelCmus
            End If

        End If

        ' Releases the pens and Graphics, and each bitmap that no marker box has taken.
        For Each d As IDisposable In New IDisposable() {g1, g2, g3, myP1, myP2, myP3}
            d.Dispose()
        Next
        If PictureBoxM1.Image IsNot bmp1 Then bmp1.Dispose()
        If PictureBoxM2.Image IsNot bmp2 Then bmp2.Dispose()
        If PictureBoxM3.Image IsNot bmp3 Then bmp3.Dispose()

    End Sub

    ''' <summary>
    ''' Turns a reading and its calibration into SWR. Loss is (reading - calibration + 2792) /
    ''' 31.0227 - 90 dB, and SWR = (10^(|loss|/20) + 1) / (10^(|loss|/20) - 1), rounded to 2 places.
    ''' Loss -20 dB gives 11 / 9 = 1.22. A loss of 0 or more is treated as 0.1 dB (about 174), and
    ''' anything above 12.89 is reported as 99.99. Input 9999 returns 999.
    ''' </summary>
    Private Function Adc2SwrVal(ByVal int As Integer, ByVal ical As Integer) As Single  ' 20200921
        ' Function int adc val2 float SWR
        Dim sigsw As Single
        Dim loss As Single

        If int = 9999 Then
            Adc2SwrVal = 999
            Exit Function
        End If

        mCal = int - (ical - 2792)
        loss = ((mCal / AdcValPer1dB)) - 90                                 '20201010
        If loss >= 6 Then
            loss = -0.1                                                     '20201008
            SwrCalInv = 1
        End If

        If loss >= 0 Then
            loss = -0.1                                              '20201018
        End If
        loss = Math.Abs(loss)
        sigsw = loss / 20
        Dim hiSwr As Double = (10 ^ sigsw) + 1
        Dim loSwr As Double = (10 ^ sigsw) - 1
        Dim termSwr As Double
        termSwr = hiSwr / loSwr
        Dim printSwr As Single
        printSwr = Math.Round(termSwr, 2, MidpointRounding.AwayFromZero)
        If printSwr > 12.89 Then printSwr = 99.99                           '20201004

        Adc2SwrVal = printSwr
    End Function
    ''' <summary>
    ''' Maps SWR to Y on a log scale: y = 400 - round(log10(SWR) × 360), capped at 399 pixels up.
    ''' SWR 1 sits at the bottom (400) and SWR 10 at y = 40. Values above 12.8, including the 99.99
    ''' and 999 codes, go to the top (0). The result is also stored in b4SwrYposi.
    ''' </summary>
    Private Function Swr2Yposi(ByVal swr As Single) As Integer              '20200921
        ' swr値（１～12.8)をY位置表示に変換する
        Dim fSwr As Single
        Dim Yposi As Integer
        ' Log value == L = Log10(swr) x 360
        If swr <= 12.8 Then
            fSwr = Math.Log10(swr) * 360                ' 10で360

            If fSwr > 399 Then fSwr = 399
            Yposi = psizeY - Math.Round(fSwr)
        Else
            Yposi = 0
        End If
        b4SwrYposi = Yposi
        Swr2Yposi = Yposi
    End Function
#End Region

#Region "ＩＮＩファイル処理"

    'INIファイル読込み
    Private Sub IniGet()

        ' Reads every saved setting from iniFileName into fields, using 0 or an empty string for
        ' missing keys. The window position and size are applied here, and Form1_Load picks up the
        ' rest. String values are limited by the 256-character buffer.
        Dim sb As New StringBuilder
        sb.Capacity = 256

        myLeft = GetPrivateProfileInt("Form1Point", "Xpos", 0, iniFileName)
        myTop = GetPrivateProfileInt("Form1Point", "Ypos", 0, iniFileName)
        myWidth = GetPrivateProfileInt("Form1Size", "Width", 0, iniFileName)
        myHeight = GetPrivateProfileInt("Form1Size", "Height", 0, iniFileName)

        Me.Left = myLeft
        Me.Top = myTop
        Me.Width = myWidth
        Me.Height = myHeight

        GetPrivateProfileString("ComPort", "PortName", "", sb, sb.Capacity, iniFileName)
        comName = sb.ToString
        comRate = GetPrivateProfileInt("ComPort", "Speed", 0, iniFileName)

        ' ScanMode lands in the Byte FreqModeFlg: 0 means center/width and 1 means start/stop.
        FreqModeFlg = GetPrivateProfileInt("Analysis", "ScanMode", 0, iniFileName)
        FreqCenterKH = GetPrivateProfileInt("Analysis", "CenterFreq(KHz)", 0, iniFileName)
        fWidthKHz = GetPrivateProfileInt("Analysis", "Width(KHz)", 0, iniFileName)
        FreqStartKH = GetPrivateProfileInt("Analysis", "StartFreq(KHz)", 0, iniFileName)
        FreqStopKH = GetPrivateProfileInt("Analysis", "StopFreq(KHz)", 0, iniFileName)

        ImageSerialNumber = GetPrivateProfileInt("ImageSave", "ImageSerialNumber", 0, iniFileName)

        GetPrivateProfileString("Form1Text", "Text", "", sb, sb.Capacity, iniFileName)
        myTxt = sb.ToString
    End Sub
    ''' <summary>
    ''' Writes the current settings back, passing numbers to the String parameters, which converts
    ''' them to text implicitly. The port name is skipped when none is selected. The saved center,
    ''' start and stop are the values last normalized by a Start, not the box texts.
    ''' </summary>
    Private Sub IniPut()

        WritePrivateProfileString("Form1Text", "Text", Me.Text, iniFileName)

        WritePrivateProfileString("Form1Point", "Xpos", Me.Location.X, iniFileName)
        WritePrivateProfileString("Form1Point", "Ypos", Me.Location.Y, iniFileName)
        WritePrivateProfileString("Form1Size", "Width", Me.Width, iniFileName)
        WritePrivateProfileString("Form1Size", "Height", Me.Height, iniFileName)

        If cmbPortName.SelectedItem IsNot Nothing Then
            WritePrivateProfileString("ComPort", "PortName", cmbPortName.SelectedItem.ToString(), iniFileName)
        End If
        Dim rateitem0 As BaudRateItem = cmbBaudRate.SelectedItem
        WritePrivateProfileString("ComPort", "Speed", rateitem0.BAUDRATE, iniFileName)

        WritePrivateProfileString("Analysis", "ScanMode", FreqModeFlg, iniFileName)

        WritePrivateProfileString("Analysis", "CenterFreq(KHz)", FreqCenterKH, iniFileName)
        Dim fwitem As FreqWidthItem = CmbFreqWidth.SelectedItem
        WritePrivateProfileString("Analysis", "Width(KHz)", fwitem.FREQWIDTH, iniFileName)

        WritePrivateProfileString("Analysis", "StartFreq(KHz)", FreqStartKH, iniFileName)
        WritePrivateProfileString("Analysis", "StopFreq(KHz)", FreqStopKH, iniFileName)

        WritePrivateProfileString("ImageSave", "ImageSerialNumber", ImageSerialNumber, iniFileName)
    End Sub

    ''' <summary>
    ''' Window geometry and title as read by IniGet.
    ''' </summary>
    Private myLeft As Integer               ' フォームの位置保存
    Private myTop As Integer
    Private myWidth As Integer              ' フォームサイズ保存
    Private myHeight As Integer
    Private myTxt As String                 ' Form1.Text保存

    '   COMポート
    Private comName As String               ' 通信ポート
    Private comRate As Integer              ' 通信速度

    ''' <summary>
    ''' Holds the saved half-width in kHz (0, 125 … 100000), which Form1_Load matches to a width
    ''' entry.
    ''' </summary>
    Private fWidthKHz As Integer            ' Frequecy ドロップダウンリストbox index

    Private iniStepVal As Integer           ' Step ドロップダウンリストbox index
    Private isVew As Integer                ' スイープ速度 0=off動作

    ''' <summary>
    ''' Full path built in Form1_Load from the startup folder; IniGet and IniPut both use it.
    ''' </summary>
    Private iniFileName As String           ' iniファイル ( FRAT.ini )
#End Region


#Region "API宣言"
#If Not HOST_STUBS Then
    'INIセクション読み出し 文字列
    Declare Auto Function GetPrivateProfileString Lib "KERNEL32.DLL" (
        ByVal lpAppName As String,
        ByVal lpKeyName As String,
        ByVal lpDefault As String,
        ByVal lpReturnedString As System.Text.StringBuilder,
        ByVal nSize As Integer,
        ByVal lpFileName As String) As Integer

    'INIセクション読み出し 数字 デフォルト値設定
    Declare Auto Function GetPrivateProfileInt Lib "KERNEL32.DLL" (
        ByVal lpAppName As String,
        ByVal lpKeyName As String,
        ByVal nDefault As Integer,
        ByVal lpFileName As String) As Integer

    'INI書き込み
    Declare Function WritePrivateProfileString Lib "KERNEL32.DLL" (
        ByVal lpAppName As String,
        ByVal lpKeyName As String,
        ByVal lpString As String,
        ByVal lpFileName As String) As Integer
#End If

#End Region

#Region "内部クラス"

    ''' <summary>
    ''' Combo entry pairing a shown name with the BAUDRATE marker. ToString returns the name, which
    ''' is what the combo box displays.
    ''' </summary>
    Private Class BaudRateItem

        Private m_name As String = "" 'name member variable

        Private m_value As Integer = 0 ' value member variable

        ' Name Property
        Public Property NAME() As String
            Get
                Return m_name
            End Get
            Set(value As String)
                m_name = value
            End Set
        End Property

        ' Value Property
        Public Property BAUDRATE() As Integer
            Get
                Return m_value
            End Get
            Set(value As Integer)
                m_value = value
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return m_name
        End Function
    End Class
    ''' <summary>
    ''' Width entry: FREQWIDTH is the half-width in kHz, and ToString supplies the displayed text.
    ''' </summary>
    Private Class FreqWidthItem
        Private m_name As String = "" 'name member
        Private m_value As Integer = 0 ' value member
        ' Name Property
        Public Property NAME() As String
            Get
                Return m_name
            End Get
            Set(value As String)
                m_name = value
            End Set
        End Property
        ' Value Property
        Public Property FREQWIDTH() As Integer
            Get
                Return m_value
            End Get
            Set(value As Integer)
                m_value = value
            End Set
        End Property
        Public Overrides Function ToString() As String
            Return m_name
        End Function
    End Class
    ''' <summary>
    ''' Name-only entry of the same shape, shown through ToString.
    ''' </summary>
    Private Class VewNumbItem
        Private m_name As String = "" 'name member
        Private m_value As Integer = 0 ' value member
        ' Name Property
        Public Property NAME() As String
            Get
                Return m_name
            End Get
            Set(value As String)
                m_name = value
            End Set
        End Property
        Public Overrides Function ToString() As String
            Return m_name
        End Function
    End Class

    Private Delegate Sub Delegate_RcvDataToTextBox(ByVal data As String)
    Private Delegate Sub Delegate_SerialForcedClose()
    Private Delegate Sub Delegate_StartBtnColorNotReady()
    Private Delegate Sub Delegate_StartBtnColorReady()

#End Region

End Class
