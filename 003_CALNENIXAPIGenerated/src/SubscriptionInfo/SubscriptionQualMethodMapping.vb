' Defines a collection and item pair for subscription qualification-method mapping records, backed
' by the SUB_QUAL_METHOD_MAPPING table. The collection builds a schema that lists each column, its
' key position, defaults and code-list parameters. Its typed Fill loads rows by filtering on the
' four key properties. The item class reads and writes every value through Getter and Setter,
' keyed by the same property names the schema declares. Both classes find the concrete item type
' through App.GetAPITypeForInterface, so binding descriptors and item creation follow whatever
' type is registered for the item interface.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Data
Imports CALNENIX.Enumerations

Namespace SubscriptionInfo


''' <summary>
''' A collection of Subscription Qual Method Mapping objects
''' </summary>
<Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)> _
<System.ComponentModel.Description("A collection of Subscription Qual Method Mapping objects")> _
Public Class SubscriptionQualMethodMappings
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMappings
    ''' <summary>
    ''' Leaves all setup to the base collection.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub
    ''' <summary>
    ''' Creates a named child collection of a parent object. InitializeClass only supplies a default
    ''' name when Name is empty, so the name given here is kept.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub
    ''' <summary>
    ''' Deserialization constructor. The security demand requires callers to hold
    ''' serialization-formatter permission.
    ''' </summary>
    <System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.Demand, _
  SerializationFormatter:=True)> _
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
    ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets the default name and namespace, then pairs each interface with its concrete type. The
    ''' concrete types come from App.GetAPITypeForInterface rather than from these class
    ''' declarations, so a type registered for the interface replaces SubscriptionQualMethodMapping
    ''' here.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        If Name.Length() = 0 Then
            Name = "SubscriptionQualMethodMappings"
        End If
        Me.CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.SubscriptionInfo
        ' InitializeSchema names its schema from _ListInterface.FullName, so it depends on this
        ' field being set.
        _ListInterface = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMappings)
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMapping)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#Region "typed lists"
    ''' <summary>
    ''' Returns Nothing instead of throwing for an out-of-range index. For example, with 3 items
    ''' both index 3 and index -1 yield Nothing.
    ''' </summary>
    Public Overloads ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMapping Implements CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMappings.Item
        Get
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Item = CType(MyBase.Item(nIndex), CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMapping)
            Else
                Item = Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Loads the collection for one mapping key. The four arguments are the properties given key
    ''' positions 1 to 4 in the schema. QualificationMethodCode is the only mapped value left out of
    ''' the filter.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, _
    ByVal OrderMethodCode As String, ByVal RecordType As String) Implements CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMappings.Fill
        ' Clears earlier filter entries so that criteria from a previous Fill do not carry over
        ' into this one.
        Filter.Reset()
        Filter.Add("OrganizationId", CStr(OrganizationId))
        Filter.Add("OrganizationUnitId", CStr(OrganizationUnitId))
        Filter.Add("OrderMethodCode", CStr(OrderMethodCode))
        Filter.Add("RecordType", CStr(RecordType))
        ' The base parameterless Fill runs against the filter built above.
        Fill()
    End Sub
    ''' <summary>
    ''' Returns the new item's index as Count - 1, which assumes the base Add appends at the end.
    ''' For example, adding to a list of 2 items returns 2.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMapping) As Integer Implements CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMappings.Add
        MyBase.Add(Item)
        Add = Count() - 1
    End Function
    Public Overloads Function AddNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMapping Implements CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMappings.AddNew
        AddNew = CType(MyBase.AddNew(), CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMapping)
    End Function
    ''' <summary>
    ''' Builds an item through BaseCreateNew and sets IsNewObjectFlag. Unlike AddNew, this method
    ''' does not itself put the item into the list.
    ''' </summary>
    Public Overloads Function CreateNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMapping Implements CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMappings.CreateNew
        Dim item As CALNENIX.API.Core.IBusinessObject
        item = BaseCreateNew()
        item.IsNewObjectFlag = True
        CreateNew = CType(item, CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMapping)
    End Function
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMapping) Implements CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMappings.Remove
        MyBase.Remove(Item)
    End Sub
#End Region
    ''' <summary>
    ''' Describes the record layout. Each property Name must match the strings passed to Getter and
    ''' Setter in the item class and to Filter.Add in Fill, or lookups by name will not find the
    ''' property.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim schema As CALNENIX.API.Core.ISchema
        Dim propLastChangedBy As StringValuePropertyInfo
        Dim propLastChangedOn As DateValuePropertyInfo
        Dim propConcurrencyId As LongValuePropertyInfo
        schema = New CALNENIX.API.Core.Schema
        schema.Name = _ListInterface.FullName
        schema.ItemCaption = "Subscription Qual Method Mapping"
        schema.TableName = "SUB_QUAL_METHOD_MAPPING"
        schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

        ' Immutable, uppercased and limited to 8 characters. KeyPosition 1 makes it the first part
        ' of the composite key.
        Dim propOrgId As New StringValuePropertyInfo
        With propOrgId
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.StringValue
            .Caption = "Organization Id"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 1
            .MaxLength = CInt(8)
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Immutable
            .TypeRef = "ORG"
        End With
        schema.Add(propOrgId)

        Dim propOrgUnitId As New StringValuePropertyInfo
        With propOrgUnitId
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.StringValue
            .Caption = "Organization Unit Id"
            .Description = "This value property displays the organization unit ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            .MaxLength = CInt(8)
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Immutable
            .TypeRef = "ORG"
        End With
        schema.Add(propOrgUnitId)

        ' propLastChangedBy is reused for both AddedBy and ChangedBy. Each use creates a new
        ' instance before schema.Add, so the instance added first is not changed by the second.
        propLastChangedBy = New StringValuePropertyInfo
        With propLastChangedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.StringValue
            .Caption = "Added By"
            .Description = "This value property displays the user name of the person who created the record."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = "user_name"
            .MaxLength = CInt(20)
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Immutable
            .TypeRef = "USER_ID"
        End With
        schema.Add(propLastChangedBy)

        ' propLastChangedOn is likewise reused, for AddedOn and then ChangedOn.
        propLastChangedOn = New DateValuePropertyInfo
        With propLastChangedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.StringValue
            .Caption = "Added On"
            .Description = "This value property displays the date the record was created."
            .IsValueType = True
            .IsRequired = True
            ' Date.Today is read when this schema is built, not when a record is created. A schema
            ' built on one day therefore offers that day's date as the default to records created
            ' later from it.
            .DefaultValue = Date.Today.Date
            .AccessModifier = Enumerations.AccessModifiers.Immutable
            .TypeRef = "datetime"
        End With
        schema.Add(propLastChangedOn)

        ' Unlike AddedBy, ChangedBy is not marked required and has no default, since a new record
        ' has not yet been modified.
        propLastChangedBy = New StringValuePropertyInfo
        With propLastChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.StringValue
            .Caption = "Changed By"
            .Description = "This value property displays the user name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = CInt(20)
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Immutable
            .TypeRef = "USER_ID"
        End With
        schema.Add(propLastChangedBy)

        propLastChangedOn = New DateValuePropertyInfo
        With propLastChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.StringValue
            .Caption = "Changed On"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Immutable
            .TypeRef = "datetime"
        End With
        schema.Add(propLastChangedOn)
        ' The concurrency value defaults to 0 and is bounded to plus or minus 999999999999, well
        ' within Int64.
        propConcurrencyId = New LongValuePropertyInfo
        With propConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = Enumerations.PropertyTypeEnum.StringValue
            .Caption = "Concurrency Id"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Immutable
            .TypeRef = "CONCURRENCY_ID"
        End With
        schema.Add(propConcurrencyId)


        ' Code properties hold an AppCode. The Type and Subsystem parameters choose which code
        ' list supplies the allowed values, here ORDER_METHOD in ORD. KeyPosition 3 makes this the
        ' third key part, and its default is the code NONE.
        Dim propOrderMethodCode As New CodePropertyInfo
        With propOrderMethodCode
            .Name = "OrderMethodCode"
            .ColumnName = "ORDER_METHOD_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.CodeValue
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Order Method"
            .Description = "This code property displays the Order Method code."
            .KeyPosition = 3
            .IsRequired = True
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = AccessModifiers.Immutable
            .Parameters.Add(New CodeParameter("Type", "ORDER_METHOD", False))
            .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
            .DefaultValue = "NONE"
        End With
        schema.Add(propOrderMethodCode)

        ' The only value in the mapping that is not part of the key. It has no KeyPosition and is
        ' not offered for advanced search, and its codes come from QUALIFICATION_METHOD in SUB.
        Dim propQualificationMethodCode As New CodePropertyInfo
        With propQualificationMethodCode
            .Name = "QualificationMethodCode"
            .ColumnName = "QUALIFICATION_METHOD_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.CodeValue
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Qualification Method"
            .Description = "This code property displays the Qualification Method code."
            .IsRequired = True
            .AccessModifier = AccessModifiers.Immutable
            .Parameters.Add(New CodeParameter("Type", "QUALIFICATION_METHOD", False))
            .Parameters.Add(New CodeParameter("Subsystem", "SUB", False))
        End With
        schema.Add(propQualificationMethodCode)

        ' Fourth key part. Its codes come from the CUSTOMER_TYPE list in the CUS subsystem, not
        ' from a list named for record types.
        Dim propRecordType As New CodePropertyInfo
        With propRecordType
            .Name = "RecordType"
            .ColumnName = "RECORD_TYPE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.CodeValue
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Record Type"
            .Description = "This code property displays the Record Type code."
            .KeyPosition = 4
            .IsRequired = True
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = AccessModifiers.Immutable
            .Parameters.Add(New CodeParameter("Type", "CUSTOMER_TYPE", False))
            .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
        End With
        schema.Add(propRecordType)

        ' The schema is registered only after every property has been added to it.
        Me.Schemas.Add(schema)

    End Sub
    ''' <summary>
    ''' Gives the collection's binding descriptors by delegating to the item type. It looks for a
    ''' public static PropertyDescriptors method, including inherited ones through FlattenHierarchy.
    ''' If none exists, it falls back to the default TypeDescriptor properties of that type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim minfo As System.Reflection.MethodInfo
        Dim typ As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMapping))
        minfo = typ.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If minfo Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(typ)
        Else
            ' Invoked with no target and no arguments because the method found is static and takes
            ' no parameters.
            Return CType(minfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If

    End Function

End Class

''' <summary>
''' Subscription Qual Method Mapping
''' </summary>
<Serializable(), System.ComponentModel.Description("Subscription Qual Method Mapping")> _
   Public Class SubscriptionQualMethodMapping
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMapping

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub
    ''' <summary>
    ''' Builds an item over an existing DataRow, for use when loading rows into its container.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub
    ''' <summary>
    ''' Builds a standalone item from a schema rather than from a container.
    ''' </summary>
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
    ''' <summary>
    ''' Deserialization constructor with the same permission demand as the collection's.
    ''' </summary>
    <System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.Demand, _
    SerializationFormatter:=True)> Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
    ByVal context As System.Runtime.Serialization.StreamingContext)

        MyBase.New(info, context)

    End Sub
    ''' <summary>
    ''' Links the item back to its collection class.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            ContainerType = GetType(SubscriptionQualMethodMappings)
        End Get
    End Property

    ''' <summary>
    ''' Values are stored by property name through Getter and Setter, not in fields of this class.
    ''' </summary>
    Public Overridable Property OrganizationId() As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMapping.OrganizationId
        Get
            Return CStr(Getter("OrganizationId"))
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", CStr(Value))
        End Set
    End Property

    Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMapping.OrganizationUnitId
        Get
            Return CStr(Getter("OrganizationUnitId"))
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationUnitId", CStr(Value))
        End Set
    End Property

    ''' <summary>
    ''' Getter returns an object, which is cast to ICode here.
    ''' </summary>
    Public Overridable Property OrderMethodCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMapping.OrderMethodCode
        Get
            Return CType(Getter("OrderMethodCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("OrderMethodCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' String form of the order method code. The getter asks Getter for the string value. The
    ''' setter looks the text up in the list of the current OrderMethodCode and converts the entry
    ''' into a code object, so OrderMethodCode must already hold a code whose List contains that
    ''' value.
    ''' </summary>
    Public Property OrderMethodCodeString As String Implements ISubscriptionQualMethodMapping.OrderMethodCodeString
        Get
            Return CStr(Getter(PropertyName:="OrderMethodCode", GetStringValue:=True))
        End Get
        Set(value As String)
            OrderMethodCode = OrderMethodCode.List.Item(value).ToCodeObject()
        End Set
    End Property
    Public Overridable Property QualificationMethodCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMapping.QualificationMethodCode
        Get
            Return CType(Getter("QualificationMethodCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("QualificationMethodCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Same string pattern as OrderMethodCodeString, and it likewise needs QualificationMethodCode
    ''' to hold a code object before it can be set.
    ''' </summary>
    Public Property QualificationMethodCodeString As String Implements ISubscriptionQualMethodMapping.QualificationMethodCodeString
        Get
            Return CStr(Getter(PropertyName:="QualificationMethodCode", GetStringValue:=True))
        End Get
        Set(value As String)
            QualificationMethodCode = QualificationMethodCode.List.Item(value).ToCodeObject()
        End Set
    End Property
    ''' <summary>
    ''' The audit fields are read-only here and have no setters. Their values reach the object only
    ''' through the storage that Getter reads.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMapping.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    ''' <summary>
    ''' If Getter returns Nothing, CDate yields the default DateTime value instead of failing.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn() As System.DateTime Implements CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMapping.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMapping.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    ''' <summary>
    ''' ChangedOn is not required in the schema, so an unmodified record may have no stored value
    ''' here.
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn() As System.DateTime Implements CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMapping.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    ''' <summary>
    ''' CLng converts the stored value, which the schema bounds to plus or minus 999999999999.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMapping.ConcurrencyId
        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property


    Public Overridable Property RecordType() As CALNENIX.API.Core.ICode Implements CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMapping.RecordType
        Get
            Return CType(Getter("RecordType"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("RecordType", Value)
        End Set
    End Property
    ''' <summary>
    ''' String form of the record type. Setting it looks the value up in the current RecordType
    ''' code's list, so RecordType must not be Nothing.
    ''' </summary>
    Public Property RecordTypeString As String Implements ISubscriptionQualMethodMapping.RecordTypeString
        Get
            Return CStr(Getter(PropertyName:="RecordType", GetStringValue:=True))
        End Get
        Set(value As String)
            RecordType = RecordType.List.Item(value).ToCodeObject()
        End Set
    End Property

    ''' <summary>
    ''' Builds the binding descriptors for the item. Only properties carrying Bindable(True) are
    ''' included, and the result is ordered by the names listed below. The array has 10 slots, 0
    ''' through 9, and leaves out the three string variants.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim attributes(0) As System.Attribute
        Dim properties(9) As String

        With App.TypeCache
            attributes(0) = New System.ComponentModel.BindableAttribute(True)
            properties(0) = "OrganizationId"
            properties(1) = "OrganizationUnitId"
            properties(2) = "OrderMethodCode"
            properties(3) = "QualificationMethodCode"
            properties(4) = "AddedBy"
            properties(5) = "AddedOn"
            properties(6) = "ChangedBy"
            properties(7) = "ChangedOn"
            properties(8) = "ConcurrencyId"
            properties(9) = "RecordType"
            ' Sort(properties) orders the descriptors to match the array above, so RecordType
            ' comes last even though it is declared before the audit fields in the schema.
            Return .GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionQualMethodMapping)), attributes).Sort(properties)
        End With
    End Function

End Class

End Namespace
