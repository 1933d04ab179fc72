''' <summary>
''' One client licence of the identification service, from ZenvitorGNLicense.xml.
''' </summary>
Friend Class GracenoteInfo
    Public clientID As String
    Public clientTag As String
    Public clientLicenseData As String
End Class
