''' <summary>
''' A value read from a stream that is not the one expected there.
''' </summary>
Public Class UnexpectedValueException
    Inherits Exception

    Public Sub New(ByVal Value As Object, ByVal Position As Long)
        MyBase.New("Unexpected value " & Value.ToString() & " at position " & Position)
    End Sub
End Class
