' Customizes the generated household member object. EndDate is always locked, and the role code is
' locked when the role is HOUSEHOLD; these locks are reapplied after a fill, after a new row is
' built and after each role change. InactivateMember is the one place that unlocks EndDate to
' write it. The inactive status description, role display order and age in years are worked out on
' first read from the linked customer or cached code tables, then cached, with Nothing or -1
' meaning not yet computed. Validate checks the customer key and that the begin date is not after
' the end date.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core


Namespace CustomerInfo

  <Serializable()> Public Class CustomerHouseholdMember

    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerHouseholdMember

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Locks are applied after the base fill, so they reflect the role code that was loaded.
    ''' </summary>
    Public Overrides Sub OnFillComplete()
      MyBase.OnFillComplete()
      SetReadOnly()
    End Sub

    ''' <summary>
    ''' New rows get the same locks, so a caller can only set EndDate through InactivateMember.
    ''' </summary>
    Protected Overrides Sub BuildRow()
      MyBase.BuildRow()
      SetReadOnly()
    End Sub

    ''' <summary>
    ''' Does nothing if the member is already inactive. Otherwise the member ends yesterday, or on
    ''' BeginDate if that is later. For example, a member who begins tomorrow gets EndDate equal to
    ''' BeginDate. EndDate is unlocked only for this one write.
    ''' </summary>
    Public Overrides Sub InactivateMember()
      If Me.ActiveFlag Then

        ' Set EndDate to yesterday if not already ended for this member.
        Me.ReadOnly("EndDate") = False
        Dim EffectiveEndDate As Date = [Global].ServerDateTime.Date().AddDays(-1)
        If BeginDate > EffectiveEndDate Then EffectiveEndDate = BeginDate
        EndDate = EffectiveEndDate
        Me.ReadOnly("EndDate") = True
      End If
    End Sub

    Public Overrides Sub Validate()
      MyBase.Validate()

      Dim EffectiveEndDate As Date
      ' An empty EndDate counts as open-ended, so the date check below passes for any BeginDate.
      If EndDate = Nothing Then
        EffectiveEndDate = Date.MaxValue
      Else
        EffectiveEndDate = EndDate
      End If

      Call CustomerValidator.Assert(Me, "MasterCustomerId", "SubCustomerId", "", "", True)

      ' Begin Date should be lesser Than or Equal to End Date
      Call HouseholdMemberDateIssue.Assert(Me.BeginDate > EffectiveEndDate, Me, "Begin Date/End Date")

    End Sub

#Region "   Public overridded properties"

    Public Overrides ReadOnly Property MemberName() As String
      Get
        If Not Me.CustomerInfo Is Nothing Then
          Return Me.CustomerInfo.LastFirstName
        End If
        Return String.Empty
      End Get
    End Property

    Public Overrides Property EndDate() As Date
      Get
        Return MyBase.EndDate
      End Get

      Set(ByVal Value As Date)
        MyBase.EndDate = Value
      End Set

    End Property

    Public Overrides ReadOnly Property Age() As String
      Get
        If Not Me.CustomerInfo Is Nothing Then
          Return Me.CustomerInfo.Age
        End If
        Return String.Empty
      End Get
    End Property

    ''' <summary>
    ''' Nothing means the value has not been computed yet. After the first read it holds either ""
    ''' or a description, and it is not recomputed.
    ''' </summary>
    Private _CustomerInactiveStatusCodeDesc As String = Nothing
    Public Overrides ReadOnly Property CustomerInactiveStatusCodeDesc() As String
      Get

        ' Return the description of HH Member's Customer's inactive status
        If _CustomerInactiveStatusCodeDesc Is Nothing Then
          _CustomerInactiveStatusCodeDesc = ""
          If Not Me.CustomerInfo Is Nothing Then
            Dim code As API.ApplicationInfo.IApplicationCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("CUS", "CUSTOMER_STATUS", Me.CustomerInfo.CustomerStatusCodeString)
            If Not code Is Nothing Then
              ' The description is returned only when the status code's Option2, in upper case, is
              ' not ACTIVE.
              If Not String.Equals(code.Option2.ToUpper(), "ACTIVE") Then
                _CustomerInactiveStatusCodeDesc = code.Description
              End If
            End If
          End If

        End If
        Return _CustomerInactiveStatusCodeDesc
      End Get
    End Property

    ''' <summary>
    ''' The -1 sentinel is reset by the HouseholdRoleCode setter, so the next read looks up the new
    ''' role's order. A role with no code entry gives 0.
    ''' </summary>
    Private _MemberRoleDisplayOrder As Integer = -1
    Public Overrides ReadOnly Property MemberRoleDisplayOrder() As Integer
      Get
        If _MemberRoleDisplayOrder = -1 Then
          _MemberRoleDisplayOrder = 0
          Dim Code As API.ApplicationInfo.IApplicationCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("CUS", "HOUSEHOLD_MEMBER_ROLE", Me.HouseholdRoleCodeString)
          If Not Code Is Nothing Then
            _MemberRoleDisplayOrder = Code.DisplayOrder
          End If
        End If
        Return _MemberRoleDisplayOrder

      End Get
    End Property

    Private _AgeYear As Integer = -1
    Public Overrides ReadOnly Property AgeYear() As Integer
      Get
        If _AgeYear = -1 Then
          _AgeYear = 0
          If Not Me.CustomerInfo Is Nothing Then
            If Me.CustomerInfo.BirthDate <> Nothing Then
              ' This is the difference in years, minus 1 if this year's birthday has not come yet.
              ' For example, a difference of 34 with the birthday later this month gives 33. A
              ' negative result is clamped to 0.
              _AgeYear = [Global].App.ServerDateTime.Year - Me.CustomerInfo.BirthDate.Year
              If [Global].App.ServerDateTime.Month < Me.CustomerInfo.BirthDate.Month Then
                _AgeYear = _AgeYear - 1
              ElseIf [Global].App.ServerDateTime.Month = Me.CustomerInfo.BirthDate.Month Then
                If [Global].App.ServerDateTime.Day < Me.CustomerInfo.BirthDate.Day Then
                  _AgeYear = _AgeYear - 1
                End If
              End If
            End If
          End If
          If _AgeYear < 0 Then
            _AgeYear = 0
          End If
        End If
        Return _AgeYear
      End Get
    End Property

    Public Overrides Property HouseholdRoleCode() As CALNENIX.API.Core.ICode
      Get
        Return MyBase.HouseholdRoleCode
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        ' The old role is kept so that an invalid HOUSEHOLD assignment can be reverted to it.
        Dim OldHouseholdRole As String = MyBase.HouseholdRoleCodeString
        MyBase.HouseholdRoleCode = Value

        ' HOUSEHOLD role can be assigned to a household constituent only.
        If String.Equals(Value.Code, "HOUSEHOLD") Then
          If Me.CustomerInfo Is Nothing OrElse Not String.Equals(Me.CustomerInfo.CustomerClassCodeString, "HOUSEHOLD") Then
            ' The role is reverted to the old code before the issue is raised, so the object never
            ' keeps the rejected role.
            MyBase.HouseholdRoleCode = MyBase.HouseholdRoleCode.List(OldHouseholdRole).ToCodeObject
            Call InvalidHouseholdRoleIssue.Assert(True, Me, "Household role can be assigned to a household constituent only.")
          End If
        End If
        Call SetReadOnly()
        ' Clears the cached display order so that it is looked up again for the new role.
        _MemberRoleDisplayOrder = -1
      End Set
    End Property

    Public Overrides ReadOnly Property ActiveFlag() As Boolean
      Get
        ' An EndDate of today already makes the member inactive; an empty EndDate means active.
        If EndDate <> Nothing AndAlso EndDate <= [Global].ServerDateTime.Date() Then
          Return False
        Else
          Return True
        End If
      End Get
    End Property

#End Region


#Region "   Private Class methods"

    Private Sub SetReadOnly()
      ' EndDate stays locked here and is unlocked only inside InactivateMember.
      Me.ReadOnly("HouseholdRoleCode") = String.Equals(Me.HouseholdRoleCodeString, "HOUSEHOLD")
      Me.ReadOnly("EndDate") = True
    End Sub

#End Region

  End Class

End Namespace
