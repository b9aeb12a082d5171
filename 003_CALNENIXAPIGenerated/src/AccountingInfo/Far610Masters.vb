' Exposes a bindable, serializable list of FAR610 master records to the API, built on
' BusinessObjectCollection. InitializeClass names the list and resolves the concrete list and item
' types from their interfaces through Global.App. InitializeSchema then describes how each item
' maps to the FAR610_MASTER table, including its balance columns and an embedded Details child
' list; it reads the list interface set by InitializeClass, so InitializeClass has to run first.
' Typed wrappers over Item, Add, AddNew, CreateNew and Remove cast between IFar610Master and
' IBusinessObject. Fill narrows a load to one master id through the shared Filter, and the shared
' PropertyDescriptors lets binding code read item properties without an instance.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace AccountingInfo
''' <summary>
''' A collection of Far610Master objects.
''' </summary>
<Serializable()> _
<ListBindable(True)> _
<Description("A collection of Far610Master objects."), Bindable(True)> _
Public Class Far610Masters
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.AccountingInfo.IFar610Masters

#Region " Constructors "
    ''' <summary>
    ''' Creates a new empty Far610Master collection.
    ''' </summary>
    Public Sub New()
        ' Leaves all setup to the base, so the list starts empty with no name or organization
        ' context of its own.
        MyBase.New
    End Sub

    ''' <summary>
    ''' Creates a new parameterized Far610Master collection.
    ''' </summary>
    ''' <param name="OrgId">The organization ID to fill the collection with.</param>
    ''' <param name="OrgUnitId">The organization unit ID to fill the collection with.</param>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        ' Passes the organization and organization unit straight to the base, which holds the
        ' scope later fills run under.
        MyBase.new(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates a empty Far610Master collection.
    ''' </summary>
    ''' <param name="Name">The name of the collection.</param>
    ''' <param name="ParentObject">The parent object of this collection.</param>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        ' Passes the name and owning object to the base; InitializeClass later keeps that name as
        ' long as it is not empty.
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Creates a new instance of a Far610Master collection from serialized data.
    ''' </summary>
    ''' <param name="info">A SerializationInfo structure that contains the serialized object data.</param>
    ''' <param name="context">A StreamingContext structure that contains the source and destination of the serialized stream associated with the object.</param>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
        ' Constructors are not inherited in Visual Basic, so this overload has to exist here for
        ' deserialization to rebuild a Far610Masters through the base's serialization logic.
        MyBase.New(info, context)
    End Sub
#End Region

#Region " Initialize Class "
    ''' <summary>
    ''' Initializes the collection class.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' The default name is applied only when no name has been set yet, so a name that is
        ' already present is kept.
        If Me.Name.Length = 0 Then Me.Name = "Far610Masters"
        Me.CALNENIXNamespace = Enumerations.NamespaceEnum.AccountingInfo
        _ListInterface = GetType(CALNENIX.API.AccountingInfo.IFar610Masters)
        ' The concrete list type is looked up at run time from the interface, so the class that
        ' actually backs IFar610Masters depends on the application's interface-to-type mapping.
        _ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
        _ItemInterface = GetType(CALNENIX.API.AccountingInfo.IFar610Master)
        ' The item type is resolved the same way; objects created by AddNew and CreateNew are
        ' expected to be of a type that implements IFar610Master.
        _ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

#End Region

#Region " Type-Safe Indexer "
    ''' <summary>
    ''' Provides type-safe access to all contained Far610Master objects.
    ''' </summary>
    ''' <value>An indexed Far610Master object.</value>
    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AccountingInfo.IFar610Master Implements CALNENIX.API.AccountingInfo.IFar610Masters.Item
        Get
            ' Out-of-range indexes do not throw. With three items, index 3 or -1 returns Nothing,
            ' so callers must check the result before using it.
            If nIndex >= 0 And nIndex < Items.Count Then
                ' The stored IBusinessObject is cast to the item interface; an element that does
                ' not implement IFar610Master would raise InvalidCastException here.
                Return CType(MyBase.Item(nIndex), CALNENIX.API.AccountingInfo.IFar610Master)
            Else
                Return Nothing
            End If
        End Get
    End Property
#End Region

#Region " Fill Overloads "
    ''' <summary>
    ''' Clears the filter via <see cref="Filter.Reset">Filter.Reset</see>, 
    ''' then fills the collection with objects that match the filter parameters.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal Far610MasterId As Long)
        ' Resetting first drops any criteria left from earlier fills, so the master id becomes the
        ' only condition.
        Filter.Reset()
        ' The id is stored as text, so 42 becomes the filter value "42" for the Far610MasterId
        ' property.
        Filter.Add("Far610MasterId", CStr(Far610MasterId))
        ' The parameterless Fill does the actual load, using the filter that was just built.
        Fill()
    End Sub
#End Region

#Region " Add Overload "
    ''' <summary>
    ''' Adds the specified Far610Master object to the collection.
    ''' </summary>
    ''' <param name="Item">The Far610Master object to add.</param>
    ''' <returns>The index of the newly added object.</returns>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.AccountingInfo.IFar610Master) As Integer Implements CALNENIX.API.AccountingInfo.IFar610Masters.Add
        ' The cast selects the base overload that takes IBusinessObject; otherwise this method
        ' would resolve to itself.
        MyBase.Add(CType(Item, IBusinessObject))
        ' The returned index is the last position after the add: with three items already present,
        ' the result is 3.
        Return Me.Count - 1
    End Function
#End Region

#Region " AddNew Overload "
    ''' <summary>
    ''' Adds a new Far610Master object to the collection.
    ''' </summary>
    ''' <returns>A reference to the newly added object.</returns>
    Public Overloads Function AddNew() As CALNENIX.API.AccountingInfo.IFar610Master Implements CALNENIX.API.AccountingInfo.IFar610Masters.AddNew
        ' The base creates and adds the object; the cast only narrows the returned reference to
        ' the item interface.
        Return CType(MyBase.AddNew(), CALNENIX.API.AccountingInfo.IFar610Master)
    End Function

    ''' <summary>
    ''' Creates a new Far610Master object, outside of the collection.
    ''' </summary>
    ''' <returns>A reference to the newly created object.</returns>
    ''' <remarks>Use this to create a new object for editing.</remarks>
    Public Overloads Function CreateNew() As CALNENIX.API.AccountingInfo.IFar610Master Implements CALNENIX.API.AccountingInfo.IFar610Masters.CreateNew
        Dim Item As IBusinessObject = MyBase.BaseCreateNew
        ' The new-object flag is set explicitly on this detached item, because it never passes
        ' through the collection's AddNew path.
        Item.IsNewObjectFlag = True
        Return CType(Item, CALNENIX.API.AccountingInfo.IFar610Master)
    End Function
#End Region

#Region " Remove Overload "
    ''' <summary>
    ''' Removes the specified Far610Master object from the collection.
    ''' </summary>
    ''' <param name="Item">The Far610Master object to remove.</param>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.AccountingInfo.IFar610Master) Implements CALNENIX.API.AccountingInfo.IFar610Masters.Remove
        ' Casting to IBusinessObject routes the call to the base Remove rather than back to this
        ' overload.
        MyBase.Remove(CType(Item, IBusinessObject))
    End Sub
#End Region

#Region " InitializeSchema "
    ''' <summary>
    ''' Initializes the collection's schema.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        ' One schema describes every item in this list; it is filled in completely before being
        ' registered at the end of the method.
        Dim itemSchema As ISchema = New Schema

        ' The schema is named after the list interface, which is only assigned in InitializeClass;
        ' if that has not run, FullName is read from Nothing and throws.
        itemSchema.Name = _ListInterface.FullName
        itemSchema.ItemCaption = "Far610 Master"
        ' Each ColumnName below is a column of this table, and the property Name is what the API
        ' exposes for it.
        itemSchema.TableName = "FAR610_MASTER"
        itemSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        Dim Far610MasterIdInfo As New LongValuePropertyInfo
        With Far610MasterIdInfo
            .Name = "Far610MasterId"
            .ColumnName = "FAR610_MASTER_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Sequence"
            .Description = "This value property displays the FAR610 master ID."
            .IsValueType = True
            .IsRequired = True
            ' This is the only property given a KeyPosition, so Far610MasterId alone identifies a
            ' row.
            .KeyPosition = 1
            .MinValue = 0
            ' The upper bound of 999999999999 allows ids of up to twelve digits, from 0 upward.
            .MaxValue = 999999999999
            ' Every property in this schema, including Details, is declared ReadOnly, so the
            ' collection describes data for display rather than for editing.
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "NUMERIC_ID"
        End With
        itemSchema.Add(Far610MasterIdInfo)

        Dim ReportingJobIdInfo As New LongValuePropertyInfo
        With ReportingJobIdInfo
            .Name = "ReportingJobId"
            ' The property name and the column name differ here, so ReportingJobId is read from
            ' TRS_JOB_ID and not from a column named after the property.
            .ColumnName = "TRS_JOB_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Job"
            .Description = "This value property displays the reporting job ID."
            .IsValueType = True
            .IsRequired = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "NUMERIC_ID"
        End With
        itemSchema.Add(ReportingJobIdInfo)

        Dim BillMasterCustomerIdInfo As New StringValuePropertyInfo
        With BillMasterCustomerIdInfo
            .Name = "BillMasterCustomerId"
            .ColumnName = "BILL_MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Bill-To ID"
            .Description = "This value property displays the bill-to customer ID."
            .IsValueType = True
            .IsRequired = True
            ' The maximum length is taken from the runtime parameters rather than fixed, so
            ' changing the configured customer id length changes the limit the schema reports.
            .MaxLength = CInt(Global.App.ApplicationRuntimeParameters.CustomerIDLength)
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
            ' With left padding and the character "0", shorter ids are set to be filled on the
            ' left with zeros up to the configured length.
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "CUSTOMER_ID"
        End With
        itemSchema.Add(BillMasterCustomerIdInfo)

        Dim BillSubCustomerIdInfo As New IntegerValuePropertyInfo
        With BillSubCustomerIdInfo
            .Name = "BillSubCustomerId"
            .ColumnName = "BILL_SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Sub ID"
            .Description = "This value property displays the bill-to subcustomer ID."
            .IsValueType = True
            .IsRequired = True
            .MinValue = 0
            ' The sub-customer number is limited to 0 through 999, which is at most three digits.
            .MaxValue = 999
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "SUB_SEQUENCE"
        End With
        itemSchema.Add(BillSubCustomerIdInfo)

        Dim BaseBalanceAmountInfo As New DecimalValuePropertyInfo
        With BaseBalanceAmountInfo
            .Name = "BaseBalanceAmount"
            .ColumnName = "BASE_BALANCE_AMOUNT"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Scheduled Amount"
            .Description = "This value property displays the base balance's scheduled amount."
            .IsValueType = True
            .IsRequired = True
            ' Amounts are limited to plus or minus 9999999999999.99: thirteen whole digits and two
            ' decimal places.
            .MinValue = -9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "AMOUNT"
        End With
        itemSchema.Add(BaseBalanceAmountInfo)

        ' BaseBalance1 through BaseBalance5 repeat the BaseBalanceAmount settings exactly; only
        ' the name, column and caption change from one to the next.
        Dim BaseBalance1Info As New DecimalValuePropertyInfo
        With BaseBalance1Info
            .Name = "BaseBalance1"
            .ColumnName = "BASE_BALANCE_1"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Current"
            .Description = "This value property displays the base balance's current amount."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "AMOUNT"
        End With
        itemSchema.Add(BaseBalance1Info)

        Dim BaseBalance2Info As New DecimalValuePropertyInfo
        With BaseBalance2Info
            .Name = "BaseBalance2"
            .ColumnName = "BASE_BALANCE_2"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Aged 30 Days"
            .Description = "This value property displays the base balance aged 30 days."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "AMOUNT"
        End With
        itemSchema.Add(BaseBalance2Info)

        Dim BaseBalance3Info As New DecimalValuePropertyInfo
        With BaseBalance3Info
            .Name = "BaseBalance3"
            .ColumnName = "BASE_BALANCE_3"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Aged 60 Days"
            .Description = "This value property displays the base balance aged 60 days."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "AMOUNT"
        End With
        itemSchema.Add(BaseBalance3Info)

        Dim BaseBalance4Info As New DecimalValuePropertyInfo
        With BaseBalance4Info
            .Name = "BaseBalance4"
            .ColumnName = "BASE_BALANCE_4"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Aged 90 Days"
            .Description = "This value property displays the base balance aged 90 days."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "AMOUNT"
        End With
        itemSchema.Add(BaseBalance4Info)

        Dim BaseBalance5Info As New DecimalValuePropertyInfo
        With BaseBalance5Info
            .Name = "BaseBalance5"
            .ColumnName = "BASE_BALANCE_5"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Aged 120 Days or More"
            .Description = "This value property displays the base balance aged 120 days or more."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "AMOUNT"
        End With
        itemSchema.Add(BaseBalance5Info)

        Dim AddedByInfo As New StringValuePropertyInfo
        With AddedByInfo
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            ' The user id is limited to 20 characters and is set to be stored in upper case.
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "USER_ID"
        End With
        itemSchema.Add(AddedByInfo)

        ' Unlike AddedBy, the date is not marked required, and it has no minimum or maximum set.
        Dim AddedOnInfo As New DateValuePropertyInfo
        With AddedOnInfo
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        itemSchema.Add(AddedOnInfo)

        ' Neither ChangedBy nor ChangedOn is marked required, so a record can carry no
        ' modification details.
        Dim ChangedByInfo As New StringValuePropertyInfo
        With ChangedByInfo
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "USER_ID"
        End With
        itemSchema.Add(ChangedByInfo)

        Dim ChangedOnInfo As New DateValuePropertyInfo
        With ChangedOnInfo
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        itemSchema.Add(ChangedOnInfo)

        ' The concurrency id uses the same twelve-digit range as the record ids but is not marked
        ' required.
        Dim ConcurrencyIdInfo As New LongValuePropertyInfo
        With ConcurrencyIdInfo
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "CONCURRENCY_ID"
        End With
        itemSchema.Add(ConcurrencyIdInfo)

        ' Details has no ColumnName because it is a child list rather than a table column; its
        ' items come from the IFar610Details collection.
        Dim DetailsInfo As New ListPropertyInfo
        With DetailsInfo
            .Name = "Details"
            .Type = GetType(CALNENIX.API.AccountingInfo.IFar610Details)
            .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
            .Caption = ""
            .Description = "This list property displays all the details. "
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AccountingInfo.IFar610Details)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            ' The pair links this item's Far610MasterId to the same-named property on each detail
            ' and marks it as a foreign key, so details are matched by master id.
            .Relationship.Add(New RelationshipPair("Far610MasterId", "Far610MasterId", True, Enumerations.ValuePropogationFlags.ForeignKey))
            ' The relationship is marked Embedded, which places the details inside each master
            ' object as a list rather than leaving them as a separate list.
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Embedded
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        End With
        itemSchema.Add(DetailsInfo)

        ' The schema is registered only after all fifteen property definitions have been added to
        ' it.
        Me.Schemas.Add(itemSchema)
    End Sub
#End Region

#Region " PropertyDescriptors "
    ''' <summary>
    ''' Gets the property descriptors for this collection.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' The method is Shared and cannot use the instance's _ItemType, so it resolves the item
        ' type again from the interface.
        Dim BizObjType As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.AccountingInfo.IFar610Master))
        ' FlattenHierarchy makes the search include public static methods declared on base classes
        ' of the item type.
        Dim method As System.Reflection.MethodInfo = BizObjType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        If method Is Nothing Then
            ' When no such method exists, standard reflection-based descriptors for the item type
            ' are returned instead.
            Return TypeDescriptor.GetProperties(BizObjType)
        Else
            ' The method is static and takes no parameters, so it is invoked with no target and no
            ' arguments, and its result is cast to a descriptor collection.
            Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function
#End Region

End Class
End Namespace
