' Serializable committee member list that passes every constructor straight to its generated base
' and changes only Fill, which hands the base fill the negation of the
' ShowMembershipCurrentOrganizationUnit runtime parameter.
Namespace CommitteeInfo
<Serializable()>
Public Class CommitteeMemberListHouseholdMemberViewList
    Inherits Generated.CommitteeInfo.CommitteeMemberListHouseholdMemberViewList

#Region " Constructors "

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

#End Region

#Region " Base Class Method Overrides "

    Public Overrides Sub Fill()
        ' The flag is inverted: a True runtime parameter gives the base Fill False, and a False
        ' one gives it True.
        MyBase.Fill(Not App.ApplicationRuntimeParameters.ShowMembershipCurrentOrganizationUnit)
    End Sub

#End Region

#Region " Public Properties "

#End Region

#Region " Not Mapped Properties "

#End Region

End Class
End Namespace
