''' <summary>
''' The serial line to the device: opens "COM" &amp; Port with the settings set before Open, and
''' keeps the bytes of the last Read for InputStream.
''' </summary>
Public Class Rs232
    Public Enum DataStopBit
        StopBit_1 = System.IO.Ports.StopBits.One
    End Enum

    Public Enum DataParity
        Parity_None = System.IO.Ports.Parity.None
        Parity_Even = System.IO.Ports.Parity.Even
    End Enum

    Public Enum PurgeBuffers
        TxClear
    End Enum

    Public Port As Integer
    Public BaudRate As Integer
    Public DataBit As Integer
    Public StopBit As DataStopBit
    Public Parity As DataParity
    ''' <summary>Milliseconds that Read waits for a byte.</summary>
    Public Timeout As Integer

    Private mSerial As System.IO.Ports.SerialPort
    Private mInput() As Byte = New Byte() {}

    ''' <summary>
    ''' Opening again closes the port first, so new settings take effect.
    ''' </summary>
    Public Sub Open()
        Close()
        mSerial = New System.IO.Ports.SerialPort("COM" & Port, BaudRate, Parity, DataBit, StopBit)
        mSerial.ReadTimeout = Timeout
        mSerial.Open()
    End Sub

    Public Sub Close()
        If IsOpen Then mSerial.Close()
    End Sub

    Public ReadOnly Property IsOpen() As Boolean
        Get
            Return mSerial IsNot Nothing AndAlso mSerial.IsOpen
        End Get
    End Property

    Public WriteOnly Property Dtr() As Boolean
        Set(ByVal value As Boolean)
            mSerial.DtrEnable = value
        End Set
    End Property

    Public WriteOnly Property Rts() As Boolean
        Set(ByVal value As Boolean)
            mSerial.RtsEnable = value
        End Set
    End Property

    ''' <summary>
    ''' Reads up to Bytes2Read bytes and returns how many came within Timeout: 0 when none came or
    ''' the port was closed under the read.
    ''' </summary>
    Public Function Read(ByVal Bytes2Read As Integer) As Integer
        Dim buf(Bytes2Read - 1) As Byte
        Dim n As Integer = 0
        Try
            n = mSerial.Read(buf, 0, Bytes2Read)
        Catch ex As Exception
        End Try
        ReDim Preserve buf(n - 1)
        mInput = buf
        Return n
    End Function

    ''' <summary>The bytes of the last Read.</summary>
    Public Function InputStream() As Byte()
        Return mInput
    End Function

    ''' <summary>
    ''' TxClear drops the bytes still waiting in the output queue. A pseudo-terminal reports none:
    ''' its flush would drop what the other end has not read yet.
    ''' </summary>
    Public Sub PurgeBuffer(ByVal Mode As PurgeBuffers)
        If mSerial.BytesToWrite > 0 Then mSerial.DiscardOutBuffer()
    End Sub

    ''' <summary>
    ''' Returns once the bytes have left the output queue (at most a second), so that the next
    ''' PurgeBuffer does not drop them.
    ''' </summary>
    Public Sub Write(ByVal Buffer() As Byte)
        mSerial.Write(Buffer, 0, Buffer.Length)
        For i As Integer = 1 To 1000
            If mSerial.BytesToWrite = 0 Then Exit For
            System.Threading.Thread.Sleep(1)
        Next
    End Sub
End Class
