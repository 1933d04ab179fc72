Namespace My.Resources
    ''' <summary>
    ''' The program's resources: the window icon (update.ico, a blank placeholder), embedded.
    ''' </summary>
    Friend Module Resources
        Friend ReadOnly Property update() As System.Drawing.Icon
            Get
                Return New System.Drawing.Icon(GetType(Resources).Assembly.GetManifestResourceStream("update.ico"))
            End Get
        End Property
    End Module
End Namespace
