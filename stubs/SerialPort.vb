' Stand-in for System.IO.Ports.SerialPort, whose Mono build never raises DataReceived and cannot
' open a pseudo-terminal, with the FRAT sweep device behind it. The VB compiler takes this class
' over System.dll's, so Form1 and its designer stay as they are. Compiled only when not building
' on Windows.
'
' The device answers each frame FE FE <five BCD bytes of the frequency in Hz> FD with
' FE FE <two BCD bytes of the reading> FD, reading = round((level + 90) * 31.0227) within 0 to
' 9999. Ports: THRU, a cable losing 1 dB per 100 MHz; DUT, the same cable and a single-tuned
' resonator at 100 MHz with Q = 200; NONE, nothing attached, so frames are never answered.
Imports System.ComponentModel
Imports System.Text
Imports System.Threading

Namespace Global.System.IO.Ports

    Public Class SerialDataReceivedEventArgs
        Inherits EventArgs
    End Class

    Public Class SerialPort
        Inherits Component

        Private ReadOnly gate As New Object
        Private ReadOnly written As New List(Of Byte)     ' bytes of frames not yet complete
        Private ReadOnly unread As New List(Of Byte)      ' replies waiting to be read
        Private eventThread As Thread
        Private m_isOpen As Boolean

        Public Event DataReceived(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs)

        Public Property WriteBufferSize As Integer
        Public Property PortName As String = ""
        Public Property BaudRate As Integer
        Public Property DataBits As Integer
        Public Property Parity As Parity
        Public Property StopBits As StopBits
        Public Property Handshake As Handshake
        Public Property DtrEnable As Boolean
        Public Property Encoding As Encoding

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Shared Function GetPortNames() As String()
            Return New String() {"THRU", "DUT", "NONE"}
        End Function

        Public ReadOnly Property IsOpen As Boolean
            Get
                Return m_isOpen
            End Get
        End Property

        Public Sub Open()
            If Array.IndexOf(GetPortNames(), PortName) < 0 Then
                Throw New IOException("The port '" & PortName & "' does not exist.")
            End If
            m_isOpen = True
            eventThread = New Thread(AddressOf RaiseDataReceived)
            eventThread.IsBackground = True
            eventThread.Start()
        End Sub

        Public Sub Close()
            m_isOpen = False
            If eventThread IsNot Nothing AndAlso eventThread IsNot Thread.CurrentThread Then eventThread.Join()
            eventThread = Nothing
            SyncLock gate
                written.Clear()
                unread.Clear()
            End SyncLock
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        ' One thread raises the event, one call at a time, for as long as unread bytes wait.
        Private Sub RaiseDataReceived()
            Do While m_isOpen
                Dim waiting As Boolean
                SyncLock gate
                    waiting = unread.Count > 0
                End SyncLock
                If waiting Then RaiseEvent DataReceived(Me, New SerialDataReceivedEventArgs())
                Thread.Sleep(1)
            Loop
        End Sub

        Public Sub Write(ByVal buffer As Byte(), ByVal offset As Integer, ByVal count As Integer)
            If Not m_isOpen Then Throw New InvalidOperationException("The port is closed.")
            SyncLock gate
                For i As Integer = offset To offset + count - 1
                    written.Add(buffer(i))
                Next
                Do While written.Count >= 8
                    If written(0) = &HFE AndAlso written(1) = &HFE AndAlso written(7) = &HFD Then
                        If PortName <> "NONE" Then unread.AddRange(Answer(written.GetRange(2, 5)))
                        written.RemoveRange(0, 8)
                    Else
                        written.RemoveAt(0)
                    End If
                Loop
            End SyncLock
        End Sub

        Public Function Read(ByVal buffer As Byte(), ByVal offset As Integer, ByVal count As Integer) As Integer
            If Not m_isOpen Then Throw New InvalidOperationException("The port is closed.")
            SyncLock gate
                Dim n As Integer = Math.Min(count, unread.Count)
                unread.CopyTo(0, buffer, offset, n)
                unread.RemoveRange(0, n)
                Return n
            End SyncLock
        End Function

        Private Function Answer(ByVal bcd As List(Of Byte)) As Byte()
            Dim f As Double = 0
            For Each b As Byte In bcd
                f = f * 100 + (b >> 4) * 10 + (b And &HF)
            Next
            Dim level As Double = -f / 100000000.0
            If PortName = "DUT" Then
                Dim f0 As Double = 100000000.0, q As Double = 200
                level -= 10 * Math.Log10(1 + q * q * (f / f0 - f0 / f) ^ 2)
            End If
            Dim reading As Integer = CInt(Math.Max(0, Math.Min(9999, Math.Round((level + 90) * 31.0227))))
            Return New Byte() {&HFE, &HFE, ToBcd(reading \ 100), ToBcd(reading Mod 100), &HFD}
        End Function

        Private Shared Function ToBcd(ByVal pair As Integer) As Byte
            Return CByte((pair \ 10) << 4 Or (pair Mod 10))
        End Function
    End Class
End Namespace
