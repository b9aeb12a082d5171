' Extends the generated dues schedule collection with matching constructors and an override that
' duplicates one schedule into this collection. The copy walks three levels: the schedule header,
' its details, and each detail's associate class products. Each child is created through its new
' parent's AddNew before its fields are filled from the matching source object. Because the inner
' loop runs inside the outer one, each associate goes under the detail created in that same pass.
' The caller gets back only the new schedule's id, not the object.
Imports CALNENIX.API.Core

Namespace MembershipInfo
<System.Serializable()> _
Public Class MembershipDuesSchedules
    Inherits CALNENIX.API.Generated.MembershipInfo.MembershipDuesSchedules

#Region " Constructors "

    ''' <summary>
    ''' Passes the serialized state to the base, which rebuilds the collection from it.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                    ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Calls the base's parameterless constructor explicitly, which is the same call Visual Basic
    ''' would otherwise insert.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Scopes the collection to an organization and unit through the base constructor.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Attaches the collection to a named parent business object through the base constructor.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

#End Region

#Region " Common Methods "

    ''' <summary>
    ''' Adds a new schedule to this collection, copying the source's header fields, details and
    ''' detail associates. It returns the new ScheduleId; the source ScheduleId is not copied.
    ''' </summary>
    Public Overrides Function CopyMembershipDuesSchedule(ByVal SourceMembershipDuesSchedule As CALNENIX.API.MembershipInfo.IMembershipDuesSchedule) As String
        Dim oTargetMembershipDuesSchedule As CALNENIX.API.MembershipInfo.IMembershipDuesSchedule
        Dim oTargetMembershipDuesScheduleDetail As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetail
        Dim oSourceMembershipDuesScheduleDetail As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetail
        Dim oTargetMembershipDuesScheduleDetailAssociate As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetailAssociate
        Dim oSourceMembershipDuesScheduleDetailAssociate As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetailAssociate

        ' The target comes from this collection's AddNew and is never drawn from the source's
        ' collection, so later edits to the copy are made on a different object from the source.
        oTargetMembershipDuesSchedule = AddNew()
        With oTargetMembershipDuesSchedule
            ' The copy is active even when the source is not.
            .ActiveFlag = True
            ' The organization and unit ids are taken from the source schedule, not from the ids
            ' this collection may have been constructed with.
            .OrganizationId = SourceMembershipDuesSchedule.OrganizationId
            .OrganizationUnitId = SourceMembershipDuesSchedule.OrganizationUnitId
            .Description = SourceMembershipDuesSchedule.Description
            .BasisCategoryCode = SourceMembershipDuesSchedule.BasisCategoryCode
            .BasisTypeCode = SourceMembershipDuesSchedule.BasisTypeCode
            .LimitAssociatesFlag = SourceMembershipDuesSchedule.LimitAssociatesFlag
            .DefaultAssociatesAllowed  = SourceMembershipDuesSchedule.DefaultAssociatesAllowed
            .ScheduleApproachCode = SourceMembershipDuesSchedule.ScheduleApproachCode
        End With

        ' Details are read from last to first, so the target lists them in reverse source order.
        ' Each detail's associates keep their source order.
        For i As Integer = SourceMembershipDuesSchedule.Details.Count - 1 To 0 Step -1
            ' When the source has no details, Count - 1 is -1, so the step -1 loop never runs and
            ' the copy has no details.
            oTargetMembershipDuesScheduleDetail = oTargetMembershipDuesSchedule.Details.AddNew
            ' For example, with three source details, i runs 2, 1, 0, so source item 2 is copied
            ' into the first detail added to the target.
            oSourceMembershipDuesScheduleDetail = SourceMembershipDuesSchedule.Details.Item(i)
            With oTargetMembershipDuesScheduleDetail
                .BasisFrom = oSourceMembershipDuesScheduleDetail.BasisFrom
                .OrganizationId = oSourceMembershipDuesScheduleDetail.OrganizationId
                .OrganizationUnitId = oSourceMembershipDuesScheduleDetail.OrganizationUnitId
                .BasisTo = oSourceMembershipDuesScheduleDetail.BasisTo
                .DuesAmount = oSourceMembershipDuesScheduleDetail.DuesAmount
                .MinAmount = oSourceMembershipDuesScheduleDetail.MinAmount
                .MaxAmount = oSourceMembershipDuesScheduleDetail.MaxAmount
                .WriteoffTolerance = oSourceMembershipDuesScheduleDetail.WriteoffTolerance
                .AssociatesAllowed = oSourceMembershipDuesScheduleDetail.AssociatesAllowed
                .Percentage = oSourceMembershipDuesScheduleDetail.Percentage
                .CumulativeFlag = oSourceMembershipDuesScheduleDetail.CumulativeFlag
            End With
            ' Associates are copied per detail to match the source count, so a detail with none
            ' gets none.
            For j As Integer = 0 To oSourceMembershipDuesScheduleDetail.AssociateClassProducts.Count - 1
                ' For example, with two associates, j runs 0 then 1, reading item 0 first and then
                ' item 1.
                oSourceMembershipDuesScheduleDetailAssociate = oSourceMembershipDuesScheduleDetail.AssociateClassProducts.Item(j)
                ' AddNew is called on the detail created in this pass of the outer loop, so each
                ' associate stays under the copy of its own source detail.
                oTargetMembershipDuesScheduleDetailAssociate = oTargetMembershipDuesScheduleDetail.AssociateClassProducts.AddNew
                With oTargetMembershipDuesScheduleDetailAssociate
                    .BasisFrom = oSourceMembershipDuesScheduleDetailAssociate.BasisFrom
                    .OrganizationId = oSourceMembershipDuesScheduleDetailAssociate.OrganizationId
                    .OrganizationUnitId = oSourceMembershipDuesScheduleDetailAssociate.OrganizationUnitId
                    .AssociateClassCode = oSourceMembershipDuesScheduleDetailAssociate.AssociateClassCode
                    .AssociatesAllowed = oSourceMembershipDuesScheduleDetailAssociate.AssociatesAllowed
                    ' The flag and the three CAC product fields are copied together, so the copied
                    ' associate keeps the same settings as its source.
                    .CreateCACOrderLineFlag = oSourceMembershipDuesScheduleDetailAssociate.CreateCACOrderLineFlag
                    .CACParentProduct = oSourceMembershipDuesScheduleDetailAssociate.CACParentProduct
                    .CACProductCode = oSourceMembershipDuesScheduleDetailAssociate.CACProductCode
                    .CACRateStructure = oSourceMembershipDuesScheduleDetailAssociate.CACRateStructure
                End With
            Next
        Next
        ' Any field not assigned above keeps the value the new object starts with.
        Return oTargetMembershipDuesSchedule.ScheduleId
    End Function

#End Region

End Class
End Namespace
