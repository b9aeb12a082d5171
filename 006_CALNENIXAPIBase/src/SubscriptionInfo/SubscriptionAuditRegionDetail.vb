' Adds audit region logic: a continent name resolved through cached application data, and a
' PostalCodeStartsWith field mirrored from the state code. The field is copied from
' StateCodeString and marked required both when a new row is built and after a fill. On validation
' for country GBR, its value is written back to the STATE_CODE column, so for that country the
' state code is edited through the postal prefix field.
Imports System.Runtime.Serialization
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Common

Namespace SubscriptionInfo

    <Serializable()> _
    Public Class SubscriptionAuditRegionDetail
        Inherits Generated.SubscriptionInfo.SubscriptionAuditRegionDetail

#Region "Constructors"
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
#End Region

#Region "Properties"
        Public Overrides ReadOnly Property AuditContinentName() As String
            Get
                Dim obj As IApplicationCode = Nothing

                ' An empty country or the [ALL] placeholder has no single continent, so an empty
                ' name is returned.
                If CountryCodeString = String.Empty OrElse Utilities.StringsEqual(CountryCodeString, "[ALL]") Then
                    Return String.Empty
                Else
                    ' Two cache lookups happen here. The country gives its audit continent code,
                    ' which then selects the SUB / AUDIT_CONTINENT application code whose
                    ' description is returned. A missing code yields an empty string.
                    obj = CachedApplicationData.ApplicationDataCache.ApplicationCode("SUB", "AUDIT_CONTINENT", CachedApplicationData.ApplicationDataCache.Country(CountryCodeString).AuditContinentCodeString)
                    If obj IsNot Nothing Then
                        Return obj.Description
                    Else
                        Return String.Empty
                    End If
                End If
            End Get
        End Property
#End Region

#Region "Overriden Methods"
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            PostalCodeStartsWith = StateCodeString
            MyBase.Required("PostalCodeStartsWith") = True
        End Sub

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            PostalCodeStartsWith = StateCodeString
            MyBase.Required("PostalCodeStartsWith") = True
        End Sub

        Public Overrides Sub Validate()
            MyBase.Validate()
            If Utilities.StringsEqual(CountryCodeString, "GBR") Then SourceRow("STATE_CODE") = PostalCodeStartsWith
        End Sub
#End Region

    End Class
End Namespace
