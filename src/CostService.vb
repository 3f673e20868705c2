Imports BRANEVIK.SwiftIntegration.com.branevik.cost

''' <summary>
''' The program's side of the Marshall &amp; Swift cost service: the login, the security token that
''' opens Swift Estimator, the region of a ZIP code and the password reset. A refusal or a failed
''' call returns False (or no region) and leaves its text in ErrorMsg.
''' </summary>
Public Class CostService

    Private ReadOnly service As New Service
    Private userName As String
    Private sha1Password As String

    Public Property ErrorMsg As String = ""
    Public Property NumLookUps As Integer
    Public Property ExpirationDate As String
    Public Property TokenURL As String
    Public Property SecretQuestion As String = ""

    ''' <summary>Logs in and, given an address, asks for a token with the job id as the estimate's description.</summary>
    Public Function Login(ByVal userName As String, ByVal password As String, Optional ByVal street As String = Nothing, Optional ByVal city As String = Nothing,
                          Optional ByVal state As String = Nothing, Optional ByVal zip As String = Nothing, Optional ByVal jobId As String = Nothing) As Boolean
        Try
            Me.userName = userName
            sha1Password = Sha1(password)
            Dim account As LoginResult = service.Login(userName, sha1Password)
            SecretQuestion = If(account.SecretQuestion, "")
            If Refused(account.ErrorMessage) Then Return False
            NumLookUps = account.LookupsRemaining
            ExpirationDate = account.ExpireDate.ToString()
            If street Is Nothing Then Return True

            Dim token As RequestSecurityTokenResult = service.RequestSecurityToken(userName, sha1Password, jobId, street, city, state, zip)
            If Refused(token.ErrorMessage) Then Return False
            TokenURL = token.TokenUrl
            Return True
        Catch ex As Exception
            ErrorMsg = ex.Message
            Return False
        End Try
    End Function

    Public Function GetRegion(ByVal zip As String) As String
        Try
            Dim answer As GetRegionFromZipResult = service.RequestRegionFromZip(userName, sha1Password, zip)
            Return If(Refused(answer.ErrorMessage), "", answer.Region)
        Catch ex As Exception
            ErrorMsg = ex.Message
            Return ""
        End Try
    End Function

    Public Function ResetPassword(ByVal userName As String, ByVal answer As String) As Boolean
        Try
            Return Not Refused(service.ResetPassword(userName, answer).ErrorMessage)
        Catch ex As Exception
            ErrorMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>Keeps the service's error text in ErrorMsg; True when there is one.</summary>
    Private Function Refused(ByVal errorMessage As String) As Boolean
        ErrorMsg = If(errorMessage, "")
        Return ErrorMsg <> ""
    End Function

    Private Shared Function Sha1(ByVal password As String) As String
        Using hash As New Security.Cryptography.SHA1Managed
            Return BitConverter.ToString(hash.ComputeHash(Text.Encoding.UTF8.GetBytes(password))).Replace("-", "").ToLowerInvariant()
        End Using
    End Function

End Class
