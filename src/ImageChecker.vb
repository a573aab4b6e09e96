''' <summary>
''' Decodes the file with System.Drawing and disposes the image at once, returning whether loading
''' succeeded.
''' </summary>
Public Class ImageChecker
    Public Shared Function IsValidImage(ByVal filename As String) As Boolean
        Try
            Image.FromFile(filename).Dispose()
        Catch ex As OutOfMemoryException
            Return False
        Catch ex As IO.FileNotFoundException
            Return False
        End Try

        Return True
    End Function
End Class
