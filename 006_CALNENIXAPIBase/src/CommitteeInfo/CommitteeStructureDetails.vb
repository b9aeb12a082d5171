' Serializable structure detail collection that forwards every constructor to its generated base
' and overrides Fill only to call the base fill with True, the same fixed argument that
' CommitteeMembers and CommitteeNominations use.
Namespace CommitteeInfo
<Serializable()>
Public Class CommitteeStructureDetails
    Inherits Generated.CommitteeInfo.CommitteeStructureDetails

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
        MyBase.Fill(True)
    End Sub

#End Region


End Class
End Namespace
