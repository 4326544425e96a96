''' <summary>
''' What every worker screen offers to the program: hide it, or show it with a message.
''' </summary>
Friend Interface IWorkerForm
    Sub FormHide()
    Sub FormShow(ByVal message As String)
End Interface
