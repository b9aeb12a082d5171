' Represents an associate on a membership order line and enforces associate-class rules from the
' line's dues schedule detail. IsAssociateClassLimitDefined loads that detail into
' _ScheduleDetail, and IsCACProductAvailableForClass and IsAssociateExceedsLimit read it
' afterwards, so it must run first. A class change, or a change to ACTIVE, is dropped when the
' class has no product on the schedule or its ACTIVE associates already reach AssociatesAllowed.
' Cancelling an ACTIVE associate, or a CanDelete read that allows deletion, removes this
' customer's subscriptions from the parent line.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Common.Extensions
Imports CALNENIX.Common.Utilities
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.OrderInfo
Imports CALNENIX.Interfaces


Namespace OrderInfo
  <Serializable()> _
  Public Class OrderMembershipAssociate
    Inherits CALNENIX.API.Generated.OrderInfo.OrderMembershipAssociate

#Region " Constructors "
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, _
                   ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub
#End Region

#Region " Fieids "
    Private _ScheduleDetail As IMembershipDuesScheduleDetail
#End Region

#Region " Methods "

    Public Overrides Sub Validate()
      ' Compares the loaded status with the current one, so only an ACTIVE-to-CANCELLED change
      ' removes subscriptions, and it does so before base validation.
      If StringsEqual(CStr(GetOriginalPropertyValue("AssociateStatusCode")), "ACTIVE") AndAlso StringsEqual(AssociateStatusCodeString, "CANCELLED") Then
        RemoveMBRSubscriptions()
      End If
      MyBase.Validate()
    End Sub

    Protected Overrides Sub BuildRow()
      MyBase.BuildRow()
      SetRequiredProperties()
    End Sub

    Public Overrides Sub OnFillComplete()
      MyBase.OnFillComplete()
      SetRequiredProperties()
    End Sub

    Public Overrides ReadOnly Property CanDelete() As Boolean
      Get
        ' Every read that allows deletion also removes subscriptions, so this getter changes the
        ' parent line.
        Dim result As Boolean = MyBase.CanDelete()
        If result Then
          RemoveMBRSubscriptions()
        End If
        Return result
      End Get
    End Property

    ''' <summary>
    ''' AssociateClassCode is required only when the line has a dues schedule whose detail lists
    ''' class products; it is re-evaluated after BuildRow and after each fill.
    ''' </summary>
    Private Sub SetRequiredProperties()
      If Me.OrderDetail.DuesScheduleId.Length > 0 AndAlso IsAssociateClassLimitDefined() Then
        Required("AssociateClassCode") = True
      Else
        Required("AssociateClassCode") = False
      End If
    End Sub
#End Region

#Region " Properties "
    Public Overrides ReadOnly Property AssociateName As String
      Get
        If Not Me.Customer Is Nothing Then
          Return Me.Customer.LastFirstName
        End If
        Return String.Empty
      End Get
    End Property

    Public Overrides ReadOnly Property AssociateJobTitle As String
      Get
        Dim jobTitle As String = ""
        If Not Me.Customer Is Nothing Then
          ' The address detail with PrioritySeq 0 supplies the job title; otherwise an empty
          ' string is returned.
          Dim primaryAddress As ICustomerAddressDetail = DirectCast(Me.Customer.AddressDetails.FindObject("PrioritySeq", 0), ICustomerAddressDetail)
          If Not primaryAddress Is Nothing Then
            jobTitle = primaryAddress.JobTitle
          End If
        End If
        Return jobTitle
      End Get
    End Property

    Public Overrides Property AssociateClassCode() As ICode
      Get
        Return MyBase.AssociateClassCode
      End Get
      Set(ByVal value As ICode)
        ' An invalid class leaves the value unchanged; only the issues asserted in IsChangeValid
        ' report it.
        If IsChangeValid(value.Code) Then
          MyBase.AssociateClassCode = value
        End If
      End Set
    End Property

    Public Overrides Property AssociateStatusCode() As ICode
      Get
        Return MyBase.AssociateStatusCode
      End Get
      Set(ByVal value As ICode)
        ' Only ACTIVE with a class already set is checked; any other status, or ACTIVE without a
        ' class, is stored directly.
        If value.Code = "ACTIVE" AndAlso AssociateClassCodeString.Length > 0 Then
          If IsChangeValid(AssociateClassCodeString) Then
            MyBase.AssociateStatusCode = value
          End If
        Else
          MyBase.AssociateStatusCode = value
        End If
      End Set
    End Property

    ''' <summary>
    ''' True without checks when there is no order line. The product test runs only after
    ''' IsAssociateClassLimitDefined has set _ScheduleDetail, and the count limit only after that
    ''' test passes.
    ''' </summary>
    Private Function IsChangeValid(ByVal AssociateClass As String) As Boolean
      Dim isValid As Boolean = True
      If Not Me.OrderDetail Is Nothing Then
        If Me.OrderDetail.DuesScheduleId.Length > 0 AndAlso IsAssociateClassLimitDefined() Then
          If Not IsCACProductAvailableForClass(AssociateClass) Then
            isValid = False
            'raise issue
          End If
        End If
        ' Asserted on every call with the outcome: False for a valid class, True otherwise.
        InvalidAssociateClassIssue.Assert(Not isValid, Me.OrderDetail)
        If isValid Then
          isValid = IsAssociateExceedsLimit(AssociateClass)
        End If
      End If
      Return isValid
    End Function
    Private Function IsCACProductAvailableForClass(ByVal AssociateClass As String) As Boolean
      Dim CollAssociateClass As IMembershipDuesScheduleDetailAssociate = Nothing
      CollAssociateClass = DirectCast(Me._ScheduleDetail.AssociateClassProducts.FindObject("AssociateClassCode", AssociateClass), IMembershipDuesScheduleDetailAssociate)
      Return Not CollAssociateClass Is Nothing
    End Function
    Private Function IsAssociateClassLimitDefined() As Boolean
      Dim ClassLimitFlag As Boolean = False
      If Me.OrderDetail.DuesScheduleId.Length > 0 Then
        _ScheduleDetail = Me.OrderDetail.GetScheduleDetailForCustomer()
        If Not _ScheduleDetail Is Nothing AndAlso _ScheduleDetail.AssociateClassProducts.Count > 0 Then
          ClassLimitFlag = True
        End If
      End If
      Return ClassLimitFlag
    End Function
    ''' <summary>
    ''' Returns False when the limit is reached and True otherwise, including when the schedule is
    ''' not found, is unlimited, or has no product for the class. For example, with
    ''' AssociatesAllowed 3, two ACTIVE associates pass (2 &lt; 3) and three fail (3 &gt;= 3).
    ''' </summary>
    Private Function IsAssociateExceedsLimit(ByVal AssociateClass As String) As Boolean
      Dim MembershipSchedule As IMembershipDuesSchedule = Nothing
      Dim CollAssociateClass As IMembershipDuesScheduleDetailAssociate = Nothing
      Dim CurMemAssoClassCount As Integer = 0

      InvalidNoOfAssociatesIssue.Assert(False, Me, 0, "")

      If Me.OrderDetail.DuesScheduleId.Length > 0 AndAlso Not _ScheduleDetail Is Nothing AndAlso _ScheduleDetail.AssociateClassProducts.Count > 0 Then
        MembershipSchedule = DirectCast(Me.OrderDetail.PriceItem.Schedules.FindObject("ScheduleId", _ScheduleDetail.ScheduleId), IMembershipDuesSchedule)
        If Not MembershipSchedule Is Nothing Then
          If MembershipSchedule.LimitAssociatesFlag Then
            CollAssociateClass = DirectCast(_ScheduleDetail.AssociateClassProducts.FindObject("AssociateClassCode", AssociateClass), IMembershipDuesScheduleDetailAssociate)
            If Not CollAssociateClass Is Nothing Then
              CurMemAssoClassCount = AssociateMemberClassCount(AssociateClass)
              If CurMemAssoClassCount >= CollAssociateClass.AssociatesAllowed Then
                'raise issue
                InvalidNoOfAssociatesIssue.Assert(True, Me, CollAssociateClass.AssociatesAllowed, AssociateClass)
                Return False
              End If
            End If
          End If
        End If
      End If
      Return True
    End Function
    Private Function AssociateMemberClassCount(ByVal AssociateClass As String) As Integer
      Dim AssociateMemberFilter As New System.Collections.Specialized.ListDictionary
      Dim datatableAssociate As IBusinessObject() = Nothing
      Dim ClassCount As Integer = 0

      With AssociateMemberFilter
        .Add("AssociateClassCode", AssociateClass)
        .Add("AssociateStatusCode", "ACTIVE")
      End With

      ' Counts associates on this order line matching both class and ACTIVE status; a Nothing
      ' result counts as zero.
      datatableAssociate = Me.OrderDetail.MembershipAssociates.FindAll(AssociateMemberFilter)
      If Not datatableAssociate Is Nothing Then
        ClassCount = datatableAssociate.Length
      End If
      Return ClassCount
    End Function
    Private Sub RemoveMBRSubscriptions()
      If Not ParentObject Is Nothing AndAlso TypeOf (ParentObject) Is CALNENIX.API.OrderInfo.IOrderDetail Then
        Dim MainParentDetail As IOrderDetail = DirectCast(ParentObject, IOrderDetail)
        If MainParentDetail.MembershipSubscriptions IsNot Nothing AndAlso MainParentDetail.MembershipSubscriptions.Count > 0 Then
          Dim MemberSubscriptionCount As Integer = MainParentDetail.MembershipSubscriptions.Count
          ' Walks backwards so a removal does not shift indexes still to be visited.
          For i As Integer = MemberSubscriptionCount - 1 To 0 Step -1
            With MainParentDetail
              If StringsEqual(.MembershipSubscriptions(i).MasterCustomerId, MasterCustomerId) AndAlso .MembershipSubscriptions(i).SubCustomerId = SubCustomerId Then
                .MembershipSubscriptions.Remove(.MembershipSubscriptions(i))
              End If
            End With
          Next
        End If
      End If
    End Sub
#End Region

  End Class

End Namespace
