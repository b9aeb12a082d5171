' Extends the generated dues schedule detail so that its editable fields follow the owning
' schedule's approach code. Setters for amounts, write-off tolerance and associates take effect
' only under "SCHEDULE", while Percentage and CumulativeFlag take effect only under "COMMISSION".
' Under any other code, or with no schedule, the assignment is silently ignored. BuildRow prepares
' a new row from the schedule and the sibling rows, OnFillComplete sets the Percentage requirement
' on filled rows, and Validate checks the amount range for schedule-based details.
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Common
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.DataAccess
Imports CALNENIX.SqlObjects
Imports Milerel.DataServices.Common
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.MembershipInfo

Namespace MembershipInfo

    <Serializable()>
    Public Class MembershipDuesScheduleDetail
        Inherits Generated.MembershipInfo.MembershipDuesScheduleDetail

#Region "Member Variable"

        Dim _IsFilled As Boolean

#End Region

#Region "Construct"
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

#End Region

#Region "Business Property"

        Public Overrides Property AssociatesAllowed As Integer
            Get
                Return MyBase.AssociatesAllowed
            End Get
            Set(value As Integer)
                ' A set made with no schedule or under another approach keeps the previous value.
                If Not Schedule Is Nothing AndAlso Utilities.StringsEqual(Schedule.ScheduleApproachCodeString, "SCHEDULE") Then
                    MyBase.AssociatesAllowed = value
                End If
                ' Flags a count below the sum of the associate class rows. For example, 3 allowed
                ' against children of 2 and 2 gives 3 >= 4 False, so the issue applies. It never
                ' applies outside "SCHEDULE".
                InvalidAssociatesAllowedIssue.Assert(Not Schedule Is Nothing AndAlso Utilities.StringsEqual(Schedule.ScheduleApproachCodeString, "SCHEDULE") AndAlso Not AssociatesAllowed >= GetSumFromDetailAssoc(), Me)
            End Set
        End Property

        Public Overrides Property CumulativeFlag As Boolean
            Get
                Return MyBase.CumulativeFlag
            End Get
            Set(value As Boolean)
                If Not Schedule Is Nothing AndAlso Utilities.StringsEqual(Schedule.ScheduleApproachCodeString, "COMMISSION") Then
                    MyBase.CumulativeFlag = value
                End If
            End Set
        End Property

        Public Overrides Property MinAmount As Decimal
            Get
                Return MyBase.MinAmount
            End Get
            Set(value As Decimal)
                If Not Schedule Is Nothing AndAlso Utilities.StringsEqual(Schedule.ScheduleApproachCodeString, "SCHEDULE") Then
                    MyBase.MinAmount = value
                End If
            End Set
        End Property

        Public Overrides Property WriteoffTolerance As Decimal
            Get
                Return MyBase.WriteoffTolerance
            End Get
            Set(value As Decimal)
                If Not Schedule Is Nothing AndAlso Utilities.StringsEqual(Schedule.ScheduleApproachCodeString, "SCHEDULE") Then
                    MyBase.WriteoffTolerance = value
                End If
            End Set
        End Property

        Public Overrides Property Percentage As Decimal
            Get
                Return MyBase.Percentage
            End Get
            Set(value As Decimal)
                If Not Schedule Is Nothing AndAlso Utilities.StringsEqual(Schedule.ScheduleApproachCodeString, "COMMISSION") Then
                    MyBase.Percentage = value
                End If
            End Set
        End Property

#End Region

#Region "Object Method"
        Public Overrides Sub Validate()
            MyBase.Validate()

            If Not Schedule Is Nothing AndAlso Utilities.StringsEqual(Schedule.ScheduleApproachCodeString, "SCHEDULE") Then
                ' Checks run in order: Min 50 with Max 0 reports the zero maximum, and Min 50 with
                ' Max 40 reports the inverted range. A valid pair such as 0 and 0 or 10 and 20
                ' removes any earlier amount issue.
                If (MaxAmount = 0 AndAlso MinAmount > 0) Then
                    ValidationIssues.Add(New InvalidScheduleAmountIssue(Me, InvalidScheduleAmountIssue.InvalidAmount.MaxAmountCannotBeZero))
                ElseIf (MaxAmount < MinAmount) Then
                    ValidationIssues.Add(New InvalidScheduleAmountIssue(Me, InvalidScheduleAmountIssue.InvalidAmount.MaxAmountLessThanMinAmount))
                Else
                    ' The key is derived from this row, so only this detail's amount issue is
                    ' cleared.
                    Dim key As String = InvalidScheduleAmountIssue.GetKey(Me)
                    If ValidationIssues.Contains(key) Then
                        ValidationIssues.Remove(key)
                    End If
                End If
            End If

        End Sub
#End Region

#Region "private methods"
        ''' <summary>
        ''' Adds AssociatesAllowed over every associate class row of this detail; with no rows the
        ''' sum is 0.
        ''' </summary>
        Private Function GetSumFromDetailAssoc() As Integer
            Dim nSumAssociatesAllowed As Integer = 0
            For Each item As IMembershipDuesScheduleDetailAssociate In Me.AssociateClassProducts
                nSumAssociatesAllowed = nSumAssociatesAllowed + item.AssociatesAllowed
            Next
            Return nSumAssociatesAllowed
        End Function

        ''' <summary>
        ''' Clears the named child's IsFilled flag when that child exists; a missing child is
        ''' ignored.
        ''' </summary>
        Private Sub RefreshChildObject(ChildObjectName As String)
            If Not Me.Children(ChildObjectName) Is Nothing Then
                Me.Children(ChildObjectName).IsFilled = False
            End If
        End Sub

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            ' BasisFrom is set first, from the rows already in the container.
            Me.BasisFrom = GetDefaultBasisFrom()

            ' Check the DefaultAssociatesAllowed
            If Not Schedule Is Nothing Then
                If Schedule.LimitAssociatesFlag Then
                    ' Goes through the overridden setter, so the schedule default is copied only
                    ' when the approach is also "SCHEDULE".
                    AssociatesAllowed = Schedule.DefaultAssociatesAllowed
                End If
            End If

            'if the ScheduleApproach selected is "COMMISSION"
            If Not Schedule Is Nothing AndAlso Utilities.StringsEqual(Schedule.ScheduleApproachCodeString, "COMMISSION") Then
                required(NameOf(Percentage)) = True
                ' Percentage starts at 0 and is required; the overridden setter accepts the value
                ' because the approach is "COMMISSION".
                Percentage = 0.0
            End If

            If Not Schedule Is Nothing AndAlso Not Utilities.StringsEqual(Schedule.ScheduleApproachCodeString, "COMMISSION") Then
                ' MyBase is used because the overridden setter would ignore this assignment
                ' outside "COMMISSION".
                MyBase.CumulativeFlag = False
            End If

            ' CumulativeFlag stays editable only with no schedule or under "COMMISSION".
            MyBase.ReadOnly(NameOf(CumulativeFlag)) = Not (Schedule Is Nothing OrElse Utilities.StringsEqual(Schedule.ScheduleApproachCodeString, "COMMISSION"))
        End Sub


        'use to calculate the default value of the basis from
        Private Function GetDefaultBasisFrom() As Decimal
            Dim temp As Decimal
            ' After sorting by BasisFrom, the last item is taken as the top band, and its BasisTo
            ' plus 0.01 starts the next band; for example, 100.00 gives 100.01. An empty container
            ' or a zero BasisTo leaves the Decimal default of 0.
            Dim itemDetails As IMembershipDuesScheduleDetails = CType(Me.Container, IMembershipDuesScheduleDetails)
            If itemDetails.Count > 0 Then
                itemDetails.Sort("BasisFrom", System.ComponentModel.ListSortDirection.Ascending)
                If itemDetails(itemDetails.Count - 1).BasisTo > 0 Then
                    temp = itemDetails(itemDetails.Count - 1).BasisTo + 0.01
                End If
            End If
            Return temp
        End Function

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()

            ' Set Percentage to required if the ScheduleApproach selected is "COMMISSION"
            required(NameOf(Me.Percentage)) = Not Schedule Is Nothing AndAlso Utilities.StringsEqual(Schedule.ScheduleApproachCodeString, "COMMISSION")
        End Sub

#End Region

    End Class

End Namespace
