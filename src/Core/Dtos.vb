Namespace Cylaza.Sysatro.CAS.Core

    ''' <summary>One queued SMS or mail, picked up by the hospital's sender while SmsFlag / EmailSend is "N".</summary>
    Public Class SendMailsSmsDetails
        Public Property MobileNo As String
        Public Property Message As String
        Public Property Remarks As String
        Public Property SendDate As DateTime
        Public Property SmsFlag As String
        Public Property CreatedDate As DateTime
        Public Property EmailTo As String
        Public Property EmailCc As String
        Public Property EmailBcc As String
        Public Property EmailFrom As String
        Public Property EmailSubject As String
        Public Property EmailBody As String
        Public Property EmailSend As String
        Public Property Attachement As String
    End Class

    ''' <summary>The hospital's document store: FTP address, user and password.</summary>
    Public Class HospitalSettingsDto
        Public Property FtpUserName As String
        Public Property FtpPassword As String
        Public Property FtpImagePath As String
    End Class

    Public Class InsurancePreRequestMasterDto
    End Class

    Public Class InsuranceDto
    End Class

End Namespace
