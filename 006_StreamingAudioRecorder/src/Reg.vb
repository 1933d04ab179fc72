''' <summary>
''' The registration. A copy is registered only when the licence server (Config.URL_Licence)
''' accepts its e-mail and code; the saved pair is checked again once per run.
''' </summary>
Module Reg
    Private _checked As Boolean = False
    Private _registered As Boolean = False

    Public ReadOnly Property Registered As Boolean
        Get
            If Not _checked Then
                _registered = Check(GetSetting("StreamingAudioRecorder", "Registration", "Email", ""), GetSetting("StreamingAudioRecorder", "Registration", "Code", ""))
                _checked = True
            End If
            Return _registered
        End Get
    End Property

    Public Function IsValidEmail(ByVal email As String) As Boolean
        Return Text.RegularExpressions.Regex.IsMatch(email.Trim, "^[^@\s]+@[^@\s]+\.[^@\s]+$")
    End Function

    ''' <summary>
    ''' Registers the copy; message tells the user what happened.
    ''' </summary>
    Public Function Register(ByVal email As String, ByVal code As String, ByRef message As String) As Boolean
        If Not IsValidEmail(email) Then
            message = "Please enter a valid e-mail address."
            Return False
        End If
        If code.Trim = "" Then
            message = "Please enter your registration code."
            Return False
        End If
        If Not Check(email.Trim, code.Trim) Then
            message = "The registration code is not valid for this e-mail address."
            Return False
        End If
        SaveSetting("StreamingAudioRecorder", "Registration", "Email", email.Trim)
        SaveSetting("StreamingAudioRecorder", "Registration", "Code", code.Trim)
        _registered = True
        _checked = True
        message = "Thank you for registering!"
        Return True
    End Function

    ''' <summary>
    ''' Asks the licence server; only its answer "VALID" registers.
    ''' </summary>
    Private Function Check(ByVal email As String, ByVal code As String) As Boolean
        If email = "" OrElse code = "" Then Return False
        Dim answer As String = ElmeRen.EasyHttp.Send(Config.URL_Licence, "email=" & Uri.EscapeDataString(email) & "&code=" & Uri.EscapeDataString(code), ElmeRen.EasyHttp.HTTPMethod.HTTP_POST)
        Return answer IsNot Nothing AndAlso answer.Trim = "VALID"
    End Function
End Module
