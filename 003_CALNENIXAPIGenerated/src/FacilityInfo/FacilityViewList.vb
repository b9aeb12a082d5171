' Defines a serializable, data-bindable list of facility-view business objects read from the
' FACILITY_VW database view. InitializeClass resolves the concrete list and item types from their
' interfaces. InitializeSchema describes each item's columns, key positions, length and formatting
' rules, plus a zero-or-one link to the matching customer record. Callers load rows through Fill,
' which rewrites the collection's shared Filter and then runs the parameterless base Fill. The
' indexer, Add, AddNew, CreateNew and Remove are typed wrappers that cast between the
' facility-view interface and the base business-object type.
Imports CALNENIX
Imports CALNENIX.Enumerations
Imports CALNENIX.API
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Extensions

Namespace FacilityInfo
    ''' <summary>
    ''' A collection of Facility View objects
    ''' </summary>
    <Serializable(), System.ComponentModel.Description("A collection of Facility View objects"),
   System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)>
    Public Class FacilityViewList : Inherits CALNENIX.API.Core.BusinessObjectCollection : Implements CALNENIX.API.FacilityInfo.IFacilityViewList

#Region "Constructors"
        ''' <summary>
        ''' Takes no arguments and runs the base collection's parameterless constructor implicitly.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Hands the organization and organization-unit identifiers to the base collection.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Builds a named collection that belongs to a parent business object, for use when this
        ''' list hangs off another object.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Serialization constructor matching the &lt;Serializable&gt; attribute, so the base
        ''' collection can rebuild its state from serialized data.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

        ''' <summary>
        ''' Sets the identity and type information the base collection works with.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' A name that is already set is kept; only an empty name gets the default
            ' "FacilityViewList".
            If Name.Length = 0 Then
                Name = "FacilityViewList"
            End If
            Me.CALNENIXNamespace = NamespaceEnum.FacilityInfo
            ' InitializeSchema reads _ListInterface.FullName as the schema name, so this field
            ' must be set before the schema is built.
            Me._ListInterface = GetType(CALNENIX.API.FacilityInfo.IFacilityViewList)
            ' The concrete list type is not hard-coded; App.GetAPITypeForInterface maps the
            ' interface to whatever class implements it at runtime.
            Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)

            Me._ItemInterface = GetType(CALNENIX.API.FacilityInfo.IFacilityView)
            ' The item type is resolved the same way, giving the concrete class behind
            ' IFacilityView.
            Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub

        ''' <summary>
        ''' Typed indexer that returns Nothing for an index outside the list instead of throwing.
        ''' For example, with three items, index 2 returns the last item, while index 3 or -1
        ''' returns Nothing.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FacilityInfo.IFacilityView Implements CALNENIX.API.FacilityInfo.IFacilityViewList.Item
            Get
                ' "And" evaluates both comparisons; both sides are plain integer checks, so the
                ' result matches AndAlso.
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.FacilityInfo.IFacilityView)
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Fill the FACILITY_VW object with the specified criteria
        ''' </summary>
        ''' <param name="FacilityMasterCustomer">Facility Master Customer</param>
        ''' <param name="FacilitySubCustomer">Facility Sub Customer</param>
        ''' <param name="LabelName">Label Name</param>
        ''' <param name="Address1">Address 1</param>
        ''' <param name="City">City</param>
        ''' <param name="State">State</param>
        ''' <param name="PostalCode">Postal</param>
        ''' <param name="ContactMasterCustomer">Contact Master Customer</param>
        ''' <param name="ContactSubCustomer">Contact Sub Customer</param>
        ''' <param name="ContactName">Contact Name</param>
        ''' <param name="ActiveFlag">Active</param>
        ''' <param name="InternalSchedulingFlag">Internal Scheduling</param>
        Public Overridable Overloads Sub Fill(ByVal FacilityMasterCustomer As String, ByVal ContactSubCustomer As Integer, ByVal ContactName As String, ByVal ActiveFlag As Boolean, ByVal InternalSchedulingFlag As Boolean, ByVal ContactSearchName As String, ByVal FacilitySubCustomer As Integer, ByVal LabelName As String, ByVal SearchName As String, ByVal Address1 As String, ByVal City As String, ByVal State As String, ByVal PostalCode As String, ByVal ContactMasterCustomer As String)
            ' Filter is state shared by the whole collection, and Reset clears it first. Without
            ' the reset, criteria from an earlier Fill call would combine with the new ones.
            With Filter
                .Reset()
                ' Arguments bind to parameters by position in the signature order
                ' (FacilityMasterCustomer, ContactSubCustomer, ContactName, ActiveFlag, ...). That
                ' order is not the order of these Add calls, so positional callers must follow the
                ' signature.
                .Add("FacilityMasterCustomer", FacilityMasterCustomer)
                ' Every criterion is stored as a string. Integers and Booleans go through CStr, so
                ' FacilitySubCustomer 0 becomes "0" and ActiveFlag True becomes "True".
                .Add("FacilitySubCustomer", CStr(FacilitySubCustomer))
                .Add("LabelName", LabelName)
                .Add("Address1", Address1)
                .Add("City", City)
                .Add("State", State)
                .Add("PostalCode", PostalCode)
                .Add("ContactMasterCustomer", ContactMasterCustomer)
                .Add("ContactSubCustomer", CStr(ContactSubCustomer))
                .Add("ContactName", ContactName)
                ' Both flags are always added as criteria, because a Boolean parameter has no
                ' empty value. Passing False therefore filters on "False" rather than ignoring the
                ' flag.
                .Add("ActiveFlag", CStr(ActiveFlag))
                .Add("InternalSchedulingFlag", CStr(InternalSchedulingFlag))
                .Add("ContactSearchName", ContactSearchName)
                .Add("SearchName", SearchName)
                ' Without a leading dot, Fill() here calls the collection's own parameterless
                ' Fill, not a member of Filter. It runs the load with the criteria just built.
                Fill()
            End With
        End Sub

        ''' <summary>
        ''' Adds the Facility View item to the collection
        ''' </summary>
        ''' <param name="Item">Facility View object</param>
        ''' <returns>Zero-based index of item added</returns>
        Public Overloads Function Add(ByVal Item As CALNENIX.API.FacilityInfo.IFacilityView) As Integer Implements CALNENIX.API.FacilityInfo.IFacilityViewList.Add
            ' The cast to IBusinessObject selects the base Add overload rather than this one.
            MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
            ' The returned index is Count - 1, which assumes the base appends at the end. Adding
            ' to a list of four items gives Count 5 and returns 4.
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Creates a new Facility View object and adds to the list
        ''' </summary>
        ''' <returns>Facility View object</returns>
        Public Overloads Function AddNew() As CALNENIX.API.FacilityInfo.IFacilityView Implements CALNENIX.API.FacilityInfo.IFacilityViewList.AddNew
            ' The base creates and inserts the new item. DirectCast throws InvalidCastException if
            ' that item does not implement IFacilityView.
            Return DirectCast(MyBase.AddNew(), CALNENIX.API.FacilityInfo.IFacilityView)
        End Function

        ''' <summary>
        ''' Creates a new Facility View object and returns to the caller
        ''' </summary>
        ''' <returns>Facility View object</returns>
        Public Overloads Function CreateNew() As CALNENIX.API.FacilityInfo.IFacilityView Implements CALNENIX.API.FacilityInfo.IFacilityViewList.CreateNew
            ' Unlike AddNew, the object is created but not added to the list; the caller must pass
            ' it to Add to include it.
            Dim oBusinessObject As IBusinessObject = MyBase.BaseCreateNew()
            ' Marks the object as new, so the flag is set even though it never went through
            ' AddNew.
            oBusinessObject.IsNewObjectFlag = True
            Return DirectCast(oBusinessObject, CALNENIX.API.FacilityInfo.IFacilityView)
        End Function

        ''' <summary>
        ''' Removes the Facility View item from the collection
        ''' </summary>
        ''' <param name="Item">Facility View object</param>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.FacilityInfo.IFacilityView) Implements CALNENIX.API.FacilityInfo.IFacilityViewList.Remove
            ' The cast to IBusinessObject routes to the base Remove overload.
            MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
        End Sub

        ''' <summary>
        ''' Builds one schema for FACILITY_VW, adds one property description per view column plus a
        ''' customer list link, and registers it at the end. Each value property pairs a .NET
        ''' property name with its view column and validation rules.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim oSchema As ISchema = New Schema()

            ' The schema is keyed by the list interface's full name, which InitializeClass must
            ' already have set.
            oSchema.Name = Me._ListInterface.FullName
            oSchema.ItemCaption = "Facility View"
            oSchema.TableName = "FACILITY_VW"
            ' Marks the source as a database view rather than a table.
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

            Dim oFacilityMasterCustomer As New StringValuePropertyInfo
            With oFacilityMasterCustomer
                .Name = "FacilityMasterCustomer"
                .ColumnName = "FACILITY_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Facility Master Customer"
                .Description = "Facility Master Customer"
                .IsValueType = True
                .IsRequired = True
                ' KeyPosition follows column meaning, not declaration order. The positions run 1
                ' FacilityMasterCustomer, 2 FacilitySubCustomer, 3 LabelName, 4 SearchName
                ' (declared last), 5 Address1, and so on up to 14 ContactSearchName.
                .KeyPosition = 1
                ' The maximum length comes from the runtime CustomerIDLength parameter rather than
                ' a constant, so it follows the configured customer ID length. Values are padded
                ' with '0' on the prefix side with no extra prefix text.
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.PadZeroOnLeft
                .PaddingDirection = StringPaddingDirectionEnum.[Prefix]
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.[Public]
                ' TypeRef names the shared domain type for the column. Both customer ID columns
                ' use CUSTOMER_ID and both sub-customer columns use SUB_SEQUENCE.
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(CType(oFacilityMasterCustomer, IPropertyInfo))

            Dim oFacilitySubCustomer As New IntegerValuePropertyInfo
            With oFacilitySubCustomer
                .Name = "FacilitySubCustomer"
                .ColumnName = "FACILITY_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Facility Sub Customer"
                .Description = "Facility Sub Customer"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                ' Sub-customer numbers are limited to the range 0 through 999 inclusive;
                ' ContactSubCustomer uses the same bounds.
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.[Public]
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(CType(oFacilitySubCustomer, IPropertyInfo))

            Dim oLabelName As New StringValuePropertyInfo
            With oLabelName
                .Name = "LabelName"
                .ColumnName = "LABEL_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Label Name"
                .Description = "Label Name"
                .IsValueType = True
                ' LabelName, FacilityMasterCustomer, FacilitySubCustomer, ContactSearchName and
                ' SearchName are marked required; the address and contact columns are not.
                .IsRequired = True
                .KeyPosition = 3
                .MaxLength = 80
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.[Public]
                .TypeRef = "varchar"
            End With
            oSchema.Add(CType(oLabelName, IPropertyInfo))

            Dim oAddress1 As New StringValuePropertyInfo
            With oAddress1
                .Name = "Address1"
                .ColumnName = "ADDRESS_1"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Address 1"
                .Description = "Address 1"
                .IsValueType = True
                .KeyPosition = 5
                .MaxLength = 80
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.[Public]
                .TypeRef = "ADDRESS_LINE"
            End With
            oSchema.Add(CType(oAddress1, IPropertyInfo))

            Dim oCity As New StringValuePropertyInfo
            With oCity
                .Name = "City"
                .ColumnName = "CITY"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "City"
                .Description = "City"
                .IsValueType = True
                .KeyPosition = 6
                .MaxLength = 40
                ' City is stored in title case, while State uses upper case.
                .Capitalization = CapitalizationRuleEnum.TitleCase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.[Public]
                .TypeRef = "ADDRESS_CITY"
            End With
            oSchema.Add(CType(oCity, IPropertyInfo))

            Dim oState As New StringValuePropertyInfo
            With oState
                .Name = "State"
                .ColumnName = "STATE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "State"
                .Description = "State"
                .IsValueType = True
                .KeyPosition = 7
                .MaxLength = 40
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.[Public]
                .TypeRef = "STATE_CODE"
            End With
            oSchema.Add(CType(oState, IPropertyInfo))

            Dim oPostalCode As New StringValuePropertyInfo
            With oPostalCode
                .Name = "PostalCode"
                .ColumnName = "POSTAL_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Postal"
                .Description = "Postal"
                .IsValueType = True
                .KeyPosition = 8
                ' Postal codes allow up to 15 characters. The address and name columns allow 80,
                ' and City and State allow 40.
                .MaxLength = 15
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.[Public]
                .TypeRef = "POSTAL_CODE"
            End With
            oSchema.Add(CType(oPostalCode, IPropertyInfo))

            Dim oContactMasterCustomer As New StringValuePropertyInfo
            With oContactMasterCustomer
                .Name = "ContactMasterCustomer"
                .ColumnName = "CONTACT_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Contact Master Customer"
                .Description = "Contact Master Customer"
                .IsValueType = True
                .KeyPosition = 9
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                ' The contact customer ID uses the same length and zero-padding rules as the
                ' facility customer ID, so the two can be compared as equal-format keys.
                .Capitalization = CapitalizationRuleEnum.PadZeroOnLeft
                .PaddingDirection = StringPaddingDirectionEnum.[Prefix]
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.[Public]
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(CType(oContactMasterCustomer, IPropertyInfo))

            Dim oContactSubCustomer As New IntegerValuePropertyInfo
            With oContactSubCustomer
                .Name = "ContactSubCustomer"
                .ColumnName = "CONTACT_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Contact Sub Customer"
                .Description = "Contact Sub Customer"
                .IsValueType = True
                .KeyPosition = 10
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.[Public]
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(CType(oContactSubCustomer, IPropertyInfo))

            Dim oContactName As New StringValuePropertyInfo
            With oContactName
                .Name = "ContactName"
                .ColumnName = "Contact_Name"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Contact Name"
                .Description = "Contact Name"
                .IsValueType = True
                .KeyPosition = 11
                .MaxLength = 80
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.[Public]
                .TypeRef = "varchar"
            End With
            oSchema.Add(CType(oContactName, IPropertyInfo))

            Dim oActiveFlag As New BooleanValuePropertyInfo
            With oActiveFlag
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Active"
                .Description = "Active"
                .IsValueType = True
                .KeyPosition = 12
                ' New items default to active but not internally scheduled, because
                ' InternalSchedulingFlag defaults to False.
                .DefaultValue = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.[Public]
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(CType(oActiveFlag, IPropertyInfo))

            Dim oInternalSchedulingFlag As New BooleanValuePropertyInfo
            With oInternalSchedulingFlag
                .Name = "InternalSchedulingFlag"
                .ColumnName = "INTERNAL_SCHEDULING_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Internal Scheduling"
                .Description = "Internal Scheduling"
                .IsValueType = True
                .KeyPosition = 13
                .DefaultValue = False
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.[Public]
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(CType(oInternalSchedulingFlag, IPropertyInfo))

            Dim oContactSearchName As New StringValuePropertyInfo
            With oContactSearchName
                .Name = "ContactSearchName"
                .ColumnName = "CONTACT_SEARCH_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Contact Search Name"
                .Description = "This value property shows search name of contact customer"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 14
                .MaxLength = 80
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.[Public]
                .TypeRef = "varchar"
            End With
            oSchema.Add(CType(oContactSearchName, IPropertyInfo))

            Dim oSearchName As New StringValuePropertyInfo
            With oSearchName
                .Name = "SearchName"
                .ColumnName = "SEARCH_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Search Name"
                .Description = "This transient property shows search name of facility customer"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 4
                ' SearchName is given a higher database fill priority than the other columns.
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Higher
                .MaxLength = 80
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.[Public]
                .TypeRef = "varchar"
                ' SearchName is the only property here flagged for advanced search.
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(CType(oSearchName, IPropertyInfo))

            ' A list property with no ColumnName. Instead of a view column, it reaches the
            ' customer record through a relationship.
            Dim oFacilityInfo As New ListPropertyInfo
            With oFacilityInfo
                .Name = "FacilityInfo"
                .Type = GetType(ICustomer)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "Facility Info"
                .Description = "This list property provides information of facility customer"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(ICustomers)
                .Relationship.MinOccurs = 0
                ' MinOccurs 0 and MaxOccurs 1 allow zero or one customer per facility row, which
                ' matches the OnetoOne type below.
                .Relationship.MaxOccurs = 1
                ' Both pairs together form the composite key. FacilityMasterCustomer maps to
                ' MasterCustomerId and FacilitySubCustomer maps to SubCustomerId, with values
                ' propagated to the database side.
                .Relationship.Add(New RelationshipPair("FacilityMasterCustomer", "MasterCustomerId", True, ValuePropogationFlags.Database))
                .Relationship.Add(New RelationshipPair("FacilitySubCustomer", "SubCustomerId", True, ValuePropogationFlags.Database))
                .Relationship.RelationshipType = RelationshipTypeEnum.OnetoOne
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.[Public]
            End With
            oSchema.Add(CType(oFacilityInfo, IPropertyInfo))

            ' The finished schema is added to the collection's Schemas only after all properties
            ' are attached.
            Schemas.Add(oSchema)

        End Sub

        ''' <summary>
        ''' Shared, so binding code can get item property descriptors without an instance. It first
        ''' resolves the concrete item class through App.GetAPITypeForInterface.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            'Check to see if the value item has a shared PropertyDescriptor method, and if it does, call
            'it to return the PropertyDescriptor for this item. If not default to the standard TypeDescriptors,
            'which uses reflection and is very slow      
            Dim valueItemType As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.FacilityInfo.IFacilityView))

            ' FlattenHierarchy lets the lookup find a public static PropertyDescriptors method
            ' declared on a base class of the item type, not only on the type itself.
            Dim method As System.Reflection.MethodInfo = valueItemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)

            ' When the item type has no such method, the code falls back to TypeDescriptor, which
            ' builds the descriptors by reflection.
            If method Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(valueItemType)
            Else
                ' The found method is static and takes no arguments, so it is invoked with no
                ' target and no parameters. Its result is cast to a PropertyDescriptorCollection.
                Return DirectCast(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function
    End Class
End Namespace
