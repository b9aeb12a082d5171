Option Strict On
Option Explicit On 
Option Infer Off


Imports CALNENIX.Common
Imports CALNENIX.COM
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.CertificationInfo
Namespace CertificationInfo
    ''' <summary>
    ''' Represents the CertificationCustomerCommittee object
    ''' </summary>

    <Serializable()>
    Public Class CertificationCustomerCommittee : Inherits CALNENIX.API.Generated.CertificationInfo.CertificationCustomerCommittee

#Region "Infrastructure"

#Region "Constructors/Destructors"

        ''' <summary>
        ''' Create a new instance of a CertificationCustomerCommittee object from the serialization constructor.
        ''' </summary>

        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)

        End Sub

        ''' <summary>
        ''' Create a new instance of a CertificationCustomerCommittee object.
        ''' </summary>

        Public Sub New()
            MyBase.New()

        End Sub

        ''' <summary>
        ''' Create a new instance of a CertificationCustomerCommittee object as a child of the specified container.
        ''' </summary>
        ''' <param name="Container">The container object that contains this instance.</param>

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)

        End Sub

        ''' <summary>
        ''' Create a new instance of a CertificationCustomerCommittee object with specific values.
        ''' </summary>
        ''' <param name="Container">The container for this item.</param>
        ''' <param name="Row">Specifies the initial values for this object.</param>

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)

        End Sub

        ''' <summary>
        '''  Create a new instance of a CertificationCustomerCommittee object with a specified schema.
        ''' </summary>
        ''' <param name="Schema">The schema to use for this object.</param>

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)

        End Sub

#End Region

#End Region

#Region "Properties"

        ''' <summary>
        ''' Get CommitteeType 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property CommitteeType As String
            Get
                ' The committee type is derived from MasterCustomerId rather than stored. For
                ' example, "123" gives "COMMITTEE" and "" gives "ADHOC".
                If Me.MasterCustomerId.Length > 0 Then
                    Return "COMMITTEE"
                Else
                    Return "ADHOC"
                End If
            End Get
        End Property

        ''' <summary>
        ''' Returns the label name of the committee.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property CommitteeLabelName As String
            Get
                ' An empty string is returned when no CustomerCommittee is loaded, so callers
                ' never receive Nothing from this property.
                If (Me.CustomerCommittee IsNot Nothing) Then
                    Return Me.CustomerCommittee.LabelName
                Else
                    Return ""
                End If
            End Get
        End Property


        ''' <summary>
        ''' Returns the label name of the committee member.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property CommitteeMemberLabelName As String
            Get
                ' An empty string is returned when no CustomerCommitteeMembers object is loaded.
                If (Me.CustomerCommitteeMembers IsNot Nothing) Then
                    Return Me.CustomerCommitteeMembers.LabelName
                Else
                    Return ""
                End If
            End Get
        End Property

        ''' <summary>
        ''' Property Overrides to manage property values.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Property MasterCustomerId As String
            Get
                Return MyBase.MasterCustomerId
            End Get
            Set(value As String)
                MyBase.MasterCustomerId = value
                ' The new value is stored before any check, so a mismatching value stays assigned.
                ' The check compares what was just stored. Without a parent there is nothing to
                ' compare against, and no issue is asserted.
                If Me.ParentObject Is Nothing Then Return

                If TypeOf Me.ParentObject Is CALNENIX.API.CertificationInfo.ICertificationCustomerCertification Then
                    Dim bFailed As Boolean = Not StringsEqual(MyBase.MasterCustomerId, DirectCast(Me.ParentObject, CALNENIX.API.CertificationInfo.ICertificationCustomerCertification).MasterCustomerId)
                    ' bFailed is True when the ids differ. The message is attached to this object
                    ' through InvalidCommitteeMemberIssue.
                    InvalidCommitteeMemberIssue.Assert(bFailed, Me, "Mastercustomerid must be same with  customer certification Mastercustomerid.")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Property Overrides to manage property values.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Property SubCustomerId As Integer
            Get
                Return MyBase.SubCustomerId
            End Get
            Set(value As Integer)
                MyBase.SubCustomerId = value
                If Me.ParentObject Is Nothing Then Return

                If TypeOf Me.ParentObject Is CALNENIX.API.CertificationInfo.ICertificationCustomerCertification Then
                    ' Both ids are compared as text via CStr. For example, 0 and 0 both become "0"
                    ' and match, while 1 and 0 do not.
                    Dim bFailed As Boolean = Not StringsEqual(CStr(MyBase.SubCustomerId), CStr(DirectCast(Me.ParentObject, CALNENIX.API.CertificationInfo.ICertificationCustomerCertification).SubCustomerId))
                    InvalidCommitteeMemberIssue.Assert(bFailed, Me, "Subcustomerid must be same with  customer certification Subcustomerid.")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Property Overrides to manage property values.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Property CertificationCode As Core.ICode
            Get
                Return MyBase.CertificationCode
            End Get
            Set(value As Core.ICode)
                MyBase.CertificationCode = value
                If Me.ParentObject Is Nothing Then Return

                If TypeOf Me.ParentObject Is CALNENIX.API.CertificationInfo.ICertificationCustomerCertification Then
                    ' The comparison uses CertificationCodeString, read back after the assignment,
                    ' so it reflects the code object just set.
                    Dim bFailed As Boolean = Not StringsEqual(MyBase.CertificationCodeString, DirectCast(Me.ParentObject, CALNENIX.API.CertificationInfo.ICertificationCustomerCertification).CertificationCodeString)
                    InvalidCommitteeMemberIssue.Assert(bFailed, Me, "Certification code must be same with  customer certification's certification code.")
                End If

            End Set
        End Property


        ''' <summary>
        ''' Property Overrides to manage property values.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Property RegistrationDate As DateTime
            Get
                Return MyBase.RegistrationDate
            End Get
            Set(value As DateTime)
                MyBase.RegistrationDate = value
                If Me.ParentObject Is Nothing Then Return

                If TypeOf Me.ParentObject Is CALNENIX.API.CertificationInfo.ICertificationCustomerCertification Then
                    ' DateTime equality compares the full value, including time of day. Two values
                    ' on the same date but with different times count as a mismatch.
                    Dim bFailed As Boolean = Not (MyBase.RegistrationDate = DirectCast(Me.ParentObject, CALNENIX.API.CertificationInfo.ICertificationCustomerCertification).RegistrationDate)
                    InvalidCommitteeMemberIssue.Assert(bFailed, Me, "Registration date must be same with  customer certification registration date.")
                End If
            End Set
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' Set default values for ApplicationDate, RegistrationDate and ParticipationStatusCode.
        ''' </summary>
        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()

            Dim parStatusType As CALNENIX.API.ApplicationInfo.IApplicationType = Nothing
            Dim customerCertification As CALNENIX.API.CertificationInfo.ICertificationCustomerCertification = Nothing
            ' Without a parent, only the base defaults apply. Dates and participation status stay
            ' unset here.
            If Me.ParentObject IsNot Nothing Then

                'CommitteeType set to default pulled from CustomerCommittee object during Save, so nothing to do here

                'Default Status to System value when parent object is made.  (required)
                parStatusType = CachedApplicationData.ApplicationDataCache.ApplicationType("COM", "PARTICIPATION_STATUS")

                ' This assumes any parent implements ICertificationCustomerCertification. There is
                ' no TypeOf test here, so a parent of another type raises InvalidCastException.
                ' The requirement class tests the type first.
                customerCertification = DirectCast(Me.ParentObject, CALNENIX.API.CertificationInfo.ICertificationCustomerCertification)
                Me.ApplicationDate = customerCertification.ApplicationDate
                ' This goes through the RegistrationDate override, which compares the value with
                ' the parent again. Because the value was just taken from the parent, that check
                ' matches and raises nothing.
                Me.RegistrationDate = customerCertification.RegistrationDate
                ' The participation status default is the PrimaryCode of the cached COM
                ' PARTICIPATION_STATUS application type, resolved through this property's code
                ' list.
                Me.ParticipationStatusCode = Me.ParticipationStatusCode.List(parStatusType.PrimaryCode).ToCodeObject()
            End If
        End Sub
#End Region

    End Class
    ''' <summary>
    ''' Represents the CertificationCustomerRequirement object
    ''' </summary>

    <Serializable()>
    Public Class CertificationCustomerRequirement : Inherits CALNENIX.API.Generated.CertificationInfo.CertificationCustomerRequirement

#Region "Infrastructure"

#Region "Constructors/Destructors"

        ''' <summary>
        ''' Create a new instance of a CertificationCustomerRequirement object from the serialization constructor.
        ''' </summary>

        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)

        End Sub

        ''' <summary>
        ''' Create a new instance of a CertificationCustomerRequirement object.
        ''' </summary>

        Public Sub New()
            MyBase.New()

        End Sub

        ''' <summary>
        ''' Create a new instance of a CertificationCustomerRequirement object as a child of the specified container.
        ''' </summary>
        ''' <param name="Container">The container object that contains this instance.</param>

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)

        End Sub

        ''' <summary>
        ''' Create a new instance of a CertificationCustomerRequirement object with specific values.
        ''' </summary>
        ''' <param name="Container">The container for this item.</param>
        ''' <param name="Row">Specifies the initial values for this object.</param>

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)

        End Sub

        ''' <summary>
        '''  Create a new instance of a CertificationCustomerRequirement object with a specified schema.
        ''' </summary>
        ''' <param name="Schema">The schema to use for this object.</param>

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)

        End Sub

#End Region

#End Region

#Region "Properties"

        ''' <summary>
        ''' Returns the description of the certification requirement.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property RequirementDescription As String
            Get
                ' An empty string is returned when the requirement info is not available.
                If (Me.CertificationRequirementInfo IsNot Nothing) Then
                    Return Me.CertificationRequirementInfo.Description
                Else
                    Return ""
                End If
            End Get
        End Property


        ''' <summary>
        ''' Property Overrides to manage property values.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Property CertificationCode As Core.ICode
            Get
                Return MyBase.CertificationCode
            End Get
            Set(value As Core.ICode)
                MyBase.CertificationCode = value
                If Me.ParentObject Is Nothing Then Return

                If TypeOf Me.ParentObject Is CALNENIX.API.CertificationInfo.ICertificationCustomerCertification Then
                    ' This reads CertificationCodeString after the code has been assigned. Without
                    ' a customer certification parent, the code is stored unchecked.
                    Dim bFailed As Boolean = Not StringsEqual(Me.CertificationCodeString, DirectCast(Me.ParentObject, CALNENIX.API.CertificationInfo.ICertificationCustomerCertification).CertificationCodeString)
                    InvalidCustomerRequirementIssue.Assert(bFailed, Me, "Certification code must be same with  customer certification's certification code.")
                End If

            End Set
        End Property


        ''' <summary>
        ''' Property Overrides to manage property values.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Property RequirementId As Core.ICode
            Get
                Return MyBase.RequirementId
            End Get
            Set(value As Core.ICode)
                MyBase.RequirementId = value
                ' This check is against CertificationRequirementInfo, not the parent. When no
                ' requirement info is available, the new id is stored with no check and no
                ' ordering copy.
                If Me.CertificationRequirementInfo Is Nothing Then Return

                Dim bFailed As Boolean = Not StringsEqual(Me.RequirementIdString, Me.CertificationRequirementInfo.RequirementId)
                InvalidCustomerRequirementIssue.Assert(bFailed, Me, "RequirementId must be same with  certification RequirementId.")
                ' Only a matching requirement id copies SortOrder and NthWithinOption from the
                ' requirement info. Both are written through MyBase, so the SortOrder and
                ' NthWithinOption overrides and their parent checks are not run by this copy. On a
                ' mismatch the existing ordering values are left as they were.
                If Not bFailed Then
                    MyBase.SortOrder = CInt(Me.CertificationRequirementInfo.SortOrder)
                    MyBase.NthWithinOption = CertificationRequirementInfo.NthWithinOption
                End If
            End Set
        End Property


        ''' <summary>
        ''' Property Overrides to manage property values.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Property MasterCustomerId As String
            Get
                Return MyBase.MasterCustomerId
            End Get
            Set(value As String)
                MyBase.MasterCustomerId = value
                If Me.ParentObject Is Nothing Then Return

                If TypeOf Me.ParentObject Is CALNENIX.API.CertificationInfo.ICertificationCustomerCertification Then
                    ' The value is stored even when it does not match the parent. The issue
                    ' records the mismatch on this requirement.
                    Dim bFailed As Boolean = Not StringsEqual(MyBase.MasterCustomerId, DirectCast(Me.ParentObject, CALNENIX.API.CertificationInfo.ICertificationCustomerCertification).MasterCustomerId)
                    InvalidCustomerRequirementIssue.Assert(bFailed, Me, "Mastercustomerid must be same with  customer certification Mastercustomerid.")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Property Overrides to manage property values.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Property SubCustomerId As Integer
            Get
                Return MyBase.SubCustomerId
            End Get
            Set(value As Integer)
                MyBase.SubCustomerId = value
                If Me.ParentObject Is Nothing Then Return

                If TypeOf Me.ParentObject Is CALNENIX.API.CertificationInfo.ICertificationCustomerCertification Then
                    ' Same text comparison as the committee class. The issue is reported through
                    ' InvalidCustomerRequirementIssue instead.
                    Dim bFailed As Boolean = Not StringsEqual(CStr(MyBase.SubCustomerId), CStr(DirectCast(Me.ParentObject, CALNENIX.API.CertificationInfo.ICertificationCustomerCertification).SubCustomerId))
                    InvalidCustomerRequirementIssue.Assert(bFailed, Me, "Subcustomerid must be same with  customer certification Subcustomerid.")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Property Overrides to manage property values.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Property RegistrationDate As DateTime
            Get
                Return MyBase.RegistrationDate
            End Get
            Set(value As DateTime)
                MyBase.RegistrationDate = value
                If Me.ParentObject Is Nothing Then Return

                If TypeOf Me.ParentObject Is CALNENIX.API.CertificationInfo.ICertificationCustomerCertification Then
                    ' The dates must match exactly, including time of day. This setter is bypassed
                    ' by SetDefaults, which writes through MyBase.
                    Dim bFailed As Boolean = Not (Me.RegistrationDate = DirectCast(Me.ParentObject, CALNENIX.API.CertificationInfo.ICertificationCustomerCertification).RegistrationDate)
                    InvalidCustomerRequirementIssue.Assert(bFailed, Me, "Registration date must be same with  customer certification registration date.")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Property Overrides to manage property values.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Property SortOrder As Integer
            Get
                Return MyBase.SortOrder
            End Get
            Set(value As Integer)
                MyBase.SortOrder = value
                If Me.ParentObject Is Nothing Then Return

                ' Sort order is only checked when the parent is an ICertificationRequirement.
                ' Under a customer certification parent, any value is accepted here.
                If TypeOf Me.ParentObject Is CALNENIX.API.CertificationInfo.ICertificationRequirement Then
                    Dim bFailed As Boolean = Not (Me.SortOrder = DirectCast(Me.ParentObject, CALNENIX.API.CertificationInfo.ICertificationRequirement).SortOrder)
                    InvalidCustomerRequirementIssue.Assert(bFailed, Me, "Sort order must be same with  certification requirement sortorder.")
                End If
            End Set
        End Property


        ''' <summary>
        ''' Property Overrides to manage property values.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Property NthWithinOption As Long
            Get
                Return MyBase.NthWithinOption
            End Get
            Set(value As Long)
                MyBase.NthWithinOption = value
                If Me.ParentObject Is Nothing Then Return

                ' Same rule as SortOrder: the value is compared only under an
                ' ICertificationRequirement parent, with exact Long equality.
                If TypeOf Me.ParentObject Is CALNENIX.API.CertificationInfo.ICertificationRequirement Then
                    Dim bFailed As Boolean = Not (Me.NthWithinOption = DirectCast(Me.ParentObject, CALNENIX.API.CertificationInfo.ICertificationRequirement).NthWithinOption)
                    InvalidCustomerRequirementIssue.Assert(bFailed, Me, "NthWithinOption must be same with  certification NthWithinOption.")
                End If
            End Set
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' Set default values for ApplicationDate and RegistrationDate.
        ''' </summary>
        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()

            Dim customerCertification As CALNENIX.API.CertificationInfo.ICertificationCustomerCertification = Nothing
            ' Defaults are applied only under a customer certification parent. With no parent, or
            ' a parent of another type, the dates keep the values set by the base defaults.
            If Me.ParentObject IsNot Nothing Then
                'SortOrder, NthWithinOption getting set by interface from Certification Requirements object via RequirementId, so nothing to do here
                If TypeOf Me.ParentObject Is CALNENIX.API.CertificationInfo.ICertificationCustomerCertification Then
                    customerCertification = DirectCast(Me.ParentObject, CALNENIX.API.CertificationInfo.ICertificationCustomerCertification)
                    Me.ApplicationDate = customerCertification.ApplicationDate
                    ' This is written through MyBase on purpose, so the RegistrationDate override
                    ' and its comparison with the parent are skipped. ApplicationDate above goes
                    ' through the normal property.
                    MyBase.RegistrationDate = customerCertification.RegistrationDate

                    'CommitteeStatusCode set to default in back end, so nothing to do here

                End If
            End If
        End Sub
#End Region


    End Class

End Namespace
