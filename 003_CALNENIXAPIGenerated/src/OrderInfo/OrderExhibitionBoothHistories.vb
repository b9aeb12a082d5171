' Provides a typed, data-bindable collection of order exhibition booth history records on top of
' BusinessObjectCollection, and describes how those records map to the ORDER_XBT_BOOTH_HISTORY
' table. InitializeClass resolves the concrete list and item types through
' [Global].App.GetAPITypeForInterface, and InitializeSchema then builds a single Schema named
' after the list interface. That schema lists each column, its key, range, length, casing and
' code-list settings. Fill by id narrows the inherited Filter to one history id before loading.
' The typed Item, Add, AddNew, CreateNew and Remove members cast between IBusinessObject and
' IOrderExhibitionBoothHistory, so callers never handle the untyped base objects.
Option Strict On

Imports System.Runtime.Serialization
Imports System.Security.Permissions
Imports System.ComponentModel

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace OrderInfo

    ''' <summary>
    ''' The attributes let the collection be serialized and bound as a list in designers and grids.
    ''' The interface implementation routes every typed member through the untyped base collection.
    ''' </summary>
    <Serializable(), _
     System.ComponentModel.Bindable(True), _
     System.ComponentModel.ListBindable(True), _
     System.ComponentModel.Description("A collection of OrderExhibitionBoothHistory objects.")> _
    Public Class OrderExhibitionBoothHistories
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.OrderInfo.IOrderExhibitionBoothHistories

#Region " Code "

        ''' <summary>
        ''' Every constructor only forwards to the matching base constructor; setup specific to this
        ''' class happens in the InitializeClass and InitializeSchema overrides.
        ''' </summary>
        Public Sub New()

            MyBase.New()

        End Sub

        ''' <summary>
        ''' Passes the organization and organization unit identifiers through to the base collection
        ''' unchanged.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

            MyBase.New(OrgId, OrgUnitId)

        End Sub

        ''' <summary>
        ''' Creates the collection as a named child of a parent business object. InitializeClass
        ''' only assigns the default name when Name is empty, so a non-empty name held at that point
        ''' is kept.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

            MyBase.New(Name, ParentObject)

        End Sub

        ''' <summary>
        ''' The deserialization constructor goes with the Serializable attribute, so a serialized
        ''' collection can be rebuilt through the base class's own restore logic.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

            MyBase.New(info, context)

        End Sub

#End Region

#Region " Base Property Overrides "

        Protected Overrides Sub InitializeClass()

            ' Supplies a default name only when none is set yet, so a name already given to the
            ' collection is not overwritten.
            If Name.Length = 0 Then Name = "OrderExhibitionBoothHistories"
            CALNENIXNamespace = NamespaceEnum.OrderInfo

            ' InitializeSchema reads _ListInterface.FullName, so these type fields must be set
            ' before the schema is built.
            _ListInterface = GetType(CALNENIX.API.OrderInfo.IOrderExhibitionBoothHistories)
            ' The concrete type is looked up from the interface at run time rather than named
            ' directly, so the application registry decides which implementation the collection
            ' works with.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.OrderInfo.IOrderExhibitionBoothHistory)
            ' The item type is resolved the same way; the casts in Item, AddNew and CreateNew
            ' succeed only when that type implements IOrderExhibitionBoothHistory.
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#Region " Public Shared Methods "

        ''' <summary>
        ''' An out-of-range index returns Nothing instead of throwing. For example, with three
        ''' items, indexes 0 to 2 return items, while 3 or -1 return Nothing.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderExhibitionBoothHistory Implements CALNENIX.API.OrderInfo.IOrderExhibitionBoothHistories.Item
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' DirectCast throws if a stored object does not implement the item interface,
                    ' rather than returning Nothing as the range check does.
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.OrderInfo.IOrderExhibitionBoothHistory)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads the collection with only the history row whose key matches the given id.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrderExhibitionBoothHistoryId As Long)

            ' Reset clears any earlier filter criteria first, so the id becomes the only condition
            ' and older conditions cannot narrow or widen the load.
            Filter.Reset()
            ' The filter value is passed as text, so an id of 42 becomes "42" under the property
            ' name OrderExhibitionBoothHistoryId, which the schema maps to column
            ' ORDER_XBT_BOOTH_HISTORY_ID.
            Filter.Add("OrderExhibitionBoothHistoryId", CStr(OrderExhibitionBoothHistoryId))
            Fill()

        End Sub


        ''' <summary>
        ''' The returned index is Count - 1 after the add. When the base appends at the end, this is
        ''' the new item's position: with two items already present, Count becomes 3 and 2 is
        ''' returned.
        ''' </summary>
        Public Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderExhibitionBoothHistory) As Integer Implements CALNENIX.API.OrderInfo.IOrderExhibitionBoothHistories.Add

            MyBase.Add(DirectCast(Item, IBusinessObject))
            Return Count - 1

        End Function

        ''' <summary>
        ''' Shadows hides the untyped base AddNew so callers get the item interface back; creation
        ''' itself is left entirely to the base.
        ''' </summary>
        Public Shadows Function AddNew() As CALNENIX.API.OrderInfo.IOrderExhibitionBoothHistory Implements CALNENIX.API.OrderInfo.IOrderExhibitionBoothHistories.AddNew
            Return DirectCast(MyBase.AddNew(), CALNENIX.API.OrderInfo.IOrderExhibitionBoothHistory)
        End Function

        ''' <summary>
        ''' Builds a new item through BaseCreateNew and returns it typed. No Add call is made here,
        ''' so putting the item into the collection is left to the caller.
        ''' </summary>
        Public Function CreateNew() As CALNENIX.API.OrderInfo.IOrderExhibitionBoothHistory Implements CALNENIX.API.OrderInfo.IOrderExhibitionBoothHistories.CreateNew

            Dim Result As IBusinessObject = BaseCreateNew()
            ' The flag marks the object as not yet stored, so later processing can treat it as a
            ' new record rather than an existing one.
            Result.IsNewObjectFlag = True
            Return DirectCast(Result, CALNENIX.API.OrderInfo.IOrderExhibitionBoothHistory)

        End Function

        ''' <summary>
        ''' Casts the typed item back to IBusinessObject so the base collection's own Remove does
        ''' the work.
        ''' </summary>
        Public Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderExhibitionBoothHistory) Implements CALNENIX.API.OrderInfo.IOrderExhibitionBoothHistories.Remove

            MyBase.Remove(DirectCast(Item, IBusinessObject))

        End Sub

#End Region

#Region " Base Overrides "

        ''' <summary>
        ''' Builds the one schema for this collection, one property description after another. It
        ''' depends on InitializeClass having already set _ListInterface, because the schema name is
        ''' taken from it.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim InstanceToAdd As ISchema
            Dim mStringValue As StringValuePropertyInfo
            Dim mDateValue As DateValuePropertyInfo
            Dim mDecimalValue As DecimalValuePropertyInfo
            Dim mStringValue30 As StringValuePropertyInfo
            Dim mLongValue As LongValuePropertyInfo
            Dim mCode As CodePropertyInfo
            Dim mDateValue_StatusDate As DateValuePropertyInfo
            Dim mStringValue2 As StringValuePropertyInfo
            Dim mDecimalValue2 As DecimalValuePropertyInfo
            Dim mCode2 As CodePropertyInfo
            Dim mDecimalValue1 As DecimalValuePropertyInfo
            Dim mStringValue3 As StringValuePropertyInfo
            Dim mLongValue2 As LongValuePropertyInfo
            Dim mCode3 As CodePropertyInfo
            Dim mIntegerValue As IntegerValuePropertyInfo
            Dim mCode4 As CodePropertyInfo
            Dim mDecimalValue3 As DecimalValuePropertyInfo
            Dim mIntegerValue2 As IntegerValuePropertyInfo
            Dim mLongValue1 As LongValuePropertyInfo
            Dim mIntegerValue1 As IntegerValuePropertyInfo
            Dim mStringValue1 As StringValuePropertyInfo
            Dim mDecimalValue4 As DecimalValuePropertyInfo
            Dim mDecimalValue5 As DecimalValuePropertyInfo
            Dim mDecimalValue6 As DecimalValuePropertyInfo

            ' The schema is keyed by the list interface's full name and mapped to a database table
            ' rather than another kind of database object.
            InstanceToAdd = New Schema
            InstanceToAdd.Name = _ListInterface.FullName
            InstanceToAdd.ItemCaption = "Order Exhibition Booth History"
            InstanceToAdd.TableName = "ORDER_XBT_BOOTH_HISTORY"
            InstanceToAdd.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

            ' This is the only property in the schema with a KeyPosition, so the primary key is
            ' this single auto-numbered column. Its range of 0 to 999999999999 allows up to twelve
            ' digits.
            mLongValue1 = New LongValuePropertyInfo
            With mLongValue1
                .Name = "OrderExhibitionBoothHistoryId"
                .ColumnName = "ORDER_XBT_BOOTH_HISTORY_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Booth History ID"
                .Description = "This value property displays the booth history ID."
                .IsValueType = True
                .IsAutoNumbered = True
                .IsRequired = True
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            InstanceToAdd.Add(mLongValue1)

            ' The order number is required and at most 10 characters. The padding settings pair
            ' left padding with '0' and a "1" prefix; how the three combine is left to
            ' StringValuePropertyInfo.
            mStringValue1 = New StringValuePropertyInfo
            With mStringValue1
                .Name = "OrderNumber"
                .ColumnName = "ORDER_NO"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Order Number"
                .Description = "This value property displays the order number."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 10
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = "1"
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORDER_NO"
            End With
            InstanceToAdd.Add(mStringValue1)

            ' Line numbers are required and may be negative, from -999 to 999.
            mIntegerValue1 = New IntegerValuePropertyInfo
            With mIntegerValue1
                .Name = "OrderLineNumber"
                .ColumnName = "ORDER_LINE_NO"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Line"
                .Description = "This value property displays the order line number."
                .IsValueType = True
                .IsRequired = True
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            InstanceToAdd.Add(mIntegerValue1)

            ' The default is Date.Now evaluated once, when this schema is built, so it holds that
            ' moment rather than the time each record is created. The property is named ChangeDate
            ' even though its caption reads Status Date.
            mDateValue_StatusDate = New DateValuePropertyInfo
            With mDateValue_StatusDate
                .Name = "ChangeDate"
                .ColumnName = "CHANGE_DATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Status Date"
                .Description = "This value property displays the status date."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = Date.Now
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            InstanceToAdd.Add(mDateValue_StatusDate)

            ' The booth number is optional, at most 9 characters, and kept in upper case.
            mStringValue30 = New StringValuePropertyInfo
            With mStringValue30
                .Name = "BoothNumber"
                .ColumnName = "BOOTH_NO"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Booth Number"
                .Description = "This value property displays the booth number."
                .IsValueType = True
                .MaxLength = 9
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "BOOTH_NUMBER"
            End With
            InstanceToAdd.Add(mStringValue30)

            ' The booth product id uses the same twelve-digit NUMERIC_ID range as the key but is
            ' not required.
            mLongValue = New LongValuePropertyInfo
            With mLongValue
                .Name = "BoothProductId"
                .ColumnName = "BOOTH_PRODUCT_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Booth Product ID"
                .Description = "This value property displays the booth product ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            InstanceToAdd.Add(mLongValue)

            ' Length is a decimal from 0 to 999.99 and is offered for advanced search. NewLength,
            ' by contrast, is a whole number that can be negative.
            mDecimalValue2 = New DecimalValuePropertyInfo
            With mDecimalValue2
                .Name = "Length"
                .ColumnName = "LENGTH"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Length"
                .Description = "This value property displays the booth's length."
                .IsValueType = True
                .MinValue = 0D
                .MaxValue = 999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "numeric"
                .IsAvailableforAdvancedSearch = True
            End With
            InstanceToAdd.Add(mDecimalValue2)

            ' Width follows the same rules as Length: decimal, 0 to 999.99, and offered for
            ' advanced search.
            mDecimalValue6 = New DecimalValuePropertyInfo
            With mDecimalValue6
                .Name = "Width"
                .ColumnName = "WIDTH"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Width"
                .Description = "This value property displays the booth's width."
                .IsValueType = True
                .MinValue = 0D
                .MaxValue = 999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "numeric"
                .IsAvailableforAdvancedSearch = True
            End With
            InstanceToAdd.Add(mDecimalValue6)

            ' The current adjustment cannot be negative (0 to 99999999.99), while
            ' NewAdjustmentSquareUnits below may go as low as -99999999.99.
            mDecimalValue = New DecimalValuePropertyInfo
            With mDecimalValue
                .Name = "AdjustmentSquareUnits"
                .ColumnName = "ADJUSTMENT_SQ_UNITS"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Adjustment Square Units"
                .Description = "This value property displays the adjustment in square units."
                .IsValueType = True
                .MinValue = 0D
                .MaxValue = 99999999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "BOOTH_SQ_UNITS"
            End With
            InstanceToAdd.Add(mDecimalValue)

            ' Current square units are limited to 0 through 99999999.99 and share the
            ' BOOTH_SQ_UNITS type reference with the other square-unit properties.
            mDecimalValue5 = New DecimalValuePropertyInfo
            With mDecimalValue5
                .Name = "SquareUnits"
                .ColumnName = "SQ_UNITS"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Square Units"
                .Description = "This value property displays the square units."
                .IsValueType = True
                .MinValue = 0D
                .MaxValue = 99999999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "BOOTH_SQ_UNITS"
            End With
            InstanceToAdd.Add(mDecimalValue5)

            mStringValue3 = New StringValuePropertyInfo
            With mStringValue3
                .Name = "NewBoothNumber"
                .ColumnName = "NEW_BOOTH_NO"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "New Booth Number"
                .Description = "This value property displays the new booth number."
                .IsValueType = True
                ' NewBoothNumber allows up to 9 characters, the same as BoothNumber, since
                ' both use TypeRef BOOTH_NUMBER. It is also stored in upper case.
                .MaxLength = 9
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "BOOTH_NUMBER"
            End With
            InstanceToAdd.Add(mStringValue3)

            ' This mirrors BoothProductId with the same range and is likewise optional.
            mLongValue2 = New LongValuePropertyInfo
            With mLongValue2
                .Name = "NewBoothProductId"
                .ColumnName = "NEW_BOOTH_PRODUCT_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "New Booth Product ID"
                .Description = "This value property displays the new booth product ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            InstanceToAdd.Add(mLongValue2)

            ' Unlike Length, NewLength is an Integer from -99999 to 99999, so a fractional value
            ' such as 10.5 cannot be held here.
            mIntegerValue = New IntegerValuePropertyInfo
            With mIntegerValue
                .Name = "NewLength"
                .ColumnName = "NEW_LENGTH"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "New Length"
                .Description = "This value property displays the new booth length."
                .IsValueType = True
                .MinValue = -99999
                .MaxValue = 99999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COUNT_SMALL"
            End With
            InstanceToAdd.Add(mIntegerValue)

            ' NewWidth uses the same integer range as NewLength, not the decimal range of Width.
            mIntegerValue2 = New IntegerValuePropertyInfo
            With mIntegerValue2
                .Name = "NewWidth"
                .ColumnName = "NEW_WIDTH"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "New Width"
                .Description = "This value property displays the new booth width."
                .IsValueType = True
                .MinValue = -99999
                .MaxValue = 99999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COUNT_SMALL"
            End With
            InstanceToAdd.Add(mIntegerValue2)

            ' The new adjustment allows negative values, from -99999999.99 to 99999999.99.
            mDecimalValue1 = New DecimalValuePropertyInfo
            With mDecimalValue1
                .Name = "NewAdjustmentSquareUnits"
                .ColumnName = "NEW_ADJUSTMENT_SQ_UNITS"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "New Adjusted Square Units"
                .Description = "This value property displays the new adjustment in square units."
                .IsValueType = True
                .MinValue = -99999999.99D
                .MaxValue = 99999999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "BOOTH_SQ_UNITS"
            End With
            InstanceToAdd.Add(mDecimalValue1)

            ' New square units share the signed range used by the new adjustment.
            mDecimalValue3 = New DecimalValuePropertyInfo
            With mDecimalValue3
                .Name = "NewSquareUnits"
                .ColumnName = "NEW_SQ_UNITS"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "New Square Units"
                .Description = "This value property displays the new sqaure units."
                .IsValueType = True
                .MinValue = -99999999.99D
                .MaxValue = 99999999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "BOOTH_SQ_UNITS"
            End With
            InstanceToAdd.Add(mDecimalValue3)

            ' The creating user is required, at most 20 characters, and upper-cased. The column
            ' name ADDOPER differs from the property name.
            mStringValue = New StringValuePropertyInfo
            With mStringValue
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            InstanceToAdd.Add(mStringValue)

            ' AddedOn is neither required nor given a default, unlike ChangeDate.
            mDateValue = New DateValuePropertyInfo
            With mDateValue
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            InstanceToAdd.Add(mDateValue)

            ' The change type is a required free-text value of up to 20 characters, not a
            ' code-list property like Location or BoothTypeCode.
            mStringValue2 = New StringValuePropertyInfo
            With mStringValue2
                .Name = "ChangeTypeCode"
                .ColumnName = "CHANGE_TYPE_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Change Type"
                .Description = "This value property displays the change type."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            InstanceToAdd.Add(mStringValue2)

            ' Location is a code property typed as LocationList with no code parameters, and it is
            ' offered for advanced search.
            mCode2 = New CodePropertyInfo
            With mCode2
                .Name = "Location"
                .ColumnName = "LOCATION"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(LocationList)
                .Caption = "Location"
                .Description = "This code property displays the Location."
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.Public
            End With
            InstanceToAdd.Add(mCode2)

            ' The two CodeParameter entries narrow the AppCode list to subsystem XBT and type
            ' BOOTH_TYPE. NewBoothTypeCode uses the same pair, so old and new booth types come
            ' from one list.
            mCode = New CodePropertyInfo
            With mCode
                .Name = "BoothTypeCode"
                .ColumnName = "BOOTH_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Booth Type"
                .Description = "This code property displays the Booth Type code."
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "XBT", False))
                .Parameters.Add(New CodeParameter("Type", "BOOTH_TYPE", False))
            End With
            InstanceToAdd.Add(mCode)

            ' NewLocation uses the same LocationList type as Location but, unlike it, is not
            ' offered for advanced search.
            mCode4 = New CodePropertyInfo
            With mCode4
                .Name = "NewLocation"
                .ColumnName = "NEW_LOCATION"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(LocationList)
                .Caption = "New Location"
                .Description = "This code property displays the New Location."
                .AccessModifier = AccessModifiers.Public
            End With
            InstanceToAdd.Add(mCode4)

            mCode3 = New CodePropertyInfo
            With mCode3
                .Name = "NewBoothTypeCode"
                .ColumnName = "NEW_BOOTH_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "New Booth Type"
                .Description = "This code property displays the New Booth Type code."
                .AccessModifier = AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "XBT", False))
                .Parameters.Add(New CodeParameter("Type", "BOOTH_TYPE", False))
            End With
            InstanceToAdd.Add(mCode3)

            ' SizeChange is the only property here with no ColumnName, so no table column is
            ' mapped to it. It also has no min or max range.
            mDecimalValue4 = New DecimalValuePropertyInfo
            With mDecimalValue4
                .Name = "SizeChange"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Size Change"
                .Description = "This transient property displays the size change."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            InstanceToAdd.Add(mDecimalValue4)

            ' The schema takes effect only once it is added to Schemas; the properties above are
            ' described in the order they were added.
            Schemas.Add(InstanceToAdd)

        End Sub

        ''' <summary>
        ''' Returns PropertyDescriptorCollection containing PropertyDescriptor objects for 
        ''' each of the properties on <see cref="CALNENIX.API.OrderInfo.IOrderExhibitionBoothHistory" />. 
        ''' </summary>
        ''' <returns><see cref="PropertyDescriptorCollection"/>PropertyDescriptorCollection</returns>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

            ' Resolves the concrete item type the same way InitializeClass does, so the
            ' descriptors describe the same class that the collection holds.
            Dim ItemType As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderExhibitionBoothHistory))
            ' Looks for a public static PropertyDescriptors method on the item type.
            ' FlattenHierarchy lets a static method inherited from a base class be found too.
            Dim mi As System.Reflection.MethodInfo = ItemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If mi Is Nothing Then
                ' With no such method, the descriptors come from standard TypeDescriptor
                ' reflection over the item type.
                Return System.ComponentModel.TypeDescriptor.GetProperties(ItemType)
            Else
                ' When the method exists, it is invoked as a static call with no arguments, and
                ' its result must be a PropertyDescriptorCollection or the cast throws.
                Return DirectCast(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If

        End Function

#End Region

    End Class

End Namespace
