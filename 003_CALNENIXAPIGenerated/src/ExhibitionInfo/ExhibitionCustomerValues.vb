' Holds ExhibitionCustomerValue items, loads them, and describes the table they map to.
' InitializeClass resolves the concrete list and item types from their interfaces through App.
' InitializeSchema registers a schema naming table XBT_CUSTOMER_VALUE, its columns, limits and a
' four-part key. Fill filters on those same four key property names before calling the base Fill,
' so the filter names must stay in step with the schema names. The typed members wrap the base
' collection, and the shared PropertyDescriptors forwards by reflection to the item class's own
' descriptor list.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ExhibitionInfo
Imports CALNENIX.Enumerations

Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization

Namespace ExhibitionInfo
''' ----------------------------------------------------------------------------------------------------------------------------------
''' <summary>
''' A collection of ExhibitionCustomerValue objects.
''' </summary>
<Serializable(), Description("A collection of ExhibitionCustomerValue objects.")> _
<System.ComponentModel.Bindable(True)> _
<System.ComponentModel.ListBindable(True)> _
Public Class ExhibitionCustomerValues
    Inherits BusinessObjectCollection
    Implements IExhibitionCustomerValues


#Region "EXTERNAL BUILDER API"

    ''' <summary>
    ''' Does nothing beyond the base constructor; the setup for this class is in the InitializeClass
    ''' and InitializeSchema overrides.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit straight to the base collection; this class
    ''' keeps no copy of them.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' If the base has set a non-empty Name by the time InitializeClass runs, that name is kept
    ''' instead of the default "ExhibitionCustomerValues".
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Uses the signature that .NET serialization calls to rebuild an object whose type implements
    ''' ISerializable, and only forwards to the base.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' (Overrides InitializeClass) Set defaults
    ''' </summary>
    Protected Overrides Sub InitializeClass()

        ' Name is read with .Length, so it must already be non-Nothing when this runs; only an
        ' empty name is replaced by the default.
        If Me.Name.Length = 0 Then Me.Name = "ExhibitionCustomerValues"
        CALNENIXNamespace = NamespaceEnum.ExhibitionInfo
        ' The list and item types come from the interfaces through App, so whatever concrete
        ' classes App maps them to are used rather than types named here.
        _ListInterface = GetType(IExhibitionCustomerValues)
        _ListType = App.GetAPITypeForInterface(_ListInterface)

        _ItemInterface = GetType(IExhibitionCustomerValue)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' Default(Item)
    ''' </summary>
    ''' <param name="nIndex">The 0-based index of the object to retrieve.</param>
    ''' <returns>A <see cref="IExhibitionCustomerValue"></see> object.</returns>
    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IExhibitionCustomerValue Implements IExhibitionCustomerValues.Item
        Get
            ' An out-of-range index, including a negative one, returns Nothing instead of raising,
            ' so callers must check the result. For example, with 3 items, index 2 returns the
            ' last item, while 3 or -1 return Nothing. And evaluates both comparisons, which is
            ' harmless here.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return DirectCast(MyBase.Item(nIndex), IExhibitionCustomerValue)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Populates the collection with the objects matching the given keys.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal OrganizationId As String, ByVal OrganizationUnitId As String) Implements IExhibitionCustomerValues.Fill
        ' Reset clears criteria left from an earlier Fill on this collection; without it the new
        ' keys would be added alongside old ones.
        Filter.Reset()
        ' These four names match the Name values of the key properties with KeyPosition 1 to 4 in
        ' InitializeSchema; renaming one side without the other breaks the match.
        Filter.Add("MasterCustomerId", MasterCustomerId)
        Filter.Add("SubCustomerId", SubCustomerId)
        Filter.Add("OrganizationId", OrganizationId)
        Filter.Add("OrganizationUnitId", OrganizationUnitId)
        ' The parameterless Fill comes from the base and loads using the filter just built.
        Fill()
    End Sub
    ''' <summary>
    ''' Adds <paramref name="Item">Item</paramref> to the collection.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As IExhibitionCustomerValue) As Integer Implements IExhibitionCustomerValues.Add
        ' just call the base member to actually add the item
        MyBase.Add(Item)

        ' return the index of the new item
        Return (Count - 1)
    End Function
    ''' <summary>
    ''' Adds a new <see cref="IExhibitionCustomerValue"></see> to the collection.
    ''' </summary>
    Public Shadows Function AddNew() As IExhibitionCustomerValue Implements IExhibitionCustomerValues.AddNew
        ' Casting to BindingList(Of IBusinessObject) makes the call bind to that type's AddNew
        ' instead of this Shadows method, which would otherwise call itself without end. The final
        ' cast throws InvalidCastException if the created object does not implement
        ' IExhibitionCustomerValue.
        Return DirectCast(CType(Me, BindingList(Of IBusinessObject)).AddNew(), IExhibitionCustomerValue)
    End Function
    ''' <summary>
    ''' Creates a new <see cref="IExhibitionCustomerValue"></see> object.
    ''' </summary>
    Public Overloads Function CreateNew() As IExhibitionCustomerValue Implements IExhibitionCustomerValues.CreateNew
        ' The flag is set before the object is returned, so the caller never receives it unmarked
        ' as new.
        Dim bo As IBusinessObject = MyBase.BaseCreateNew()
        bo.IsNewObjectFlag = True
        Return DirectCast(bo, IExhibitionCustomerValue)
    End Function
    ''' <summary>
    ''' Marks the <see cref="IExhibitionCustomerValue"></see> object for removal from the collection and database.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As IExhibitionCustomerValue) Implements IExhibitionCustomerValues.Remove
        ' All removal behaviour lives in the base Remove; this overload only narrows the parameter
        ' type.
        MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' (Overrides InitializeSchema) Define schema for business object data
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        ' Builds a fresh schema on each call; it is registered through Schemas.Add only after
        ' every property has been added to it.
        Dim oSchema As ISchema = New Schema

        ' Relies on _ListInterface having been set by InitializeClass first; otherwise FullName is
        ' read from Nothing.
        oSchema.Name = _ListInterface.FullName
        oSchema.ItemCaption = "Exhibition Customer Value"
        ' TableName and DatabaseObjectType Table tie every ColumnName below to a column of
        ' XBT_CUSTOMER_VALUE.
        oSchema.TableName = "XBT_CUSTOMER_VALUE"
        oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


        ' MasterCustomerId variable
        Dim oMasterCustomerId As New StringValuePropertyInfo
        ' This is the first key part: it is required and fixed once saved. Its maximum length
        ' comes from a runtime parameter rather than a constant, and its settings ask for
        ' uppercase and left padding with '0'. For example, with a length of 8 those settings
        ' describe "123" as "00000123".
        With oMasterCustomerId
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Exhibitor ID"
            .Description = "This value property displays the exhibitor's customer ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.APIMandatory
            .TypeRef = "CUSTOMER_ID"
        End With
        ' add the information to the property info collection
        oSchema.Add(oMasterCustomerId)


        ' SubCustomerId variable
        Dim oSubCustomerId As New IntegerValuePropertyInfo
        ' This is the second key part. MinValue 0 and MaxValue 999 allow 1,000 sub IDs, 0 through
        ' 999, under one master customer ID.
        With oSubCustomerId
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(System.Int32)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Sub ID"
            .Description = "This value property displays the exhibitor's sub customer ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 2
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = AccessModifiers.APIMandatory
            .TypeRef = "SUB_SEQUENCE"
        End With
        ' add the information to the property info collection
        oSchema.Add(oSubCustomerId)


        ' OrganizationId variable
        Dim oOrganizationId As New StringValuePropertyInfo
        ' ORG_ID and ORG_UNIT_ID, in the next block, share MaxLength 8, uppercase and TypeRef
        ' "ORG". Together with the two IDs above they make KeyPosition 1 to 4, the same four
        ' values that Fill filters on.
        With oOrganizationId
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 3
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.APIMandatory
            .TypeRef = "ORG"
        End With
        ' add the information to the property info collection
        oSchema.Add(oOrganizationId)


        ' OrganizationUnitId variable
        Dim oOrganizationUnitId As New StringValuePropertyInfo
        With oOrganizationUnitId
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 4
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.APIMandatory
            .TypeRef = "ORG"
        End With
        ' add the information to the property info collection
        oSchema.Add(oOrganizationUnitId)


        ' PriorityValue variable
        Dim oPriorityValue As New DecimalValuePropertyInfo
        ' PriorityValue is required but has DefaultValue 0, and unlike the key columns it stays
        ' editable after saving. Its range of 0 to 9999999.999 allows seven digits before the
        ' point and three after, so 1234567.891 fits but 10000000 does not.
        With oPriorityValue
            .Name = "PriorityValue"
            .ColumnName = "PRIORITY_VALUE"
            .Type = GetType(System.Decimal)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Priority Value"
            .Description = "This value property displays the priority value."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = 0D
            .MaxValue = 9999999.999D
            .AccessModifier = AccessModifiers.APIMandatory
            .TypeRef = "numeric"
        End With
        ' add the information to the property info collection
        oSchema.Add(oPriorityValue)


        ' LastShow variable
        Dim oLastShow As New StringValuePropertyInfo
        ' LastShow is an optional string of at most 24 characters with TypeRef "PRODUCT_CODE" as
        ' written, not a date type, and it is fixed once saved.
        With oLastShow
            .Name = "LastShow"
            .ColumnName = "LAST_SHOW"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Last Show"
            .Description = "This value property displays the time of the last show."
            .IsValueType = True
            .IsReadOnly.OnUpdate = True
            .MaxLength = 24
            .AccessModifier = AccessModifiers.APIMandatory
            .TypeRef = "PRODUCT_CODE"
        End With
        ' add the information to the property info collection
        oSchema.Add(oLastShow)


        ' TotalShows variable
        Dim oTotalShows As New IntegerValuePropertyInfo
        ' TotalShows is optional and fixed once saved, with a range of 0 to 99999.
        With oTotalShows
            .Name = "TotalShows"
            .ColumnName = "TOTAL_SHOWS"
            .Type = GetType(System.Int32)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Total Shows"
            .Description = "This value property displays the total number of shows."
            .IsValueType = True
            .IsReadOnly.OnUpdate = True
            .MinValue = 0
            .MaxValue = 99999
            .AccessModifier = AccessModifiers.APIMandatory
            .TypeRef = "COUNT_SMALL"
        End With
        ' add the information to the property info collection
        oSchema.Add(oTotalShows)


        ' ConsecutiveShows variable
        Dim oConsecutiveShows As New IntegerValuePropertyInfo
        ' Unlike TotalShows, ConsecutiveShows is required and stays editable after saving. Its
        ' range of -99999 to 99999 allows negative values.
        With oConsecutiveShows
            .Name = "ConsecutiveShows"
            .ColumnName = "CONSECUTIVE_SHOWS"
            .Type = GetType(System.Int32)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Consecutive Shows"
            .Description = "This value property displays the consecutive shows."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -99999
            .MaxValue = 99999
            .AccessModifier = AccessModifiers.APIMandatory
            .TypeRef = "COUNT_SMALL"
        End With
        ' add the information to the property info collection
        oSchema.Add(oConsecutiveShows)


        ' AddedBy variable
        Dim oAddedBy As New StringValuePropertyInfo
        ' ADDOPER, ADDDATE, MODOPER and MODDATE are audit columns that the item class exposes as
        ' read-only properties. AddedBy is the only one of the four marked required, and both user
        ' ID columns are limited to 20 uppercase characters.
        With oAddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.APIMandatory
            .TypeRef = "USER_ID"
        End With
        ' add the information to the property info collection
        oSchema.Add(oAddedBy)


        ' AddedOn variable
        Dim oAddedOn As New DateValuePropertyInfo
        ' AddedOn and ChangedOn carry no IsRequired or range settings; only their type and TypeRef
        ' "datetime" are set.
        With oAddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = AccessModifiers.APIMandatory
            .TypeRef = "datetime"
        End With
        ' add the information to the property info collection
        oSchema.Add(oAddedOn)


        ' ChangedBy variable
        Dim oChangedBy As New StringValuePropertyInfo
        With oChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.APIMandatory
            .TypeRef = "USER_ID"
        End With
        ' add the information to the property info collection
        oSchema.Add(oChangedBy)


        ' ChangedOn variable
        Dim oChangedOn As New DateValuePropertyInfo
        With oChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.APIMandatory
            .TypeRef = "datetime"
        End With
        ' add the information to the property info collection
        oSchema.Add(oChangedOn)


        ' ConcurrencyId variable
        Dim oConcurrencyId As New LongValuePropertyInfo
        ' ConcurrencyId is not required, and the item class gives it no setter. Its range of 0 to
        ' 999999999999 allows up to twelve digits.
        With oConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0L
            .MaxValue = 999999999999L
            .AccessModifier = AccessModifiers.APIMandatory
            .TypeRef = "CONCURRENCY_ID"
        End With
        ' add the information to the property info collection
        oSchema.Add(oConcurrencyId)


        ' LastShowSince variable
        Dim oLastShowSince As New DateValuePropertyInfo
        ' LastShowSince is optional and fixed once saved, like LastShow, but it is typed as
        ' DateTime.
        With oLastShowSince
            .Name = "LastShowSince"
            .ColumnName = "LAST_SHOW_SINCE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Last Show since"
            .Description = "This value property displays the date of the previous show."
            .IsValueType = True
            .IsReadOnly.OnUpdate = True
            .AccessModifier = AccessModifiers.APIMandatory
            .TypeRef = "datetime"
        End With
        ' add the information to the property info collection
        oSchema.Add(oLastShowSince)

        ' add the schema to the schema collection
        Schemas.Add(oSchema)
    End Sub


    ''' <summary>
    ''' This method is shared, so it needs no instance. It returns descriptors for the item class,
    ''' not for this collection.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

        Dim mi As MethodInfo
        ' The item class is looked up through App, so the type registered for
        ' IExhibitionCustomerValue is inspected, which need not be ExhibitionCustomerValue itself.
        Dim t As System.Type = App.GetAPITypeForInterface(GetType(IExhibitionCustomerValue))
        ' Adding FlattenHierarchy to Static and Public also finds a public shared
        ' PropertyDescriptors declared on a base class of t.
        mi = t.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
        ' This is the fallback when t has no such method. TypeDescriptor then returns every
        ' property of t, without the Bindable filter and the schema-order sort that
        ' ExhibitionCustomerValue.PropertyDescriptors applies.
        If mi Is Nothing Then
            Return TypeDescriptor.GetProperties(t)
        End If
        ' The first Nothing is the target, since the method is shared, and the second passes no
        ' arguments, so a found method that takes parameters throws TargetParameterCountException.
        ' The cast throws if the method returns another type.
        Return DirectCast(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)

    End Function


#End Region

End Class

End Namespace
