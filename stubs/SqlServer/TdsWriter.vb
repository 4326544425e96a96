' Part of the SQL Server stand-in: builds one TDS response and sends it in packets.
Imports System.IO
Imports System.Text

Friend Class TdsWriter
    Private ReadOnly _buffer As New MemoryStream()

    Friend ReadOnly Property Length As Integer
        Get
            Return CInt(_buffer.Length)
        End Get
    End Property

    Friend Sub Reset()
        _buffer.SetLength(0)
    End Sub

    Friend Sub Bytes(data As Byte())
        _buffer.Write(data, 0, data.Length)
    End Sub

    Friend Sub [Byte](value As Integer)
        _buffer.WriteByte(CByte(value))
    End Sub

    Friend Sub [UShort](value As Integer)
        Bytes(BitConverter.GetBytes(CUShort(value)))
    End Sub

    Friend Sub Int(value As Integer)
        Bytes(BitConverter.GetBytes(value))
    End Sub

    Friend Sub [Long](value As Long)
        Bytes(BitConverter.GetBytes(value))
    End Sub

    ''' <summary>B_VARCHAR: a length in characters in one byte, then UTF-16.</summary>
    Friend Sub BVarchar(text As String)
        [Byte](text.Length)
        Bytes(Encoding.Unicode.GetBytes(text))
    End Sub

    ''' <summary>US_VARCHAR: a length in characters in two bytes, then UTF-16.</summary>
    Friend Sub USVarchar(text As String)
        [UShort](text.Length)
        Bytes(Encoding.Unicode.GetBytes(text))
    End Sub

    ''' <summary>A token whose body follows its length in two bytes.</summary>
    Friend Sub Token(type As Integer, body As Action(Of TdsWriter))
        Dim inner As New TdsWriter()
        body(inner)
        [Byte](type)
        [UShort](inner.Length)
        Bytes(inner._buffer.ToArray())
    End Sub

    ''' <summary>
    ''' Sends what was written as a tabular result (packet type 4), split at the packet size that the
    ''' login agreed, the last packet marked end of message.
    ''' </summary>
    Friend Sub Send(stream As Stream, packetSize As Integer)
        Dim data As Byte() = _buffer.ToArray()
        Dim offset As Integer = 0
        Dim packetId As Integer = 1
        Do
            Dim size As Integer = Math.Min(packetSize - 8, data.Length - offset)
            Dim last As Boolean = offset + size >= data.Length
            Dim header As Byte() = {4, If(last, CByte(1), CByte(0)), CByte((size + 8) >> 8), CByte((size + 8) And 255), 0, 0, CByte(packetId And 255), 0}
            stream.Write(header, 0, 8)
            stream.Write(data, offset, size)
            offset += size
            packetId += 1
            If last Then Exit Do
        Loop
        stream.Flush()
        Reset()
    End Sub
End Class
