' Represents one customer's committee record for a certification as a business object whose values
' live in the base class's property store, read and written by name through Getter and Setter.
' Each code-valued property has a String companion that reads the same store entry in text form
' and turns text back into a code object through the current code's list. The committee type and
' the two label names come from Friend fields instead of the store. The shared PropertyDescriptors
' function hands data binding the bindable properties of the interface's API type in a fixed
' order.
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core
Imports System.ComponentModel

Namespace CertificationInfo

  ''' <summary>
  ''' Marked Serializable, which is why the SerializationInfo constructor below exists.
  ''' </summary>
  <Serializable()>
  <Description("Certification Customer Committee")>
  Public Class CertificationCustomerCommittee
    Inherits BusinessObject
    Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee

    ''' <summary>
    ''' Backing value for CommitteeType; Friend so other code in the assembly can assign it, and it
    ''' starts as an empty string, which the property returns until then.
    ''' </summary>
    Friend _CommitteeType As String = String.Empty
    ''' <summary>
    ''' Backs CommitteeLabelName outside the property store, so it is not one of the names passed to
    ''' Getter or Setter in this class.
    ''' </summary>
    Friend _CommitteeLabelName As String = String.Empty
    ''' <summary>
    ''' Backs CommitteeMemberLabelName in the same way, starting as an empty string.
    ''' </summary>
    Friend _CommitteeMemberLabelName As String = String.Empty

    ''' <summary>
    ''' Creates the object through the base class's parameterless set-up, with no container.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(Container As IBusinessObjectCollection)
      ' Passes Nothing as the row, so the object belongs to the container but starts without a
      ' DataRow behind it.
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
      ' Hands both the owning collection and an existing DataRow to the base constructor.
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor for the Serializable pattern; the base class restores the state
    ''' from info.
    ''' </summary>
    Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        ' Reports CertificationCustomerCommittees as the collection type for this object.
        Return GetType(CertificationCustomerCommittees)
      End Get
    End Property

    '!Property('link_id':'ORGANIZATION_ID')
    Public Overridable Property OrganizationId() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee.OrganizationId
      Get
        ' Each stored property follows this pattern: the getter reads and the setter writes the
        ' store under a key equal to the property's own name. The list in PropertyDescriptors uses
        ' the same names, so a rename must change both strings.
        Return Getter("OrganizationId")
      End Get
      Set(value As String)
        Setter("OrganizationId", value)
      End Set
    End Property

    '!Property('link_id':'ORGANIZATION_UNIT_ID')
    Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee.OrganizationUnitId
      Get
        Return Getter("OrganizationUnitId")
      End Get
      Set(value As String)
        Setter("OrganizationUnitId", value)
      End Set
    End Property

    '!Property('link_id':'CERTIFICATION_CODE')
    Public Overridable Property CertificationCode() As ICode Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee.CertificationCode
      Get
        Return Getter("CertificationCode")
      End Get
      Set(value As ICode)
        Setter("CertificationCode", value)
      End Set
    End Property
    <DoNotSerialize()>
    Public Property CertificationCodeString() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee.CertificationCodeString
      Get
        ' Reads the same CertificationCode entry as the code property, passing True as the second
        ' Getter argument, and returns the result as a String.
        Return Getter("CertificationCode", True)
      End Get
      Set(value As String)
        ' Looks the text up in the List of the current CertificationCode object and stores the
        ' resulting code object through the CertificationCode setter. A code object must therefore
        ' already be present before this setter runs.
        CertificationCode = CertificationCode.List(value).ToCodeObject
      End Set
    End Property

    '!Property('link_id':'MASTER_CUSTOMER_ID')
    Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee.MasterCustomerId
      Get
        Return Getter("MasterCustomerId")
      End Get
      Set(value As String)
        Setter("MasterCustomerId", value)
      End Set
    End Property

    '!Property('link_id':'SUB_CUSTOMER_ID')
    Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee.SubCustomerId
      Get
        Return Getter("SubCustomerId")
      End Get
      Set(value As Integer)
        Setter("SubCustomerId", value)
      End Set
    End Property

    '!Property('link_id':'REGISTRATION_DATE')
    Public Overridable Property RegistrationDate() As DateTime Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee.RegistrationDate
      Get
        Return Getter("RegistrationDate")
      End Get
      Set(value As DateTime)
        Setter("RegistrationDate", value)
      End Set
    End Property

    '!Property('link_id':'MEMBER_MASTER_CUSTOMER')
    Public Overridable Property MemberMasterCustomer() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee.MemberMasterCustomer
      Get
        Return Getter("MemberMasterCustomer")
      End Get
      Set(value As String)
        Setter("MemberMasterCustomer", value)
      End Set
    End Property

    '!Property('link_id':'MEMBER_SUB_CUSTOMER')
    Public Overridable Property MemberSubCustomer() As Integer Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee.MemberSubCustomer
      Get
        Return Getter("MemberSubCustomer")
      End Get
      Set(value As Integer)
        Setter("MemberSubCustomer", value)
      End Set
    End Property

    '!Property('link_id':'POSITION_CODE')
    Public Overridable Property PositionCode() As ICode Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee.PositionCode
      Get
        Return Getter("PositionCode")
      End Get
      Set(value As ICode)
        Setter("PositionCode", value)
      End Set
    End Property
    <DoNotSerialize()>
    Public Property PositionCodeString() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee.PositionCodeString
      Get
        ' Same entry as PositionCode, read with True as the second Getter argument.
        Return Getter("PositionCode", True)
      End Get
      Set(value As String)
        ' Uses the current PositionCode's List to turn the text into a code object, then assigns
        ' it through the PositionCode setter.
        PositionCode = PositionCode.List(value).ToCodeObject
      End Set
    End Property

    '!Property('link_id':'PARTICIPATION_STATUS_CODE')
    Public Overridable Property ParticipationStatusCode() As ICode Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee.ParticipationStatusCode
      Get
        Return Getter("ParticipationStatusCode")
      End Get
      Set(value As ICode)
        Setter("ParticipationStatusCode", value)
      End Set
    End Property
    <DoNotSerialize()>
    Public Property ParticipationStatusCodeString() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee.ParticipationStatusCodeString
      Get
        ' Same entry as ParticipationStatusCode, read with True as the second Getter argument.
        Return Getter("ParticipationStatusCode", True)
      End Get
      Set(value As String)
        ' Same conversion as the other String setters, and it likewise depends on a
        ' ParticipationStatusCode object already being present.
        ParticipationStatusCode = ParticipationStatusCode.List(value).ToCodeObject
      End Set
    End Property

    '!Property('link_id':'COMMENTS')
    Public Overridable Property Comments() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee.Comments
      Get
        Return Getter("Comments")
      End Get
      Set(value As String)
        Setter("Comments", value)
      End Set
    End Property

    '!Property('link_id':'ADDED_BY')
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee.AddedBy
      Get
        ' The audit and concurrency values have getters only, so this class reads them from the
        ' store but never writes them.
        Return Getter("AddedBy")
      End Get
    End Property

    '!Property('link_id':'ADDED_ON')
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee.AddedOn
      Get
        Return Getter("AddedOn")
      End Get
    End Property

    '!Property('link_id':'CHANGED_BY')
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee.ChangedBy
      Get
        Return Getter("ChangedBy")
      End Get
    End Property

    '!Property('link_id':'CHANGED_ON')
    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee.ChangedOn
      Get
        Return Getter("ChangedOn")
      End Get
    End Property

    '!Property('link_id':'CONCURRENCY_ID')
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee.ConcurrencyId
      Get
        Return Getter("ConcurrencyId")
      End Get
    End Property

    '!Property('link_id':'COMMITTEE_TYPE')
    Public Overridable ReadOnly Property CommitteeType As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee.CommitteeType
      Get
        ' Returned from the Friend field rather than the store, and absent from the name list in
        ' PropertyDescriptors.
        Return _CommitteeType
      End Get
    End Property

    '!Property('link_id':'CUSTOMER_COMMITTEE')
    Public Overridable ReadOnly Property CustomerCommittee As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee.CustomerCommittee
      Get
        ' Read-only customer object taken from the store under CustomerCommittee; it is not in the
        ' sorted name list.
        Return Getter("CustomerCommittee")
      End Get
    End Property

    '!Property('link_id':'COMMITEE_LABEL_NAME')
    Public Overridable ReadOnly Property CommitteeLabelName As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee.CommitteeLabelName
      Get
        Return _CommitteeLabelName
      End Get
    End Property

    '!Property('link_id':'COMMITTEE_MEMBER_LABEL_NAME')
    Public Overridable ReadOnly Property CommitteeMemberLabelName As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee.CommitteeMemberLabelName
      Get
        Return _CommitteeMemberLabelName
      End Get
    End Property

    '!Property('link_id':'CUSTOMER_COMMITTEE_MEMBER')
    Public Overridable ReadOnly Property CustomerCommitteeMembers As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee.CustomerCommitteeMembers
      Get
        ' Returns one ICustomer read from the store under CustomerCommitteeMembers.
        Return Getter("CustomerCommitteeMembers")
      End Get
    End Property

    '!Property('link_id':'APPLICATION_DATE')
    Public Overridable Property ApplicationDate As DateTime Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee.ApplicationDate
      Get
        Return Getter("ApplicationDate")
      End Get
      Set(value As DateTime)
        Setter("ApplicationDate", value)
      End Set
    End Property


    ''' <summary>
    ''' Shared and Shadows, so it hides any base PropertyDescriptors for calls made through this
    ''' type instead of overriding it.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As Global.System.ComponentModel.PropertyDescriptorCollection
      ' create collection, specify all business properties from the interface
      ' file as being bindable to attributes
      '!ApplyDescriptors('CertificationCustomerCommittee':'ICertificationCustomerCommittee')
      Dim Properties As String() = {"OrganizationId", "OrganizationUnitId", "CertificationCode", "MasterCustomerId", "SubCustomerId", "RegistrationDate", "MemberMasterCustomer", "MemberSubCustomer", "PositionCode", "ParticipationStatusCode", "Comments", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "ApplicationDate"}
      ' Passed as the attribute filter to the type cache lookup, so only properties carrying
      ' Bindable(True) are requested.
      Dim Attributes() As Global.System.Attribute = {New Global.System.ComponentModel.BindableAttribute(True)}
      Dim Descriptors As Global.System.ComponentModel.PropertyDescriptorCollection
      ' Asks for the properties of the API type mapped to the interface, not of this class
      ' directly, so the descriptors follow whatever type that mapping returns.
      Descriptors = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerCommittee)), Attributes)
      ' PropertyDescriptorCollection.Sort places the named properties first, in array order, and
      ' the rest after them alphabetically. For example, ApplicationDate comes seventeenth, and
      ' CommitteeType, which is not in the array, follows it.
      Dim SortedProperties As PropertyDescriptorCollection = Descriptors.Sort(Properties)
      Return SortedProperties
    End Function
    '!End ApplyDescriptors
  End Class

  '!End
End Namespace
