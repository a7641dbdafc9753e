' Stands in for RemObjects.SDK.Types.Binary of the RemObjects SDK: a memory stream that carries
' binary results (query data, file parts).

Namespace RemObjects.SDK.Types

    Public Class Binary
        Inherits MemoryStream

        Public Sub New()
        End Sub

        Public Sub New(aBytes As Byte())
            Write(aBytes, 0, aBytes.Length)
            Position = 0
        End Sub

        Public Overloads Function Read(aBuffer As Byte(), aCount As Integer) As Integer
            Return Read(aBuffer, 0, aCount)
        End Function
    End Class

End Namespace
