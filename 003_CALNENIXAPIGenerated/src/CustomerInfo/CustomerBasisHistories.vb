' Holds a typed list of customer basis history records on top of the shared business-object
' collection, and describes how each record maps to a database table. InitializeClass names the
' list and resolves the concrete list and item classes from their interfaces through App.
' InitializeSchema then builds one schema that uses the list interface set there, so
' InitializeClass must have run first. The Fill overload turns five key values into filter
' criteria before loading. The typed Item, Add, AddNew, CreateNew and Remove members cast between
' the item interface and the base IBusinessObject. PropertyDescriptors looks up binding metadata
' from the item implementation class.
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports System.Reflection

Namespace CustomerInfo
''' <summary>
''' Serializable pairs with the constructor that takes SerializationInfo and StreamingContext, and
''' the Bindable and ListBindable flags let data-binding controls treat an instance as a list
''' source.
''' </summary>
<Serializable()> _
<Bindable(True), Global.System.ComponentModel.ListBindable(True)> _
<ComponentModel.Description("A collection of CustomerBasisHistory objects.")> _
Public Class CustomerBasisHistories
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.CustomerInfo.ICustomerBasisHistories

    ''' <summary>
    ''' All four constructors only pass their arguments on to the base class and set up nothing of
    ''' their own here.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub
    ''' <summary>
    ''' This is the signature runtime serialization uses to rebuild an instance, and it hands the
    ''' stored data straight to the base class.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
        ' Only an empty name is replaced, so a name passed to the (Name, ParentObject) constructor
        ' is kept.
        If Me.Name.Length = 0 Then
            Me.Name = "CustomerBasisHistories"
        End If
        CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo
        _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerBasisHistories)
        ' The concrete classes are not fixed here but looked up from each interface through App.
        ' Each interface field must be assigned before its lookup, which is why the lines come in
        ' interface-then-type pairs.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerBasisHistory)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#Region "Public properties and methods."
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerBasisHistory Implements CALNENIX.API.CustomerInfo.ICustomerBasisHistories.Item
        Get
            ' An index outside 0 to Count - 1 returns Nothing instead of throwing. For example,
            ' with three items, both -1 and 3 return Nothing.
            If (nIndex >= 0 And nIndex < Me.Items.Count) Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerBasisHistory)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Overridable Overloads Sub Fill(MasterCustomerId As String, SubCustomerId As Integer, BasisCategoryCode As String, StartDate As Date, OrganizationId As String) Implements CALNENIX.API.CustomerInfo.ICustomerBasisHistories.Fill
        ' Clearing the filter first keeps criteria from an earlier fill from mixing with the five
        ' added here. Those five match the five key columns declared in the schema.
        Me.Filter.Reset()
        Me.Filter.Add("MasterCustomerId", MasterCustomerId)
        Me.Filter.Add("SubCustomerId", CStr(SubCustomerId))
        Me.Filter.Add("BasisCategoryCode", BasisCategoryCode)
        ' CStr on a Date follows the current culture's short date format and leaves out a midnight
        ' time, so the criterion text depends on the culture in use.
        Me.Filter.Add("StartDate", CStr(StartDate))
        Me.Filter.Add("OrganizationId", OrganizationId)
        Me.Fill()
    End Sub

    Public Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerBasisHistory) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerBasisHistories.Add
        MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
        ' The returned index is Count - 1 after the add. For example, adding to a list of two
        ' items returns 2, which is the item's index when the base Add appends at the end.
        Return Me.Count - 1
    End Function

    Public Shadows Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerBasisHistory Implements CALNENIX.API.CustomerInfo.ICustomerBasisHistories.AddNew
        ' Shadows hides the base AddNew so callers get the item interface without casting the base
        ' result themselves.
        Return CType(MyBase.AddNew, CALNENIX.API.CustomerInfo.ICustomerBasisHistory)
    End Function

    Public Shadows Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerBasisHistory Implements CALNENIX.API.CustomerInfo.ICustomerBasisHistories.CreateNew
        Dim item As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
        ' The object is flagged as new here, and no Add call follows. Unlike AddNew, the caller
        ' decides whether to add it to this list.
        item.IsNewObjectFlag = True
        Return CType(item, CALNENIX.API.CustomerInfo.ICustomerBasisHistory)
    End Function

    Public Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerBasisHistory) Implements CALNENIX.API.CustomerInfo.ICustomerBasisHistories.Remove
        ' The item is cast to the base IBusinessObject so the base Remove receives the type it
        ' works with.
        MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
    End Sub

#End Region

#Region "Change the base class schema information."

    ''' <summary>
    ''' Builds a single schema named after the list interface's full name, so _ListInterface must
    ''' already be set by InitializeClass. Each property pairs a Name with a ColumnName in the table
    ''' set below.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim schema As CALNENIX.API.Core.ISchema

        schema = New CALNENIX.API.Core.Schema()
        schema.Name = _ListInterface.FullName
        schema.ItemCaption = "Customer Basis History"
        schema.TableName = "CUS_BASIS_HISTORY"
        schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

        'Property: MasterCustomerId
        Dim propertyInfo1 As New CALNENIX.API.Core.StringValuePropertyInfo()
        With propertyInfo1
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Customer ID"
            .Description = "This value property displays the customer ID."
            .IsValueType = True
            .IsRequired = True
            ' Together these key positions form a five-part key: MasterCustomerId 1, SubCustomerId
            ' 2, BasisCategoryCode 3, StartDate 4 and OrganizationId 5. These are the same five
            ' values the Fill overload filters on.
            .KeyPosition = 1
            .PropertySequenceNumber = 1
            ' The length comes from a runtime parameter rather than a constant. The settings below
            ' ask for uppercase and for left padding with "0", so with a configured length of 8,
            ' "123" is described as "00000123".
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.LeftPadded
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "CUSTOMER_ID"
        End With
        schema.Add(propertyInfo1)

        'Property: SubCustomerId
        Dim propertyInfo2 As New CALNENIX.API.Core.IntegerValuePropertyInfo()
        With propertyInfo2
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Sub ID"
            .Description = "This value property displays the sub ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            .PropertySequenceNumber = 2
            ' The sub ID is limited to 0 through 999.
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "SUB_SEQUENCE"
        End With
        schema.Add(propertyInfo2)

        'Property: StartDate
        Dim propertyInfo3 As New CALNENIX.API.Core.DateValuePropertyInfo()
        With propertyInfo3
            .Name = "StartDate"
            .ColumnName = "START_DATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Start Date"
            .Description = "This value property displays the begin date."
            .IsValueType = True
            .IsRequired = True
            ' StartDate is part of the key, so it can be set on a new record but is marked
            ' read-only on update.
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 4
            ' App.ServerDateTime.Date is read once, when this schema is built, and keeps only the
            ' date with a midnight time. A later record therefore gets that date, not the date it
            ' was created.
            .DefaultValue = App.ServerDateTime.Date
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        schema.Add(propertyInfo3)

        'Property: OrganizationId
        Dim propertyInfo4 As New CALNENIX.API.Core.StringValuePropertyInfo()
        With propertyInfo4
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Organization"
            .Description = "This value property displays the organization."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 5

            ' Unlike the customer ID, the organization has a fixed length of 8 and no padding
            ' settings.
            .MaxLength = 8
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "ORG"
        End With
        schema.Add(propertyInfo4)

        'Property: EndDate
        Dim propertyInfo5 As New CALNENIX.API.Core.DateValuePropertyInfo()
        With propertyInfo5
            .Name = "EndDate"
            .ColumnName = "END_DATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "End Date"
            .Description = "This value property displays the end date."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        schema.Add(propertyInfo5)

        'Property: BasisDate
        Dim propertyInfo6 As New CALNENIX.API.Core.DateValuePropertyInfo()
        With propertyInfo6
            .Name = "BasisDate"
            .ColumnName = "BASIS_DATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Basis Date"
            .Description = "This value property displays the basis date."
            .IsValueType = True
            .DefaultValue = App.ServerDateTime.Date
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        schema.Add(propertyInfo6)

        'Property: BasisValue
        Dim propertyInfo7 As New CALNENIX.API.Core.DecimalValuePropertyInfo()
        With propertyInfo7
            .Name = "BasisValue"
            .ColumnName = "BASIS_VALUE"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Basis Value"
            .Description = "This value property displays the basis value."
            .IsValueType = True
            ' The range allows up to 13 digits before the decimal point and 2 after it, in either
            ' sign.
            .MinValue = -9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "AMOUNT"
        End With
        schema.Add(propertyInfo7)

        'Property: AddedBy
        Dim propertyInfo8 As New CALNENIX.API.Core.StringValuePropertyInfo()
        With propertyInfo8
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who created the record."
            .IsValueType = True
            ' AddedBy is required, while the matching ChangedBy, AddedOn and ChangedOn properties
            ' are not.
            .IsRequired = True

            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "USER_ID"
        End With
        schema.Add(propertyInfo8)

        'Property: AddedOn
        Dim propertyInfo9 As New CALNENIX.API.Core.DateValuePropertyInfo()
        With propertyInfo9
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        schema.Add(propertyInfo9)

        'Property: ChangedBy
        Dim propertyInfo10 As New CALNENIX.API.Core.StringValuePropertyInfo()
        With propertyInfo10
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True

            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "USER_ID"
        End With
        schema.Add(propertyInfo10)

        'Property: ChangedOn
        Dim propertyInfo11 As New CALNENIX.API.Core.DateValuePropertyInfo()
        With propertyInfo11
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        schema.Add(propertyInfo11)

        'Property: ConcurrencyId
        Dim propertyInfo12 As New CALNENIX.API.Core.LongValuePropertyInfo()
        With propertyInfo12
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0
            ' The concurrency ID is limited to 0 through 999999999999, twelve digits.
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "CONCURRENCY_ID"
        End With
        schema.Add(propertyInfo12)

        'Property: BasisCategoryCode
        Dim propertyInfo13 As New CALNENIX.API.Core.CodePropertyInfo()
        With propertyInfo13
            .Name = "BasisCategoryCode"
            .ColumnName = "BASIS_CATEGORY_CODE"
            .IsValueType = True
            ' As a code property it is typed as AppCode rather than String. The Subsystem and Type
            ' parameters pick the MBR BASIS_CATEGORY code list.
            .PropertyType = Enumerations.PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Basis Category"
            .Description = "This code property displays the Basis Category code."
            .KeyPosition = 3
            .PropertySequenceNumber = 3
            .IsRequired = True
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .Parameters.Add(New CodeParameter("Subsystem", "MBR", False))
            .Parameters.Add(New CodeParameter("Type", "BASIS_CATEGORY", False))
        End With
        schema.Add(propertyInfo13)

        'Property: BasisTypeCode
        Dim propertyInfo14 As New CALNENIX.API.Core.CodePropertyInfo()
        With propertyInfo14
            .Name = "BasisTypeCode"
            .ColumnName = "BASIS_TYPE_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Basis Type"
            .Description = "This code property displays the Basis Type code."

            ' BasisTypeCode is required but has no KeyPosition, so it is not part of the record
            ' key, and Fill does not filter on it.
            .PropertySequenceNumber = 4
            .IsRequired = True
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .Parameters.Add(New CodeParameter("Subsystem", "MBR", False))
            ' The same MBR subsystem is used as for the category, but the BASIS_TYPE list is
            ' chosen.
            .Parameters.Add(New CodeParameter("Type", "BASIS_TYPE", False))
        End With
        schema.Add(propertyInfo14)

        ' The schema is registered only after all fourteen properties have been added to it.
        Me.Schemas.Add(schema)

    End Sub

#End Region

#Region "Static methods."
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim implementationType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerBasisHistory))
        ' FlattenHierarchy lets the search find a public Shared PropertyDescriptors method
        ' declared on a base class of the item implementation as well.
        Dim method As MethodInfo = implementationType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)

        If method Is Nothing Then
            ' If no such method exists, the descriptors come from standard TypeDescriptor
            ' reflection over the item implementation class.
            Return TypeDescriptor.GetProperties(implementationType)
        Else
            ' Invoke gets Nothing as the target because the method is Shared, and Nothing as the
            ' argument list for a parameterless call.
            Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function
#End Region

End Class
End Namespace
