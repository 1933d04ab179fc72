''' <summary>
''' The update check.
''' </summary>
Module Func
    ''' <summary>
    ''' The update.xml read by the last check.
    ''' </summary>
    Public UpdateInfo As Xml.XmlDocument

    ''' <summary>
    ''' True when the update server's update.xml (Config.URL_Update) names a newer AppVersion than
    ''' this program's; False also when the server cannot be read.
    ''' </summary>
    Public ReadOnly Property DetectedNewVersion As Boolean
        Get
            Try
                Dim doc As New Xml.XmlDocument With {.XmlResolver = Nothing}
                doc.Load(Config.URL_Update)
                UpdateInfo = doc
                Return New Version(doc.SelectSingleNode("Zenvitor/AppVersion").InnerText.Trim) > My.Application.Info.Version
            Catch ex As Exception
                Tools.Log("Update check: " & ex.Message)
                Return False
            End Try
        End Get
    End Property
End Module
