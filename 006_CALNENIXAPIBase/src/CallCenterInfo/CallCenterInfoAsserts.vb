' Extends generated call-center business objects with validation and a cached count of open calls.
' The assignments collection flags changed staff assignments that duplicate another entry's staff
' user, call topic and subcode. Each assignment keeps CallsAssigned in step with a count of
' unresolved contact-tracking activities, computed once and reused until the staff user, topic or
' subcode is set to a different code. The parameters object requires a URL for each default option
' slot that has a code. DuplicateStaffAssignment is the issue type the collection adds and later
' removes by type.
Imports CALNENIX.API.Core

Namespace CallCenterInfo

    <Global.System.Serializable()>
    Public Class CallCenterParameters
        Inherits CALNENIX.API.Generated.CallCenterInfo.CallCenterParameters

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

    End Class

    <Global.System.Serializable()>
    Public Class CallCenterStaffAssignments
        Inherits CALNENIX.API.Generated.CallCenterInfo.CallCenterStaffAssignments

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

        'Removes the duplicate staff issues, then adds one for each changed assignment that has a duplicate in the collection
        Protected Overrides Function Validate() As Boolean
            MyBase.Validate()
            ' The issues are copied first, so every DuplicateStaffAssignment of the last run is
            ' removed without changing the collection being enumerated.
            For Each Issue As Validation.IIssue In Me.ValidationIssues.Cast(Of Validation.IIssue)().ToList()
                If TypeOf (Issue) Is DuplicateStaffAssignment Then
                    Me.ValidationIssues.Remove(Issue)
                End If
            Next
            ' Only Dirty or Created assignments are checked, so two unchanged duplicates loaded
            ' together raise nothing.
            For Each StaffAssignment As CALNENIX.API.CallCenterInfo.ICallCenterStaffAssignment In Me

                With StaffAssignment
                    If .ObjectState = CALNENIX.Enumerations.BusinessObjectState.Dirty OrElse .ObjectState = CALNENIX.Enumerations.BusinessObjectState.Created Then
                        Dim Filters As New System.Collections.Specialized.ListDictionary
                        With Filters
                            .Add("StaffUserID", StaffAssignment.StaffUserIDString)
                            .Add("CallTopicCode", StaffAssignment.CallTopicCodeString)
                            .Add("CallTopicSubcode", StaffAssignment.CallTopicSubcodeString)
                        End With
                        ' FindAll matches on the three code strings and may return the assignment
                        ' itself, which the id comparison below skips; a Nothing result means no
                        ' match and nothing is added.
                        Dim OtherAssignments As CALNENIX.API.Core.IBusinessObject() = Me.FindAll(Filters)
                        If Not OtherAssignments Is Nothing Then
                            For Each OtherAssignment As CALNENIX.API.CallCenterInfo.ICallCenterStaffAssignment In OtherAssignments
                                If OtherAssignment.CallCenterStaffAssignmentId <> StaffAssignment.CallCenterStaffAssignmentId Then
                                    ' The issue is built for the changed assignment but stored in
                                    ' the collection's own ValidationIssues, where the removal
                                    ' loop above finds it on the next pass.
                                    Me.ValidationIssues.Add(New DuplicateStaffAssignment(StaffAssignment))
                                    ' Stops after the first other match, so a new A matching
                                    ' unchanged B and C yields one issue, for A only.
                                    Exit For
                                End If
                            Next
                        End If

                    End If

                End With

            Next
            ' IsValid covers the issues left by the base pass plus the duplicates just added.
            Return IsValid
        End Function
    End Class

    <Global.System.Serializable()>
    Public Class CallCenterParameter
        Inherits CALNENIX.API.Generated.CallCenterInfo.CallCenterParameter

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub
        Public Overrides Sub Validate()
            MyBase.Validate()
            ' A URL is required only for option slots that have a code. A slot whose code is empty
            ' clears the issue it raised before.
            OptionURLIsRequired.Assert("DefaultOptionCode1", DefaultOptionCode1String.Length > 0 AndAlso DefaultOptionUrl1.Length = 0, Me)
            OptionURLIsRequired.Assert("DefaultOptionCode2", DefaultOptionCode2String.Length > 0 AndAlso DefaultOptionUrl2.Length = 0, Me)
            OptionURLIsRequired.Assert("DefaultOptionCode3", DefaultOptionCode3String.Length > 0 AndAlso DefaultOptionUrl3.Length = 0, Me)

        End Sub
    End Class

    <Global.System.Serializable()>
    Public Class CallCenterStaffAssignment
        Inherits CALNENIX.API.Generated.CallCenterInfo.CallCenterStaffAssignment

        ''' <summary>
        ''' True while _TotalCallsAssigned holds the count for the current staff user, topic and
        ''' subcode; the three setters below reset it.
        ''' </summary>
        Private _IsCallsAssignedCalculated As Boolean = False
        Private _TotalCallsAssigned As Integer
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        Public Overrides Property CallTopicCode As CALNENIX.API.Core.ICode
            Get
                Return MyBase.CallTopicCode
            End Get
            Set(value As CALNENIX.API.Core.ICode)

                ' Only a change of code clears the cache; assigning the same code again keeps the
                ' stored count.
                If MyBase.CallTopicCodeString <> value.Code Then
                    _IsCallsAssignedCalculated = False
                End If
                MyBase.CallTopicCode = value
            End Set
        End Property

        Public Overrides Property CallTopicSubcode As CALNENIX.API.Core.ICode
            Get
                Return MyBase.CallTopicSubcode
            End Get
            Set(value As CALNENIX.API.Core.ICode)
                If MyBase.CallTopicSubcodeString <> value.Code Then
                    _IsCallsAssignedCalculated = False
                End If
                MyBase.CallTopicSubcode = value
            End Set
        End Property

        Public Overrides Property StaffUserID As CALNENIX.API.Core.ICode
            Get
                Return MyBase.StaffUserID
            End Get
            Set(value As CALNENIX.API.Core.ICode)
                If MyBase.StaffUserIDString <> value.Code Then
                    _IsCallsAssignedCalculated = False
                End If
                MyBase.StaffUserID = value
            End Set
        End Property

        Public Overrides ReadOnly Property TotalCallsAssigned As Integer
            Get
                ' Computed on first read and reused until a setter clears the flag, so the two
                ' reads in Validate run the query at most once.
                If _IsCallsAssignedCalculated = False Then
                    _IsCallsAssignedCalculated = True
                    _TotalCallsAssigned = ComputeCallsAssigned()
                End If
                Return _TotalCallsAssigned
            End Get
        End Property

        Public Overrides Function ComputeCallsAssigned() As Integer
            ' With no staff user, or with neither topic nor subcode, no query runs and the count
            ' is 0.
            If (StaffUserIDString.Length = 0 OrElse (CallTopicCodeString.Length = 0 AndAlso CallTopicSubcodeString.Length = 0)) Then
                Return 0
            Else
                ' Loads open contact-tracking activities for this staff user from the CustomerInfo
                ' collection, narrowed by whichever codes are set.
                Dim AOL As API.CustomerInfo.ICustomerActivities = Me.GetCollection(Enumerations.NamespaceEnum.CustomerInfo, "CustomerActivities")
                With AOL
                    .Filter.Add("ActivityCode", "CONTACTTRACKING")
                    .Filter.Add("ResolvedFlag", "N")
                    .Filter.Add("StaffUserId", StaffUserIDString)
                    ' An empty topic or subcode is left out of the filter and so matches any
                    ' value; user U1 with topic T and no subcode counts U1's open activities under
                    ' T for every subcode.
                    If CallTopicCodeString.Length > 0 Then
                        .Filter.Add("CallTopicCode", CallTopicCodeString)
                    End If
                    If CallTopicSubcodeString.Length > 0 Then
                        .Filter.Add("CallTopicSubcode", CallTopicSubcodeString)
                    End If
                    ' Count after Fill is the number of rows that passed all the filters added
                    ' above.
                    .Fill()
                    Return .Count
                End With
            End If
        End Function

        Public Overrides Sub Validate()
            MyBase.Validate()
            ' Writes CallsAssigned only when it differs from the computed total, so an unchanged
            ' count leaves the property untouched.
            If Not CallsAssigned = TotalCallsAssigned Then
                CallsAssigned = TotalCallsAssigned
            End If
        End Sub
    End Class

    <Global.System.Serializable()> _
    Partial Public Class DuplicateStaffAssignment
        Inherits Validation.IssueBase

        ''' <summary>
        ''' Passes the assignment to the base as the owning object, with no property name.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As CALNENIX.API.CallCenterInfo.ICallCenterStaffAssignment)
            MyBase.New(BusinessObject, String.Empty, Validation.IssueSeverityEnum.Error, Nothing, False, "The staff user is already assigned to this call topic and subcode.")
        End Sub

        Public Shared Shadows Function GetKey(ByVal BusinessObject As CALNENIX.API.CallCenterInfo.ICallCenterStaffAssignment) As String
            ' The cast to IBusinessObject gives access to Guid, which the assignment interface is
            ' not shown to expose; the key has an empty property slot.
            Return String.Format("{0}:{1}:", CType(BusinessObject, IBusinessObject).Guid, GetType(DuplicateStaffAssignment).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.CallCenterInfo.ICallCenterStaffAssignment)

            If Expression Then
                CType(BusinessObject, IBusinessObject).ValidationIssues.Add(New DuplicateStaffAssignment(BusinessObject))
            Else
                CType(BusinessObject, IBusinessObject).ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class

End Namespace
