''' <summary>
''' Base form whose IWorkerForm hide and show-with-message methods do nothing until a subclass
''' overrides them.
''' </summary>
Friend Class WorkerForm
    Inherits Form
    Implements IWorkerForm

    Friend Overridable Sub FormHide() Implements IWorkerForm.FormHide

    End Sub

    Friend Overridable Sub FormShow(ByVal message As String) Implements IWorkerForm.FormShow

    End Sub
End Class
