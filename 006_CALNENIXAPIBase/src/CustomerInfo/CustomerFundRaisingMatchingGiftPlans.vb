' Collection of customer matching gift plans whose Fill reorders the loaded items so that the
' latest BeginDate comes first.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace CustomerInfo
    <Serializable()>
    Public Class CustomerFundRaisingMatchingGiftPlans
        Inherits CALNENIX.API.Generated.CustomerInfo.CustomerFundRaisingMatchingGiftPlans

        Public Sub New()
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Overrides Sub Fill(ByVal IgnoreContext As Boolean, ByVal ForceFromDatabase As Boolean, Optional ByVal Append As Boolean = False)
            Dim sortInfo(0) As ISortPropertyInfo
            sortInfo(0) = New SortPropertyInfo("BeginDate", SortDirection.DESC)

            ' Fill the collection
            MyBase.Fill(IgnoreContext, ForceFromDatabase, Append)

            ' Existing sort settings are cleared first, so the collection is sorted by BeginDate
            ' descending alone after the base Fill has loaded the items.
            Me.SortProperties.Clear()
            Me.Sort(sortInfo)
        End Sub
    End Class
End Namespace
