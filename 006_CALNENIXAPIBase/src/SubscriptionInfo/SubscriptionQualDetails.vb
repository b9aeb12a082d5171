Imports CALNENIX.API.Core

Namespace SubscriptionInfo
    ''' <summary>
    ''' Qualification detail records, kept in order by section, section code and subcode.
    ''' </summary>
    <Serializable()> _
    Public Class SubscriptionQualDetails
        Inherits Generated.SubscriptionInfo.SubscriptionQualDetails

#Region "Constructors"
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
#End Region

#Region "Public Methods"
        Public Overrides Sub Fill()
            ' The order is set after every fill, so callers always see the records in section
            ' order.
            MyBase.Fill()
            'Sort the Result set based on Qualification Sections and Section Code.
            SortCollection()
        End Sub
#End Region

#Region "Private Methods"
        ''' <summary>
        ''' This Function Validates the Qualification Section Details list 
        ''' </summary>
        Protected Overrides Function Validate() As Boolean
            'Sort the Result set based on Qualification Sections and Section Code.
            SortCollection()
            ' The records are sorted again before validation, so rows added since the fill are
            ' also in section order.
            Return MyBase.Validate()
        End Function

        ''' <summary>
        ''' Function to Sort the Qualification Details Result set based on Qualification Sections, Section Code and Section SubCode.
        ''' </summary>
        Private Sub SortCollection()
            'Sort the Result set based on Qualification Sections and Section Code.
            Dim sortList(2) As ISortPropertyInfo
            ' The first key takes priority. Code and subcode only break ties within a section.
            sortList(0) = New SortPropertyInfo("QualificationSection", Enumerations.SortDirection.Ascending)
            sortList(1) = New SortPropertyInfo("QualificationSectionCode", Enumerations.SortDirection.Ascending)
            sortList(2) = New SortPropertyInfo("QualificationSectionSubCode", Enumerations.SortDirection.Ascending)
            Sort(sortList)
        End Sub
#End Region
    End Class
End Namespace
