''' <summary>
''' Keeps at most one WorkerForm per type in a shared dictionary, so any code can fetch, show, hide
''' or drop that form without holding its own reference. AddForm files a form under its runtime
''' type, but the generic lookups use the type argument T, so a form must be looked up by its
''' concrete class. Get, Show, Hide and Remove throw ArgumentException when no form of that type is
''' cached, so callers check ContainsForm first or add the form beforehand. ClearCache empties
''' everything and, by default, disposes the forms first.
''' </summary>
Friend Class WorkerFormsCache

    Private Shared _forms As New Dictionary(Of Type, WorkerForm)

    Friend Shared ReadOnly Property Forms As List(Of WorkerForm)
        Get
            ' Builds a new list on each call, so callers can add to it or remove from it without
            ' touching the cache; the list still holds the same cached form instances.
            Dim cachedForms As New List(Of WorkerForm)
            For Each wf As WorkerForm In _forms.Values
                cachedForms.Add(wf)
            Next
            Return cachedForms
        End Get
    End Property

    Friend Shared Function ContainsForm(Of T As WorkerForm)() As Boolean
        Return _forms.ContainsKey(GetType(T))
    End Function

    Friend Shared Sub AddForm(Of T As WorkerForm)(f As T)
        ' An existing entry for the same runtime type is replaced, not duplicated; the form it
        ' replaces is neither disposed nor returned here.
        If _forms.ContainsKey(f.GetType()) Then
            _forms(f.GetType()) = f
        Else
            _forms.Add(f.GetType(), f)
        End If
    End Sub

    Friend Shared Function RemoveForm(Of T As WorkerForm)() As T
        If _forms.ContainsKey(GetType(T)) Then
            Dim ret As T
            ' The entry is read before removal so the caller gets the form back; it is not
            ' disposed, and that stays the caller's job.
            ret = DirectCast(_forms.Item(GetType(T)), T)
            _forms.Remove(GetType(T))

            Return ret
        End If

        Throw New ArgumentException("A form of the specified type is not present in the forms cache.")
    End Function

    Friend Shared Function GetForm(Of T As WorkerForm)() As T
        If _forms.ContainsKey(GetType(T)) Then
            Return DirectCast(_forms.Item(GetType(T)), T)
        End If

        Throw New ArgumentException("A form of the specified type is not present in the forms cache.")
    End Function

    Friend Shared Sub ClearCache(Optional disposeForms As Boolean = True)
        ' With the default True, every cached form is disposed before the dictionary is emptied;
        ' passing False only forgets the forms and leaves them alive for whoever still holds them.
        If disposeForms Then
            For Each wf As WorkerForm In _forms.Values
                If wf IsNot Nothing Then
                    wf.Dispose()
                    wf = Nothing
                End If
            Next
        End If

        _forms.Clear()
    End Sub

    Friend Shared Function ShowForm(Of T As WorkerForm)() As T
        If _forms.ContainsKey(GetType(T)) Then
            Dim wf As T = DirectCast(_forms.Item(GetType(T)), T)
            wf.FormShow(String.Empty)
            Return wf
        End If

        Throw New ArgumentException("A form of the specified type is not present in the forms cache.")
    End Function

    Friend Shared Function HideForm(Of T As WorkerForm)() As T
        If _forms.ContainsKey(GetType(T)) Then
            Dim wf As T = DirectCast(_forms.Item(GetType(T)), T)
            wf.FormHide()
            Return wf
        End If

        Throw New ArgumentException("A form of the specified type is not present in the forms cache.")
    End Function

End Class

''' <summary>
''' Generic object cache. This class provides global access 
''' to objects which should not survive after the shutdown 
''' of the application.
''' </summary>
Friend Class GenericCache
    ''' <summary>
    ''' Keys compare without case under the current culture, so "operator" and "OPERATOR" address
    ''' the same slot that CurrentOperator uses.
    ''' </summary>
    Private Shared _objs As New Dictionary(Of String, Object)(StringComparer.CurrentCultureIgnoreCase)


    Friend Shared Property CurrentOperator As [Operator]
        Get
            ' DirectCast throws InvalidCastException if something other than an Operator was
            ' stored under this name through Item.
            If _objs.ContainsKey("OPERATOR") Then Return DirectCast(_objs.Item("OPERATOR"), [Operator]) Else Return Nothing
        End Get
        Set(value As [Operator])
            Item("OPERATOR") = value
        End Set
    End Property

    Friend Shared Property CurrentHotKeyManager As HotKeyManager
        Get
            If _objs.ContainsKey("HOTKEYMANAGER") Then Return CType(_objs.Item("HOTKEYMANAGER"), HotKeyManager) Else Return Nothing
        End Get
        Set(value As HotKeyManager)
            Item("HOTKEYMANAGER") = value
        End Set
    End Property

    Friend Shared Property Item(name As String) As Object
        Get
            ' Reading a missing name yields Nothing instead of throwing.
            If _objs.ContainsKey(name) Then Return _objs.Item(name) Else Return Nothing
        End Get
        Set(value As Object)
            ' Assigning adds or overwrites, so storing Nothing keeps the key present and
            ' ContainsKey still returns True.
            If _objs.ContainsKey(name) Then _objs.Item(name) = value Else _objs.Add(name, value)
        End Set
    End Property

    Friend Shared Function Remove(name As String) As Object
        Dim obj As Object = Nothing
        If _objs.ContainsKey(name) Then
            obj = _objs(name)
            _objs.Remove(name)
        Else
            ' Unlike the Item getter, removing a missing name throws.
            Throw New Exception("No item with the specified name. Cannot remove the object from the cache.")
        End If

        Return obj
    End Function

    Friend Shared Function ContainsKey(name As String) As Boolean
        Return _objs.ContainsKey(name)
    End Function
End Class
