Option Strict On
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations
Imports CALNENIX.Common
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.Utilities.Updates
Imports CALNENIX.API.ProductInfo

Namespace ProductInfo
''' <summary>
''' Cancellation fee schedules. The copy method builds a new schedule in this collection from
''' another schedule.
''' </summary>
<Serializable()>
Public Class ProductCancelFeeSchedules
    Inherits CALNENIX.API.Generated.ProductInfo.ProductCancelFeeSchedules

#Region "Constructors"
    ''' <summary>
    ''' Constructs an instance of this class in the format required by the generated code.
    ''' </summary>
    ''' <remarks>
    ''' This constructor is used when unserializing this object.
    ''' </remarks>
    Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo,
                   ByVal context As Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Constructs an instance of this class in the format required by the generated code.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        'Just call the generated default constructor.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Constructs an instance of this class in the format required by the generated code.
    ''' </summary>
    ''' <param name="OrgId"></param>
    ''' <param name="OrgUnitId"></param>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        'Just call the generated constructor.
        MyBase.new(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Constructs an instance of this class in the format required by the generated code.
    ''' </summary>
    ''' <remarks>
    ''' This constructor must be public. It is used when creating a child collection.
    ''' </remarks>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        'Just call the generated default constructor.
        MyBase.New(Name, ParentObject)
    End Sub
#End Region

    ''' <summary>
    ''' Adds a copy of SourceSchedule to this collection and returns it. When SourceSchedule is
    ''' Nothing it adds nothing and returns Nothing. NewScheduleId and NewScheduleDescr must not be
    ''' Nothing, because their Length is read. Pass an empty string to skip either one.
    ''' </summary>
    Public Overrides Function CopyCancellationSchedule(SourceSchedule As IProductCancelFeeSchedule, NewScheduleId As String, NewScheduleDescr As String) As IProductCancelFeeSchedule
        Dim pObj As IProductCancelFeeSchedule = Nothing
        Dim pDetail As IProductCancelFeeScheduleDetail = Nothing
        Dim pSourceDetail As IProductCancelFeeScheduleDetail
        Dim pSourceSchedule As IProductCancelFeeSchedule
        If SourceSchedule IsNot Nothing Then
            pObj = AddNew()
            ' pSourceSchedule refers to the new schedule, not the source, so the With block writes
            ' to the copy.
            pSourceSchedule = pObj
            With pSourceSchedule
                .OrganizationId = SourceSchedule.OrganizationId
                .OrganizationUnitId = SourceSchedule.OrganizationUnitId
                ' An empty id keeps whatever id the new row was created with; the source's id is
                ' not copied.
                If NewScheduleId.Length > 0 Then
                    .ScheduleId = NewScheduleId
                End If
                ' An empty description falls back to the source's description.
                If NewScheduleDescr.Length > 0 Then
                    .Description = NewScheduleDescr
                Else
                    .Description = SourceSchedule.Description
                End If
                .CancelFeeBasisCode = SourceSchedule.CancelFeeBasisCode
                .CancelFeeBasisUnitCode = SourceSchedule.CancelFeeBasisUnitCode
                ' The copy is always active, whatever the source's flag.
                .ActiveFlag = True

                ' Only the unit range, amount and percentage of each detail are copied. Other
                ' detail fields keep the values AddNew gives them.
                For Each pSourceDetail In SourceSchedule.ScheduleDetail
                    pDetail = pObj.ScheduleDetail.AddNew
                    With pDetail
                        .MinimumUnitsFromBasisDate = pSourceDetail.MinimumUnitsFromBasisDate
                        .MaximumUnitsToBasisDate = pSourceDetail.MaximumUnitsToBasisDate
                        .CancelAmount = pSourceDetail.CancelAmount
                        .CancelPCT = pSourceDetail.CancelPCT
                    End With
                Next

            End With

        End If
        Return pObj
    End Function

End Class
End Namespace
