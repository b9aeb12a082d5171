' Typed collection of send-log business objects mapped to the DCD_SEND_LOG table. It builds on
' BusinessObjectCollection: the constructors pass straight to the base class, InitializeClass
' records the list and item interfaces and resolves their concrete types through App, and
' InitializeSchema describes every column, range and related list the base class uses to load and
' validate items. The typed members (Item, Add, AddNew, CreateNew, Remove) call the untyped base
' members and cast the results to the send-log item interface. InitializeSchema reads
' _ListInterface.FullName, so it relies on InitializeClass having set _ListInterface before it
' runs.
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core

Namespace DigitalContentDeliveryInfo
<Serializable>
<Description("A collection of Digital Content Delivery Send Log objects")>
<ListBindable(True)>
<Bindable(True)>
Public Class DigitalContentDeliverySendLogs
    Inherits BusinessObjectCollection
    Implements API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLogs
#Region " Base Class Implementation "
    ''' <summary>
    ''' Parameterless constructor; any setup beyond the base call is left to the base class and to
    ''' the InitializeClass and InitializeSchema overrides below.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Creates the collection for a given organization and organization unit by handing both
    ''' identifiers to the base constructor unchanged.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub
    ''' <summary>
    ''' Creates the collection under a name and a parent business object; a non-empty name given
    ''' here is kept, because InitializeClass only assigns the default name when Name is empty.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub
    ''' <summary>
    ''' Serialization constructor, needed because the class is marked Serializable; it hands the
    ''' stored data to the base class to restore.
    ''' </summary>
    Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    ''' <summary>
    ''' Sets the identity of the collection: the default name, the namespace enum, and the list and
    ''' item interface types together with the concrete types App maps them to.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Only an empty name is replaced, so a caller-supplied name such as one from the (Name,
        ' ParentObject) constructor survives.
        If Me.Name.Length = 0 Then
            Me.Name = "DigitalContentDeliverySendLogs"
        End If
        CALNENIXNamespace = NamespaceEnum.DigitalContentDeliveryInfo
        _ListInterface = GetType(API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLogs)
        ' The concrete list type is looked up from the interface at run time rather than named
        ' directly.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog)
        ' The concrete item type is resolved the same way; this is the type whose instances the
        ' collection holds.
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub
#End Region
#Region " Public Properties "
    ''' <summary>
    ''' Shadows the base Item with a version typed to the send-log interface, so callers get the
    ''' item interface without casting.
    ''' </summary>
    Public Shadows ReadOnly Property Item(nIndex As Integer) As API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog
        Get
            ' Out-of-range indexes return Nothing rather than raising an error: with three items,
            ' indexes 0 to 2 return items while -1 or 3 return Nothing.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(MyBase.Item(nIndex), API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog)
            Else
                Return Nothing
            End If
        End Get
    End Property
#End Region
#Region " Public Methods "
    ''' <summary>
    ''' Loads the collection with the records whose SendLogId matches the given value, by setting
    ''' the filter and then calling the parameterless Fill.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal SendLogId As Decimal)
        ' Resetting first clears conditions left from an earlier fill, so only the SendLogId
        ' condition applies to this load.
        Me.Filter.Reset()
        ' The filter takes string values, so the decimal is converted with CStr; a SendLogId of 42
        ' is stored as "42".
        Me.Filter.Add("SendLogId", CStr(SendLogId))
        Fill()
    End Sub
    ''' <summary>
    ''' Typed Add that returns an index computed as Count - 1 after the base Add: with two items
    ''' beforehand, it returns 2.
    ''' </summary>
    Public Overloads Function Add(Item As API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog) As Integer
        MyBase.Add(Item)
        Return Count - 1
    End Function
    ''' <summary>
    ''' Typed wrapper over the base AddNew; the object it returns is cast to the send-log item
    ''' interface.
    ''' </summary>
    Public Overloads Function AddNew() As API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog
        Return CType(MyBase.AddNew, API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog)
    End Function
    ''' <summary>
    ''' Creates an item through BaseCreateNew instead of AddNew, and marks it as new before
    ''' returning it.
    ''' </summary>
    Public Function CreateNew() As API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog
        Dim newObject As IBusinessObject = MyBase.BaseCreateNew()
        ' IsNewObjectFlag is set here explicitly on the object returned by BaseCreateNew.
        newObject.IsNewObjectFlag = True
        Return CType(newObject, API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog)
    End Function
    ''' <summary>
    ''' Typed Remove that passes the item to the base Remove unchanged.
    ''' </summary>
    Public Overloads Sub Remove(Item As API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog)
        MyBase.Remove(Item)
    End Sub
#End Region
#Region " Private Methods "
    ''' <summary>
    ''' Builds the column and relationship metadata for DCD_SEND_LOG and registers it; each property
    ''' is configured in full and added to the schema, and the schema is added to Schemas only at
    ''' the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        ' The base schema setup runs before this collection's own schema is built and added.
        MyBase.InitializeSchema()
        Dim newSchema As ISchema = New Schema
        ' The schema is keyed by the full name of the list interface, which InitializeClass
        ' assigned.
        newSchema.Name = Me._ListInterface.FullName
        newSchema.ItemCaption = "Digital Content Delivery Send Log"
        newSchema.TableName = "DCD_SEND_LOG"
        newSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' SendLogId is the only property with a KeyPosition, so it is the single key column; its
        ' values are auto-numbered and generated upfront, and the range allows 0 to eighteen
        ' nines.
        Dim newPropertyInfo As ValuePropertyInfo = New DecimalValuePropertyInfo
        With CType(newPropertyInfo, DecimalValuePropertyInfo)
            .Name = "SendLogId"
            .ColumnName = "SEND_LOG_ID"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Send Log Id"
            .Description = "Send Log Id"
            .IsValueType = True
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            .KeyPosition = 1
            .MinValue = 0
            .MaxValue = 999999999999999999
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "numeric"
        End With
        newSchema.Add(newPropertyInfo)

        ' The customer id length is read from the application runtime parameters, not fixed, and
        ' the settings ask for uppercase text left-padded with "0" and no prefix.
        newPropertyInfo = New StringValuePropertyInfo
        With CType(newPropertyInfo, StringValuePropertyInfo)
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Master Customer Id"
            .Description = "Master Customer Id"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = CChar("0")
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "CUSTOMER_ID"
        End With
        newSchema.Add(newPropertyInfo)

        ' Sub-customer values are limited to three digits either side of zero, -999 to 999.
        newPropertyInfo = New IntegerValuePropertyInfo
        With CType(newPropertyInfo, IntegerValuePropertyInfo)
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Sub Customer Id"
            .Description = "Sub Customer Id"
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "SUB_SEQUENCE"
        End With
        newSchema.Add(newPropertyInfo)

        ' Product ids may span up to twelve digits, positive or negative; ProductId is also the
        ' join column for the ProductInfo relationship below.
        newPropertyInfo = New LongValuePropertyInfo
        With CType(newPropertyInfo, LongValuePropertyInfo)
            .Name = "ProductId"
            .ColumnName = "PRODUCT_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Product Id"
            .Description = "Product Id"
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "NUMERIC_ID"
        End With
        newSchema.Add(newPropertyInfo)

        ' FileId allows eighteen digits either way and is the join column for the FileInfo
        ' relationship below.
        newPropertyInfo = New DecimalValuePropertyInfo
        With CType(newPropertyInfo, DecimalValuePropertyInfo)
            .Name = "FileId"
            .ColumnName = "FILE_ID"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "File Id"
            .Description = "File Id"
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999999999999999999
            .MaxValue = 999999999999999999
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "numeric"
        End With
        newSchema.Add(newPropertyInfo)

        ' FileToSend, DocumentTitle and RemoteIp share the same setup: required varchar columns
        ' with a maximum length of 8000.
        newPropertyInfo = New StringValuePropertyInfo
        With CType(newPropertyInfo, StringValuePropertyInfo)
            .Name = "FileToSend"
            .ColumnName = "FILE_TO_SEND"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "File To Send"
            .Description = "File To Send"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "varchar"
        End With
        newSchema.Add(newPropertyInfo)

        newPropertyInfo = New StringValuePropertyInfo
        With CType(newPropertyInfo, StringValuePropertyInfo)
            .Name = "DocumentTitle"
            .ColumnName = "DOCUMENT_TITLE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Document Title"
            .Description = "Document Title"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "varchar"
        End With
        newSchema.Add(newPropertyInfo)

        ' FileSize and BytesSent both allow up to ten digits, -9999999999 to 9999999999, and both
        ' are required.
        newPropertyInfo = New DecimalValuePropertyInfo
        With CType(newPropertyInfo, DecimalValuePropertyInfo)
            .Name = "FileSize"
            .ColumnName = "FILE_SIZE"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "File Size"
            .Description = "File Size"
            .IsValueType = True
            .IsRequired = True
            .MinValue = -9999999999
            .MaxValue = 9999999999
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "numeric"
        End With
        newSchema.Add(newPropertyInfo)

        newPropertyInfo = New DecimalValuePropertyInfo
        With CType(newPropertyInfo, DecimalValuePropertyInfo)
            .Name = "BytesSent"
            .ColumnName = "BYTES_SENT"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Bytes Last Sent"
            .Description = "Bytes Sent"
            .IsValueType = True
            .IsRequired = True
            .MinValue = -9999999999
            .MaxValue = 9999999999
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "numeric"
        End With
        newSchema.Add(newPropertyInfo)

        ' StatusDate, StartTime and EndTime don't set IsRequired, unlike most of the other data
        ' columns here.
        newPropertyInfo = New DateValuePropertyInfo
        With CType(newPropertyInfo, DateValuePropertyInfo)
            .Name = "StatusDate"
            .ColumnName = "STATUS_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Status Date"
            .Description = "Status Date"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        newSchema.Add(newPropertyInfo)

        newPropertyInfo = New StringValuePropertyInfo
        With CType(newPropertyInfo, StringValuePropertyInfo)
            .Name = "RemoteIp"
            .ColumnName = "REMOTE_IP"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Remote IP Address"
            .Description = "Remote Ip"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "varchar"
        End With
        newSchema.Add(newPropertyInfo)

        newPropertyInfo = New DateValuePropertyInfo
        With CType(newPropertyInfo, DateValuePropertyInfo)
            .Name = "StartTime"
            .ColumnName = "START_TIME"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Start Date and Time"
            .Description = "Start Time"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        newSchema.Add(newPropertyInfo)

        newPropertyInfo = New DateValuePropertyInfo
        With CType(newPropertyInfo, DateValuePropertyInfo)
            .Name = "EndTime"
            .ColumnName = "END_TIME"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "End Date and Time"
            .Description = "End Time"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        newSchema.Add(newPropertyInfo)

        ' OrderNumber is at most 10 characters, with settings for left padding with "0" and a
        ' prefix of "1"; it is also the join column for OrderInfo, the one relationship here that
        ' propagates a value on insert.
        newPropertyInfo = New StringValuePropertyInfo
        With CType(newPropertyInfo, StringValuePropertyInfo)
            .Name = "OrderNumber"
            .ColumnName = "ORDER_NO"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Order Number"
            .Description = "Order Number"
            .IsValueType = True
            .MaxLength = 10
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = CChar("0")
            .PaddingPrefix = "1"
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "ORDER_NO"
        End With
        newSchema.Add(newPropertyInfo)

        ' The confirmation number is optional and allows up to ten digits either way.
        newPropertyInfo = New DecimalValuePropertyInfo
        With CType(newPropertyInfo, DecimalValuePropertyInfo)
            .Name = "ConfirmationNumber"
            .ColumnName = "CONFIRMATION_NO"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Confirmation"
            .Description = "Confirmation Number"
            .IsValueType = True
            .MinValue = -9999999999
            .MaxValue = 9999999999
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "numeric"
        End With
        newSchema.Add(newPropertyInfo)

        ' AddedBy is required, holds up to 20 characters and is set to uppercase.
        newPropertyInfo = New StringValuePropertyInfo
        With CType(newPropertyInfo, StringValuePropertyInfo)
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "USER_ID"
        End With
        newSchema.Add(newPropertyInfo)

        ' The default date is computed once, while this schema is built, and the time part is
        ' dropped; every item takes that server date, not the date at save time.
        newPropertyInfo = New DateValuePropertyInfo
        With CType(newPropertyInfo, DateValuePropertyInfo)
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = App.ServerDateTime.Date
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        newSchema.Add(newPropertyInfo)

        ' ChangedBy and ChangedOn mirror AddedBy and AddedOn, except that neither is required and
        ' ChangedOn has no default.
        newPropertyInfo = New StringValuePropertyInfo
        With CType(newPropertyInfo, StringValuePropertyInfo)
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "USER_ID"
        End With
        newSchema.Add(newPropertyInfo)

        newPropertyInfo = New DateValuePropertyInfo
        With CType(newPropertyInfo, DateValuePropertyInfo)
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        newSchema.Add(newPropertyInfo)

        ' ConcurrencyId defaults to 0 and allows up to twelve digits either way.
        newPropertyInfo = New LongValuePropertyInfo
        With CType(newPropertyInfo, LongValuePropertyInfo)
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
            .DefaultValue = 0
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "CONCURRENCY_ID"
        End With
        newSchema.Add(newPropertyInfo)

        ' The order line number is limited to 0 through 999; its description is left empty.
        newPropertyInfo = New IntegerValuePropertyInfo
        With CType(newPropertyInfo, IntegerValuePropertyInfo)
            .Name = "OrderLineNumber"
            .ColumnName = "ORDER_LINE_NO"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Line"
            .Description = ""
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "numeric"
        End With
        newSchema.Add(newPropertyInfo)

        ' Status is a code property: its value is an AppCode rather than a plain column value, and
        ' the two parameters below select the code set it draws from.
        Dim newCodePropertyInfo As New CodePropertyInfo
        With newCodePropertyInfo
            .Name = "Status"
            .ColumnName = "STATUS"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(AppCode)
            .Caption = "Status"
            .Description = "This property returns the download status of a file"
            .IsRequired = True
            .AccessModifier = AccessModifiers.ReadOnly
            ' The code set is selected by subsystem "ECD" and type "DOWNLOAD_STATUS"; the third
            ' argument of both parameters is False.
            .Parameters.Add(New CodeParameter("Subsystem", "ECD", False))
            .Parameters.Add(New CodeParameter("Type", "DOWNLOAD_STATUS", False))
        End With
        newSchema.Add(newCodePropertyInfo)

        ' FileInfo links each log to the setup list by matching FileId on both sides, using an
        ' assignment relationship.
        Dim newPropInfo As New ListPropertyInfo
        With newPropInfo
            .Name = "FileInfo"
            .Type = GetType(API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetup)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "FileInfo"
            .Description = ""
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetupList)
            ' MinOccurs 0 and MaxOccurs 1 allow at most one setup entry per log, or none.
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' ValuePropogationFlags.None means this pair copies no values to the related object.
            .Relationship.Add(New RelationshipPair("FileId", "FileId", True, ValuePropogationFlags.None))
            .Relationship.RelationshipType = RelationshipTypeEnum.Assignment
            .AccessModifier = AccessModifiers.ReadOnly
        End With
        newSchema.Add(newPropInfo)

        ' OrderInfo links each log to order masters by OrderNumber, again allowing zero or one
        ' related order.
        Dim newPropInfo2 As New ListPropertyInfo
        With newPropInfo2
            .Name = "OrderInfo"
            .Type = GetType(API.OrderInfo.IOrderMaster)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "OrderInfo"
            .Description = ""
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(API.OrderInfo.IOrderMasters)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' Unlike the other two relationships, this pair is flagged to propagate on insert to
            ' children.
            .Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.PropogateOnInsertToChildren))
            .Relationship.RelationshipType = RelationshipTypeEnum.Assignment
            .AccessModifier = AccessModifiers.ReadOnly
        End With
        newSchema.Add(newPropInfo2)

        ' ProductInfo links each log to products by ProductId, allowing zero or one match, with no
        ' value propagation.
        Dim newPropInfo3 As New ListPropertyInfo
        With newPropInfo3
            .Name = "ProductInfo"
            .Type = GetType(API.ProductInfo.IProduct)
            .PropertyType = PropertyTypeEnum.ListProperty
            .Caption = "ProductInfo"
            .Description = ""
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(API.ProductInfo.IProducts)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
            .Relationship.RelationshipType = RelationshipTypeEnum.Assignment
            .AccessModifier = AccessModifiers.ReadOnly
        End With
        newSchema.Add(newPropInfo3)

        ' The schema is registered only after all of its properties have been added to it.
        Schemas.Add(newSchema)
    End Sub
    ''' <summary>
    ''' Returns property descriptors for the concrete item type, preferring a public static
    ''' PropertyDescriptors method on that type over reflection-based discovery.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim theClassType = App.GetAPITypeForInterface(GetType(API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog))
        ' FlattenHierarchy lets the lookup find a public static PropertyDescriptors method
        ' declared on a base class of the item type as well.
        Dim pdcMethod = theClassType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        If pdcMethod Is Nothing Then
            ' When the item type has no such method, TypeDescriptor.GetProperties on the item type
            ' supplies the descriptors instead.
            Return System.ComponentModel.TypeDescriptor.GetProperties(theClassType)
        Else
            ' The method is static and takes no arguments, so it is invoked with Nothing for both
            ' the target and the argument list.
            Return CType(pdcMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function

#End Region
End Class
End Namespace
