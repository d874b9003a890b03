''' <summary>
''' Checks that the cut-and-copy button writes the form image as numbered JPEGs into the current
''' directory, and that Exit stores the next number in the INI.
''' </summary>
Public Class CutCopyTests
    Inherits FormDriver

    <Fact>
    Public Sub CutCopyWritesNumberedJpegsAndEndSavesTheCounter()
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(folder)
        Dim startedIn = Environment.CurrentDirectory
        ' Switching into a fresh temporary folder keeps the JPEGs apart, and Finally switches back
        ' before deleting the folder.
        Environment.CurrentDirectory = folder
        Try
            Dim f = Open()
            Ctl(Of Button)(f, "CCopyBtn").PerformClick()
            Using cut As New Bitmap(IO.Path.Combine(folder, "FRAT000.jpg"))
                Assert.Equal(New Size(560, 500), cut.Size)
            End Using
            Assert.True(f.Visible)

            IO.File.Copy(IO.Path.Combine(folder, "FRAT000.jpg"), IO.Path.Combine(folder, "FRAT001.jpg"))
            Ctl(Of Button)(f, "CCopyBtn").PerformClick()
            ' With the counter at 1 and FRAT001.jpg already present, the second cut takes the
            ' bracketed name.
            Assert.True(IO.File.Exists(IO.Path.Combine(folder, "FRAT001(1).jpg")))

            Ctl(Of Button)(f, "ExitButton").PerformClick()
            Assert.Contains("ImageSerialNumber=2", IniText())
        Finally
            Environment.CurrentDirectory = startedIn
            IO.Directory.Delete(folder, True)
        End Try
    End Sub
End Class
