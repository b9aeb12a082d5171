' Holds a typed, bindable list of order payment schedule business objects and describes how each
' item maps onto the ORDER_PAYMENT_SCHEDULE table. InitializeClass records the list and item
' interfaces and asks App for the concrete types registered for them. InitializeSchema then builds
' the property-to-column schema, so it depends on _ListInterface already being set. The typed
' Item, Add, AddNew, CreateNew and Remove members hand their work to the base collection and cast
' the results to IOrderPaymentSchedule. Fill narrows loading to one schedule number and sequence,
' and the shared PropertyDescriptors reports the item type's properties for data binding.
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace OrderInfo

''' <summary>
''' A collection of OrderPaymentSchedule objects.
''' </summary>
<Serializable> _
<System.ComponentModel.ListBindable(True)> _
<System.ComponentModel.Bindable(True)> _
<ComponentModel.Description("A collection of OrderPaymentSchedule objects.")> _
Public Class OrderPaymentSchedules
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.OrderInfo.IOrderPaymentSchedules

#Region " Initialization Code "
    ''' <summary>
    ''' Parameterless constructor; everything is left to the base, and InitializeClass supplies the
    ''' default name when none is set.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit identifiers to the base collection unchanged.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Builds the collection with an explicit name under a parent business object; a non-empty name
    ''' here keeps InitializeClass from replacing it with the default.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor with the signature .NET serialization formatters call; restoring
    ''' state from info and context is left to the base.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets the per-class identity that the rest of the class reads: the collection name, the API
    ''' namespace, and the list and item interface and concrete types.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' The default name is applied only when none was supplied, for example through the
        ' Name/ParentObject constructor.
        If Name.Length = 0 Then
            Name = "OrderPaymentSchedules"
        End If
        CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.OrderInfo
        _ListInterface = GetType(CALNENIX.API.OrderInfo.IOrderPaymentSchedules)
        ' The concrete list type is looked up at runtime from the interface rather than fixed
        ' here, so it is whatever class App has mapped to IOrderPaymentSchedules.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.OrderInfo.IOrderPaymentSchedule)
        ' The item type is resolved the same way, and the shared PropertyDescriptors method
        ' repeats this lookup on its own.
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub
#End Region

#Region " Public Methods "
    ''' <summary>
    ''' Typed default indexer. It returns Nothing for an index outside the list instead of throwing,
    ''' so callers must check for Nothing. For example, with three items, indexes 0 to 2 return
    ''' schedules while -1 or 3 return Nothing.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderPaymentSchedule _
    Implements CALNENIX.API.OrderInfo.IOrderPaymentSchedules.Item
        Get
            If nIndex >= 0 And nIndex < Items.Count Then
                ' The base item is cast to the item interface, which succeeds only when the stored
                ' object implements IOrderPaymentSchedule.
                Return CType(MyBase.Item(nIndex), CALNENIX.API.OrderInfo.IOrderPaymentSchedule)
            Else
                Return Nothing
            End If
        End Get
    End Property


    ''' <summary>
    ''' Loads the schedule rows matching one schedule number and sequence by setting the collection
    ''' filter and then calling the parameterless Fill. For example, Fill(42, 0) filters on
    ''' OrderPaymentScheduleNumber = 42 and OrderPaymentScheduleSequence = 0. These are the two key
    ''' properties defined in the schema below.
    ''' </summary>
    Public Overridable Overloads Sub Fill( _
                    ByVal OrderPaymentScheduleNumber As Long, _
                    ByVal OrderPaymentScheduleSequence As Integer) _
            Implements CALNENIX.API.OrderInfo.IOrderPaymentSchedules.Fill
        ' The filter is cleared first, so conditions left over from an earlier Fill or filter
        ' setup are not combined with the new key values.
        Me.Filter.Reset()
        ' The filter names are the schema property names rather than the column names,
        ' ORDER_PAYMENT_SCHEDULE_NO and ORDER_PAYMENT_SCHEDULE_SEQ.
        Me.Filter.Add("OrderPaymentScheduleNumber", OrderPaymentScheduleNumber)
        Me.Filter.Add("OrderPaymentScheduleSequence", OrderPaymentScheduleSequence)
        ' Runs the parameterless base load, which works from the filter just built, so the filter
        ' must be complete before this call.
        Fill()
    End Sub


    ''' <summary>
    ''' Adds an existing schedule and returns Count - 1 as its index. That is the new item's
    ''' position as long as the base Add appends to the end; for example, adding to a two-item
    ''' collection returns 2.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderPaymentSchedule) As Integer _
    Implements CALNENIX.API.OrderInfo.IOrderPaymentSchedules.Add
        MyBase.Add(Item)
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Lets the base create and add a new item, then returns it typed as the item interface.
    ''' </summary>
    Public Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderPaymentSchedule _
    Implements CALNENIX.API.OrderInfo.IOrderPaymentSchedules.AddNew
        Return CType(MyBase.AddNew, CALNENIX.API.OrderInfo.IOrderPaymentSchedule)
    End Function

    ''' <summary>
    ''' Gets a new item object from the base, flags it as a new object, and returns it typed as the
    ''' item interface.
    ''' </summary>
    Public Overloads Function CreateNew() As CALNENIX.API.OrderInfo.IOrderPaymentSchedule _
            Implements CALNENIX.API.OrderInfo.IOrderPaymentSchedules.CreateNew
        Dim o As CALNENIX.API.Core.IBusinessObject
        o = MyBase.BaseCreateNew()
        ' The flag is set here, after BaseCreateNew returns, so every object handed out by
        ' CreateNew carries IsNewObjectFlag = True.
        o.IsNewObjectFlag = True
        Return CType(o, CALNENIX.API.OrderInfo.IOrderPaymentSchedule)
    End Function

    ''' <summary>
    ''' Typed removal that defers entirely to the base collection's Remove.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderPaymentSchedule) _
    Implements CALNENIX.API.OrderInfo.IOrderPaymentSchedules.Remove
        MyBase.Remove(Item)
    End Sub


#End Region

#Region " Initialization Of Business Object Schema "

    ''' <summary>
    ''' Initialize the schema that defines the properties and collections in this object
    ''' </summary>
    ''' <remarks>Do not delete this method. The general device is to put the per-class
    ''' initialization of properties in this method in your custom business object.</remarks>
    Protected Overrides Sub InitializeSchema()
        ' One schema describes every item property: its backing column, its .NET type, whether it
        ' is required, and its limits. It is added to Schemas at the end of the method.
        Dim oSchema As CALNENIX.API.Core.ISchema
        oSchema = New CALNENIX.API.Core.Schema
        ' The schema name is the list interface's full name, so _ListInterface must already be set
        ' by InitializeClass, or this line fails with a null reference.
        oSchema.Name = _ListInterface.FullName
        oSchema.ItemCaption = "Order Payment Schedule"
        oSchema.TableName = "ORDER_PAYMENT_SCHEDULE"
        ' The schema is marked as backed by a database table, ORDER_PAYMENT_SCHEDULE, rather than
        ' another kind of database object.
        oSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

        ' Required order number stored as a string of at most 10 characters. It carries left
        ' padding with the character "0" and a padding prefix of "1", and how these are applied is
        ' left to StringValuePropertyInfo.
        Dim PropOrderNumber As New CALNENIX.API.Core.StringValuePropertyInfo
        With PropOrderNumber
            .Name = "OrderNumber"
            .ColumnName = "ORDER_NO"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Order Number"
            .Description = "This value property displays the order number."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 10
            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = "1"
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
            .TypeRef = "ORDER_NO"
        End With

        oSchema.Add(PropOrderNumber)

        ' Required order line number; the schema allows values from -999 through 999, so negative
        ' line numbers are within range.
        Dim PropLineNo As New CALNENIX.API.Core.IntegerValuePropertyInfo
        With PropLineNo
            .Name = "OrderLineNumber"
            .ColumnName = "ORDER_LINE_NO"
            .Type = GetType(System.Int32)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Line"
            .Description = "This value property displays the order line number."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
            .TypeRef = "numeric"
        End With

        oSchema.Add(PropLineNo)

        ' Required due date for this installment of the schedule.
        Dim PropDueDate As New CALNENIX.API.Core.DateValuePropertyInfo
        With PropDueDate
            .Name = "DueDate"
            .ColumnName = "DUE_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Due Date"
            .Description = "This value property displays the due date."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
            .TypeRef = "datetime"
        End With

        oSchema.Add(PropDueDate)

        ' Required percentage due, limited to -999.999 through 999.999, which allows three decimal
        ' places and negative values.
        Dim PropPercentageDue As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With PropPercentageDue
            .Name = "PercentageDue"
            .ColumnName = "PERCENTAGE_DUE"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Percent Due"
            .Description = "This value property displays the percent due."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999.999D
            .MaxValue = 999.999D
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
            .TypeRef = "PERCENTAGE"
        End With

        oSchema.Add(PropPercentageDue)

        ' Required due amount, limited to plus or minus 9999999999999.99, which is thirteen
        ' integer digits and two decimal places.
        Dim PropAmountDue As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With PropAmountDue
            .Name = "DueAmount"
            .ColumnName = "DUE_AMOUNT"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Amount Due"
            .Description = "This value property displays the amount due."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
            .TypeRef = "AMOUNT"
        End With

        oSchema.Add(PropAmountDue)

        ' Required audit field for the creating user. It holds at most 20 characters and has a
        ' lowercase capitalization rule.
        Dim PropAddedBy As New CALNENIX.API.Core.StringValuePropertyInfo
        With PropAddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who created the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Lowercase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
            .TypeRef = "USER_ID"
        End With

        oSchema.Add(PropAddedBy)

        ' Creation timestamp. Unlike AddedBy, it is not marked required.
        Dim PropAddedOn As New CALNENIX.API.Core.DateValuePropertyInfo
        With PropAddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Added on"
            .Description = "This value property displays the date the record was created."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
            .TypeRef = "datetime"
        End With

        oSchema.Add(PropAddedOn)

        ' Last-modifying user, with the same 20-character and lowercase rules as AddedBy but not
        ' required.
        Dim PropChangedBy As New CALNENIX.API.Core.StringValuePropertyInfo
        With PropChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Lowercase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
            .TypeRef = "USER_ID"
        End With

        oSchema.Add(PropChangedBy)

        Dim PropChangedOn As New CALNENIX.API.Core.DateValuePropertyInfo
        With PropChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
            .TypeRef = "datetime"
        End With

        oSchema.Add(PropChangedOn)

        ' Concurrency identifier kept as a 64-bit value from 0 through 999999999999.
        Dim PropConcurrencyId As New CALNENIX.API.Core.LongValuePropertyInfo
        With PropConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
            .TypeRef = "CONCURRENCY_ID"
        End With

        oSchema.Add(PropConcurrencyId)

        ' Actual due amount with a default of 0. No min or max is set, unlike DueAmount.
        Dim PropActualDueAmount As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With PropActualDueAmount
            .Name = "ActualDueAmount"
            .ColumnName = "ACTUAL_DUE_AMOUNT"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Actual Due Amount"
            .Description = "This value property displays the actual amount due."
            .IsValueType = True
            .DefaultValue = 0
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
            .TypeRef = "AMOUNT"
        End With

        oSchema.Add(PropActualDueAmount)

        ' Optional processing date for the schedule entry.
        Dim PropProcessDate As New CALNENIX.API.Core.DateValuePropertyInfo
        With PropProcessDate
            .Name = "ProcessDate"
            .ColumnName = "PROCESS_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Process date"
            .Description = "This value property displays the process date"
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
            .TypeRef = "datetime"
        End With

        oSchema.Add(PropProcessDate)

        ' First part of the composite key, marked by KeyPosition 1. It is required, limited to 0
        ' through 999999999999, and flagged read-only on update, so its value is expected to stay
        ' fixed once the row exists.
        Dim PropOrderPaymentScheduleNumber As New CALNENIX.API.Core.LongValuePropertyInfo
        With PropOrderPaymentScheduleNumber
            .Name = "OrderPaymentScheduleNumber"
            .ColumnName = "ORDER_PAYMENT_SCHEDULE_NO"
            .Type = GetType(System.Int64)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Schedule Number"
            .Description = ""
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
            .TypeRef = "NUMERIC_ID"
        End With

        oSchema.Add(PropOrderPaymentScheduleNumber)

        ' Second key part, marked by KeyPosition 2. It defaults to 0, is limited to 0 through
        ' 99999, and is also read-only on update, so number plus sequence together identify one
        ' row.
        Dim PropOrderPaymentScheduleSequence As New CALNENIX.API.Core.IntegerValuePropertyInfo
        With PropOrderPaymentScheduleSequence
            .Name = "OrderPaymentScheduleSequence"
            .ColumnName = "ORDER_PAYMENT_SCHEDULE_SEQ"
            .Type = GetType(System.Int32)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Schedule Sequence"
            .Description = ""
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 2
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 99999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
            .TypeRef = "SORT_ORDER"
        End With

        oSchema.Add(PropOrderPaymentScheduleSequence)

        ' Boolean flag stored in REJECTED_PAYMENT_FLAG, typed against the YES_NO reference.
        Dim PropRejectedPaymentFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With PropRejectedPaymentFlag
            .Name = "RejectedPaymentFlag"
            .ColumnName = "REJECTED_PAYMENT_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Rejected Payment Flag"
            .Description = ""
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
            .TypeRef = "YES_NO"
        End With

        oSchema.Add(PropRejectedPaymentFlag)

        ' Optional notice or invoice date stored in NOTICE_INVOICE_DATE.
        Dim PropNoticeInvoiceDate As New CALNENIX.API.Core.DateValuePropertyInfo
        With PropNoticeInvoiceDate
            .Name = "NoticeInvoiceDate"
            .ColumnName = "NOTICE_INVOICE_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Notice/Invoice Date"
            .Description = ""
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
            .TypeRef = "datetime"
        End With

        oSchema.Add(PropNoticeInvoiceDate)

        ' Code property typed as AppCode whose values are selected by the parameters Subsystem =
        ' ORD and Type = PAYMENT_STATUS.
        Dim PropPaymentStatusCode As New CALNENIX.API.Core.CodePropertyInfo
        With PropPaymentStatusCode
            .Name = "PaymentStatusCode"
            .ColumnName = "PAYMENT_STATUS_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Payment Status"
            .Description = "This code property displays the Payment Status code."
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "ORD", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "PAYMENT_STATUS", False))
        End With

        oSchema.Add(PropPaymentStatusCode)

        ' Currency code typed as AvailableCurrencyCode with no code parameters. It is the only
        ' property here given a DatabaseFillPriority, set to One.
        Dim PropCurrencyCode As New CALNENIX.API.Core.CodePropertyInfo
        With PropCurrencyCode
            .Name = "CurrencyCode"
            .ColumnName = "CURRENCY_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AvailableCurrencyCode)
            .Caption = "Currency Code"
            .Description = "This code property displays the Currency Code."
            .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.One
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
        End With

        oSchema.Add(PropCurrencyCode)

        ' Another AppCode property, selected by Subsystem = ORD and Type = AUTO_PAY_METHOD, that
        ' holds the processing method.
        Dim PropProcessMethodCode As New CALNENIX.API.Core.CodePropertyInfo
        With PropProcessMethodCode
            .Name = "ProcessMethodCode"
            .ColumnName = "PROCESS_METHOD_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Process method"
            .Description = "This value property displays the process method code"
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "ORD", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "AUTO_PAY_METHOD", False))
        End With

        oSchema.Add(PropProcessMethodCode)

        ' This property sets no ColumnName, unlike the table-backed properties above, so it is not
        ' mapped to a column of ORDER_PAYMENT_SCHEDULE.
        Dim PropIsAutoChange As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With PropIsAutoChange
            .Name = "IsAutoChange"
            .Type = GetType(System.Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Is Auto Change"
            .Description = "This property is set to true when the API is calculating the schedule. "
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
        End With

        oSchema.Add(PropIsAutoChange)

        ' Also has no ColumnName, so it is not mapped to a column of the table.
        Dim PropCanEditSchedule As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With PropCanEditSchedule
            .Name = "CanEditSchedule"
            .Type = GetType(System.Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Can Edit Schedule"
            .Description = "Indicates whether the payment schedule can be modified"
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
        End With

        oSchema.Add(PropCanEditSchedule)

        ' The last schema property, likewise declared without a ColumnName.
        Dim PropIsSchedulePaid As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With PropIsSchedulePaid
            .Name = "IsSchedulePaid"
            .Type = GetType(System.Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Is Paid"
            .Description = "Indicates whether the schedlue is paid"
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Protected
        End With

        oSchema.Add(PropIsSchedulePaid)

        ' Add this schema to the collection of schemas.
        Me.Schemas.Add(oSchema)

    End Sub

#End Region

#Region " Shared Property and Method Descriptors "

    ''' <summary>
    ''' Returns the property descriptors for the item type. It prefers a public static
    ''' PropertyDescriptors method on the resolved item class and otherwise falls back to
    ''' TypeDescriptor.GetProperties on that type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim t As Type
        Dim m As System.Reflection.MethodInfo
        ' The item type is resolved from the interface again, because this shared method cannot
        ' read the per-instance _ItemType field.
        t = APP.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderPaymentSchedule))
        ' FlattenHierarchy together with Static makes a public shared PropertyDescriptors method
        ' inherited from a base class count as found.
        m = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or _
                        System.Reflection.BindingFlags.Static Or _
                        System.Reflection.BindingFlags.FlattenHierarchy)
        ' With no such method, the standard component-model descriptors for the type are returned.
        If m Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(t)
        Else
            ' The found method is shared and takes no arguments, so it is invoked with no target
            ' and no parameters, and its result is cast to PropertyDescriptorCollection.
            Return CType(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function


#End Region

End Class

End Namespace
