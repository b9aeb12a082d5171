' Holds a list of receipt distribution business objects mapped to the LCK_RECEIPT_DIST table,
' exposing them through the ILockBoxReceiptDists and ILockBoxReceiptDist interfaces.
' InitializeClass records the list and item interfaces and asks Global.App for the concrete types
' that implement them. InitializeSchema describes every property with its column, key position,
' limits and formatting. InitializeSchema reads _ListInterface, which only InitializeClass sets
' here, so it relies on InitializeClass having run first. The typed Fill overload builds a filter
' from the seven key values and loads rows through the base Fill. Add, AddNew, CreateNew, Remove
' and Item wrap the base collection and cast results to the item interface.
Imports System
Imports System.ComponentModel
''' <summary>
''' A collection of LockBoxReceiptDist objects.
''' </summary>
''' <remarks></remarks>
Namespace LockBoxInfo
''' <summary>
''' Serializable lets instances go through .NET serialization, and Bindable and ListBindable tell
''' data-binding designers that the collection can serve as a bound list.
''' </summary>
<Serializable(), Bindable(True), ListBindable(True)> _
<Description("A collection of LockBoxReceiptDist objects.")> _
Public Class LockBoxReceiptDists
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.LockBoxInfo.ILockBoxReceiptDists

#Region "Constructors"

    ''' <summary>
    ''' Default constructor to create an empty instance.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Leaves all setup to the base collection, so the name stays empty until InitializeClass
        ' supplies the default.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Scopes the collection to an organization and organization unit by passing both identifiers
    ''' straight to the base constructor.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates the collection as a named member of a parent business object, and the given name
    ''' survives InitializeClass because a default is applied only when the name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor with the signature .NET formatters look for; it hands the stored
    ''' state to the base constructor.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region


    ''' <summary>
    ''' Initialize the class
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeClass()
        ' Applies the default name only when no name was supplied, so a caller-given name such as
        ' one from the parent-object constructor is not overwritten.
        If Me.Name.Length = 0 Then Me.Name = "LockBoxReceiptDists"

        ' Tags the collection with the LockBoxInfo namespace, then maps both interfaces to
        ' concrete types through Global.App so the base can create typed items without naming a
        ' concrete class here.
        Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.LockBoxInfo
        '
        ' The custom List inteface
        '
        _ListInterface = GetType(CALNENIX.API.LockBoxInfo.ILockBoxReceiptDists)
        '
        ' Get the corresponding type of a List for that type of object.
        '
        _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
        '
        ' The Item of this list is also an interface. Get the type for
        ' that item.
        '
        _ItemInterface = GetType(CALNENIX.API.LockBoxInfo.ILockBoxReceiptDist)
        '
        ' Get the corresponding type of an Item in the List for that type of object.
        '
        _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)

    End Sub

    ''' <summary>
    ''' Retrieve the item at the given index.
    ''' </summary>
    ''' <param name="nIndex">Index to get item from</param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Property</remarks>
    ''' <value></value>
    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.LockBoxInfo.ILockBoxReceiptDist Implements CALNENIX.API.LockBoxInfo.ILockBoxReceiptDists.Item
        Get
            ' Out-of-range indexes return Nothing rather than raising an error: with three items,
            ' index 3 or -1 both yield Nothing, and only 0 to 2 reach the base indexer.
            If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
                ' The base indexer returns the item untyped, so it is cast to the item interface
                ' to satisfy ILockBoxReceiptDists.Item.
                Return CType(MyBase.Item(nIndex), CALNENIX.API.LockBoxInfo.ILockBoxReceiptDist)
            Else

                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Loads the rows that match all seven key columns at once; the parameters follow the same
    ''' order as the schema key positions 1 to 7, from Batch through OrganizationUnitId.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal Batch As String, ByVal FileId As Int64, ByVal BankSeq As Int32, ByVal OrderNumber As String, ByVal OrderLineNumber As Int32, ByVal OrganizationId As String, ByVal OrganizationUnitId As String)
        ' Clears any criteria left from an earlier Fill so the new load is not narrowed by stale
        ' values.
        Filter.Reset()
        Filter.Add("Batch", Batch)
        Filter.Add("FileId", FileId)
        Filter.Add("BankSeq", BankSeq)
        Filter.Add("OrderNumber", OrderNumber)
        Filter.Add("OrderLineNumber", OrderLineNumber)
        Filter.Add("OrganizationId", OrganizationId)
        Filter.Add("OrganizationUnitId", OrganizationUnitId)
        ' Runs the parameterless Fill with the filter just built.
        Me.Fill()
    End Sub

    ''' <summary>
    ''' Add the given object to the collection.
    ''' </summary>
    ''' <param name="Item">Object to add to the collection</param>
    ''' <returns></returns>
    ''' <remarks>Method</remarks>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.LockBoxInfo.ILockBoxReceiptDist) As Integer Implements CALNENIX.API.LockBoxInfo.ILockBoxReceiptDists.Add
        '
        ' Add the item to the collection.
        '
        MyBase.Add(Item)
        '
        ' Return the new Index of the item just added.
        '
        Return Me.Count - 1
    End Function


    ''' <summary>
    ''' Create a new object of type LockBoxReceiptDist
    ''' and add it to this collection.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function AddNew() As CALNENIX.API.LockBoxInfo.ILockBoxReceiptDist Implements CALNENIX.API.LockBoxInfo.ILockBoxReceiptDists.AddNew
        ' Lets the base create and insert the new item, then casts it to the item interface.
        Return CType(MyBase.AddNew, CALNENIX.API.LockBoxInfo.ILockBoxReceiptDist)
    End Function

    ''' <summary>
    ''' Create a new LockBoxReceiptDist object.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CreateNew() As CALNENIX.API.LockBoxInfo.ILockBoxReceiptDist Implements CALNENIX.API.LockBoxInfo.ILockBoxReceiptDists.CreateNew
        ' Asks the base for a fresh item of the resolved item type.
        Dim oObj As Core.IBusinessObject = Me.BaseCreateNew

        ' Sets the new-object flag explicitly on the created item before handing it back.
        oObj.IsNewObjectFlag = True

        ' Returns the item through its interface so callers never depend on the concrete type.
        Return CType(oObj, CALNENIX.API.LockBoxInfo.ILockBoxReceiptDist)
    End Function

    ''' <summary>
    ''' Remove the given object from the collection.
    ''' </summary>
    ''' <param name="Item">Object to remove from the collection.</param>
    ''' <remarks>Method</remarks>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.LockBoxInfo.ILockBoxReceiptDist) Implements CALNENIX.API.LockBoxInfo.ILockBoxReceiptDists.Remove
        ' Delegates removal to the base collection; the typed signature only narrows which objects
        ' callers can pass.
        MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Initialize the schema for this object
    ''' </summary>
    ''' <remarks>Method</remarks>
    Protected Overrides Sub InitializeSchema()
        ' Builds the metadata for every property: the column it maps to, its key position, whether
        ' it is required, its limits and its formatting rules.
        Dim oSchema As Core.ISchema = New Core.Schema

        ' Uses the list interface's full name as the schema name, which is why _ListInterface must
        ' already be set by InitializeClass.
        oSchema.Name = _ListInterface.FullName
        oSchema.ItemCaption = "LockBox Receipt Dist"
        oSchema.TableName = "LCK_RECEIPT_DIST"
        oSchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

        ' Batch is key part 1; IsReadOnly.OnUpdate blocks changes once the row exists, and it is
        ' capped at 10 characters and forced to uppercase.
        Dim prop As Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
        With prop
            .Name = "Batch"
            .ColumnName = "BATCH"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Standard
            .Caption = "Batch"
            .Description = "Batch"
            .IsValueType = True
            .IsRequired = True

            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            .MaxLength = 10
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers._Private
            .TypeRef = "BATCH_ID"
        End With
        oSchema.Add(prop)
        ' FileId is key part 2 and is limited to 0 through 999999999999, which is twelve digits
        ' with no negative values.
        Dim prop5 As Core.LongValuePropertyInfo = New Core.LongValuePropertyInfo
        With prop5
            .Name = "FileId"
            .ColumnName = "FILE_ID"
            .Type = GetType(System.Int64)
            .PropertyType = Enumerations.PropertyTypeEnum.Standard
            .Caption = "File ID"
            .Description = "File ID"
            .IsValueType = True
            .IsRequired = True

            .IsReadOnly.OnUpdate = True
            .KeyPosition = 2
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers._Private
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(prop5)
        ' BankSeq is key part 3 and ranges from -99999 to 99999, five digits either side of zero.
        Dim prop16 As Core.IntegerValuePropertyInfo = New Core.IntegerValuePropertyInfo
        With prop16
            .Name = "BankSeq"
            .ColumnName = "BANK_SEQ"
            .Type = GetType(System.Int32)
            .PropertyType = Enumerations.PropertyTypeEnum.Standard
            .Caption = "Bank Sequence"
            .Description = "Bank Sequence"
            .IsValueType = True
            .IsRequired = True

            .IsReadOnly.OnUpdate = True
            .KeyPosition = 3
            .MinValue = -99999
            .MaxValue = 99999
            .AccessModifier = Enumerations.AccessModifiers._Private
            .TypeRef = "COUNT_SMALL"
        End With
        oSchema.Add(prop16)
        ' OrderNumber is key part 4; besides the 10-character limit it carries left padding with
        ' the character '0' and a padding prefix of "1", settings the other string keys here do
        ' not have.
        Dim prop1 As Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
        With prop1
            .Name = "OrderNumber"
            .ColumnName = "ORDER_NO"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Standard
            .Caption = "Order Number"
            .Description = "Order Number"
            .IsValueType = True
            .IsRequired = True

            .IsReadOnly.OnUpdate = True
            .KeyPosition = 4
            .MaxLength = 10
            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.LeftPaded
            .PaddingCharacter = "0"c
            .PaddingPrefix = "1"
            .AccessModifier = Enumerations.AccessModifiers._Private
            .TypeRef = "ORDER_NO"
        End With
        oSchema.Add(prop1)
        ' OrderLineNumber is key part 5 and is limited to -999 through 999.
        Dim prop17 As Core.IntegerValuePropertyInfo = New Core.IntegerValuePropertyInfo
        With prop17
            .Name = "OrderLineNumber"
            .ColumnName = "ORDER_LINE_NO"
            .Type = GetType(System.Int32)
            .PropertyType = Enumerations.PropertyTypeEnum.Standard
            .Caption = "Line"
            .Description = "Line"
            .IsValueType = True
            .IsRequired = True

            .IsReadOnly.OnUpdate = True
            .KeyPosition = 5
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = Enumerations.AccessModifiers._Private
            .TypeRef = "SUB_SEQUENCE"
        End With
        oSchema.Add(prop17)
        ' OrganizationId is key part 6, at most 8 uppercase characters, and shares the ORG type
        ' reference with OrganizationUnitId.
        Dim prop7 As Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
        With prop7
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Standard
            .Caption = "Organization"
            .Description = "Organization"
            .IsValueType = True
            .IsRequired = True

            .IsReadOnly.OnUpdate = True
            .KeyPosition = 6
            .MaxLength = 8
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers._Private
            .TypeRef = "ORG"
        End With
        oSchema.Add(prop7)
        ' OrganizationUnitId is key part 7, the last of the seven read-only-on-update key columns
        ' that the typed Fill filters on.
        Dim prop8 As Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
        With prop8
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Standard
            .Caption = "Org Unit"
            .Description = "Org Unit"
            .IsValueType = True
            .IsRequired = True

            .IsReadOnly.OnUpdate = True
            .KeyPosition = 7
            .MaxLength = 8
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers._Private
            .TypeRef = "ORG"
        End With
        oSchema.Add(prop8)
        ' ReceiptAmount is required and defaults to 0; its range of plus or minus 9999999999999.99
        ' allows thirteen integer digits and two decimals.
        Dim prop2 As Core.DecimalValuePropertyInfo = New Core.DecimalValuePropertyInfo
        With prop2
            .Name = "ReceiptAmount"
            .ColumnName = "RECEIPT_AMOUNT"
            .Type = GetType(System.Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Standard
            .Caption = "Receipt Amount"
            .Description = "Receipt Amount"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = Enumerations.AccessModifiers._Private
            .TypeRef = "AMOUNT"
        End With
        oSchema.Add(prop2)
        ' ReceiptNumber is neither required nor part of the key, defaults to 0, and allows the
        ' same twelve-digit magnitude in both directions.
        Dim prop3 As Core.LongValuePropertyInfo = New Core.LongValuePropertyInfo
        With prop3
            .Name = "ReceiptNumber"
            .ColumnName = "RECEIPT_NO"
            .Type = GetType(System.Int64)
            .PropertyType = Enumerations.PropertyTypeEnum.Standard
            .Caption = "Receipt Number"
            .Description = "Receipt Number"
            .IsValueType = True
            .DefaultValue = 0
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers._Private
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(prop3)
        ' AddedOn is required but has no default or range here.
        Dim prop9 As Core.DateValuePropertyInfo = New Core.DateValuePropertyInfo
        With prop9
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.Standard
            .Caption = "Added on"
            .Description = "Added on"
            .IsValueType = True
            .IsRequired = True

            .AccessModifier = Enumerations.AccessModifiers._Private
            .TypeRef = "datetime"
        End With
        oSchema.Add(prop9)
        ' ChangedBy is optional, at most 20 characters and uppercased, matching AddedBy through
        ' the USER_ID type reference.
        Dim prop12 As Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
        With prop12
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Standard
            .Caption = "Modified by"
            .Description = "Modified by"
            .IsValueType = True

            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers._Private
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(prop12)
        Dim prop10 As Core.DateValuePropertyInfo = New Core.DateValuePropertyInfo
        With prop10
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.Standard
            .Caption = "Modified on"
            .Description = "Modified on"
            .IsValueType = True

            .AccessModifier = Enumerations.AccessModifiers._Private
            .TypeRef = "datetime"
        End With
        oSchema.Add(prop10)
        ' ConcurrencyId defaults to 0 and uses the same twelve-digit range as the other long
        ' identifiers.
        Dim prop6 As Core.LongValuePropertyInfo = New Core.LongValuePropertyInfo
        With prop6
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = Enumerations.PropertyTypeEnum.Standard
            .Caption = "Concurrency ID"
            .Description = "Concurrency ID"
            .IsValueType = True
            .DefaultValue = 0
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers._Private
            .TypeRef = "CONCURRENCY_ID"
        End With
        oSchema.Add(prop6)
        Dim prop11 As Core.StringValuePropertyInfo = New Core.StringValuePropertyInfo
        With prop11
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Standard
            .Caption = "Added by"
            .Description = "Added by"
            .IsValueType = True

            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers._Private
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(prop11)
        ' ActualReceiptAmount has the same limits as ReceiptAmount, but it is optional, has no
        ' default, and has an empty caption and description.
        Dim prop18 As Core.DecimalValuePropertyInfo = New Core.DecimalValuePropertyInfo
        With prop18
            .Name = "ActualReceiptAmount"
            .ColumnName = "ACTUAL_RECEIPT_AMOUNT"
            .Type = GetType(System.Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Standard
            .Caption = ""
            .Description = ""
            .IsValueType = True

            .MinValue = -9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = Enumerations.AccessModifiers._Private
            .TypeRef = "AMOUNT"
        End With
        oSchema.Add(prop18)
        ' LineBalance is the only property with no ColumnName, so it has no table column to map
        ' to, which fits its description as a transient value.
        Dim prop19 As Core.DecimalValuePropertyInfo = New Core.DecimalValuePropertyInfo
        With prop19
            .Name = "LineBalance"
            .Type = GetType(System.Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Standard
            .Caption = "Line Balance"
            .Description = "This transient property returns the order line balance."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers._Private
        End With
        oSchema.Add(prop19)


        ' Registers the finished schema with the collection so the base can use it.
        Me.Schemas.Add(oSchema)
    End Sub

    ''' <summary>
    ''' Return a collection of property descriptors.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>shared function</remarks>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        '
        ' Get the specific type of this interface
        '
        Dim type As System.Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.LockBoxInfo.ILockBoxReceiptDist))
        '
        ' Check if there is a custom designer for this object.
        '
        Dim mi As System.Reflection.MethodInfo = type.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static)
        ' The lookup above searches the resolved item type for a public shared PropertyDescriptors
        ' method, inherited ones included; with none found, standard TypeDescriptor reflection
        ' supplies the descriptors, otherwise the method is invoked with no instance and no
        ' arguments.
        If mi Is Nothing Then
            '
            ' If there is no custom designer, use the default
            '
            Return System.ComponentModel.TypeDescriptor.GetProperties(type)
        Else
            '
            ' If there is a custom designer, use it
            '
            Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

End Class
' End of Collection Class
End Namespace
