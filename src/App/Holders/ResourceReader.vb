' Stand-in: the program reads its own hidden constants and strings through these two classes.
' Their data is not part of the sources and is not to be recreated or decoded, so every read
' throws, naming the offset. What reads them cannot run here.
Namespace Global.App.Holders
Friend NotInheritable Class ResourceReader
    Public Shared Function ReadInt32(ByVal offset As Integer) As Integer
        Throw New NotSupportedException("Hidden constant not available: Int32 at offset " & offset)
    End Function

    Public Shared Function ReadSingle(ByVal offset As Integer) As Single
        Throw New NotSupportedException("Hidden constant not available: Single at offset " & offset)
    End Function
End Class

Friend NotInheritable Class StringResourceReader
    Public Shared Function ReadString(ByVal offset As Integer) As String
        Throw New NotSupportedException("Hidden string not available: offset " & offset)
    End Function
End Class
End Namespace
