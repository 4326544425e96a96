Imports System.Runtime.InteropServices
Imports System.Windows.Forms

''' <summary>
''' Class used to register hot keys with Windows
''' </summary>
Friend Class HotKeyManager
    '''<summary>
    ''' Method called when a registered hot key is pressed.
    '''</summary>
    Friend Delegate Sub HotKeyPress()

    ''' <summary>
    ''' Windows posts hot key messages to this window. A delegate runs only when OnHotKeyPress is
    ''' called with the matching id.
    ''' </summary>
    Private _hwnd As IntPtr
    Private _keys As Dictionary(Of Integer, HotKeyPress)
    ''' <summary>
    ''' Ids start at 1 and grow on every registration attempt, including failed ones. This keeps 0
    ''' free to mean failure.
    ''' </summary>
    Private _keyID As Integer = 1

    ' Registers a hot key with Windows.
    <DllImport("user32", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
     Private Shared Function RegisterHotKey( _
         ByVal hwnd As IntPtr, _
         ByVal id As Integer, _
         ByVal fsModifiers As Integer, _
         ByVal vk As Integer _
         ) As Integer
    End Function

    ' Unregisters the hot key with Windows.
    <DllImport("user32", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
     Private Shared Function UnregisterHotKey( _
         ByVal hwnd As IntPtr, _
         ByVal id As Integer _
         ) As Integer
    End Function

    ''' <summary>
    ''' Enumeration of the different modifiers that can be used with a key
    ''' combination. Since this is a set of bit-flags you can OR values
    ''' together to set multiple modifiers.
    ''' </summary>
    <Flags()> _
    Private Enum HotkeyModifierFlags
        MOD_ALT = &H1
        MOD_CONTROL = &H2
        MOD_SHIFT = &H4
        MOD_WIN = &H8
    End Enum

    Friend Sub New(ByVal hwnd As IntPtr)
        _hwnd = hwnd
        _keys = New Dictionary(Of Integer, HotKeyPress)
    End Sub

    ' Registers a hot key with Windows.
    Friend Sub RegisterKey(ByVal key As String, ByVal d As HotKeyPress)
        ' ParseKey both parses and registers with Windows. On a bad format or a refused
        ' registration it returns 0, and the delegate is dropped without notice.
        Dim id As Integer = ParseKey(key)

        If id > 0 Then
            _keys.Add(id, d)
        Else
            Return
        End If
    End Sub

    Protected Friend Sub OnHotKeyPress(ByVal id As Integer)
        If _keys.ContainsKey(id) Then
            _keys(id)()
        End If
    End Sub

    ' Unregisters the hot keys with Windows.
    Friend Sub UnregisterAll()
        ' The results of UnregisterHotKey are not checked. The map is cleared either way.
        For Each i As Integer In _keys.Keys
            UnregisterHotKey(_hwnd, i)
        Next
        _keys.Clear()
    End Sub

    Private Function ParseKey(ByVal key As String) As Integer
        ' The format is modifiers then one key, joined by "+". For "Ctrl+Shift+F5" the modifier is
        ' 2 + 4 = 6 and the key is Keys.F5.
        Dim keyParts() As String = key.Split("+")
        Dim modifier As Integer = 0

        ' A key with no modifier is rejected.
        If keyParts.Length <= 1 Then
            Return 0
        End If

        For n As Integer = 0 To keyParts.Length - 2
            Select Case keyParts(n).ToUpper
                Case "ALT"
                    modifier = modifier + HotkeyModifierFlags.MOD_ALT
                Case "CTRL"
                    modifier = modifier + HotkeyModifierFlags.MOD_CONTROL
                Case "SHIFT"
                    modifier = modifier + HotkeyModifierFlags.MOD_SHIFT
                Case "WIN"
                    modifier = modifier + HotkeyModifierFlags.MOD_WIN
                Case Else
                    Return 0
            End Select
        Next

        ' The key name must match a Keys member exactly, including case. Otherwise GetField
        ' returns Nothing and the key is rejected.
        Dim k As System.Reflection.FieldInfo = GetType(Keys).GetField(keyParts(keyParts.Length - 1))
        If k Is Nothing Then Return 0
        Dim keyCode As Integer = Convert.ToInt32(k.GetValue(Nothing))

        Dim result As Integer = RegisterHotKey(_hwnd, _keyID, modifier, keyCode)
        ' RegisterHotKey returns nonzero on success. Only then is the id handed back.
        If result <> 0 Then
            result = _keyID
        End If
        _keyID = _keyID + 1
        Return result
    End Function

End Class
