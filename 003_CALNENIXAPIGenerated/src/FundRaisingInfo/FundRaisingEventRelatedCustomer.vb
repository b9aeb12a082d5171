' Defines the data-bound objects for customers related to a fund-raising event: an editable
' record, a read-only view row, and a list of view rows. Every property reads or writes a named
' value through the inherited Getter and Setter. The view list builds the schema that maps the
' view row's property names to columns of FND_EVENT_RELATED_CUSTOMER_VW, and its Fill narrows that
' view by id. Each class has a shared PropertyDescriptors that binding code can call; the record
' and the view return their Bindable properties in a fixed order, and the list finds the view's
' version by reflection.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Math

Imports CALNENIX
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo
    ''' <summary>
    ''' Editable record of one customer related to a fund-raising event detail. It holds
    ''' identifiers, three relationship codes, an address link, audit fields and three Pr text
    ''' fields. Each of its code properties has a String companion that reads the code's text and
    ''' sets the code by looking that text up.
    ''' </summary>
    <Serializable()> _
    <Description("Fund Raising Event Related Constituent")> _
    Public Class FundRaisingEventRelatedCustomer
        Inherits BusinessObject
        Implements IFundRaisingEventRelatedCustomer

#Region ":: Class Basic Code"

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        ''' <summary>
        ''' Wraps an existing DataRow owned by the given container; the base class decides how the
        ''' row's values are read.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Serialization constructor with the signature the .NET formatter calls for ISerializable
        ''' types; it passes the stored data straight to the base class.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Ties this item type to its collection type, FundRaisingEventRelatedCustomers, which the
        ''' base class can use when it needs the container class.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(FundRaisingEventRelatedCustomers)
            End Get
        End Property

#End Region

#Region ":: Properties"
        ''' <summary>
        ''' Getter's result is converted implicitly to Long on return, so a Nothing result becomes 0
        ''' rather than raising an error.
        ''' </summary>
        Public Overridable Property FundRaisingEventRelatedCustomerId() As Long
            Get
                Return Getter("FundRaisingEventRelatedCustomerId")
            End Get
            Set(ByVal Value As Long)
                Setter("FundRaisingEventRelatedCustomerId", Value)
            End Set
        End Property
        Public Overridable Property FundRaisingEventDetailId() As Long
            Get
                Return Getter("FundRaisingEventDetailId")
            End Get
            Set(ByVal Value As Long)
                Setter("FundRaisingEventDetailId", Value)
            End Set
        End Property
        ''' <summary>
        ''' Kept as a String, not a number, so any padding in the stored identifier is preserved.
        ''' </summary>
        Public Overridable Property MasterCustomerId() As String
            Get
                Return Getter("MasterCustomerId")
            End Get
            Set(ByVal Value As String)
                Setter("MasterCustomerId", Value)
            End Set
        End Property
        Public Overridable Property SubCustomerId() As Int32
            Get
                Return Getter("SubCustomerId")
            End Get
            Set(ByVal Value As Int32)
                Setter("SubCustomerId", Value)
            End Set
        End Property
        ''' <summary>
        ''' Holds the code object itself; the matching ...CodeString property below works with its
        ''' text form instead.
        ''' </summary>
        Public Overridable Property RelationshipTypeCode() As ICode
            Get
                Return Getter("RelationshipTypeCode")
            End Get
            Set(ByVal Value As ICode)
                Setter("RelationshipTypeCode", Value)
            End Set
        End Property
        ''' <summary>
        ''' Passing True as the second argument to Getter is the only thing that differs from the
        ''' ICode getter; it returns the value as a String.
        ''' </summary>
        Public Property RelationshipTypeCodeString() As String
            Get
                Return Getter("RelationshipTypeCode", True)
            End Get
            Set(ByVal Value As String)
                ' Looks up Value in the list that belongs to the current code object and assigns
                ' the result through the ICode setter, so the change still goes through Setter.
                ' This requires RelationshipTypeCode to be non-null before it is set by text.
                Me.RelationshipTypeCode = Me.RelationshipTypeCode.List(Value).ToCodeObject()
            End Set
        End Property
        Public Overridable Property RelationshipCode() As ICode
            Get
                Return Getter("RelationshipCode")
            End Get
            Set(ByVal Value As ICode)
                Setter("RelationshipCode", Value)
            End Set
        End Property
        Public Property RelationshipCodeString() As String
            Get
                Return Getter("RelationshipCode", True)
            End Get
            Set(ByVal Value As String)
                ' Same lookup pattern as RelationshipTypeCodeString: it needs a current
                ' RelationshipCode object to reach its list.
                Me.RelationshipCode = Me.RelationshipCode.List(Value).ToCodeObject()
            End Set
        End Property
        Public Overridable Property RelationshipStatusCode() As ICode
            Get
                Return Getter("RelationshipStatusCode")
            End Get
            Set(ByVal Value As ICode)
                Setter("RelationshipStatusCode", Value)
            End Set
        End Property
        Public Property RelationshipStatusCodeString() As String
            Get
                Return Getter("RelationshipStatusCode", True)
            End Get
            Set(ByVal Value As String)
                ' Same lookup pattern again; RelationshipStatusCode must already hold a code
                ' object.
                Me.RelationshipStatusCode = Me.RelationshipStatusCode.List(Value).ToCodeObject()
            End Set
        End Property
        Public Overridable Property CustomerAddressId() As Long
            Get
                Return Getter("CustomerAddressId")
            End Get
            Set(ByVal Value As Long)
                Setter("CustomerAddressId", Value)
            End Set
        End Property
        ''' <summary>
        ''' Read-only, so callers can't replace the related address object here; it is reached only
        ''' through the base Getter.
        ''' </summary>
        Public Overridable ReadOnly Property RelatedCustomerAddressInfo() As ICustomerAddress
            Get
                Return Getter("RelatedCustomerAddressInfo")
            End Get
        End Property
        Public Overridable Property CustomerAddressTypeCode() As ICode
            Get
                Return Getter("CustomerAddressTypeCode")
            End Get
            Set(ByVal Value As ICode)
                Setter("CustomerAddressTypeCode", Value)
            End Set
        End Property
        Public Property CustomerAddressTypeCodeString() As String
            Get
                Return Getter("CustomerAddressTypeCode", True)
            End Get
            Set(ByVal Value As String)
                ' Resolves the text through the current CustomerAddressTypeCode's list, so that
                ' property must not be Nothing.
                Me.CustomerAddressTypeCode = Me.CustomerAddressTypeCode.List(Value).ToCodeObject()
            End Set
        End Property
        ''' <summary>
        ''' AddedBy, AddedOn, ChangedBy and ChangedOn have no setters; these audit values can only
        ''' come from the data the object was loaded with.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String
            Get
                Return Getter("AddedBy")
            End Get
        End Property
        Public Overridable ReadOnly Property AddedOn() As DateTime
            Get
                Return Getter("AddedOn")
            End Get
        End Property
        Public Overridable ReadOnly Property ChangedBy() As String
            Get
                Return Getter("ChangedBy")
            End Get
        End Property
        Public Overridable ReadOnly Property ChangedOn() As DateTime
            Get
                Return Getter("ChangedOn")
            End Get
        End Property
        ''' <summary>
        ''' Read-only concurrency value, exposed but never set by this class.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long
            Get
                Return Getter("ConcurrencyId")
            End Get
        End Property
        ''' <summary>
        ''' Returns the related customer as an ICustomer object; the view class below exposes a
        ''' String property with the same name.
        ''' </summary>
        Public Overridable ReadOnly Property RelatedCustomer() As ICustomer
            Get
                Return Getter("RelatedCustomer")
            End Get
        End Property
        ''' <summary>
        ''' PrTitle, PrMessage and PrLogoImageURL are plain string values with no checks in this
        ''' class.
        ''' </summary>
        Public Overridable Property PrTitle() As String
            Get
                Return Getter("PrTitle")
            End Get
            Set(ByVal Value As String)
                Setter("PrTitle", Value)
            End Set
        End Property
        Public Overridable Property PrMessage() As String
            Get
                Return Getter("PrMessage")
            End Get
            Set(ByVal Value As String)
                Setter("PrMessage", Value)
            End Set
        End Property
        Public Overridable Property PrLogoImageURL() As String
            Get
                Return Getter("PrLogoImageURL")
            End Get
            Set(ByVal Value As String)
                Setter("PrLogoImageURL", Value)
            End Set
        End Property

        ''' <summary>
        ''' Gets the Bindable properties of the type registered for IFundRaisingEventRelatedCustomer
        ''' and puts them in a fixed column order.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' VB array bounds are inclusive, so sort(16) has 17 slots, one for each name assigned
            ' below.
            Dim sort(16) As String
            Dim attrs(0) As Attribute

            sort(0) = "FundRaisingEventRelatedCustomerId"
            sort(1) = "FundRaisingEventDetailId"
            sort(2) = "MasterCustomerId"
            sort(3) = "SubCustomerId"
            sort(4) = "RelationshipTypeCode"
            sort(5) = "RelationshipCode"
            sort(6) = "RelationshipStatusCode"
            sort(7) = "CustomerAddressId"
            sort(8) = "CustomerAddressTypeCode"
            sort(9) = "AddedBy"
            sort(10) = "AddedOn"
            sort(11) = "ChangedBy"
            sort(12) = "ChangedOn"
            sort(13) = "ConcurrencyId"
            sort(14) = "PrTitle"
            sort(15) = "PrMessage"
            sort(16) = "PrLogoImageURL"
            ' The single attribute filter keeps only properties marked Bindable(True).
            attrs(0) = New System.ComponentModel.BindableAttribute(True)

            ' The type is resolved from the interface through App rather than taken as this class,
            ' so a registered subclass's properties are described; the lookup goes through
            ' App.TypeCache.
            Dim pdc As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingEventRelatedCustomer)), attrs)

            ' PropertyDescriptorCollection.Sort puts the listed names first in array order; any
            ' property not named, such as RelatedCustomer or the ...CodeString properties, follows
            ' them.
            Return pdc.Sort(sort)
        End Function
#End Region

    End Class
    ''' <summary>
    ''' Bindable collection of FundRaisingEventRelatedCustomerView rows read from a database view.
    ''' It defines the schema for those rows and fills itself through a filter.
    ''' </summary>
    <System.Serializable(), _
    System.ComponentModel.Bindable(True), _
    System.ComponentModel.ListBindable(True), _
    System.ComponentModel.Description("A collection of Fund Raising Event Related Customer View objects")> _
    Public Class FundRaisingEventRelatedCustomerViewList
        Inherits BusinessObjectCollection
        Implements IFundRaisingEventRelatedCustomerViewList

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Sets the collection's identity and resolves the concrete list and item types from their
        ''' interfaces through App.GetAPITypeForInterface.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Only fills in a default name, so a name already given by the (Name, ParentObject)
            ' constructor is kept.
            If Me.Name.Length = 0 Then Me.Name = "FundRaisingEventRelatedCustomerViewList"
            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo
            Me._ListInterface = GetType(IFundRaisingEventRelatedCustomerViewList)
            ' _ListType and _ItemType hold the registered implementations, not necessarily this
            ' class or FundRaisingEventRelatedCustomerView.
            Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
            Me._ItemInterface = GetType(IFundRaisingEventRelatedCustomerView)
            Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub
#Region ":: Array Methods"
        ''' <summary>
        ''' Typed indexer that returns Nothing instead of throwing when the index is out of range.
        ''' With 3 items, index 2 returns the last one, while 3 or -1 returns Nothing.
        ''' </summary>
        Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingEventRelatedCustomerView
            Get
                ' Uses And, not AndAlso, so both bounds are always evaluated; both are plain
                ' comparisons, so the result is the same.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(MyBase.Item(nIndex), IFundRaisingEventRelatedCustomerView)
                Else
                    Return Nothing
                End If
            End Get
        End Property
#End Region

#Region ":: Fill Methods"
        ''' <summary>
        ''' Loads the rows whose FundRaisingEventRelatedCustomerId matches, which is the schema's
        ''' key column (KeyPosition 1).
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal FundRaisingEventRelatedCustomerId As Long)
            ' Clears any earlier criteria first; otherwise they would combine with the id
            ' condition added next.
            Filter.Reset()
            Filter.Add("FundRaisingEventRelatedCustomerId", FundRaisingEventRelatedCustomerId)
            Me.Fill()
        End Sub


#End Region

#Region ":: Add/Remove/New Methods"
        ''' <summary>
        ''' Returns Count - 1, which is the position of the last item after the base Add has run.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As IFundRaisingEventRelatedCustomerView) As Integer
            MyBase.Add(CType(Item, IBusinessObject))
            Return Me.Count - 1
        End Function
        Public Overloads Function AddNew() As IFundRaisingEventRelatedCustomerView
            Return CType(MyBase.AddNew, IFundRaisingEventRelatedCustomerView)
        End Function
        ''' <summary>
        ''' Creates an item through BaseCreateNew and marks it as new before returning it.
        ''' </summary>
        Public Overloads Function CreateNew() As IFundRaisingEventRelatedCustomerView
            Dim o As IBusinessObject = MyBase.BaseCreateNew()
            ' The flag is set here, so the caller receives an object already marked as new.
            o.IsNewObjectFlag = True
            ' The IBusinessObject is converted implicitly to IFundRaisingEventRelatedCustomerView
            ' on return; this fails at run time if the base creates another type.
            Return o
        End Function
        Public Overloads Sub Remove(ByVal Item As IFundRaisingEventRelatedCustomerView)
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub
#End Region

        ''' <summary>
        ''' Builds the one schema for this list. Each property's Name matches a string that
        ''' FundRaisingEventRelatedCustomerView passes to Getter or Setter, and ColumnName maps it
        ''' to the database view.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim schema As ISchema = New Schema
            With schema
                .Name = Me._ListInterface.FullName
                .ItemCaption = "Fund Raising Event Related Customer View"
                ' The table is marked as a view (DatabaseObjectTypeEnum.View), matching the view
                ' object's read-only properties, except EmailAddress.
                .TableName = "FND_EVENT_RELATED_CUSTOMER_VW"
                .DatabaseObjectType = DatabaseObjectTypeEnum.View

                Dim pi As IPropertyInfo

                ' Unlike the other columns, this one is named the same as its property
                ' (RelatedCustomer) and is a varchar with up to 8000 characters.
                pi = New StringValuePropertyInfo
                With CType(pi, StringValuePropertyInfo)
                    .Name = "RelatedCustomer"
                    .ColumnName = "RelatedCustomer"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Related Customer"
                    .Description = "Relatedcustomer"
                    .IsValueType = True
                    .MaxLength = 8000
                    .AccessModifier = Enumerations.AccessModifiers.AllAccess
                    .TypeRef = "varchar"
                End With
                schema.Add(pi)

                pi = New LongValuePropertyInfo
                With CType(pi, LongValuePropertyInfo)
                    .Name = "FundRaisingEventRelatedCustomerId"
                    .ColumnName = "FND_EVENT_RELATED_CUSTOMER_ID"
                    .Type = GetType(Long)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Fund Raising Event Related Customer Id"
                    .Description = "Fund Raising Event Related Customer Id"
                    .IsValueType = True
                    .IsRequired = True
                    ' KeyPosition 1 makes this the first and only key column in the schema, and
                    ' Fill(Long) filters on it.
                    .KeyPosition = 1
                    ' The range covers 12 digits in each direction, from -999999999999 to
                    ' 999999999999.
                    .MinValue = -999999999999
                    .MaxValue = 999999999999
                    .AccessModifier = Enumerations.AccessModifiers.AllAccess
                    .TypeRef = "NUMERIC_ID"
                End With
                schema.Add(pi)

                pi = New LongValuePropertyInfo
                With CType(pi, LongValuePropertyInfo)
                    .Name = "FundRaisingEventDetailId"
                    .ColumnName = "FND_EVENT_DETAIL_ID"
                    .Type = GetType(Long)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Fund Raising Event Detail Id"
                    .Description = "Fund Raising Event Detail Id"
                    .IsValueType = True
                    .IsRequired = True
                    .MinValue = -999999999999
                    .MaxValue = 999999999999
                    .AccessModifier = Enumerations.AccessModifiers.AllAccess
                    .TypeRef = "NUMERIC_ID"
                End With
                schema.Add(pi)

                pi = New StringValuePropertyInfo
                With CType(pi, StringValuePropertyInfo)
                    .Name = "MasterCustomerId"
                    .ColumnName = "MASTER_CUSTOMER_ID"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Master Customer Id"
                    .Description = "Master Customer Id"
                    .IsValueType = True
                    .IsRequired = True
                    ' The maximum length is read from the runtime parameters when the schema is
                    ' built, not fixed in this file.
                    .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                    ' These settings call for left padding with the character "0" and an empty
                    ' prefix for this customer id.
                    .Capitalization = Enumerations.CapitalizationRuleEnum.NumberZeroPad
                    .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                    .PaddingCharacter = "0"c
                    .PaddingPrefix = ""
                    .AccessModifier = Enumerations.AccessModifiers.AllAccess
                    .TypeRef = "CUSTOMER_ID"
                End With
                schema.Add(pi)

                pi = New IntegerValuePropertyInfo
                With CType(pi, IntegerValuePropertyInfo)
                    .Name = "SubCustomerId"
                    .ColumnName = "SUB_CUSTOMER_ID"
                    .Type = GetType(Integer)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = "Sub Customer Id"
                    .Description = "Sub Customer Id"
                    .IsValueType = True
                    .IsRequired = True
                    ' The range -999 to 999 allows at most three digits.
                    .MinValue = -999
                    .MaxValue = 999
                    .AccessModifier = Enumerations.AccessModifiers.AllAccess
                    .TypeRef = "SUB_SEQUENCE"
                End With
                schema.Add(pi)

                ' EmailAddress has an empty caption and description, and it is the only property
                ' here with a validation pattern.
                pi = New StringValuePropertyInfo
                With CType(pi, StringValuePropertyInfo)
                    .Name = "EmailAddress"
                    .ColumnName = "EMAIL_ADDRESS"
                    .Type = GetType(String)
                    .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                    .Caption = ""
                    .Description = ""
                    .IsValueType = True
                    ' The pattern requires some text, "@", a label of word characters or hyphens,
                    ' and then one or more ".label" groups. A domain with no dot after "@" fails,
                    ' and one like "host.org" passes.
                    .ValidationExpression = "^.+@[\w-]+(\.[\w-]+)+$"
                    .AccessModifier = Enumerations.AccessModifiers.AllAccess
                    .TypeRef = "EMAIL_ADDRESS"
                End With
                schema.Add(pi)

                pi = New CodePropertyInfo
                With CType(pi, CodePropertyInfo)
                    .Name = "RelationshipTypeCode"
                    .ColumnName = "RELATIONSHIP_TYPE_CODE"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.CodeValue
                    .Type = GetType(AppCode)
                    .Caption = "Relationship Type"
                    .Description = "Relationship Type Code"
                    .AccessModifier = Enumerations.AccessModifiers.AllAccess
                    ' The "Type" parameter selects the code list RELATIONSHIP_TYPE for this code;
                    ' RelationshipCode below uses RELATIONSHIP instead.
                    .Parameters.Add(New CodeParameter("Type", "RELATIONSHIP_TYPE", False))
                End With
                schema.Add(pi)

                pi = New CodePropertyInfo
                With CType(pi, CodePropertyInfo)
                    .Name = "RelationshipCode"
                    .ColumnName = "RELATIONSHIP_CODE"
                    .IsValueType = True
                    .PropertyType = Enumerations.PropertyTypeEnum.CodeValue
                    .Type = GetType(AppCode)
                    .Caption = "Relationship Code"
                    .Description = "Relationship Code"
                    ' RelationshipCode is marked required, while RelationshipTypeCode above is
                    ' not.
                    .IsRequired = True
                    .AccessModifier = Enumerations.AccessModifiers.AllAccess
                    .Parameters.Add(New CodeParameter("Type", "RELATIONSHIP", False))
                End With
                schema.Add(pi)

            End With
            ' The schema is added to the collection only after all eight properties are in it.
            Me.Schemas.Add(schema)
        End Sub

        ''' <summary>
        ''' Returns the item type's property descriptors without naming that type at compile time.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim tp As Type = App.GetAPITypeForInterface(GetType(IFundRaisingEventRelatedCustomerView))
            ' Looks for a public static PropertyDescriptors method on the registered item type;
            ' FlattenHierarchy also finds one declared on a base class.
            Dim props As Reflection.MethodInfo = tp.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            If props Is Nothing Then
                ' If no such method is found, the fallback returns all of the type's properties,
                ' with no Bindable filter and no custom order.
                Return System.ComponentModel.TypeDescriptor.GetProperties(tp)
            Else
                ' Calls the static method with no target and no arguments; its Object result is
                ' converted implicitly to PropertyDescriptorCollection.
                Return props.Invoke(Nothing, Nothing)
            End If
        End Function

    End Class

    ''' <summary>
    ''' One row of FND_EVENT_RELATED_CUSTOMER_VW. Every property is read-only except EmailAddress,
    ''' and each name used with Getter has an entry in the list's schema.
    ''' </summary>
    <Serializable()> _
    <Description("Fund Raising Event Related Customer View")> _
    Public Class FundRaisingEventRelatedCustomerView
        Inherits BusinessObject
        Implements IFundRaisingEventRelatedCustomerView

#Region ":: Class Basic Code"

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Links this row type to FundRaisingEventRelatedCustomerViewList, the class whose
        ''' InitializeSchema defines its columns.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(FundRaisingEventRelatedCustomerViewList)
            End Get
        End Property

#End Region

#Region ":: Properties"

        ''' <summary>
        ''' A String here, mapped to the varchar RelatedCustomer column, unlike the ICustomer
        ''' property with the same name on the editable record.
        ''' </summary>
        Public Overridable ReadOnly Property RelatedCustomer() As String
            Get
                Return Getter("RelatedCustomer")
            End Get
        End Property
        Public Overridable ReadOnly Property FundRaisingEventRelatedCustomerId() As Long
            Get
                Return Getter("FundRaisingEventRelatedCustomerId")
            End Get
        End Property
        Public Overridable ReadOnly Property FundRaisingEventDetailId() As Long
            Get
                Return Getter("FundRaisingEventDetailId")
            End Get
        End Property
        Public Overridable ReadOnly Property MasterCustomerId() As String
            Get
                Return Getter("MasterCustomerId")
            End Get
        End Property
        Public Overridable ReadOnly Property SubCustomerId() As Int32
            Get
                Return Getter("SubCustomerId")
            End Get
        End Property
        Public Overridable ReadOnly Property RelationshipTypeCode() As ICode
            Get
                Return Getter("RelationshipTypeCode")
            End Get
        End Property
        ''' <summary>
        ''' Text form of the code, read with Getter's True flag; it has no setter because the view
        ''' row is read-only.
        ''' </summary>
        Public ReadOnly Property RelationshipTypeCodeString() As String
            Get
                Return Getter("RelationshipTypeCode", True)
            End Get
        End Property
        Public Overridable ReadOnly Property RelationshipCode() As ICode
            Get
                Return Getter("RelationshipCode")
            End Get
        End Property
        Public ReadOnly Property RelationshipCodeString() As String
            Get
                Return Getter("RelationshipCode", True)
            End Get
        End Property
        ''' <summary>
        ''' The only writable property on the view; the schema's validation pattern is attached to
        ''' this name.
        ''' </summary>
        Public Overridable Property EmailAddress() As String
            Get
                Return Getter("EmailAddress")
            End Get
            Set(ByVal Value As String)
                Setter("EmailAddress", Value)
            End Set
        End Property

        ''' <summary>
        ''' Same approach as the editable record's version, but with eight names for the view's
        ''' columns. FundRaisingEventRelatedCustomerViewList.PropertyDescriptors finds this method
        ''' by reflection.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' sort(7) has eight slots, one for each property in the view's schema.
            Dim sort(7) As String
            Dim attrs(0) As Attribute

            sort(0) = "RelatedCustomer"
            sort(1) = "FundRaisingEventRelatedCustomerId"
            sort(2) = "FundRaisingEventDetailId"
            sort(3) = "MasterCustomerId"
            sort(4) = "SubCustomerId"
            sort(5) = "RelationshipTypeCode"
            sort(6) = "RelationshipCode"
            sort(7) = "EmailAddress"
            attrs(0) = New System.ComponentModel.BindableAttribute(True)

            Dim pdc As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingEventRelatedCustomerView)), attrs)

            Return pdc.Sort(sort)
        End Function
#End Region

    End Class


End Namespace
