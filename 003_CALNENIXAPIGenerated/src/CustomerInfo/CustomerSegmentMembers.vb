' Maintains a bindable, serializable list of customer segment member records and declares how each
' record maps to columns of the CUS_SEGMENT_MEMBER table. The typed members cast items to and from
' ICustomerSegmentMember and hand the list and data work to BusinessObjectCollection.
' InitializeClass resolves the concrete list and item types through App.GetAPITypeForInterface.
' InitializeSchema reads _ListInterface.FullName, which InitializeClass sets, so it relies on
' InitializeClass having run first. Fill narrows the inherited Filter to one segment id before
' loading, and the shared PropertyDescriptors gives binding code the item's properties without
' needing an instance.
Option Explicit On
Option Strict On

Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations


Namespace CustomerInfo

  ''' <summary>
  ''' A collection of Customer Segment Member objects
  ''' </summary>
  <Serializable()>
  <System.ComponentModel.ListBindable(True)>
  <System.ComponentModel.Bindable(True)>
  <System.ComponentModel.Description("A collection of Customer Segment Member objects")>
  Public Class CustomerSegmentMembers
    Inherits BusinessObjectCollection
    Implements ICustomerSegmentMembers

#Region " Constructors "

    ''' <summary>
    ''' Create an empty collection
    ''' </summary>
    Sub New()
    End Sub

    ''' <summary>
    ''' Create an empty collection
    ''' </summary>
    ''' <param name="OrgId">An OrgId</param>
    ''' <param name="OrgUnitId">An OrgUnitId</param>
    Sub New(OrgId As String,
            OrgUnitId As String)

      ' Both ids go unchanged to the base constructor; nothing here checks them for Nothing or
      ' empty.
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Create a collection with a parent object
    ''' </summary>
    ''' <param name="Name">Name of property linking to parent object</param>
    ''' <param name="ParentObject">Parent Object</param>
    ''' <remarks></remarks>
    Public Sub New(Name As String, ParentObject As IBusinessObject)

      ' Name is the parent's property that links to this collection, and ParentObject is the
      ' owner; both go to the base unchanged.
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Create collection from a serialize stream
    ''' </summary>
    ''' <param name="info">Holds the Serialized information</param>
    ''' <param name="context">The source (see System.Runtime.Serialization.StreamingContext) for the serialization</param>
    ''' <remarks></remarks>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      ' This is the constructor signature the .NET runtime looks for when it deserializes an
      ' ISerializable type. It passes the stream data to the base, which rebuilds the collection's
      ' state.
      MyBase.New(info, context)
    End Sub


#End Region

#Region " Class Overrides "

    ''' <summary>
    ''' Initialize class variables
    ''' </summary>
    Protected Overrides Sub InitializeClass()

      ' Name
      If Me.Name.Length = 0 Then Name = "CustomerSegmentMembers"

      ' Namespace
      CALNENIXNamespace = NamespaceEnum.CustomerInfo

      ' Define interface type for this class
      _ListInterface = GetType(ICustomerSegmentMembers)

      ' List Type to create
      _ListType = App.GetAPITypeForInterface(_ListInterface)

      ' Item Type to create
      _ItemInterface = GetType(ICustomerSegmentMember)

      ' Get the API object type for this interface
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#End Region

#Region " List Implementation "

    ''' <summary>
    ''' Returns the Item in the specified position in the list
    ''' </summary>
    ''' <param name="nIndex">Position in list of object to return</param>
    ''' <value>An IBusinessObject</value>
    ''' <returns>IBusinessObject</returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property Item(nIndex As Integer) As ICustomerSegmentMember Implements ICustomerSegmentMembers.Item
      Get
        ' Both bounds are checked, so a bad index yields Nothing rather than an exception. With
        ' three items, indexes 0 to 2 return an item, while -1 or 3 fall through to Nothing.
        ' Callers must test the result for Nothing.
        If nIndex >= 0 And nIndex < Items.Count Then
          ' The base indexer returns a general business object, so it is narrowed to the member
          ' interface here. The cast fails if the stored object does not implement
          ' ICustomerSegmentMember.
          Return CType(MyBase.Item(nIndex), ICustomerSegmentMember)
        End If
        ' Out-of-range indexes land here, including any index on an empty list.
        Return Nothing
      End Get
    End Property

    ''' <summary>
    ''' Fill this collection with the specified data
    ''' </summary>
    ''' <param name="CustomerSegmentId"></param>
    ''' <remarks></remarks> 
    Public Overridable Overloads Sub Fill(CustomerSegmentId As Int64) Implements ICustomerSegmentMembers.Fill

      ' Filter is reset first so this load is limited by the segment id alone, not by criteria
      ' added before the call.
      Filter.Reset()
      ' The filter takes a string value, so the Int64 id is converted with CStr. For example, 42
      ' becomes "42" under the CustomerSegmentId property name, which the schema maps to
      ' CUS_SEGMENT_ID.
      Filter.Add("CustomerSegmentId", CStr(CustomerSegmentId))
      ' The parameterless base Fill runs the load with the filter just built.
      Fill()

    End Sub

    ''' <summary>
    ''' Add a Customer Segment Member
    ''' </summary>
    ''' <param name="Item">A Customer Segment Member reference</param>
    ''' <returns>The postion in the list</returns>
    ''' <remarks></remarks> 
    Public Overloads Function Add(Item As ICustomerSegmentMember) As Integer Implements ICustomerSegmentMembers.Add

      ' The item passes to the base Add as is. This overload only adds the typed signature and the
      ' position result.
      MyBase.Add(Item)
      ' The returned position is Count - 1, the last slot, which is right only while the base Add
      ' appends at the end. With two items before the call, the result is 2.
      Return Me.Count - 1

    End Function

    ''' <summary>
    ''' Create and add a new Customer Segment Member
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks> 
    Public Function AddNew() As ICustomerSegmentMember Implements ICustomerSegmentMembers.AddNew

      ' The base creates the item and adds it to the list. The result is cast to the member
      ' interface, so callers get a typed object already in the collection.
      Return CType(MyBase.AddNew(), ICustomerSegmentMember)

    End Function

    ''' <summary>
    ''' Create a new Customer Segment Member
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks> 
    Public Function CreateNew() As ICustomerSegmentMember Implements ICustomerSegmentMembers.CreateNew

      ' Typed as IBusinessObject because that is what BaseCreateNew returns, and IsNewObjectFlag
      ' is set through that interface.
      Dim oNewCustomerSegmentMember As IBusinessObject

      ' Unlike AddNew, this method never calls Add, so the caller must add the returned object to
      ' a list themselves.
      oNewCustomerSegmentMember = MyBase.BaseCreateNew()
      ' The object is flagged as new so later code can treat it as a record not yet stored.
      oNewCustomerSegmentMember.IsNewObjectFlag = True
      ' The cast to the member interface relies on the item type resolved in InitializeClass
      ' implementing ICustomerSegmentMember.
      Return CType(oNewCustomerSegmentMember, ICustomerSegmentMember)

    End Function

    ''' <summary>
    ''' Remove a Customer Segment Member
    ''' </summary>
    ''' <param name="Item">A Customer Segment Member reference</param>
    ''' <remarks></remarks> 
    Public Overloads Sub Remove(Item As ICustomerSegmentMember) Implements ICustomerSegmentMembers.Remove

      ' The typed overload forwards to the base Remove with no checks of its own, so whatever the
      ' base does for an item not in the list applies here too.
      MyBase.Remove(Item)

    End Sub

#End Region

#Region "Schema Definition"

    ''' <summary>
    ''' Builds one Schema that maps each member property to a column of CUS_SEGMENT_MEMBER, with
    ''' type, caption, limits, casing, padding and read-only rules, then registers it in Schemas.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim oAddedBy As StringValuePropertyInfo
      Dim oAddedOn As DateValuePropertyInfo
      Dim oChangedBy As StringValuePropertyInfo
      Dim oChangedOn As DateValuePropertyInfo
      ' Both properties hold Long values, so they share the long property info type.
      Dim oConcurrencyId, oCustomerSegmentId As LongValuePropertyInfo
      Dim oMasterCustomerId, oOrganizationId, oOrganizationUnitId As StringValuePropertyInfo
      ' The schema is built through the ISchema interface and filled property by property before
      ' it is registered.
      Dim oSchema As ISchema

      ' A new Schema object is made on every call; the only link to the collection is the
      ' Schemas.Add at the end.
      oSchema = New Schema

      ' Define the names of the namespace, interface, and datatype for this class
      oSchema.Name = Me._ListInterface.FullName
      ' ItemCaption holds the display name for a single record, while Name holds the full
      ' interface name.
      oSchema.ItemCaption = "Customer Segment Member"

      ' Set the table name
      oSchema.TableName = "CUS_SEGMENT_MEMBER"

      ' Set the database object type
      oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      ' Add properties
      oCustomerSegmentId = New LongValuePropertyInfo
      ' These are declared here rather than with the others above; the split has no effect on
      ' behaviour.
      Dim oSegmentLinkId1, oSegmentLinkId2, oSegmentQualifier1, oSegmentQualifier2 As StringValuePropertyInfo
      Dim oSegmentRuleCode As CodePropertyInfo
      Dim oSubCustomerId As IntegerValuePropertyInfo
      ' CustomerSegmentId is the only property here given a KeyPosition, so it is the sole key of
      ' the record. It is auto-numbered, required and read-only, and its value range is capped at
      ' twelve nines either way.
      With oCustomerSegmentId
        .Name = "CustomerSegmentId"
        .ColumnName = "CUS_SEGMENT_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Segment Control ID"
        .Description = "This value property displays the segment control ID."
        .IsValueType = True
        .IsAutoNumbered = True
        .IsRequired = True
        .KeyPosition = 1
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "NUMERIC_ID"
      End With
      oSchema.Add(oCustomerSegmentId)

      oMasterCustomerId = New StringValuePropertyInfo
      ' MaxLength comes from the runtime parameter CustomerIDLength, so the allowed length is set
      ' by configuration and not fixed in this file. The value is forced to upper case and padded
      ' on the left with "0" characters, with an empty prefix.
      With oMasterCustomerId
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Customer ID"
        .Description = "This value property displays the customer ID."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
        .Capitalization = CapitalizationRuleEnum.SetToUpper
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "CUSTOMER_ID"
      End With
      oSchema.Add(oMasterCustomerId)

      oSubCustomerId = New IntegerValuePropertyInfo
      ' The Sub ID is an Integer limited to the range -999 to 999.
      With oSubCustomerId
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Sub ID"
        .Description = "This value property displays the sub customer ID."
        .IsValueType = True
        .IsRequired = True
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "SUB_SEQUENCE"
      End With
      oSchema.Add(oSubCustomerId)

      oSegmentQualifier1 = New StringValuePropertyInfo
      ' IsReadOnly.OnUpdate means this value may be given when a record is created but not changed
      ' in an update. The same rule is applied to SegmentQualifier2 and SegmentRuleCode.
      With oSegmentQualifier1
        .Name = "SegmentQualifier1"
        .ColumnName = "SEGMENT_QUALIFIER1"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Qualifier 1"
        .Description = "This value property displays the Qualifier 1 segment."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 50
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With
      oSchema.Add(oSegmentQualifier1)

      oSegmentQualifier2 = New StringValuePropertyInfo
      With oSegmentQualifier2
        .Name = "SegmentQualifier2"
        .ColumnName = "SEGMENT_QUALIFIER2"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Qualifier 2"
        .Description = "This value property displays the Qualifier 2 segment."
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .MaxLength = 50
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With
      oSchema.Add(oSegmentQualifier2)

      oAddedBy = New StringValuePropertyInfo
      ' AddedBy and AddedOn are required, but ChangedBy and ChangedOn further down are not,
      ' because a record that was never changed has no modifier.
      With oAddedBy
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.SetToUpper
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "USER_ID"
      End With
      oSchema.Add(oAddedBy)

      oAddedOn = New DateValuePropertyInfo
      With oAddedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      oSchema.Add(oAddedOn)

      oChangedBy = New StringValuePropertyInfo
      ' IsRequired is left unset here, unlike the audit "added" fields.
      With oChangedBy
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.SetToUpper
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "USER_ID"
      End With
      oSchema.Add(oChangedBy)

      oChangedOn = New DateValuePropertyInfo
      With oChangedOn
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      oSchema.Add(oChangedOn)

      oConcurrencyId = New LongValuePropertyInfo
      ' ConcurrencyId is required and defaults to 0, so a new record starts at 0 even when the
      ' caller never sets it.
      With oConcurrencyId
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "CONCURRENCY_ID"
      End With
      oSchema.Add(oConcurrencyId)

      oOrganizationUnitId = New StringValuePropertyInfo
      ' The organization unit and organization ids are both limited to 8 upper-case characters and
      ' share the "ORG" type reference.
      With oOrganizationUnitId
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Organization Unit"
        .Description = "This value property displays the organization unit ID."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.SetToUpper
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "ORG"
      End With
      oSchema.Add(oOrganizationUnitId)

      oOrganizationId = New StringValuePropertyInfo
      With oOrganizationId
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Organization"
        .Description = "This value property displays the name of the organization."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.SetToUpper
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "ORG"
      End With
      oSchema.Add(oOrganizationId)

      oSegmentLinkId1 = New StringValuePropertyInfo
      ' The default is the string "0" because this property is a string. The two link ids are the
      ' only string properties here that set no MaxLength.
      With oSegmentLinkId1
        .Name = "SegmentLinkId1"
        .ColumnName = "SEGMENT_LINK_ID1"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Segment Link Id 1"
        .Description = "This value property displays the segment link ID 1."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = "0"
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "SHORT_DESCRIPTION"
      End With
      oSchema.Add(oSegmentLinkId1)

      oSegmentLinkId2 = New StringValuePropertyInfo
      With oSegmentLinkId2
        .Name = "SegmentLinkId2"
        .ColumnName = "SEGMENT_LINK_ID2"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Segment Link Id 2"
        .Description = "This value property displays the segment link ID 2."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = "0"
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "SHORT_DESCRIPTION"
      End With
      oSchema.Add(oSegmentLinkId2)

      ' Add code objects
      oSegmentRuleCode = New CodePropertyInfo
      ' This is a code property, not a plain data property. Its values are AppCode objects, and
      ' the list of allowed codes is chosen by the parameters below.
      With oSegmentRuleCode
        .Name = "SegmentRuleCode"
        .ColumnName = "SEGMENT_RULE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Segment Rule"
        .Description = "This code property displays the Segment Rule code."
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .AccessModifier = AccessModifiers.ReadOnly

        ' Add parameters
        .Parameters.Add(New CodeParameter("Type", "SEGMENT_RULE", False))
        ' Together with Type SEGMENT_RULE, this Subsystem value of CUS picks which code list
        ' applies; both parameters pass False as the third argument.
        .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
      End With
      oSchema.Add(oSegmentRuleCode)

      ' The schema only takes effect once it is added here; the properties above are not
      ' registered with the collection until this line runs.
      Schemas.Add(oSchema)

    End Sub

#End Region

#Region "PropertyDescriptor Overrides"

    ''' <summary>
    ''' Overloads Shared means this replaces any inherited shared member of the same name when
    ''' called through this class. Callers can get the item descriptors without making an instance.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      Dim pdc As System.ComponentModel.PropertyDescriptorCollection
      ' The concrete item type is found again here, because a Shared method cannot read the
      ' instance field _ItemType.
      Dim itemType As Type = App.GetAPITypeForInterface(GetType(ICustomerSegmentMember))
      ' The search covers public static methods, and FlattenHierarchy lets it find a public static
      ' PropertyDescriptors declared on a base class of the item type.
      Dim oMethod As System.Reflection.MethodInfo = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Static)

      ' If the item type has no such method, the descriptors plain reflection sees on the item
      ' type are used instead.
      If oMethod Is Nothing Then
        pdc = System.ComponentModel.TypeDescriptor.GetProperties(itemType)
      Else
        ' Both arguments are Nothing because the method is static and takes no parameters; the
        ' result is cast to a descriptor collection.
        pdc = CType(oMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If

      ' The result is whichever collection the branch above produced.
      Return pdc

    End Function

#End Region

  End Class

End Namespace
