''' <summary>
''' The outcome of a call that changes the device: Status True when the device accepted it, with
''' the new object's id in StatusText, else False with the device's message or the connection error.
''' </summary>
Public Class ActionResult
    Public Status As Boolean
    Public StatusText As String
End Class
