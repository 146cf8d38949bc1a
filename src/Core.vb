Namespace Cylaza.Mediware.CAS.Core

    Public Class InsurancePreRequestMasterDto
        Public Property EditUser As String
        Public Property InsurancePreReqSlNo As String
        Public Property Ins_Send_Remarks As String
        ''' <summary>The file names to attach, each followed by "~".</summary>
        Public Property Ins_SendFilePath As String
        Public Property Type As String
    End Class

    Public Class HospitalDto
        Public Property HospitalName As String
        Public Property HospitalAddress1 As String
        Public Property HospitalAddress2 As String
        Public Property HospitalAddress3 As String
        Public Property HospitalAddress4 As String
        Public Property mailserverip As String
        Public Property smtpport As Integer
        Public Property flashmail As String
        Public Property mailidpwd As String
        ''' <summary>"1" when the mail server is reached over SSL.</summary>
        Public Property sslenable As String
    End Class

    Public Class HospitalSettingsDto
        ''' <summary>The ftp:// address of the hospital's file server.</summary>
        Public Property FtpImagePath As String
        Public Property FtpUserName As String
        Public Property FtpPassword As String
    End Class

    ''' <summary>What HospitalBLL.Retrieve selects: as readied by GetCriteria, every hospital.</summary>
    Public Class Criteria
        Public Function GetCriteria() As Criteria
            Return Me
        End Function
    End Class

End Namespace
