Option Strict On

Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports System.ComponentModel

Namespace CustomerInfo

    ''' <summary>
    ''' Data object for one link from a customer to a related customer. Most values are read and
    ''' written by column name through the base Getter and Setter. The Friend fields below are held
    ''' only on the object and are filled by other code in the assembly.
    ''' </summary>
    <Serializable()> <Description("Customer Relationship")>
    Public Class CustomerRelationship
        Inherits BusinessObject
        Implements ICustomerRelationship

        Friend _CustomerRecordType As String = String.Empty
        Friend _IsEntryAutoCreated As Boolean
        Friend _RelationshipTypeFilteredList As ICodeList
        Friend _EndDateString As String = String.Empty
        Friend _PrimaryFamilyContact As String = String.Empty
        Friend _RelationshipTypeDescription As String = String.Empty
        Friend _ReciprocalCodeDescription As String = String.Empty
        Friend _AdditionalRequests As CALNENIX.Interfaces.IRequestSet
        Friend _UpdateReciprocalRelationshipRequest As CALNENIX.Interfaces.IRequest
        Friend _IsRelationshipCreatedByAffiliateManager As Boolean

        Public Sub New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Nothing is cast to DataRow so that the call binds to the (container, row) base
            ' constructor, which here gets no row.
            MyBase.New(Container, CType(Nothing, DataRow))
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor: the runtime looks for this exact signature. Removing it or
        ''' changing its parameters breaks deserialization.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' The collection type that holds these objects.
                Return GetType(CALNENIX.API.Generated.CustomerInfo.CustomerRelationships)
            End Get
        End Property

        ''' <summary>
        ''' CType(Nothing, Long) gives 0. If Getter returns Nothing, this reads 0 and does not
        ''' throw. The same holds for the Integer properties below.
        ''' </summary>
        Public Overridable Property CustomerRelationshipId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.CustomerRelationshipId
            Get
                Return CType(Getter("CustomerRelationshipId"), Long)
            End Get
            Set(ByVal value As Long)
                Setter("CustomerRelationshipId", value)
            End Set
        End Property

        Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.MasterCustomerId
            Get
                Return CType(Getter("MasterCustomerId"), String)
            End Get
            Set(ByVal value As String)
                Setter("MasterCustomerId", value)
            End Set
        End Property

        Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.SubCustomerId
            Get
                Return CType(Getter("SubCustomerId"), Integer)
            End Get
            Set(ByVal value As Integer)
                Setter("SubCustomerId", value)
            End Set
        End Property

        Public Overridable Property RelatedMasterCustomerId() As String Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.RelatedMasterCustomerId
            Get
                Return CType(Getter("RelatedMasterCustomerId"), String)
            End Get
            Set(ByVal value As String)
                Setter("RelatedMasterCustomerId", value)
            End Set
        End Property

        Public Overridable Property RelatedSubCustomerId() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.RelatedSubCustomerId
            Get
                Return CType(Getter("RelatedSubCustomerId"), Integer)
            End Get
            Set(ByVal value As Integer)
                Setter("RelatedSubCustomerId", value)
            End Set
        End Property

        Public Overridable Property RelatedName() As String Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.RelatedName
            Get
                Return CType(Getter("RelatedName"), String)
            End Get
            Set(ByVal value As String)
                Setter("RelatedName", value)
            End Set
        End Property

        Public Overridable Property ReciprocalId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.ReciprocalId
            Get
                Return CType(Getter("ReciprocalId"), Long)
            End Get
            Set(ByVal value As Long)
                Setter("ReciprocalId", value)
            End Set
        End Property

        ''' <summary>
        ''' If Getter returns Nothing, CType gives Date.MinValue, not an empty date. Callers can't
        ''' tell an unset BeginDate from that value.
        ''' </summary>
        Public Overridable Property BeginDate() As Date Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.BeginDate
            Get
                Return CType(Getter("BeginDate"), Date)
            End Get
            Set(ByVal value As Date)
                Setter("BeginDate", value)
            End Set
        End Property

        ''' <summary>
        ''' If Getter returns Nothing, EndDate also reads Date.MinValue. EndDateString is kept in a
        ''' separate field and is not derived from this value.
        ''' </summary>
        Public Overridable Property EndDate() As Date Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.EndDate
            Get
                Return CType(Getter("EndDate"), Date)
            End Get
            Set(ByVal value As Date)
                Setter("EndDate", value)
            End Set
        End Property

        ''' <summary>
        ''' Like the other Boolean flags here, a Nothing value reads as False.
        ''' </summary>
        Public Overridable Property PrimaryEmployerFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.PrimaryEmployerFlag
            Get
                Return CType(Getter("PrimaryEmployerFlag"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("PrimaryEmployerFlag", value)
            End Set
        End Property

        Public Overridable Property FullTimeFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.FullTimeFlag
            Get
                Return CType(Getter("FullTimeFlag"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("FullTimeFlag", value)
            End Set
        End Property

        Public Overridable Property JobFunctionCode() As ICode Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.JobFunctionCode
            Get
                Return CType(Getter("JobFunctionCode"), ICode)
            End Get
            Set(ByVal value As ICode)
                Setter("JobFunctionCode", value)
            End Set
        End Property

        Public Property JobFunctionCodeString() As String
            Get
                ' Passing True reads the same "JobFunctionCode" value as the ICode property, but
                ' in its string form.
                Return CType(Getter("JobFunctionCode", True), String)
            End Get
            Set(ByVal value As String)
                ' The string is resolved against the list of the code currently held.
                ' JobFunctionCode must already return a code object before this setter runs. The
                ' ICode property and this string property share the "JobFunctionCode" value, so
                ' setting one changes the other.
                Me.JobFunctionCode = Me.JobFunctionCode.List.Item(value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property SupervisorName() As String Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.SupervisorName
            Get
                Return CType(Getter("SupervisorName"), String)
            End Get
            Set(ByVal value As String)
                Setter("SupervisorName", value)
            End Set
        End Property

        Public Overridable Property PrimaryContactFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.PrimaryContactFlag
            Get
                Return CType(Getter("PrimaryContactFlag"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Setter("PrimaryContactFlag", value)
            End Set
        End Property

        ''' <summary>
        ''' The audit values AddedBy, AddedOn, ChangedBy and ChangedOn, and ConcurrencyId, have no
        ''' setter in this class. They can only be read through Getter.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        ''' <summary>
        ''' Customer and RelatedCustomer are read-only objects. To change a party, set
        ''' MasterCustomerId and SubCustomerId, or the Related pair.
        ''' </summary>
        Public Overridable ReadOnly Property Customer() As ICustomer Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.Customer
            Get
                Return CType(Getter("Customer"), ICustomer)
            End Get
        End Property

        Public Overridable ReadOnly Property RelatedCustomer() As ICustomer Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.RelatedCustomer
            Get
                Return CType(Getter("RelatedCustomer"), ICustomer)
            End Get
        End Property

        ''' <summary>
        ''' Returns the Friend field, not a Getter value. It stays String.Empty until code in the
        ''' assembly assigns it.
        ''' </summary>
        Public Overridable ReadOnly Property CustomerRecordType() As String Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.CustomerRecordType
            Get
                Return _CustomerRecordType
            End Get
        End Property

        Public Overridable ReadOnly Property AllRelationshipTypes() As ICustomerRelationshipTypes Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.AllRelationshipTypes
            Get
                Return CType(Getter("AllRelationshipTypes"), ICustomerRelationshipTypes)
            End Get
        End Property

        Public Overridable ReadOnly Property RelationshipCodes() As ICustomerRelationshipCodes Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.RelationshipCodes
            Get
                Return CType(Getter("RelationshipCodes"), ICustomerRelationshipCodes)
            End Get
        End Property

        ''' <summary>
        ''' Held in a field, not set through Setter. Changing it never goes through the Setter path
        ''' that the column-backed properties use.
        ''' </summary>
        Public Overridable Property IsEntryAutoCreated() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.IsEntryAutoCreated
            Get
                Return _IsEntryAutoCreated
            End Get
            Set(ByVal value As Boolean)
                _IsEntryAutoCreated = value
            End Set
        End Property

        Public Overridable Property RelationshipCode() As ICode Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.RelationshipCode
            Get
                Return CType(Getter("RelationshipCode"), ICode)
            End Get
            Set(ByVal value As ICode)
                Setter("RelationshipCode", value)
            End Set
        End Property

        Public Property RelationshipCodeString() As String Implements ICustomerRelationship.RelationshipCodeString
            Get
                Return CType(Getter("RelationshipCode", True), String)
            End Get
            Set(ByVal value As String)
                ' Same rule as JobFunctionCodeString: RelationshipCode must already hold a code
                ' object, because its List turns the string into a code.
                Me.RelationshipCode = Me.RelationshipCode.List.Item(value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property RelationshipType() As ICode Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.RelationshipType
            Get
                Return CType(Getter("RelationshipType"), ICode)
            End Get
            Set(ByVal value As ICode)
                Setter("RelationshipType", value)
            End Set
        End Property

        Public Property RelationshipTypeString() As String Implements ICustomerRelationship.RelationshipTypeString
            Get
                Return CType(Getter("RelationshipType", True), String)
            End Get
            Set(ByVal value As String)
                ' RelationshipType must already hold a code object, because its List resolves the
                ' string.
                Me.RelationshipType = Me.RelationshipType.List.Item(value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property ReciprocalCode() As ICode Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.ReciprocalCode
            Get
                Return CType(Getter("ReciprocalCode"), ICode)
            End Get
            Set(ByVal value As ICode)
                Setter("ReciprocalCode", value)
            End Set
        End Property

        Public Property ReciprocalCodeString() As String
            Get
                Return CType(Getter("ReciprocalCode", True), String)
            End Get
            Set(ByVal value As String)
                ' ReciprocalCode must already hold a code object, because its List resolves the
                ' string.
                Me.ReciprocalCode = Me.ReciprocalCode.List.Item(value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' Nothing until code in the assembly assigns _RelationshipTypeFilteredList. No default
        ''' list is made here.
        ''' </summary>
        Public Overridable ReadOnly Property RelationshipTypeFilteredList() As ICodeList Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.RelationshipTypeFilteredList
            Get
                Return CType(_RelationshipTypeFilteredList, ICodeList)
            End Get
        End Property

        Public Overridable ReadOnly Property EndDateString() As String Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.EndDateString
            Get
                Return CType(_EndDateString, String)
            End Get
        End Property

        Public Overridable Property Comments() As String Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.Comments
            Get
                Return CType(Getter("Comments"), String)
            End Get
            Set(ByVal value As String)
                Setter("Comments", value)
            End Set
        End Property

        ''' <summary>
        ''' ActiveFlag has no setter in this class. It is named last in the default binding order.
        ''' </summary>
        Public Overridable ReadOnly Property ActiveFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.ActiveFlag
            Get
                Return CType(Getter("ActiveFlag"), Boolean)
            End Get
        End Property

        Public Overridable ReadOnly Property PrimaryFamilyContact() As String Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.PrimaryFamilyContact
            Get
                Return CType(_PrimaryFamilyContact, String)
            End Get
        End Property

        Public Overridable ReadOnly Property RelationshipTypeDescription() As String Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.RelationshipTypeDescription
            Get
                Return CType(_RelationshipTypeDescription, String)
            End Get
        End Property

        Public Overridable ReadOnly Property ReciprocalCodeDescription() As String Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.ReciprocalCodeDescription
            Get
                Return CType(_ReciprocalCodeDescription, String)
            End Get
        End Property

        ''' <summary>
        ''' The request set is stored and returned by reference. No copy is made, so changes through
        ''' either reference are seen by both.
        ''' </summary>
        Public Overridable Property AdditionalRequests() As CALNENIX.Interfaces.IRequestSet Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.AdditionalRequests
            Get
                Return CType(_AdditionalRequests, CALNENIX.Interfaces.IRequestSet)
            End Get
            Set(ByVal value As CALNENIX.Interfaces.IRequestSet)
                _AdditionalRequests = value
            End Set
        End Property

        Public Overridable Property UpdateReciprocalRelationshipRequest() As CALNENIX.Interfaces.IRequest Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.UpdateReciprocalRelationshipRequest
            Get
                Return CType(_UpdateReciprocalRelationshipRequest, CALNENIX.Interfaces.IRequest)
            End Get
            Set(ByVal value As CALNENIX.Interfaces.IRequest)
                _UpdateReciprocalRelationshipRequest = value
            End Set
        End Property

        ''' <summary>
        ''' Plain field flag, not read or written through Getter or Setter.
        ''' </summary>
        Public Overridable Property IsRelationshipCreatedByAffiliateManager() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerRelationship.IsRelationshipCreatedByAffiliateManager
            Get
                Return CType(_IsRelationshipCreatedByAffiliateManager, Boolean)
            End Get
            Set(ByVal value As Boolean)
                _IsRelationshipCreatedByAffiliateManager = value
            End Set
        End Property

        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            ' Sets the default order of the bindable properties. New String(23) has an upper bound
            ' of 23, so it holds 24 names. The count must grow with the list, or the initializer
            ' fails to compile. Each name must match a property name exactly.
            ' PropertyDescriptorCollection.Sort puts the named properties first in this order and
            ' the rest after them.
            Dim colDefault As String() = New String(23) {"CustomerRelationshipId", _
                        "MasterCustomerId", _
                        "SubCustomerId", _
                        "RelatedMasterCustomerId", _
                        "RelatedSubCustomerId", _
                        "RelatedName", _
                        "ReciprocalId", _
                        "BeginDate", _
                        "EndDate", _
                        "PrimaryEmployerFlag", _
                        "FullTimeFlag", _
                        "JobFunctionCode", _
                        "SupervisorName", _
                        "PrimaryContactFlag", _
                        "AddedBy", _
                        "AddedOn", _
                        "ChangedBy", _
                        "ChangedOn", _
                        "ConcurrencyId", _
                        "RelationshipCode", _
                        "RelationshipType", _
                        "ReciprocalCode", _
                        "Comments", _
                        "ActiveFlag"}

            ' Only descriptors that match Bindable(True) are asked for. A property that is not
            ' bindable will not appear even if it is named in colDefault.
            Dim attrs() As Attribute = New Attribute(0) {New System.ComponentModel.BindableAttribute(True)}
            ' Descriptors are found through the API type registered for ICustomerRelationship, not
            ' through GetType(CustomerRelationship). A property added only to this class may
            ' therefore be left out.
            Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerRelationship)), attrs).Sort(colDefault)
        End Function

    End Class


End Namespace
