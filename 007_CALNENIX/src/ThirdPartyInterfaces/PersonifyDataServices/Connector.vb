Imports CALNENIX.Common

Namespace ThirdPartyInterfaces.PersonifyDataServices
    ''' <summary>
    ''' Asks the remote data service to drop its cache. The organization ids select the stored
    ''' credentials used when no user id and password are supplied.
    ''' </summary>
    <Serializable()> Public Class Connector

        Private _OrgID As String            ' TT#2122 - Org Id (Not Concern id as we do for the connection). 
        Private _OrgUnitID As String

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)   ' TT#2122 - Org Id (Not Concern id as we do for the connection). 
            _OrgID = OrgId
            _OrgUnitID = OrgUnitId
        End Sub

        Public Function ClearDataCache() As Boolean
            Dim UserId, Password As String
            ' Uses the lowercased current user id, with the decrypted persona data as the
            ' password.
            UserId = [Global].App.Context.UserId.ToLower
            Password = Encryption.Decrypt([Global].Personas.Item(_OrgID, _OrgUnitID).UserData)
            Return ClearDataCache(UserId, Password)
        End Function

        Public Function ClearDataCache(ByVal UserId As String, ByVal Password As String) As Boolean

            ' If either value is empty, both are replaced, so a supplied user id is discarded when
            ' the password is empty.
            If (String.IsNullOrEmpty(UserId) Or String.IsNullOrEmpty(Password)) Then
                ' If the password doesn't exist, then pass the current user's name and password in for authentication.
                UserId = [Global].App.Context.UserId.ToLower
                Password = Encryption.Decrypt([Global].Personas.Item(_OrgID, _OrgUnitID).UserData)
            End If

            Dim xmlRequest, sResponse As String

            Dim sDataServiceUrl = [Global].InterfaceParameters.GetParamValue("PERSONIFY_DATASERVICES", "SERVICE_URL")
            ' With no configured URL this returns False without posting.
            If (String.IsNullOrEmpty(sDataServiceUrl)) Then
                Return False
            End If
            ' Build the cache invalidation request.
            xmlRequest = INPUT_ClearDataCache()

            ' Post the request to the data service's InvalidateCache method.
            sResponse = svcClient.DoPost(sDataServiceUrl, UserId, Password, "InvalidateCache", xmlRequest)

            ' Success is any response that contains the lowercase text "true".
            Return sResponse.Contains("true")
        End Function

        Public Function INPUT_ClearDataCache() As String
            ' All cache keys are invalidated.
            Dim sb As String = "<InvalidateCacheInput><KeysToInvalidate><CacheKey><Key>ALL</Key></CacheKey></KeysToInvalidate></InvalidateCacheInput>"
            Return sb
        End Function

    End Class
End Namespace
