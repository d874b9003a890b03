''' <summary>
''' Covers the INI round trip: Form1_Load restores scan mode and frequencies from FRAT.ini, and both
''' Exit and closing the window write the settings back for the next start.
''' </summary>
Public Class StartEndTests
    Inherits FormDriver

    <Fact>
    Public Sub StartRestoresSettingsAndDrawsGrid()
        ' Only the Analysis section is given; ScanMode=1 checks RadioBtnSS, and the kHz values
        ' come back with thousands separators.
        IO.File.WriteAllText(IniPath, "[Analysis]" & vbLf & "ScanMode=1" & vbLf &
                             "StartFreq(KHz)=1200" & vbLf & "StopFreq(KHz)=5700" & vbLf)
        Dim f = Open()
        Assert.Equal("FRAT V.2019.07.15", f.Text)
        Assert.True(Ctl(Of RadioButton)(f, "RadioBtnSS").Checked)
        Assert.Equal("1,200", Ctl(Of TextBox)(f, "StartFreqBox").Text)
        Assert.Equal("5,700", Ctl(Of TextBox)(f, "StopFreqBox").Text)
        Assert.Equal("-90", Ctl(Of Label)(f, "Labelm90dB").Text)
        Assert.Equal(New Size(501, 401), Ctl(Of PictureBox)(f, "PictureBoxG1").BackgroundImage.Size)
    End Sub

    <Fact>
    Public Sub EndWritesSettingsThatTheNextStartRestores()
        IO.File.WriteAllText(IniPath, "[Analysis]" & vbLf & "CenterFreq(KHz)=7000" & vbLf &
                             "[ImageSave]" & vbLf & "ImageSerialNumber=5" & vbLf)
        Dim f = Open()
        ' Deleting the INI after loading means every asserted key must have been written again by
        ' Exit rather than left over.
        IO.File.Delete(IniPath)
        ' Index 2 of the width list saves as 250 kHz; index 4 saves as 1000 below.
        Ctl(Of ComboBox)(f, "CmbFreqWidth").SelectedIndex = 2
        Ctl(Of Button)(f, "ExitButton").PerformClick()
        Dim ini = IniText()
        Assert.Contains("CenterFreq(KHz)=7000", ini)
        Assert.Contains("Width(KHz)=250", ini)
        Assert.Contains("ImageSerialNumber=5", ini)

        f = Open()
        Assert.Equal("7,000", Ctl(Of TextBox)(f, "CenterFreqBox").Text)
        Assert.Equal("±250KHz", Ctl(Of ComboBox)(f, "CmbFreqWidth").Text)

        ' Closing the window saves too.
        Ctl(Of ComboBox)(f, "CmbFreqWidth").SelectedIndex = 4
        f.Close()
        Assert.Contains("Width(KHz)=1000", IniText())
    End Sub
End Class
