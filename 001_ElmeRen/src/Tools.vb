Imports System.IO

Friend Class Tools
    ''' <summary>
    ''' The stream of a file embedded in this component under its own name.
    ''' </summary>
    Public Shared Function GetResource(ByVal name As String) As Stream
        Return GetType(Tools).Assembly.GetManifestResourceStream(name)
    End Function
End Class
