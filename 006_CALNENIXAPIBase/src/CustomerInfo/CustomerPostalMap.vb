' Validates a customer postal map entry after base validation with two database existence checks.
' If the country and postal code pair is missing from APP_POSTAL_CODE, an invalid-code issue is
' raised. If CUS_POSTAL_MAP already holds that pair under a different primary search group, an
' already-assigned issue is raised.
Imports System.Runtime.Serialization

Namespace CustomerInfo
    <Serializable()> _
Public Class CustomerPostalMap
        Inherits CALNENIX.API.Generated.CustomerInfo.CustomerPostalMap

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub
        Public Overrides Sub Validate()
            MyBase.Validate()

            ' An empty country or postal code makes IsPostalCodeValid return False, so the
            ' invalid-code issue is asserted, while the already-assigned check returns False.
            InvalidPostalCodeIssue.Assert(IsPostalCodeValid() = False, Me, CountryCodeString, PostalCode)
            PostalCodeAlreadyAssignedIssue.Assert(IsPostalCodeAlreadyAssigned() = True, Me, CountryCodeString, PostalCode)
        End Sub


        Private Function IsPostalCodeValid() As Boolean
            If String.IsNullOrEmpty(CountryCodeString) OrElse String.IsNullOrEmpty(PostalCode) Then Return False
            Dim whereValuePairs As New Hashtable
            whereValuePairs.Add("COUNTRY_CODE", CountryCodeString)
            whereValuePairs.Add("POSTAL_CODE", PostalCode)

            Return CALNENIX.API.Base.FundRaisingInfo.FundRaisingCommon.IsRecordExist("APP_POSTAL_CODE", whereValuePairs, Nothing)

        End Function
        Private Function IsPostalCodeAlreadyAssigned() As Boolean
            If String.IsNullOrEmpty(CountryCodeString) OrElse String.IsNullOrEmpty(PostalCode) Then Return False
            Dim whereValuePairs As New Hashtable
            Dim whereCriteria As New Hashtable
            whereValuePairs.Add("COUNTRY_CODE", CountryCodeString)
            whereValuePairs.Add("POSTAL_CODE", PostalCode)
            ' whereCriteria gives each column its operator: equal for country and postal code, not
            ' equal for the group. A row under this entry's own group therefore does not count as
            ' already assigned.
            whereValuePairs.Add("PRIMARY_SEARCH_GROUP", PrimarySearchGroup)

            whereCriteria.Add("COUNTRY_CODE", CALNENIX.SqlObjects.QueryOperatorType.Equal)
            whereCriteria.Add("POSTAL_CODE", CALNENIX.SqlObjects.QueryOperatorType.Equal)
            whereCriteria.Add("PRIMARY_SEARCH_GROUP", CALNENIX.SqlObjects.QueryOperatorType.NotEqual)

            Return CALNENIX.API.Base.FundRaisingInfo.FundRaisingCommon.IsRecordExist("CUS_POSTAL_MAP", whereValuePairs, whereCriteria)
        End Function

    End Class
End Namespace
