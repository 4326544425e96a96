' Part of the SQL Server stand-in: one TDS TYPE_INFO, either as SqlClient declared a parameter or as
' a PostgreSQL column is sent back, with the values of that type read and written.
Imports System.Globalization
Imports System.IO
Imports System.Numerics
Imports System.Text
Imports Npgsql.Schema

Friend Class TdsType
    Friend Const INTN As Byte = &H26
    Friend Const DECIMALN As Byte = &H6A
    Friend Const NUMERICN As Byte = &H6C
    Friend Const FLTN As Byte = &H6D
    Friend Const DATETIMN As Byte = &H6F
    Friend Const BIGVARCHAR As Byte = &HA7
    Friend Const NVARCHAR As Byte = &HE7

    ''' <summary>SQL_Latin1_General_CP1_CI_AS: code page 1252.</summary>
    Friend Shared ReadOnly DefaultCollation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private Shared ReadOnly Epoch As New DateTime(1900, 1, 1)

    Friend Code As Byte
    Friend MaxLength As Integer
    Friend Precision As Byte
    Friend Scale As Byte
    Friend Collation As Byte() = DefaultCollation

    Friend Shared Function Read(r As BinaryReader) As TdsType
        Dim t As New TdsType With {.Code = r.ReadByte()}
        Select Case t.Code
            Case INTN, FLTN, DATETIMN
                t.MaxLength = r.ReadByte()
            Case DECIMALN, NUMERICN
                t.MaxLength = r.ReadByte()
                t.Precision = r.ReadByte()
                t.Scale = r.ReadByte()
            Case BIGVARCHAR, NVARCHAR
                t.MaxLength = r.ReadUInt16()
                t.Collation = r.ReadBytes(5)
            Case Else
                ' Only integer, float, datetime, decimal, numeric, varchar and nvarchar parameters
                ' are read. Any other type that SqlClient declares, such as bit, uniqueidentifier
                ' or varbinary, throws here, where SQL Server takes it.
                Throw New NotSupportedException("TDS type 0x" & t.Code.ToString("X2") & " is not served")
        End Select
        Return t
    End Function

    ''' <summary>
    ''' The type that a PostgreSQL column goes back as. An unconstrained numeric takes the largest
    ''' scale among the rows.
    ''' </summary>
    Friend Shared Function ForColumn(column As NpgsqlDbColumn, ordinal As Integer, rows As List(Of Object())) As TdsType
        Dim dataType As Type = column.DataType
        If dataType Is GetType(Short) Then Return New TdsType With {.Code = INTN, .MaxLength = 2}
        If dataType Is GetType(Integer) Then Return New TdsType With {.Code = INTN, .MaxLength = 4}
        If dataType Is GetType(Long) Then Return New TdsType With {.Code = INTN, .MaxLength = 8}
        ' A Single column goes back as an 8-byte float, not as SQL Server's 4-byte real.
        If dataType Is GetType(Double) OrElse dataType Is GetType(Single) Then Return New TdsType With {.Code = FLTN, .MaxLength = 8}
        If dataType Is GetType(DateTime) Then Return New TdsType With {.Code = DATETIMN, .MaxLength = 8}
        If dataType Is GetType(Decimal) Then
            Dim scale As Integer = If(column.NumericScale, 0)
            If column.NumericScale Is Nothing Then
                For Each row As Object() In rows
                    If TypeOf row(ordinal) Is Decimal Then scale = Math.Max(scale, Decimal.GetBits(CDec(row(ordinal)))(3) >> 16 And 255)
                Next
            End If
            Return New TdsType With {.Code = NUMERICN, .MaxLength = 17, .Precision = CByte(If(column.NumericPrecision, 38)), .Scale = CByte(scale)}
        End If
        ' Every other column type, bool, Guid and byte arrays included, goes back as nvarchar text
        ' of at most 8000 bytes, not in its own SQL Server type. A longer text throws in
        ' WriteValue.
        Return New TdsType With {.Code = NVARCHAR, .MaxLength = 8000}
    End Function

    Friend Sub Write(w As TdsWriter)
        w.Byte(Code)
        Select Case Code
            Case INTN, FLTN, DATETIMN
                w.Byte(MaxLength)
            Case DECIMALN, NUMERICN
                w.Byte(MaxLength)
                w.Byte(Precision)
                w.Byte(Scale)
            Case Else
                w.UShort(MaxLength)
                w.Bytes(Collation)
        End Select
    End Sub

    Private Function TextEncoding() As Encoding
        If Code = NVARCHAR Then Return Encoding.Unicode
        Return Encoding.GetEncoding(1252)
    End Function

    ''' <summary>Reads one value of this type: DBNull for a null.</summary>
    Friend Function ReadValue(r As BinaryReader) As Object
        If Code = BIGVARCHAR OrElse Code = NVARCHAR Then
            Dim data As Byte()
            If MaxLength = &HFFFF Then
                data = ReadPartlyLengthPrefixed(r)
            Else
                Dim length As Integer = r.ReadUInt16()
                data = If(length = &HFFFF, Nothing, r.ReadBytes(length))
            End If
            If data Is Nothing Then Return DBNull.Value
            Return TextEncoding().GetString(data)
        End If

        Dim size As Integer = r.ReadByte()
        If size = 0 Then Return DBNull.Value
        Select Case Code
            Case INTN
                Select Case size
                    Case 1 : Return CInt(r.ReadByte())
                    Case 2 : Return r.ReadInt16()
                    Case 4 : Return r.ReadInt32()
                    Case Else : Return r.ReadInt64()
                End Select
            Case FLTN
                If size = 4 Then Return CDbl(r.ReadSingle())
                Return r.ReadDouble()
            Case DATETIMN
                If size = 4 Then Return Epoch.AddDays(r.ReadUInt16()).AddMinutes(r.ReadUInt16())
                Return Epoch.AddDays(r.ReadInt32()).AddMilliseconds(Math.Round(r.ReadUInt32() / 0.3))
            Case Else
                Dim positive As Boolean = r.ReadByte() = 1
                Dim magnitude As New BigInteger(r.ReadBytes(size - 1), isUnsigned:=True)
                Dim value As Decimal = CType(magnitude, Decimal) / CType(BigInteger.Pow(10, Scale), Decimal)
                Return If(positive, value, -value)
        End Select
    End Function

    ''' <summary>PLP: a total length (all ones for null), then chunks until one of length 0.</summary>
    Private Shared Function ReadPartlyLengthPrefixed(r As BinaryReader) As Byte()
        If r.ReadUInt64() = UInt64.MaxValue Then Return Nothing
        Dim data As New MemoryStream()
        Do
            Dim chunk As Integer = r.ReadInt32()
            If chunk = 0 Then Return data.ToArray()
            data.Write(r.ReadBytes(chunk), 0, chunk)
        Loop
    End Function

    ''' <summary>Writes one value in this type: a null for Nothing or DBNull.</summary>
    Friend Sub WriteValue(w As TdsWriter, value As Object)
        Dim isNull As Boolean = value Is Nothing OrElse TypeOf value Is DBNull
        If Code = BIGVARCHAR OrElse Code = NVARCHAR Then
            If isNull Then
                w.UShort(&HFFFF)
                Return
            End If
            Dim data As Byte() = TextEncoding().GetBytes(Convert.ToString(value, CultureInfo.InvariantCulture))
            If data.Length > MaxLength Then Throw New NotSupportedException("a text of more than " & MaxLength & " bytes is not served")
            w.UShort(data.Length)
            w.Bytes(data)
            Return
        End If

        If isNull Then
            w.Byte(0)
            Return
        End If
        Select Case Code
            Case INTN
                w.Byte(MaxLength)
                w.Bytes(BitConverter.GetBytes(Convert.ToInt64(value)).Take(MaxLength).ToArray())
            Case FLTN
                w.Byte(8)
                w.Bytes(BitConverter.GetBytes(Convert.ToDouble(value)))
            Case DATETIMN
                Dim moment As DateTime = Convert.ToDateTime(value)
                w.Byte(8)
                w.Int((moment.Date - Epoch).Days)
                w.Int(CInt(Math.Round(moment.TimeOfDay.TotalMilliseconds * 0.3)))
            Case Else
                ' Sign, then the value times ten to the scale as a 16-byte unsigned integer.
                Dim number As Decimal = Decimal.Round(Convert.ToDecimal(value), Scale)
                Dim bits As Integer() = Decimal.GetBits(number)
                Dim mantissa As BigInteger = (New BigInteger(CUInt(bits(2))) << 64) Or (New BigInteger(CUInt(bits(1))) << 32) Or New BigInteger(CUInt(bits(0)))
                mantissa *= BigInteger.Pow(10, Scale - (bits(3) >> 16 And 255))
                Dim magnitude(15) As Byte
                Dim raw As Byte() = mantissa.ToByteArray(isUnsigned:=True)
                Array.Copy(raw, magnitude, raw.Length)
                w.Byte(17)
                w.Byte(If(number < 0, 0, 1))
                w.Bytes(magnitude)
        End Select
    End Sub

    ''' <summary>A parameter's value as text, for PostgreSQL to read in the type that its place asks.</summary>
    Friend Shared Function AsText(value As Object) As Object
        If TypeOf value Is DateTime Then Return CDate(value).ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture)
        If TypeOf value Is DBNull Then Return value
        Return Convert.ToString(value, CultureInfo.InvariantCulture)
    End Function
End Class
