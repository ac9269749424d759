''' <summary>
''' A form class that declares no members or behavior of its own.
''' </summary>
Public Class FormWaitDialog


End Class
