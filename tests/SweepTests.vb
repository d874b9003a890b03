Public Class SweepTests
    Inherits FormDriver

    Private Shared ReadOnly Grey As Integer = Color.DimGray.ToArgb()

    <Fact>
    Public Sub ConnectDisconnectAndPortChange()
        Dim f = Open()
        Dim connectButton = Ctl(Of Button)(f, "ConnectButton")
        Assert.Equal({"THRU", "DUT", "NONE"}, Ctl(Of ComboBox)(f, "cmbPortName").Items.Cast(Of String))
        Assert.Equal({"extUART", "STM32_USB"}, Ctl(Of ComboBox)(f, "cmbBaudRate").Items.Cast(Of Object).Select(Function(x) x.ToString()))
        connectButton.PerformClick()
        Assert.True(f.SerialPort1.IsOpen)
        Assert.Equal("Disconnect", connectButton.Text)
        Assert.Equal(Color.Yellow, connectButton.BackColor)
        Assert.Equal(Color.Yellow, Ctl(Of Button)(f, "StartButton").BackColor)
        connectButton.PerformClick()
        Assert.False(f.SerialPort1.IsOpen)
        Assert.Equal("Connect", connectButton.Text)

        connectButton.PerformClick()
        Ctl(Of ComboBox)(f, "cmbPortName").SelectedItem = "DUT"
        Assert.False(f.SerialPort1.IsOpen)
        connectButton.PerformClick()
        ' Changing the baud setting also closes the port and returns Start to its idle colour.
        Ctl(Of ComboBox)(f, "cmbBaudRate").SelectedIndex = 0
        Assert.False(f.SerialPort1.IsOpen)
        Assert.Equal(Color.WhiteSmoke, Ctl(Of Button)(f, "StartButton").BackColor)
    End Sub

    <Fact>
    Public Sub CalibrationInCenterWidth()
        Dim f = Open()
        CenterWidth(f, "100,000", 3)
        ' extUART sends at most 10 frames ahead of the replies.
        Ctl(Of ComboBox)(f, "cmbBaudRate").SelectedIndex = 0
        Connect(f, "THRU")
        Sweep(f, "RadioBtnCALB")
        ' Width index 3 is ±500 kHz: 1,000 kHz over 500 pixels is 2 kHz a pixel, so x 250 is 100
        ' MHz and x 10 is 99.52 MHz.
        Assert.Equal("99,500KHz", Ctl(Of Label)(f, "LabelLowF").Text)
        Assert.Equal("100,000KHz", Ctl(Of Label)(f, "LabelCenterF").Text)
        Assert.Equal("100,500KHz", Ctl(Of Label)(f, "LabelHighF").Text)
        Assert.Equal("(100KHz/Div)", Ctl(Of Label)(f, "LabelDiv").Text)
        Assert.Equal(Color.LightCyan, Ctl(Of GroupBox)(f, "GroupSweepSetting").BackColor)
        ' THRU loses 1 dB at 100 MHz: the grey curve runs 4 pixels below the 0 dB line at y 40.
        Assert.Equal(Grey, Pixel(f, "PictureBoxG1", 250, 44))
        ' Across the span the cable loss moves by only 0.01 dB, so both points sit on row 44.
        Assert.Equal(Grey, Pixel(f, "PictureBoxG1", 10, 44))
        ' No timeout box appears even with extUART, since THRU answers every frame.
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub MeasuredSweepsOverlapAndMarkers()
        Dim f = Open()
        CenterWidth(f, "100,000", 3)
        Connect(f, "THRU")
        Sweep(f, "RadioBtnCALB")
        Ctl(Of RadioButton)(f, "RadioBtnGraph1").Checked = True
        ' With only a calibration and Graph1 not yet swept, the marker reports out of range.
        MouseDownOnGraph(f, MouseButtons.Left, 250)
        Assert.Equal("■Out of frequency range", Ctl(Of Label)(f, "LabelLmus").Text)

        ' Reconnecting on DUT keeps the calibration taken on THRU.
        Connect(f, "DUT")
        Sweep(f, "RadioBtnGraph1")
        ' Both ports share the cable, so at the resonance the difference is 0 dB and the red curve
        ' sits on y 40.
        Assert.Equal(Color.Red.ToArgb(), Pixel(f, "PictureBoxG1", 250, 40))
        MouseDownOnGraph(f, MouseButtons.Left, 250)
        Assert.Equal("■100,000,000Hz 0.0dB", Ctl(Of Label)(f, "LabelLmus").Text)
        Assert.NotNull(Ctl(Of PictureBox)(f, "PictureBoxM1").Image)
        MouseDownOnGraph(f, MouseButtons.Left, 125)
        ' x 125 is 99,750 kHz; there (200·(0.9975 − 1/0.9975))² ≈ 1.0025, so the resonator loses
        ' 10·log10(2.0025) ≈ 3.0 dB.
        Assert.Equal("■99,750,000Hz -3.0dB", Ctl(Of Label)(f, "LabelLmus").Text)
        MouseDownOnGraph(f, MouseButtons.Right, 10)
        ' A right click removes the marker and its image and puts the prompt back.
        Assert.Equal("■Left MOUSE Btn", Ctl(Of Label)(f, "LabelLmus").Text)
        Assert.Null(Ctl(Of PictureBox)(f, "PictureBoxM1").Image)

        Sweep(f, "RadioBtnGraph2")
        Assert.Equal(Color.DarkMagenta.ToArgb(), Pixel(f, "PictureBoxG2", 250, 40))
        Sweep(f, "RadioBtnGraph3")
        Assert.Equal(Color.DarkOrange.ToArgb(), Pixel(f, "PictureBoxG3", 250, 40))
        Assert.Null(Ctl(Of PictureBox)(f, "PictureBoxG1").Image)
        Assert.Null(Ctl(Of PictureBox)(f, "PictureBoxG2").Image)

        Ctl(Of CheckBox)(f, "CheckBoxOverlap").Checked = True
        ' Turning overlap on redraws all three, so each graph kept its own data.
        Assert.Equal(Color.Red.ToArgb(), Pixel(f, "PictureBoxG1", 250, 40))
        Assert.Equal(Color.DarkMagenta.ToArgb(), Pixel(f, "PictureBoxG2", 250, 40))
        Assert.Equal(Color.DarkOrange.ToArgb(), Pixel(f, "PictureBoxG3", 250, 40))
        Assert.NotNull(Ctl(Of PictureBox)(f, "PictureBoxGraphMark").Image)

        ' A new calibration clears the three graphs.
        Sweep(f, "RadioBtnCALB")
        Assert.Equal(0, Pixel(f, "PictureBoxG2", 250, 40))
        Assert.Equal(0, Pixel(f, "PictureBoxG3", 250, 40))
    End Sub

    <Fact>
    Public Sub StartStopIsRoundedAndHeldApart()
        Dim f = Open()
        Ctl(Of TextBox)(f, "StartFreqBox").Text = "1,234"
        Ctl(Of TextBox)(f, "StopFreqBox").Text = "5,678"
        Connect(f, "THRU")
        Sweep(f, "RadioBtnCALB")
        Assert.True(Ctl(Of RadioButton)(f, "RadioBtnSS").Checked)
        ' Start and stop are rounded to 100 kHz: 1,234 becomes 1,200 and 5,678 becomes 5,700.
        Assert.Equal("1,200", Ctl(Of TextBox)(f, "StartFreqBox").Text)
        Assert.Equal("5,700", Ctl(Of TextBox)(f, "StopFreqBox").Text)
        Assert.Equal("1,200KHz", Ctl(Of Label)(f, "LabelLowF").Text)
        ' The centre is (1,200 + 5,700) / 2 = 3,450 and a division is (5,700 − 1,200) / 10 = 450
        ' kHz.
        Assert.Equal("3,450KHz", Ctl(Of Label)(f, "LabelCenterF").Text)
        Assert.Equal("(450KHz/Div)", Ctl(Of Label)(f, "LabelDiv").Text)

        Ctl(Of TextBox)(f, "StartFreqBox").Text = "50,000"
        Ctl(Of TextBox)(f, "StopFreqBox").Text = "50,500"
        Sweep(f, "RadioBtnCALB")
        ' A stop only 500 kHz above the start is raised to 51,000, which is 1,000 kHz above it.
        Assert.Equal("51,000", Ctl(Of TextBox)(f, "StopFreqBox").Text)
        Assert.Equal("51,000KHz", Ctl(Of Label)(f, "LabelHighF").Text)
    End Sub

    <Fact>
    Public Sub SpotDrawsOneBarAtTheCentre()
        Dim f = Open()
        CenterWidth(f, "100,000", 0)
        Connect(f, "THRU")
        Sweep(f, "RadioBtnCALB")
        ' With width index 0 the edge labels keep their designer text and the division label is
        ' blank.
        Assert.Equal("LowF", Ctl(Of Label)(f, "LabelLowF").Text)
        Assert.Equal("HighF", Ctl(Of Label)(f, "LabelHighF").Text)
        Assert.Equal("(  /Div)", Ctl(Of Label)(f, "LabelDiv").Text)
        ' The single bar is drawn in the centre column x 250, so x 100 stays transparent.
        Assert.Equal(Grey, Pixel(f, "PictureBoxG1", 250, 200))
        Assert.Equal(0, Pixel(f, "PictureBoxG1", 100, 200))
    End Sub

    <Fact>
    Public Sub SwrViewMarkerAndWarning()
        Dim f = Open()
        CenterWidth(f, "100,000", 3)
        Ctl(Of CheckBox)(f, "CheckBoxSwr").Checked = True
        ' The SWR view relabels the level axis: the bottom reads 1.0 and Labelm10dB is emptied.
        Assert.Equal("1.0", Ctl(Of Label)(f, "Labelm90dB").Text)
        Assert.Equal("2.0", Ctl(Of Label)(f, "LabelSwr20").Text)
        Assert.Equal("", Ctl(Of Label)(f, "Labelm10dB").Text)
        Connect(f, "THRU")
        Sweep(f, "RadioBtnCALB")
        Connect(f, "DUT")
        Sweep(f, "RadioBtnGraph1")
        MouseDownOnGraph(f, MouseButtons.Left, 125)
        ' This is the same point that reads -3.0dB in the dB view of the overlap test.
        Assert.Equal("■99,750,000Hz Swr5.85", Ctl(Of Label)(f, "LabelLmus").Text)
        Assert.Empty(Messages)

        ' Calibrated on DUT, THRU reads up to 7 dB higher at the ends of the span.
        Sweep(f, "RadioBtnCALB")
        ' At 99.5 MHz the resonator loses 10·log10(1 + 200²·(0.995 − 1/0.995)²) ≈ 7.0 dB.
        Connect(f, "THRU")
        Sweep(f, "RadioBtnGraph1")
        ' Exactly one warning box comes up for the whole sweep.
        Assert.Equal(1, Messages.Count)
        Assert.StartsWith("■注意■", Messages(0))
    End Sub

    <Fact>
    Public Sub SilentDeviceTimesOutAndClosesThePort()
        Dim f = Open()
        CenterWidth(f, "100,000", 3)
        Connect(f, "NONE")
        Sweep(f, "RadioBtnCALB")
        ' With the default baud setting, 502 frames go out while rcv stays 0, because NONE drops
        ' every frame.
        Assert.Equal({"一定時間以内に受信が完了しませんでした:snd=502 rcv=0"}, Messages)
        Assert.False(f.SerialPort1.IsOpen)
        Assert.Equal("Connect", Ctl(Of Button)(f, "ConnectButton").Text)
        Assert.Equal(Color.WhiteSmoke, Ctl(Of Button)(f, "StartButton").BackColor)

        ' extUART stops after 10 unanswered frames and then times out the same way.
        Messages.Clear()
        Ctl(Of ComboBox)(f, "cmbBaudRate").SelectedIndex = 0
        Connect(f, "NONE")
        Sweep(f, "RadioBtnCALB")
        Assert.Equal({"一定時間以内に受信が完了しませんでした:snd=11 rcv=0"}, Messages)
        Assert.False(f.SerialPort1.IsOpen)
    End Sub

    <Fact>
    Public Sub ChangingTheFrequencySettingDropsCalibration()
        Dim f = Open()
        CenterWidth(f, "100,000", 3)
        Connect(f, "THRU")
        Dim changes As Action() = {
            Sub() Ctl(Of TextBox)(f, "CenterFreqBox").Text = "50,000",
            Sub() Ctl(Of ComboBox)(f, "CmbFreqWidth").SelectedIndex = 4,
            Sub() Ctl(Of TextBox)(f, "StartFreqBox").Text = "10,000",
            Sub() Ctl(Of TextBox)(f, "StopFreqBox").Text = "20,000",
            Sub() Ctl(Of RadioButton)(f, "RadioBtnCW").Checked = True}
        For Each change In changes
            Sweep(f, "RadioBtnCALB")
            ' Graph1 is selected first so that a change falling back to RadioBtnCALB can be seen.
            Ctl(Of RadioButton)(f, "RadioBtnGraph1").Checked = True
            Assert.Equal(Color.LightCyan, Ctl(Of GroupBox)(f, "GroupSweepSetting").BackColor)
            change()
            ' Each of the five changes, including the switch to RadioBtnCW, drops the calibration.
            Assert.True(Ctl(Of RadioButton)(f, "RadioBtnCALB").Checked)
            Assert.Equal(Color.LavenderBlush, Ctl(Of GroupBox)(f, "GroupSweepSetting").BackColor)
        Next
    End Sub
End Class
