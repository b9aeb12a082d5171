' An advertising schedule year-detail object that adds one behaviour to its generated base: new
' instances take their currency from the owning organization. Every constructor only forwards to
' the base, including the serialization constructor, which is used when the object is
' deserialized.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated
Imports Milerel.DataServices.Common
Imports CALNENIX.API.Interfaces

Namespace AdvertisingInfo

    <Serializable()> _
    Public Class AdvertisingScheduleDetailYear
        Inherits CALNENIX.API.Generated.AdvertisingInfo.AdvertisingScheduleDetailYear
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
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
            MyBase.new(Schema)
        End Sub

        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()
            ' Base defaults run first, so the currency assigned here is the last write. The
            ' organization is looked up in the cached application data by the business context's
            ' OrgId.
            Me.CurrencyCode = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).CurrencyCode
        End Sub
    End Class
End Namespace
