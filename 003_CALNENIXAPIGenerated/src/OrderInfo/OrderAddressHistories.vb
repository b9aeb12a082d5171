' Holds order address history records as a business object collection whose item type is resolved
' at runtime from the IOrderAddressHistory interface. InitializeClass sets the collection name,
' namespace, and list and item types. InitializeSchema then builds the ORDER_ADDRESS_HISTORY
' column schema and reads _ListInterface, so it depends on InitializeClass having run first.
' Fill(Id) narrows the filter to one history id before calling the base Fill. The indexer, Add,
' AddNew, CreateNew and Remove wrap base members and cast to the item interface.
' PropertyDescriptors asks the resolved item type for its descriptors by reflection.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace OrderInfo

#Region " OrderAddressHistory Class "
	''' <summary>
	''' The Order Address history will be used to track historical order's Ship to address changes.
	''' </summary>
    <Serializable()> _
    <ListBindable(True)> _
    <Bindable(True)> _
	<Description("A collection of OrderAddressHistory objects.")> _
    Public Class OrderAddressHistories
        Inherits _
            CALNENIX.API.Core.BusinessObjectCollection
            Implements _
                CALNENIX.API.OrderInfo.IOrderAddressHistories

#Region " Object Initializaiton "
		''' <summary>
		''' Creates an instance of a Order Address History.
		''' </summary>
		Public Sub New()
			' Passes straight to the base constructor. No filter or parent is set here.
			MyBase.New()
		End Sub

		''' <summary>
		''' Creates an instance of a Order Address History.
		''' </summary>
		''' <param name="OrgId">The Id of the Organization.</param>
		''' <param name="OrgUnitId">The Id of the Organization Unit.</param>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			' Forwards the organization and organization unit ids to the base collection
			' unchanged.
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Creates an instance of a Order Address History.
		''' </summary>
		''' <param name="ParentObject">The parent object to which the Order Address History is added to.</param>
		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			' The Name given here is forwarded to the base. InitializeClass only replaces an empty
			' name, so a non-empty one stays.
			MyBase.New(Name, ParentObject)
		End Sub

#End Region

#Region " De-Serialization Constructor "
        ''' <summary>
        ''' Runs when the collection is rebuilt from serialized data. The stored state goes to the
        ''' base constructor, which matches the class's Serializable attribute.
        ''' </summary>
        Public Sub New(
          ByVal info As SerializationInfo,
          ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

#Region " Object Initialization "

        ''' <summary>
        ''' Sets the identity and type data that the rest of the class reads. InitializeSchema uses
        ''' _ListInterface, and _ItemType names the concrete item class.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' Only an empty name gets the default "OrderAddressHistories".
            If Me.Name.Length = 0 Then Me.Name = "OrderAddressHistories"
            Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.OrderInfo
            ' The interfaces are fixed here. The concrete list and item classes come from
            ' App.GetAPITypeForInterface, so the mapping from interface to class is decided by App
            ' and not by this file.
            _ListInterface = GetType(CALNENIX.API.OrderInfo.IOrderAddressHistories)
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.OrderInfo.IOrderAddressHistory)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#Region " Properties "

#Region " Items () "

        ''' <summary>
        ''' Returns the item at the passed in index.
        ''' </summary>
        ''' <param name="nIndex">Integer in the range 0 - Count-1 </param>
        Public Default ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderAddressHistory Implements CALNENIX.API.OrderInfo.IOrderAddressHistories.Item
            Get
                ' An index outside 0 to Count-1 gives Nothing instead of an error. With three
                ' items, index 3 or -1 returns Nothing and index 2 returns the last item.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' Base items are typed loosely, so each one is cast to the history interface.
                    ' A stored object that does not implement it would fail here.
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.OrderInfo.IOrderAddressHistory)
                Else
                    Return Nothing
                End If
            End Get
        End Property

#End Region

#End Region

#Region " Business Methods "

		''' <summary>
		''' This is an overloaded method to retrieve the order address history based on history ID.
		''' </summary>
		''' <param name="OrderAddressHistoryId">This property displays the ID of the order address history.</param>
		Public Overridable Overloads Sub Fill(ByVal OrderAddressHistoryId As Long) Implements CALNENIX.API.OrderInfo.IOrderAddressHistories.Fill

			' The filter is reset before the single condition is added, so only the history id
			' passed in is set on it when the parameterless Fill runs.
			Me.Filter.Reset()
			' "OrderAddressHistoryId" is the property name declared in InitializeSchema with
			' KeyPosition 1, so this fills by the key column ORDER_ADDRESS_HISTORY_ID.
			Me.Filter.Add("OrderAddressHistoryId", OrderAddressHistoryId)
			Me.Fill()

		End Sub

		''' <summary>
		''' Add an existing OrderAddressHistory object to the collection.
		''' </summary>
        Public Shadows Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderAddressHistory) As Integer Implements CALNENIX.API.OrderInfo.IOrderAddressHistories.Add

            ' Shadows hides the base Add so callers of this type get an index back.
            MyBase.Add(Item)
            ' The position returned is Count - 1 after the add. If two items were present, Count
            ' becomes 3 and 2 is returned. This equals the added item's index only when the base
            ' Add appends at the end.
            Return Count - 1

        End Function

		''' <summary>
		''' Creates a new instance of Order Business Object and adds it to the collection.
		''' </summary>
        Public Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderAddressHistory Implements CALNENIX.API.OrderInfo.IOrderAddressHistories.AddNew

            ' The base AddNew produces the item, and the result is only cast to the history
            ' interface.
            Return DirectCast(MyBase.AddNew(), CALNENIX.API.OrderInfo.IOrderAddressHistory)

        End Function

		''' <summary>
		''' Creates a new instance of a OrderAddressHistory object.
		''' </summary>
        Public Function CreateNew() As CALNENIX.API.OrderInfo.IOrderAddressHistory Implements CALNENIX.API.OrderInfo.IOrderAddressHistories.CreateNew

            ' BaseCreateNew builds the item through the base collection, typed as a general
            ' business object until the cast below.
            Dim item As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew
            ' The item is flagged as new before the caller sees it.
            item.IsNewObjectFlag = True
            Return DirectCast(item, CALNENIX.API.OrderInfo.IOrderAddressHistory)

        End Function

		''' <summary>
		''' Removes an Order Address History object from the collection.
		''' </summary>
		''' <param name="Item">The Order Address History to be removed.</param>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderAddressHistory) Implements CALNENIX.API.OrderInfo.IOrderAddressHistories.Remove

            ' Removal is passed to the base with the item as given.
            MyBase.Remove(Item)

        End Sub

#End Region

#Region " Schema "

		''' <summary>
		''' Initializes the schema for the object.
		''' </summary>
		Protected Overrides Sub InitializeSchema()

            ' The schema name is the full name of the list interface, which is only set once
            ' InitializeClass has run.
            Dim schema As ISchema = New Schema
            schema.Name = _ListInterface.FullName
            schema.ItemCaption = "Order Address History"
            schema.TableName = "ORDER_ADDRESS_HISTORY"
            schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' Each property info pairs an API property name (Name) with its database column
            ' (ColumnName). This one is the only entry with a KeyPosition, making it the key. Its
            ' range is 0 to 999,999,999,999.
            Dim pi_LONG_ORDER_ADDRESS_HISTORY_ID As New LongValuePropertyInfo
            With pi_LONG_ORDER_ADDRESS_HISTORY_ID
                .Name = "OrderAddressHistoryId"
                .ColumnName = "ORDER_ADDRESS_HISTORY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Address History ID"
                .Description = "This value property displays the address history ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "NUMERIC_ID"
            End With
            schema.Add(pi_LONG_ORDER_ADDRESS_HISTORY_ID)

            Dim pi_STRING_MASTER_CUSTOMER_ID As New StringValuePropertyInfo
            With pi_STRING_MASTER_CUSTOMER_ID
                    .Name = "MasterCustomerId"
                    .ColumnName = "MASTER_CUSTOMER_ID"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.ValueType
                    .Caption = "Ship-To ID"
                    .Description = "This value property displays the ship-to ID."
                    .IsValueType = True
                    .IsRequired = True
                    ' The maximum length comes from the runtime parameter CustomerIDLength, so it
                    ' depends on the application's settings and not on a constant. Values are set
                    ' to be uppercase, padded at the front with "0", with an empty prefix.
                    .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                    .Capitalization = CapitalizationRuleEnum.Uppercase
                    .PaddingDirection = StringPaddingDirectionEnum.PadPrefix
                    .PaddingCharacter = "0"
                    .PaddingPrefix = ""
                    .AccessModifier = AccessModifiers.Private
                    .TypeRef = "CUSTOMER_ID"
                End With
                schema.Add(pi_STRING_MASTER_CUSTOMER_ID)

            ' The range for the sub customer id is 0 to 999.
            Dim pi_INTEGER_SUB_CUSTOMER_ID As New IntegerValuePropertyInfo
            With pi_INTEGER_SUB_CUSTOMER_ID
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Sub ID"
                .Description = "This value property displays the sub customer ID."
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "SUB_SEQUENCE"
            End With
            schema.Add(pi_INTEGER_SUB_CUSTOMER_ID)

            Dim pi_LONG_CUSTOMER_ADDRESS_ID As New LongValuePropertyInfo
            With pi_LONG_CUSTOMER_ADDRESS_ID
                .Name = "CustomerAddressId"
                ' The column CUS_ADDRESS_ID does not follow the property name, so a lookup by
                ' column must use this exact spelling.
                .ColumnName = "CUS_ADDRESS_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Address ID"
                .Description = "This value property displays the customer address ID."
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "NUMERIC_ID"
            End With
            schema.Add(pi_LONG_CUSTOMER_ADDRESS_ID)

        Dim pi_STRING_ORDER_NUMBER As New StringValuePropertyInfo
            With pi_STRING_ORDER_NUMBER
                .Name = "OrderNumber"
                .ColumnName = "ORDER_NO"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Order Number"
                .Description = "This value property displays the order number."
                .IsValueType = True
                .IsRequired = True
                ' The order number is limited to 10 characters. It is padded at the front with "0"
                ' and has the padding prefix "1". It is also one of the two properties marked for
                ' advanced search, alongside OrderLineNumber.
                .MaxLength = 10
                .PaddingDirection = StringPaddingDirectionEnum.PadPrefix
                .PaddingCharacter = "0"
                .PaddingPrefix = "1"
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "ORDER_NO"
                .IsAvailableforAdvancedSearch = True
            End With
            schema.Add(pi_STRING_ORDER_NUMBER)

            Dim pi_INTEGER_ORDER_LINE_NUMBER As New IntegerValuePropertyInfo
            With pi_INTEGER_ORDER_LINE_NUMBER
                .Name = "OrderLineNumber"
                .ColumnName = "ORDER_LINE_NO"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Line"
                .Description = "This value property displays ther order line number."
                .IsValueType = True
                .IsRequired = True
                ' Unlike the other numeric ids here, the line number may be negative, from -999 to
                ' 999.
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "numeric"
                .IsAvailableforAdvancedSearch = True
            End With
            schema.Add(pi_INTEGER_ORDER_LINE_NUMBER)

            Dim pi_STRING_ADDRESS_LABEL As New StringValuePropertyInfo
            With pi_STRING_ADDRESS_LABEL
                .Name = "AddressLabel"
                .ColumnName = "ADDRESS_LABEL"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Address Label"
                .Description = "This value property displays the address label."
                .IsValueType = True
                .IsRequired = True
                ' The address label is the longest text field in this schema, at up to 1000
                ' characters.
                .MaxLength = 1000
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "varchar"
            End With
            schema.Add(pi_STRING_ADDRESS_LABEL)

            Dim pi_DATE_USE_DATE As New DateValuePropertyInfo
            With pi_DATE_USE_DATE
                .Name = "UseDate"
                .ColumnName = "USE_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Use Date"
                .Description = "This value property displays the Use date."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "datetime"
            End With
            schema.Add(pi_DATE_USE_DATE)

            ' AddedBy is required, uppercase, and at most 20 characters, stored in ADDOPER.
            Dim pi_STRING_ADDED_BY As New StringValuePropertyInfo
            With pi_STRING_ADDED_BY
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "USER_ID"
            End With
            schema.Add(pi_STRING_ADDED_BY)

            Dim pi_DATE_ADDED_ON As New DateValuePropertyInfo
            With pi_DATE_ADDED_ON
                ' AddedOn and ConcurrencyId are the only plain value properties here without
                ' IsRequired set.
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "datetime"
            End With
            schema.Add(pi_DATE_ADDED_ON)

            Dim pi_LONG_CONCURRENCY_ID As New LongValuePropertyInfo
            With pi_LONG_CONCURRENCY_ID
                ' The concurrency id uses the same 0 to 999,999,999,999 range as the id columns.
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "CONCURRENCY_ID"
            End With
            schema.Add(pi_LONG_CONCURRENCY_ID)

            ' Code properties are typed AppCode and carry the parameters Subsystem "ORD" and Type
            ' "ADDRESS_TYPE". They are marked with a high DatabaseFillPriority.
            Dim cp_ADDRESS_TYPE_CODE As New CodePropertyInfo
            With cp_ADDRESS_TYPE_CODE
                .Name = "AddressTypeCode"
                .ColumnName = "ADDRESS_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeType
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Address Type"
                .Description = "This code property displays the Address Type code."
                .DatabaseFillPriority = DatabasePropertyLoadPriority.High
                .IsRequired = True
                .AccessModifier = AccessModifiers.Private
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "ORD", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "ADDRESS_TYPE", False))
            End With
            schema.Add(cp_ADDRESS_TYPE_CODE)


            ' This is built like AddressTypeCode but uses the Type parameter "ADDRESS_USE", so the
            ' two codes are kept apart only by that parameter.
            Dim cp_ADDRESS_USE_CODE As New CodePropertyInfo
            With cp_ADDRESS_USE_CODE
                .Name = "AddressUseCode"
                .ColumnName = "ADDRESS_USE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeType
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Address Use"
                .Description = "This code property displays the Address Use code."
                .DatabaseFillPriority = DatabasePropertyLoadPriority.High
                .IsRequired = True
                .AccessModifier = AccessModifiers.Private
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "ORD", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "ADDRESS_USE", False))
            End With
            schema.Add(cp_ADDRESS_USE_CODE)


            ' The schema is registered only after all thirteen properties are added, so no partial
            ' schema is put into Schemas.
            Schemas.Add(schema)

        End Sub

#End Region

#Region " Static Property Descriptors "

        ''' <summary>
        ''' Returns Property Descriptors for dynamic property creation.
        ''' </summary>
        ''' <returns></returns>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            ' Descriptors come from the concrete item type for the interface, not from the
            ' collection. This means they describe a single history record.
            Dim objectType As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderAddressHistory))
            Dim methodInfo As System.Reflection.MethodInfo

            ' Only a public shared method is searched for. FlattenHierarchy lets a shared
            ' PropertyDescriptors inherited from a base class be found too. Item classes such as
            ' the workflow metadata class define one that returns bindable properties in a fixed
            ' order.
            methodInfo = objectType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

            If Not methodInfo Is Nothing Then
                ' The method is shared and called without arguments, so Invoke gets Nothing for
                ' both the target and the parameters.
                Return DirectCast(methodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            Else
                ' Without that method, the standard TypeDescriptor properties of the item type are
                ' returned, with no filtering or sorting.
                Return System.ComponentModel.TypeDescriptor.GetProperties(objectType)
            End If

        End Function

#End Region

    End Class

#End Region

End Namespace
