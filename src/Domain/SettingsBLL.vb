Imports Cylaza.Sysatro.CAS.Core

Namespace Cylaza.Sysatro.CAS.Domain

    Public Class SettingsBLL

        ''' <summary>The hospital's FTP document store settings.</summary>
        Public Function GetHospitalSettings() As HospitalSettingsDto
            Dim Db As New ClassDbFunctions
            Dim dt As DataTable = Db.GetDataTable("SELECT HOC_FTP_USERNAME, HOC_FTP_PASSWORD, HOC_FTP_IMAGEPATH FROM HOSPITAL")
            Dim dto As New HospitalSettingsDto
            ' Only row 0 is read, so an empty HOSPITAL table throws IndexOutOfRangeException here.
            ' ToString turns DBNull into an empty string.
            dto.FtpUserName = dt.Rows(0)("HOC_FTP_USERNAME").ToString()
            dto.FtpPassword = dt.Rows(0)("HOC_FTP_PASSWORD").ToString()
            dto.FtpImagePath = dt.Rows(0)("HOC_FTP_IMAGEPATH").ToString()
            Return dto
        End Function

    End Class

End Namespace
