' Restricts customer fills to the current organization and unit when segmentation is enforced for
' that context. It does this by adding filters before each base Fill.
Imports CALNENIX.API.Generated.FundRaisingInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo

    <Serializable()> Partial Public Class FundRaisingCustomers
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingCustomers

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub


#Region "Method"

        ''' <summary>
        ''' The filter must be added before the base fill so that the base query includes it.
        ''' </summary>
        Public Overrides Sub Fill()
            AddAdditionalFilter()
            MyBase.Fill()

        End Sub

        ''' <summary>
        ''' Same pre-fill step for the overload with options, which are passed through unchanged.
        ''' </summary>
        Public Overrides Sub Fill(ByVal IgnoreContext As Boolean,
                                 ByVal ForceFromDatabase As Boolean,
                                 Optional ByVal Append As Boolean = False)

            AddAdditionalFilter()
            MyBase.Fill(IgnoreContext, ForceFromDatabase, Append)


        End Sub

        Private Sub AddAdditionalFilter()

            ' When IsSegmentationEnforced is False for the context's organization and unit, the
            ' filter is left as it was and no organization restriction is added.
            If IsSegmentationEnforced(MyBase.BusinessContext.OrgId, MyBase.BusinessContext.OrgUnitId) Then
                MyBase.Filter.Add("OrganizationId", MyBase.BusinessContext.OrgId)
                MyBase.Filter.Add("OrganizationUnitId", MyBase.BusinessContext.OrgUnitId)
            End If


        End Sub

#End Region 'Method

    End Class

End Namespace
