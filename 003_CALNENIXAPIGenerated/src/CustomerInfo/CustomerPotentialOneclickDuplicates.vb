' Holds a list of potential-duplicate customer pairings and defines the schema that maps them to
' the CUS_POTENTIAL_ONECLICK_DUPLICATE table. InitializeClass sets the collection name and
' resolves the list and item interfaces to concrete API types. InitializeSchema then uses
' _ListInterface to name the schema, declares each column with its key position, limits and
' formatting rules, and adds a link to the customer collection. Fill restricts loading to a single
' four-part key through the inherited Filter before calling the base Fill. The typed Add, AddNew,
' CreateNew and Remove wrap base members so callers work with ICustomerPotentialOneclickDuplicate.
Option Strict On
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations

Namespace CustomerInfo
''' <summary>
''' A collection of Customer Potential Oneclick Duplicate objects
''' </summary>
<Serializable(), System.ComponentModel.Description("A collection of Customer Potential Oneclick Duplicate objects"), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)> Public Class CustomerPotentialOneclickDuplicates
    Inherits BusinessObjectCollection
    Implements ICustomerPotentialOneclickDuplicates

#Region " Class Construction "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor, paired with the Serializable attribute; it passes the
    ''' serialized state to the base collection.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
        ' Keeps an existing non-empty Name and uses the class name only when none was set, so an
        ' empty Name becomes "CustomerPotentialOneclickDuplicates".
        If Me.Name.Length = 0 Then Me.Name = "CustomerPotentialOneclickDuplicates"
        Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CustomerInfo
        Me._ListInterface = GetType(ICustomerPotentialOneclickDuplicates)
        ' The concrete list and item types are resolved from the interfaces at run time through
        ' App.GetAPITypeForInterface, so they are not hard-coded in this class.
        Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(ICustomerPotentialOneclickDuplicate)
        Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub
#End Region

    ''' <summary>
    ''' Returns the item in the collection specified by index
    ''' </summary>
    Public ReadOnly Property Item(ByVal nIndex As Integer) As ICustomerPotentialOneclickDuplicate
        Get
            ' An out-of-range index returns Nothing instead of throwing: with three items, indexes
            ' 0 to 2 return items, while -1 or 3 return Nothing. And does not short-circuit, so
            ' both comparisons are always evaluated, and neither can fail here.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                'Return the specific row
                Return CType(MyBase.Item(nIndex), ICustomerPotentialOneclickDuplicate)
            End If
            Return Nothing
        End Get
    End Property
    Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String, _
                                ByVal SubCustomerId As Integer, _
                                ByVal DuplicateMasterCustomerId As String, _
                                ByVal DuplicateSubCustomerId As Integer) Implements ICustomerPotentialOneclickDuplicates.Fill
        ' Clearing the filter first keeps criteria from an earlier Fill from combining with this
        ' key.
        Me.Filter.Reset()
        Me.Filter.Add("MasterCustomerId", MasterCustomerId)
        ' Integer keys are added as text, so SubCustomerId 0 becomes "0".
        Me.Filter.Add("SubCustomerId", CStr(SubCustomerId))
        Me.Filter.Add("DuplicateMasterCustomerId", DuplicateMasterCustomerId)
        Me.Filter.Add("DuplicateSubCustomerId", CStr(DuplicateSubCustomerId))
        ' Calls the parameterless base Fill after the filter has been rebuilt with only these four
        ' key values.
        Me.Fill()
    End Sub


#Region " Collection Management Functions "

    ''' <summary>
    ''' Adds a Item entry to the collablist
    ''' </summary>
    Public Overloads Function Add(ByVal Item As ICustomerPotentialOneclickDuplicate) As Integer
        MyBase.Add(Item)
        ' Returns Count - 1 after the base add, which is the index of the last element. For
        ' example, it returns 4 when the list now holds five items. This is the new item's index
        ' when the base appends at the end.
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Adds and returns a new Item entry to the collablist
    ''' </summary>
    Public Overloads Function AddNew() As ICustomerPotentialOneclickDuplicate
        Return CType(MyBase.AddNew, ICustomerPotentialOneclickDuplicate)
    End Function

    ''' <summary>
    ''' Creates a new Item
    ''' </summary>
    Public Overloads Function CreateNew() As ICustomerPotentialOneclickDuplicate
        Dim obj As IBusinessObject = MyBase.BaseCreateNew
        ' Marks the object from BaseCreateNew as new. Unlike AddNew, this method makes no add call
        ' of its own.
        obj.IsNewObjectFlag = True
        Return CType(obj, ICustomerPotentialOneclickDuplicate)
    End Function

    ''' <summary>
    ''' Removes the specified Item entry from the collablist
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As ICustomerPotentialOneclickDuplicate)
        MyBase.Remove(Item)
    End Sub

#End Region

    Protected Overrides Sub InitializeSchema()
        Dim myschema As ISchema

        ' Reads _ListInterface.FullName, so InitializeClass must have set _ListInterface before
        ' this runs.
        myschema = New Schema
        myschema.Name = Me._ListInterface.FullName
        myschema.ItemCaption = "Customer Potential Oneclick Duplicate"
        ' Records map to this table. Each property below pairs a Name, which the item's Getter and
        ' Setter use, with a ColumnName, where there is one.
        myschema.TableName = "CUS_POTENTIAL_ONECLICK_DUPLICATE"
        myschema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' MasterCustomerId
        Dim masterCustomerIdInfo As New StringValuePropertyInfo
        With masterCustomerIdInfo
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Master Customer Id"
            .Description = "This value property displays the Master Customer ID."
            .IsValueType = True
            .IsRequired = True
            ' KeyPosition values 1 to 4 on the first four properties form the composite key, in
            ' the same order that Fill adds its filter values.
            .KeyPosition = 1
            ' Maximum length comes from the runtime parameter CustomerIDLength. The following
            ' settings declare upper-casing and left padding with '0' with an empty prefix.
            .MaxLength = APP.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CapitalizationRuleEnum.ToUpper
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.RDB
            .TypeRef = "CUSTOMER_ID"
        End With
        myschema.Add(masterCustomerIdInfo)

        ' SubCustomerId
        Dim subCustomerIdInfo As New IntegerValuePropertyInfo
        With subCustomerIdInfo
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Sub Customer Id"
            .Description = "This value property displays the Sub Customer ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            ' Sub customer ids are limited to the range -999 through 999.
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.RDB
            .TypeRef = "SUB_SEQUENCE"
        End With
        myschema.Add(subCustomerIdInfo)

        ' DuplicateMasterCustomerId
        Dim duplicateMasterCustomerIdInfo As New StringValuePropertyInfo
        With duplicateMasterCustomerIdInfo
            .Name = "DuplicateMasterCustomerId"
            .ColumnName = "DUP_MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Duplicate Master Customer Id"
            .Description = "This value property displays the Duplicate Master Customer ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 3
            ' Uses the same length, capitalization and padding settings as MasterCustomerId, so
            ' duplicate ids share the customer id format.
            .MaxLength = APP.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CapitalizationRuleEnum.ToUpper
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.RDB
            .TypeRef = "CUSTOMER_ID"
        End With
        myschema.Add(duplicateMasterCustomerIdInfo)

        ' DuplicateSubCustomerId
        Dim duplicateSubCustomerIdInfo As New IntegerValuePropertyInfo
        With duplicateSubCustomerIdInfo
            .Name = "DuplicateSubCustomerId"
            .ColumnName = "DUP_SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Duplicate Sub Customer Id"
            .Description = "This value property displays the Duplicate Customer ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 4
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.RDB
            .TypeRef = "SUB_SEQUENCE"
        End With
        myschema.Add(duplicateSubCustomerIdInfo)

        ' AddedBy
        Dim addedByInfo As New StringValuePropertyInfo
        With addedByInfo
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Added By"
            .Description = "This value property displays the name of the person who created the record."
            .IsValueType = True
            ' Required, unlike ChangedBy and ChangedOn further below, which set no IsRequired.
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.ToUpper
            .AccessModifier = AccessModifiers.RDB
            .TypeRef = "USER_ID"
        End With
        myschema.Add(addedByInfo)

        ' AddedOn
        Dim addedOnInfo As New DateValuePropertyInfo
        With addedOnInfo
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Added On"
            .Description = "This value property displays the date the record was created."
            .IsValueType = True
            .IsRequired = True
            ' Date.Today.Date is evaluated when InitializeSchema runs, so the default is the date
            ' on which the schema was built, not the date each record is created.
            .DefaultValue = Date.Today.Date
            .AccessModifier = AccessModifiers.RDB
            .TypeRef = "datetime"
        End With
        myschema.Add(addedOnInfo)

        ' ChangedBy
        Dim changedByInfo As New StringValuePropertyInfo
        With changedByInfo
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Changed By"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.ToUpper
            .AccessModifier = AccessModifiers.RDB
            .TypeRef = "USER_ID"
        End With
        myschema.Add(changedByInfo)

        ' ChangedOn
        Dim changedOnInfo As New DateValuePropertyInfo
        With changedOnInfo
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Changed On"
            .Description = " This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.RDB
            .TypeRef = "datetime"
        End With
        myschema.Add(changedOnInfo)

        ' ConcurrencyId
        Dim concurrencyIdInfo As New LongValuePropertyInfo
        With concurrencyIdInfo
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Concurrency Id"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .DefaultValue = 0
            ' Allowed range is -999,999,999,999 to 999,999,999,999, with a default of 0.
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.RDB
            .TypeRef = "CONCURRENCY_ID"
        End With
        myschema.Add(concurrencyIdInfo)

        ' PotentialDuplicateCustomerInfo
        Dim potentialDuplicateCustomerInfo As New ListPropertyInfo
        With potentialDuplicateCustomerInfo
            ' Has no ColumnName, because this property is a relationship rather than a stored
            ' column.
            .Name = "PotentialDuplicateCustomerInfo"
            .Type = GetType(ICustomer)
            .PropertyType = PropertyTypeEnum.List
            .Caption = "Potential Duplicate Customer Info"
            .Description = "This list property displays any potential duplicate customer information."
            .IsValueType = False
            ' The link targets the ICustomers collection and allows between zero and one customer.
            .Relationship.TargetCollectionInterface = GetType(ICustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' Each pair matches a field of this record to a customer field:
            ' DuplicateMasterCustomerId to MasterCustomerId, and DuplicateSubCustomerId to
            ' SubCustomerId. The linked customer is therefore the one named by the duplicate ids.
            ' ValuePropogationFlags.None is passed for both pairs.
            .Relationship.Add(New RelationshipPair("DuplicateMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
            .Relationship.Add(New RelationshipPair("DuplicateSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
            .Relationship.RelationshipType = RelationshipTypeEnum.LinkMany
            .AccessModifier = AccessModifiers.RDB
        End With
        myschema.Add(potentialDuplicateCustomerInfo)
        ' The schema is registered only after every property has been added to it.
        Schemas.Add(myschema)

    End Sub

    ''' <summary>
    ''' Returns an array of property descriptors
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
        ' Resolves the concrete item type first, because the descriptor order is defined on the
        ' item type, not on the collection.
        Dim t As Type = App.GetAPITypeForInterface(GetType(ICustomerPotentialOneclickDuplicate))
        Dim method As Reflection.MethodInfo
        ' FlattenHierarchy makes public shared methods declared on base types visible to this
        ' lookup as well.
        method = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
        ' If no such method exists, falls back to TypeDescriptor.GetProperties on the type, which
        ' uses no ordering from a name list.
        If method Is Nothing Then Return ComponentModel.TypeDescriptor.GetProperties(t)
        ' Invoked with no target and no arguments, because the method is shared and takes no
        ' parameters.
        Return CType(method.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
    End Function

End Class
End Namespace
