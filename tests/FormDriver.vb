' Opens Form1 as the program does (created and shown, so Form1_Load runs) and drives its controls
' by name. Form1 keeps its settings in Application.StartupPath & "\FRAT.ini".
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class FormDriver
    Implements IDisposable

    Public Shared ReadOnly IniPath As String = Application.StartupPath & "\FRAT.ini"

    ' MsgBox is modal under Mono too: every box that opens is read and closed here.
    Protected ReadOnly Messages As New List(Of String)
    Private ReadOnly boxCloser As New Timer With {.Interval = 20}

    Public Sub New()
        IO.File.Delete(IniPath)
        AddHandler boxCloser.Tick, AddressOf CloseMessageBoxes
        boxCloser.Start()
    End Sub

    Private Sub CloseMessageBoxes(sender As Object, e As EventArgs)
        For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) TypeOf x IsNot FRAT.Form1).ToArray()
            Messages.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
            box.Close()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        boxCloser.Dispose()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            f.Dispose()
        Next
        IO.File.Delete(IniPath)
    End Sub

    Public Shared Function Open() As FRAT.Form1
        Dim f As New FRAT.Form1()
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Public Shared Function Ctl(Of T As Control)(f As Form, name As String) As T
        Return DirectCast(f.Controls.Find(name, True)(0), T)
    End Function

    Public Shared Function IniText() As String
        Return IO.File.ReadAllText(IniPath)
    End Function

    ' Picks the port (which closes an open one) and presses Connect.
    Public Shared Sub Connect(f As FRAT.Form1, port As String)
        Ctl(Of ComboBox)(f, "cmbPortName").SelectedItem = port
        If Not f.SerialPort1.IsOpen Then Ctl(Of Button)(f, "ConnectButton").PerformClick()
    End Sub

    ' Selects the graph and presses Start, once the message queue has gone idle as the loop
    ' does, which clears Form1's Start guard.
    Public Shared Sub Sweep(f As FRAT.Form1, graph As String)
        Ctl(Of RadioButton)(f, graph).Checked = True
        Application.RaiseIdle(EventArgs.Empty)
        Ctl(Of Button)(f, "StartButton").PerformClick()
    End Sub

    Public Shared Sub CenterWidth(f As FRAT.Form1, center As String, widthIndex As Integer)
        Ctl(Of TextBox)(f, "CenterFreqBox").Text = center
        Ctl(Of ComboBox)(f, "CmbFreqWidth").SelectedIndex = widthIndex
    End Sub

    Public Shared Function Pixel(f As FRAT.Form1, box As String, x As Integer, y As Integer) As Integer
        Return DirectCast(Ctl(Of PictureBox)(f, box).Image, Bitmap).GetPixel(x, y).ToArgb()
    End Function

    Public Shared Sub MouseDownOnGraph(f As FRAT.Form1, button As MouseButtons, x As Integer)
        GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).
            Invoke(Ctl(Of PictureBox)(f, "PictureBoxM3"), {New MouseEventArgs(button, 1, x, 200, 0)})
    End Sub
End Class
