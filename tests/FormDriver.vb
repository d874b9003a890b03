' Opens Form1 as the program does (created and shown, so Form1_Load runs) and reaches its
' controls by name. Form1 keeps its settings in Application.StartupPath & "\FRAT.ini".
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class FormDriver
    Implements IDisposable

    Public Shared ReadOnly IniPath As String = Application.StartupPath & "\FRAT.ini"

    Public Sub New()
        IO.File.Delete(IniPath)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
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
End Class
