' Holds the program's startup routine and shared helpers. main shows the connection dialog, copies
' the chosen device type, IP address and COM number into the public module fields, then runs the
' main window that matches the device type until it closes. ReadINI looks up one key inside one
' bracketed section of a settings file. CRC16 and CHKPage check frames that start with 1, end with
' 27 and carry a CRC before the last byte, while CHKdat, chkNum and HexToDec check and convert
' typed hex or decimal text.
Imports System.IO.Ports

Module Gloable
    Public gDeviceType, gDeviceIP As String
    ''' <summary>
    ''' One-based COM number: the dialog's selected index plus one, so the first entry gives 1 and
    ''' no selection (-1) gives 0.
    ''' </summary>
    Public gComNum As Integer
    Private Function ReadFile(ByVal mFileName As String) As String
        Dim mReadStream As System.IO.StreamReader
        Dim mFileString As String
        mReadStream = New System.IO.StreamReader(mFileName, System.Text.Encoding.Default)
        mFileString = mReadStream.ReadToEnd()
        mReadStream.Close()
        ReadFile = mFileString
    End Function

    Private Function ReadIniFile(ByVal fileName As String) As String
        If System.IO.File.Exists(fileName) Then
            Return ReadFile(fileName)
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' The whole file is read again on each call. An empty result comes back for a missing or empty
    ''' file, an absent section, an absent key, or a key whose value is empty, and callers cannot
    ''' tell these apart.
    ''' </summary>
    Public Function ReadINI(ByVal fileName As String, ByVal mItem As String, ByVal mContent As String) As String
        Dim rStr As String = ""
        rStr = ReadIniFile(fileName)
        If rStr <> "" Then
            Return ReadFromString(rStr, mItem, mContent)
        Else
            Return ""
        End If
    End Function

    Private Function ReadFromString(ByVal rStr As String, ByVal mItem As String, ByVal mContent As String) As String
        Dim iStr As String
        Dim trimChars(3) As Char
        Dim i, ItemIndex As Integer
        Dim tmpStr() As String

        trimChars(0) = " "
        trimChars(1) = vbLf
        trimChars(2) = vbCr
        trimChars(3) = vbTab
        ' The search runs on an upper-cased copy, so section and key names match in any case,
        ' while the value is cut from the original text and keeps its case.
        iStr = rStr
        rStr = rStr.ToUpper
        mItem = mItem.ToUpper
        mContent = mContent.ToUpper
        ItemIndex = rStr.IndexOf("[" + mItem + "]")
        If ItemIndex >= 0 Then
            rStr = iStr.Substring(ItemIndex)
            Dim temp(0) As Char
            temp(0) = vbLf
            tmpStr = rStr.Split(temp)
            For i = 1 To UBound(tmpStr)
                tmpStr(i) = tmpStr(i).Trim(trimChars)
                ' The next section header ends the search with no match, so a key is never taken
                ' from a later section.
                If tmpStr(i).StartsWith("[") Then
                    Return ""
                End If
                rStr = tmpStr(i).ToUpper
                ' Takes the first line that begins with the key and skips exactly one character
                ' after it, so key port on the line Port=502 gives 502.
                If rStr.StartsWith(mContent) Then
                    Return tmpStr(i).Substring(mContent.Length + 1)
                End If
            Next
        Else
            Return ""
        End If
        Return ""
    End Function

    <STAThread()> _
    Sub main()
        '主窗体
        Dim frmModbus As frmModbus
        Dim frmModbusRtu As frmModbusRtu
        Dim FrmCANet As FrmCANet
        If dlgConnect.ShowDialog() = DialogResult.OK Then
            If dlgConnect.cmbDeviceType.Text <> "" Then
                gDeviceType = dlgConnect.cmbDeviceType.Text
            Else
                MsgBox("Please select device!")
            End If
            gDeviceIP = dlgConnect.ipAddress
            gComNum = dlgConnect.cmbCom.SelectedIndex + 1
            ' Only an exact match of the dialog text picks a window; any other text starts none
            ' and main returns, ending the program. Application.Run blocks until the chosen window
            ' closes.
            Select Case gDeviceType
                Case "Modbus/Tcp-Can"
                    frmModbus = New frmModbus
                    Application.Run(frmModbus)
                Case "DRADEDOR-218"
                    frmModbusRtu = New frmModbusRtu
                    Application.Run(frmModbusRtu)
                Case "CANet"
                    FrmCANet = New FrmCANet
                    Application.Run(FrmCANet)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Modbus-style CRC-16: start at FFFF, and for each bit shift the 16-bit value right across
    ''' both bytes (bit 0 of the high byte moves into bit 7 of the low byte), then XOR with A001
    ''' when the bit shifted out was 1. datalen is a Byte, so at most 255 bytes are covered.
    ''' </summary>
    Public Function CRC16(ByRef indata() As Byte, ByVal datalen As Byte) As UInt16
        Dim BCRCHigh As Byte = &HFF
        Dim BCRCLow As Byte = &HFF
        Dim i As Byte
        Dim j As Byte
        Dim SaveHi, SaveLo As Byte
        For i = 0 To datalen - 1
            BCRCLow = BCRCLow Xor indata(i)
            For j = 0 To 7
                SaveHi = BCRCHigh
                SaveLo = BCRCLow
                BCRCHigh = BCRCHigh \ 2
                BCRCLow = BCRCLow \ 2
                If (SaveHi And &H1) = &H1 Then BCRCLow = BCRCLow Or &H80
                If (SaveLo And &H1) = &H1 Then
                    BCRCHigh = BCRCHigh Xor &HA0
                    BCRCLow = BCRCLow Xor 1
                End If
            Next
        Next
        Return (BCRCHigh * 256 + BCRCLow)
    End Function

    ''' <summary>
    ''' Returns 1 only when byte 0 is 1, the last byte is 27, and the two bytes before it, high byte
    ''' first, equal the CRC of everything before them. For mLen 10 the CRC covers bytes 0 to 6 and
    ''' is read from bytes 7 and 8.
    ''' </summary>
    Public Function CHKPage(ByVal mbuf() As Byte, ByVal mLen As Integer) As Integer
        Dim crcdata As UInt16
        crcdata = CRC16(mbuf, mLen - 3)
        If mbuf(0) = 1 And mbuf(mLen - 1) = 27 Then
            If mbuf(mLen - 3) * 256 + mbuf(mLen - 2) = crcdata Then
                Return 1
            Else
                Return 0
            End If
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Accepts one or two hex digits after trimming spaces; only upper-case A to F count, so 0F and
    ''' 7 give True while a6 or an empty string give False.
    ''' </summary>
    Public Function CHKdat(ByVal v As String) As Boolean
        Dim Temp As String
        Dim tmp As String
        tmp = Trim(v)
        If tmp.Length = 1 Then
            If (Asc(tmp) >= Asc("0") And Asc(tmp) <= Asc("9")) Or (Asc(tmp) >= Asc("A") And Asc(tmp) <= Asc("F")) Then
                Return True
            End If
            Return False
        ElseIf tmp.Length = 2 Then
            Temp = Mid(tmp, 1, 1)
            If (Asc(Temp) >= Asc("0") And Asc(Temp) <= Asc("9")) Or (Asc(Temp) >= Asc("A") And Asc(Temp) <= Asc("F")) Then
                Temp = Mid(tmp, 2, 1)
                If (Asc(Temp) >= Asc("0") And Asc(Temp) <= Asc("9")) Or (Asc(Temp) >= Asc("A") And Asc(Temp) <= Asc("F")) Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    Public Function chkNum(ByVal v As String) As Boolean
        Dim i As Integer
        If v.Length > 0 Then
            For i = 1 To v.Length
                If Asc(Mid(v, i, 1)) < Asc("0") Or Asc(Mid(v, i, 1)) > Asc("9") Then
                    Return False
                End If
            Next i
        Else
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Adds each digit times 16 to the power of its place from the right, after upper-casing: 1A
    ''' gives 1*16 + 10 = 26. A non-hex character counts as 0 but keeps its place, so G1 gives 1,
    ''' and an empty string gives 0.
    ''' </summary>
    Public Function HexToDec(ByVal value As String) As Integer
        Dim i As Integer
        Dim temp As Integer
        Dim mValue As Integer = 0
        value = value.ToUpper
        For i = 0 To value.Length - 1
            temp = 0
            Select Case value(i)
                Case "0"c To "9"c
                    temp = Val(value(i))
                Case "A"c
                    temp = 10
                Case "B"c
                    temp = 11
                Case "C"c
                    temp = 12
                Case "D"c
                    temp = 13
                Case "E"c
                    temp = 14
                Case "F"c
                    temp = 15
            End Select
            ' Math.Pow returns a Double, so each sum is converted back to Integer; values from
            ' 80000000 upward exceed Integer and throw an OverflowException.
            mValue = mValue + temp * (Math.Pow(16, value.Length - 1 - i))
        Next
        Return mValue
    End Function

End Module
