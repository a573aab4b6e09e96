Public Class ImageChecker
    Public Shared Function IsValidImage(ByVal filename As String) As Boolean
        Try
            Image.FromFile(filename)
        Catch ex As OutOfMemoryException
            Return False
        End Try

        Return True
    End Function
End Class
