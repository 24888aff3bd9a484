''' <summary>
''' Exception type carrying only a message, passed unchanged to System.Exception.
''' </summary>
Public Class clsGPException
	Inherits System.Exception
	Sub New(ByVal message As String)
		MyBase.New(message)
	End Sub
End Class
