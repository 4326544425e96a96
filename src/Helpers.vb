' Groups shared utilities: a check of a USB hardware key through a native library, translation of
' a virtual key into text using the current keyboard state, copying one form's position and size
' onto another, tolerant conversion of database values, and allocation of a numbered ID through a
' stored procedure inside a serializable transaction. The native entry points are private and
' wrapped by these methods, except SendMessage and ReleaseCapture, which other code may call
' directly. NewProgID relies on SafeConvertFieldValue to turn the procedure's output value into an
' Integer.
Imports System.Text
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Friend Class Helpers

#Region " Import Declaration "
    ''' <summary>
    ''' Each Byte array is passed ByRef through its first element, which gives the native code the
    ''' address of the whole buffer; VBByRefStr lets ToAscii write into the preallocated String.
    ''' </summary>
    <DllImport("user32", EntryPoint:="ToAscii", _
               CharSet:=CharSet.Ansi, ExactSpelling:=True, _
               SetLastError:=True)> _
    Private Shared Function _
        ToAscii(uVirtKey As Integer, uScanCode As Integer, _
        ByRef lpbKeyState As Byte, _
        <MarshalAs(UnmanagedType.VBByRefStr)> _
        ByRef lpwTransKey As String, _
        fuState As Integer) As Integer
    End Function

    <DllImport("user32", EntryPoint:="GetKeyboardState", _
               CharSet:=CharSet.Ansi, ExactSpelling:=True, _
               SetLastError:=True)> _
    Private Shared Function _
        GetKeyboardState(ByRef pbKeyState As Byte) As Integer
    End Function

    <DllImport("user32", EntryPoint:="SendMessageA", _
               CharSet:=CharSet.Ansi, ExactSpelling:=True, _
               SetLastError:=True)> _
    Friend Shared Function _
        SendMessage(hWnd As IntPtr, wMsg As Integer, wParam As Integer, lParam As Integer) As Integer
    End Function

    <DllImport("user32", EntryPoint:="ReleaseCapture", _
               CharSet:=CharSet.Ansi, ExactSpelling:=True, _
               SetLastError:=True)> _
    Friend Shared Function ReleaseCapture() As Integer
    End Function

    ''' <summary>
    ''' These four wrap the key library's calls and share one packet buffer, which CheckHardwareKey
    ''' formats and initializes before calling FindFirstUnit and Read.
    ''' </summary>
    <DllImport("sx32w.dll", EntryPoint:="RNBOsproFormatPacket", _
               CharSet:=CharSet.Ansi, ExactSpelling:=True, _
               SetLastError:=True)> _
    Private Shared Function _
        Packet(ByRef ApiPack As Byte, ApiPackSize As Short) As Short
    End Function

    <DllImport("sx32w.dll", EntryPoint:="RNBOsproInitialize", _
               CharSet:=CharSet.Ansi, ExactSpelling:=True, _
               SetLastError:=True)> _
    Private Shared Function _
        Init(ByRef ApiPack As Byte) As Short
    End Function

    <DllImport("sx32w.dll", EntryPoint:="RNBOsproFindFirstUnit", _
               CharSet:=CharSet.Ansi, ExactSpelling:=True, _
               SetLastError:=True)> _
    Private Shared Function _
        Unit(ByRef ApiPack As Byte, developerID As Short) As Short
    End Function

    <DllImport("sx32w.dll", EntryPoint:="RNBOsproRead", _
               CharSet:=CharSet.Ansi, ExactSpelling:=True, _
               SetLastError:=True)> _
    Private Shared Function _
        Read(ByRef ApiPack As Byte, address As Short, ByRef datum As Short) As Short
    End Function
#End Region

#Region " Methods "

    ''' <summary>
    ''' Query the state of a USB hardware key
    ''' </summary>
    ''' <returns>True if the key is installed, false otherwise</returns>
    Friend Shared Function CheckHardwareKey() As Boolean

        Dim Err As Short
        ' An upper bound of 4096 allocates 4097 bytes, so the buffer is one byte larger than the
        ' size passed to Packet.
        Dim bytPack(4096) As Byte

        ' create a packet and initialize the Runtime library
        ' the packet is required by all Runtime API functions
        Err = Packet(bytPack(0), 4096)
        ' From here Err holds Init's result; each later step runs only while Err is still 0, and
        ' any nonzero code leads to False.
        Err = Init(bytPack(0))

        ' Declaracion de los bytes que contendran los DATOS
        Dim byteVal As Byte
        Dim SRetVal As Short

        If Err = 0 Then                ' if no errors then...
            Err = Unit(bytPack(0), 9497)
        End If

        If Err = 0 Then                ' if no errors then...

            Err = Read(bytPack(0), 15, SRetVal)

            If Err = 0 Then

                ' Only a nonzero value is XORed; zero stays zero and therefore yields a high byte
                ' without the tested bit.
                If SRetVal <> 0 Then           ' Decryption the SRetVal
                    SRetVal = SRetVal Xor 7766
                End If

                ' Formatting as hex and parsing back gives the Short's 16 bits as a non-negative
                ' Integer, and masking with 65280 then dividing by 256 keeps bits 8 to 15. For
                ' example, &H4A12 becomes 18962, masks to 18944 and divides to 74 (&H4A); &H4A And
                ' &H40 is &H40, so the result is True.
                byteVal = CByte((CInt("&h" + SRetVal.ToString("X")) And 65280) \ 256)    ' Leemos solo el HIGH BYTE

                Return ((byteVal And &H40) = &H40)

            Else
                Return False

            End If

        Else
            Return False

        End If

    End Function

    ''' <summary>
    ''' Copy the position of the source form to the destination one
    ''' </summary>
    ''' <param name="source">Source form</param>
    ''' <param name="destination">Destination form</param>
    Friend Shared Sub CopyFormPosition(source As Form, destination As Form)

        ' A Manual start position is needed for the copied Location to be honoured when the form
        ' is shown; otherwise the default placement replaces it.
        destination.StartPosition = FormStartPosition.Manual
        destination.Location = New Point(source.Location.X, source.Location.Y)
        destination.Height = source.Height
        destination.Width = source.Width

    End Sub

#Region " Convert Key Code To ASCII character "

    Friend Shared Function KeyCodeToAscii(keyCode As Integer, modifiers As Integer) As String

        Dim keys(255) As Byte
        ' GetKeyboardState fills all 256 entries with the current key states, so Shift and Caps
        ' Lock affect the character that ToAscii produces.
        GetKeyboardState(keys(0))
        Dim ret As Integer
        ' The buffer has room for two characters because ToAscii can write up to two. Its return
        ' value is how many it wrote, and Substring keeps just those, giving an empty string for
        ' 0.
        Dim sRetVal As String = "  "
        ret = ToAscii(keyCode, 0, keys(0), sRetVal, 0)
        Return sRetVal.Substring(0, ret)

    End Function

#End Region

#Region " Data Extractor and Casting "

    ''' <summary>
    ''' Returns d for Nothing, DBNull or any conversion that throws. For example, (DBNull.Value, -1)
    ''' gives -1, ("12", 0) gives 12 and ("abc", 0) gives 0.
    ''' </summary>
    Friend Shared Function SafeConvertFieldValue(Of T)(o As Object, d As T) As T

        Try

            If o Is Nothing OrElse o Is DBNull.Value Then
                Return d
            Else
                Return CType(o, T)
            End If

        Catch ex As Exception
            Return d
        End Try

    End Function

#End Region

#Region " Unique Progressive Number Generator "

    ''' <summary>
    ''' cnt must already be open and have no other transaction running, because BeginTransaction is
    ''' called on it directly; the connection is left open for the caller.
    ''' </summary>
    Friend Shared Function NewProgID(cnt As SqlConnection, tableName As String) As Integer
        Dim tx As SqlTransaction = Nothing
        Dim cmd As New SqlCommand("NUOVOPROGRESSIVO", cnt)
        cmd.CommandType = CommandType.StoredProcedure

        cmd.Parameters.Add("@PTABELLA", SqlDbType.VarChar, 80)
        cmd.Parameters("@PTABELLA").Value = tableName
        cmd.Parameters.Add("@PAGGIORNA", SqlDbType.Int)
        cmd.Parameters("@PAGGIORNA").Value = 1

        cmd.Parameters.Add("@PPROG", SqlDbType.Decimal, 10)
        cmd.Parameters("@PPROG").Direction = ParameterDirection.Output

        Try
            ' Serializable isolation keeps the locks the procedure takes until Commit, so
            ' concurrent callers touching the same rows wait for each other.
            tx = cnt.BeginTransaction(IsolationLevel.Serializable)
            cmd.Transaction = tx

            cmd.ExecuteNonQuery()

            tx.Commit()

            ' A NULL or non-numeric output comes back as -1 instead of throwing.
            Return SafeConvertFieldValue(cmd.Parameters("@PPROG").Value, -1)

        Catch ex As Exception
            ' tx is Nothing when BeginTransaction itself failed.
            If tx IsNot Nothing Then tx.Rollback()

            ' The failure keeps its message and stays reachable as InnerException.
            Throw New Exception(ex.Message, ex)

        Finally
            If tx IsNot Nothing Then
                tx.Dispose()
                tx = Nothing
            End If

            If cmd IsNot Nothing Then
                cmd.Dispose()
                cmd = Nothing
            End If
        End Try
    End Function

#End Region

#End Region

#Region " Properties "

    ''' <summary>
    ''' Application GUID
    ''' </summary>
    Friend Shared ReadOnly Property ApplicationGUID() As String
        Get
            Return "7B99823B-7265-431E-A157-E631489975B0"
        End Get
    End Property

#End Region

End Class
