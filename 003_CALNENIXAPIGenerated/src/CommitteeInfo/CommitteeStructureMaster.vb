Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CommitteeInfo
Imports CALNENIX.Enumerations
Imports System.ComponentModel
Imports CALNENIX.API.CustomerInfo

Namespace CommitteeInfo
    ''' <summary>
    ''' One committee structure record: a master customer, a sub-customer, a date range and a
    ''' description, with composite Details and Members collections and a Customer reference. Three
    ''' further values live in Friend fields rather than in the schema-backed Getter store.
    ''' </summary>
    <Description("Committee  Structure Master"), Serializable()> Public Class CommitteeStructureMaster
        Inherits BusinessObject
        Implements ICommitteeStructureMaster

#Region " Constructors "

        ''' <summary>
        '''  Parameterless constructor.  Needed for Serialization.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()

            MyBase.New()

        End Sub

        ''' <summary>
        '''  Constructor for a new, empty, object.
        ''' </summary>
        ''' <param name="Container"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal [Container] As IBusinessObjectCollection)

            'Overload New-default-obj
            MyBase.new([Container], Nothing)

        End Sub

        ''' <summary>
        '''  Constructor intended for Fill operations.
        ''' </summary>
        ''' <param name="Container"></param>
        ''' <param name="Row"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal [Container] As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)

            'Overload New-fill-obj
            MyBase.new([Container], Row)

        End Sub

        ''' <summary>
        '''  Private constructor used to create schemas.
        ''' </summary>
        ''' <param name="Schema"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal [Schema] As ISchema)

            MyBase.New([Schema])

        End Sub

#End Region

#Region " Serialization "

        ''' <summary>
        '''  Deserialization constructor.
        ''' </summary>
        ''' <param name="info"></param>
        ''' <param name="context"></param>
        ''' <remarks>This constructor is common to all BusinessObjects (except for the ApplicationDataLayer object).</remarks>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

            MyBase.New(info, context)

        End Sub

#End Region

#Region " ICommitteeStructureMaster | Class-derived Behaviors "

#Region " ContainerType "

        ''' <summary>
        '''  Returns the this object's associated Container type.
        ''' </summary>
        ''' <value></value>
        ''' <remarks>The base class BusinessObject uses this value when initializing an object and/or querying its schema.</remarks>
        Public Overrides ReadOnly Property ContainerType() As System.Type

            Get

                ' The base class reads its schema from this collection type, so the Getter names
                ' below must match the property names that CommitteeStructureMasters declares.
                Return GetType(CommitteeStructureMasters)

            End Get

        End Property

#End Region

#Region " CommitteeMasterCustomer Property "

        ''' <summary>
        '''  Specifies the OBJECT that represents the CommitteeMasterCustomer property.
        ''' </summary>
        ''' <remarks>This property also illustrates how a Reference property get/set works.</remarks>
        <System.Xml.Serialization.XmlIgnore()> Public Overridable Property CommitteeMasterCustomer() As String Implements ICommitteeStructureMaster.CommitteeMasterCustomer
            Get
                ' Held as a String, while CommitteeSubCustomer is an Integer, so matching one
                ' against the other needs an explicit conversion.
                Return Me.Getter(Of String)("CommitteeMasterCustomer")
            End Get
            Set(ByVal Value As String)
                Me.Setter("CommitteeMasterCustomer", Value)
            End Set
        End Property

#End Region

#Region " CommitteeSubCustomer Property "

        ''' <summary>
        '''  Specifies the OBJECT that represents the CommitteeSubCustomer property.
        ''' </summary>
        ''' <remarks>This property also illustrates how a Reference property get/set works.</remarks>
        <System.Xml.Serialization.XmlIgnore()> Public Overridable Property CommitteeSubCustomer() As Integer Implements ICommitteeStructureMaster.CommitteeSubCustomer
            Get
                Return Me.Getter(Of Integer)("CommitteeSubCustomer")
            End Get
            Set(ByVal Value As Integer)
                Me.Setter("CommitteeSubCustomer", Value)
            End Set
        End Property

#End Region

#Region " BeginDate Property "

        ''' <summary>
        '''  Specifies the OBJECT that represents the BeginDate property.
        ''' </summary>
        ''' <remarks>This property also illustrates how a Reference property get/set works.</remarks>
        <System.Xml.Serialization.XmlIgnore()> Public Overridable Property BeginDate() As Date Implements ICommitteeStructureMaster.BeginDate
            Get
                ' Date is a value type, so this property cannot report an absent date as Nothing.
                ' Whatever the Getter yields for an unset value is returned as a Date.
                Return Me.Getter(Of Date)("BeginDate")
            End Get
            Set(ByVal Value As Date)
                Me.Setter("BeginDate", Value)
            End Set
        End Property

#End Region

#Region " EndDate Property "

        ''' <summary>
        '''  Specifies the OBJECT that represents the EndDate property.
        ''' </summary>
        ''' <remarks>This property also illustrates how a Reference property get/set works.</remarks>
        <System.Xml.Serialization.XmlIgnore()> Public Overridable Property EndDate() As Date Implements ICommitteeStructureMaster.EndDate
            Get
                ' The same value-type rule as BeginDate applies here.
                Return Me.Getter(Of Date)("EndDate")
            End Get
            Set(ByVal Value As Date)
                Me.Setter("EndDate", Value)
            End Set
        End Property

#End Region

#Region " Description Property "

        ''' <summary>
        '''  Specifies the OBJECT that represents the Description property.
        ''' </summary>
        ''' <remarks>This property also illustrates how a Reference property get/set works.</remarks>
        <System.Xml.Serialization.XmlIgnore()> Public Overridable Property Description() As String Implements ICommitteeStructureMaster.Description
            Get
                Return Me.Getter(Of String)("Description")
            End Get
            Set(ByVal Value As String)
                Me.Setter("Description", Value)
            End Set
        End Property

#End Region

#Region " AddedBy Property "

        ''' <summary>
        '''  Specifies the OBJECT that represents the AddedBy property.
        ''' </summary>
        ''' <remarks>This property also illustrates how a Reference property get/set works.</remarks>
        <System.Xml.Serialization.XmlIgnore()> Public Overridable ReadOnly Property AddedBy() As String Implements ICommitteeStructureMaster.AddedBy
            Get
                Return Me.Getter(Of String)("AddedBy")
            End Get
        End Property

#End Region

#Region " AddedOn Property "

        ''' <summary>
        '''  Specifies the OBJECT that represents the AddedOn property.
        ''' </summary>
        ''' <remarks>This property also illustrates how a Reference property get/set works.</remarks>
        <System.Xml.Serialization.XmlIgnore()> Public Overridable ReadOnly Property AddedOn() As Date Implements ICommitteeStructureMaster.AddedOn
            Get
                Return Me.Getter(Of Date)("AddedOn")
            End Get
        End Property

#End Region

#Region " ChangedBy Property "

        ''' <summary>
        '''  Specifies the OBJECT that represents the ChangedBy property.
        ''' </summary>
        ''' <remarks>This property also illustrates how a Reference property get/set works.</remarks>
        <System.Xml.Serialization.XmlIgnore()> Public Overridable ReadOnly Property ChangedBy() As String Implements ICommitteeStructureMaster.ChangedBy
            Get
                Return Me.Getter(Of String)("ChangedBy")
            End Get
        End Property

#End Region

#Region " ChangedOn Property "

        ''' <summary>
        '''  Specifies the OBJECT that represents the ChangedOn property.
        ''' </summary>
        ''' <remarks>This property also illustrates how a Reference property get/set works.</remarks>
        <System.Xml.Serialization.XmlIgnore()> Public Overridable ReadOnly Property ChangedOn() As Date Implements ICommitteeStructureMaster.ChangedOn
            Get
                Return Me.Getter(Of Date)("ChangedOn")
            End Get
        End Property

#End Region

#Region " ConcurrencyId Property "

        ''' <summary>
        '''  Specifies the OBJECT that represents the ConcurrencyId property.
        ''' </summary>
        ''' <remarks>This property also illustrates how a Reference property get/set works.</remarks>
        <System.Xml.Serialization.XmlIgnore()> Public Overridable ReadOnly Property ConcurrencyId() As Long Implements ICommitteeStructureMaster.ConcurrencyId
            Get
                Return Me.Getter(Of Long)("ConcurrencyId")
            End Get
        End Property

#End Region

#Region " Details Property "

        ''' <summary>
        '''  Specifies the OBJECT that represents the Details property.
        ''' </summary>
        ''' <remarks>This property also illustrates how a Composite property get/set works.</remarks>
        <System.Xml.Serialization.XmlIgnore()> Public Overridable ReadOnly Property Details() As ICommitteeStructureDetails Implements ICommitteeStructureMaster.Details
            Get
                ' ReadOnly means the Details collection object cannot be replaced through this
                ' property, but its contents can still change through the returned reference.
                ' CType throws if the stored object is not ICommitteeStructureDetails.
                Return CType(Me.Getter("Details"), ICommitteeStructureDetails)
            End Get
        End Property

#End Region

#Region " Members Property "

        ''' <summary>
        '''  Specifies the OBJECT that represents the Members property.
        ''' </summary>
        ''' <remarks>This property also illustrates how a Composite property get/set works.</remarks>
        <System.Xml.Serialization.XmlIgnore()> Public Overridable ReadOnly Property Members() As ICommitteeMembers Implements ICommitteeStructureMaster.Members
            Get
                ' As with Details, the Members collection object is fixed but its items are not.
                Return CType(Me.Getter("Members"), ICommitteeMembers)
            End Get
        End Property

#End Region

#Region " Customer Property "

        ''' <summary>
        '''  Specifies the OBJECT that represents the Customer property.
        ''' </summary>
        ''' <remarks>This property also illustrates how a Reference property get/set works.</remarks>
        <System.Xml.Serialization.XmlIgnore()> Public Overridable ReadOnly Property Customer() As ICustomer Implements ICommitteeStructureMaster.Customer
            Get
                ' No setter is exposed, so the customer cannot be replaced through this property.
                Return CType(Me.Getter("Customer"), ICustomer)
            End Get
        End Property

#End Region

#Region " EnforceCommitteeStructureFlag Property "

        ''' <summary>
        '''  Specifies the Objective that represents the EnforceCommitteeStructureFlag property.
        ''' </summary>
        ''' <remarks></remarks>
        Friend _EnforceCommitteeStructureFlag As Boolean
        ''' <summary>
        ''' Backed by a Friend field rather than by Getter, so it is not one of the schema-backed
        ''' values. Code in the same assembly sets it, and it reads False until then.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> Public Overridable ReadOnly Property EnforceCommitteeStructureFlag() As Boolean Implements ICommitteeStructureMaster.EnforceCommitteeStructureFlag
            Get
                Return _EnforceCommitteeStructureFlag
            End Get
        End Property

#End Region

#Region " IsStructureCurrent Property "

        ''' <summary>
        '''  Specifies the Objective that represents the IsStructureCurrent property.
        ''' </summary>
        ''' <remarks></remarks>
        Friend _IsStructureCurrent As Boolean
        ''' <summary>
        ''' Same pattern: code in the same assembly assigns the field, and it reads False until
        ''' assigned.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> Public Overridable ReadOnly Property IsStructureCurrent() As Boolean Implements ICommitteeStructureMaster.IsStructureCurrent
            Get
                Return _IsStructureCurrent
            End Get
        End Property

#End Region

#Region " PositionListForCommittee Property "

        ''' <summary>
        '''  Specifies the Objective that represents the PositionListForCommittee property.
        ''' </summary>
        ''' <remarks></remarks>
        Friend _PositionListForCommittee As ICodeList
        ''' <summary>
        ''' Nothing until code in the same assembly assigns the field, so callers must test for
        ''' Nothing before using the list.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> Public Overridable ReadOnly Property PositionListForCommittee() As ICodeList Implements ICommitteeStructureMaster.PositionListForCommittee
            Get
                Return _PositionListForCommittee
            End Get
        End Property

#End Region

#End Region

#Region " Property Descriptors "

        ''' <summary>
        '''  Returns this object's property descriptors.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            ' One-element array holding just the Bindable filter.
            Dim attributes(0) As System.Attribute
            Dim members As PropertyDescriptorCollection

            ' Ten slots, indexes 0 to 9. Details, Members, Customer and the three Friend-backed
            ' properties are not named. If any of them is bindable, it follows the named ones in
            ' default order.
            Dim properties(9) As String

            'Add the names of the properties that are to be exposed to bindings here.  
            '  All other properties and attached properties will still be accessible 
            '  except that they will not be bindable.
            properties(0) = "CommitteeMasterCustomer"
            properties(1) = "CommitteeSubCustomer"
            properties(2) = "BeginDate"
            properties(3) = "EndDate"
            properties(4) = "Description"
            properties(5) = "AddedBy"
            properties(6) = "AddedOn"
            properties(7) = "ChangedBy"
            properties(8) = "ChangedOn"
            properties(9) = "ConcurrencyId"

            attributes(0) = New System.ComponentModel.BindableAttribute(True)
            ' Only members marked Bindable(True) on the concrete class registered for
            ' ICommitteeStructureMaster are returned.
            members = [App].TypeCache.GetProperties([App].GetAPITypeForInterface(GetType(ICommitteeStructureMaster)), attributes)

            ' The named properties come first, in array order. Any other bindable ones follow in
            ' the collection's default order.
            Return members.Sort(properties)

        End Function

#End Region

    End Class
End Namespace
