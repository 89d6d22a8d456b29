' Part of the stand-in for SQL Server (see Program.vb): reads the little-endian fields of a TDS
' message and the typed parameter values of an RPC request.
Class PayloadReader

    Friend Shared ReadOnly Epoch As New DateTime(1900, 1, 1)

    Private ReadOnly mData As Byte()
    Friend Pos As Integer = 0

    Sub New(ByVal data As Byte())
        mData = data
    End Sub

    ''' <summary>SQL batch and RPC requests start with ALL_HEADERS: its total length, then headers.</summary>
    Sub SkipAllHeaders()
        If mData.Length >= 4 Then
            Dim total As Integer = BitConverter.ToInt32(mData, 0)
            If total >= 4 AndAlso total <= mData.Length Then Pos = total
        End If
    End Sub

    Function ReadByte() As Byte
        Pos += 1
        Return mData(Pos - 1)
    End Function

    Function ReadUInt16() As UShort
        Pos += 2
        Return BitConverter.ToUInt16(mData, Pos - 2)
    End Function

    Function ReadInt32() As Integer
        Pos += 4
        Return BitConverter.ToInt32(mData, Pos - 4)
    End Function

    Function ReadBytes(ByVal count As Integer) As Byte()
        If Pos + count > mData.Length Then Throw New InvalidDataException("message too short")
        Dim result(count - 1) As Byte
        Buffer.BlockCopy(mData, Pos, result, 0, count)
        Pos += count
        Return result
    End Function

    Function ReadUnicode(ByVal chars As Integer) As String
        Return Encoding.Unicode.GetString(ReadBytes(chars * 2))
    End Function

    ''' <summary>TYPE_INFO followed by the value; DBNull.Value for NULL.</summary>
    Function ReadTypedValue() As Object
        Dim type As Byte = ReadByte()
        Select Case type
            Case &H26, &H68, &H6D, &H6F
                ' INTN, BITN, FLTN, DATETIMN: TYPE_INFO is the maximum length; the value is its
                ' length (0 for NULL) and the bytes.
                ReadByte()
                Dim length As Integer = ReadByte()
                If length = 0 Then Return DBNull.Value
                Dim b As Byte() = ReadBytes(length)
                Select Case type
                    Case &H26
                        Select Case length
                            Case 1 : Return b(0)
                            Case 2 : Return BitConverter.ToInt16(b, 0)
                            Case 4 : Return BitConverter.ToInt32(b, 0)
                            Case 8 : Return BitConverter.ToInt64(b, 0)
                        End Select
                    Case &H68
                        Return b(0) <> 0
                    Case &H6D
                        If length = 4 Then Return CDbl(BitConverter.ToSingle(b, 0))
                        If length = 8 Then Return BitConverter.ToDouble(b, 0)
                    Case &H6F
                        ' DATETIME: days since 1900-01-01, then 1/300 seconds since midnight.
                        ' SMALLDATETIME: days, then minutes.
                        If length = 8 Then
                            Return Epoch.AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) / 0.3))
                        End If
                        If length = 4 Then
                            Return Epoch.AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2))
                        End If
                End Select
                Throw New InvalidDataException("bad length " & length & " for type 0x" & type.ToString("X2"))
            Case &HE7, &HEF
                ' NVARCHAR, NCHAR: maximum length in bytes (0xFFFF: MAX, value sent as PLP), collation.
                Dim maxLength As Integer = ReadUInt16()
                ReadBytes(5)
                Dim bytes As Byte()
                If maxLength = &HFFFF Then
                    bytes = ReadPlp()
                Else
                    Dim length As Integer = ReadUInt16()
                    bytes = If(length = &HFFFF, Nothing, ReadBytes(length))
                End If
                If bytes Is Nothing Then Return DBNull.Value
                Return Encoding.Unicode.GetString(bytes)
            Case Else
                Throw New NotSupportedException("parameter type 0x" & type.ToString("X2") & " is not supported by the stand-in")
        End Select
    End Function

    ''' <summary>Partially length-prefixed bytes: total length (all ones: NULL), chunks, 0.</summary>
    Private Function ReadPlp() As Byte()
        Dim total As ULong = BitConverter.ToUInt64(ReadBytes(8), 0)
        If total = ULong.MaxValue Then Return Nothing
        Dim ms As New MemoryStream
        Do
            Dim chunk As Integer = ReadInt32()
            If chunk = 0 Then Exit Do
            Dim b As Byte() = ReadBytes(chunk)
            ms.Write(b, 0, b.Length)
        Loop
        Return ms.ToArray()
    End Function

End Class
