' Holds a list of notification detail objects and describes how they map to the
' NTS_NOTIFICATION_DETAIL table. InitializeClass names the collection and resolves the list and
' item types from their interfaces. InitializeSchema then builds the schema from _ListInterface,
' so InitializeClass must run first. Fill narrows the base filter to the four key columns before
' loading. Item, Add, AddNew, CreateNew and Remove wrap base members with the typed item
' interface, and PropertyDescriptors forwards to the item type's own static method when one
' exists.
Imports CALNENIX.API.Core
Imports CALNENIX.API.NotificationServiceInfo
Imports System.Xml.Serialization
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters
Imports System.Reflection
Imports System.ComponentModel
Imports CALNENIX.Shared


Namespace NotificationServiceInfo

''' <summary>
''' ListBindable and Bindable mark the collection for use as a data-binding source.
''' </summary>
<Serializable(), _
ComponentModel.ListBindable(True), _
ComponentModel.Bindable(True), _
System.ComponentModel.Description("A collection of Notificationservice Notification Detail objects")> Public Class NotificationserviceNotificationDetails
	Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationDetails

#Region " Class "

#Region " Constructors "

    Public Sub New()
    End Sub
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New (Name, ParentObject)
    End Sub
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

    ''' <summary>
    ''' Keeps a name already given by a constructor and falls back to the class name only when Name
    ''' is empty. The concrete list and item types are whatever App.GetAPITypeForInterface returns
    ''' for each interface.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        If Me.Name.Length = 0 Then
            Me.Name = "NotificationserviceNotificationDetails"
        End If
        CALNENIXNamespace = Enumerations.NamespaceEnum.NotificationServiceInfo
        ' This must be set here because InitializeSchema uses its FullName as the schema name.
        _ListInterface = GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationDetails)
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationDetail)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' Returns Nothing, instead of throwing, for an index outside 0 to Items.Count - 1. With three
    ''' items, indexes 0 to 2 return an item while -1 or 3 return Nothing.
    ''' </summary>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationDetail Implements INotificationserviceNotificationDetails.Item
      Get
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return CType(MyBase.Item(nIndex),CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationDetail)
        End If
        Return Nothing
      End Get
    End Property

    ''' <summary>
    ''' Resets the filter first so criteria from an earlier fill do not carry over. It then adds one
    ''' condition for each key column (key positions 1 to 4 in the schema) and loads through the
    ''' base parameterless Fill. The parameter order differs from the order in which the conditions
    ''' are added; each condition is tied to its property name.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal NotificationId As Long, ByVal NotificationDetailId As Long, ByVal TableOrder As Integer, ByVal TableName As String)
        Filter.Reset()
        Filter.Add("NotificationId", NotificationId)
        Filter.Add("NotificationDetailId", NotificationDetailId)
        Filter.Add("TableName", TableName)
        Filter.Add("TableOrder", TableOrder)
        Fill()
    End Sub

    ''' <summary>
    ''' Returns Count - 1 after the base Add; for example, it returns 2 when the list held two items
    ''' beforehand.
    ''' </summary>
    Public Function Add(ByVal Item As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationDetail) As Integer Implements INotificationserviceNotificationDetails.Add
        MyBase.Add(CType(Item,CALNENIX.API.Core.IBusinessObject))
        Return Me.Count -1
    End Function
    ''' <summary>
    ''' Casts the untyped base result to the item interface, so an object that does not implement it
    ''' raises InvalidCastException.
    ''' </summary>
    Public Shadows Function AddNew() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationDetail Implements INotificationserviceNotificationDetails.AddNew
        Return CType(MyBase.AddNew(),CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationDetail)
    End Function


    ''' <summary>
    ''' Takes the object from BaseCreateNew and sets IsNewObjectFlag before returning it, so any
    ''' code that reads that flag sees the object as new.
    ''' </summary>
    Public Shadows Function CreateNew() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationDetail Implements INotificationserviceNotificationDetails.CreateNew
        Dim val As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
        val.IsNewObjectFlag = True
        Return CType(val, CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationDetail)
    End Function

    Public Sub Remove(ByVal Item As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationDetail) Implements INotificationserviceNotificationDetails.Remove
        MyBase.Remove(CType(Item,CALNENIX.API.Core.IBusinessObject))
    End Sub

    ''' <summary>
    ''' Describes each property's column, type, caption, limits and key position, then registers the
    ''' finished schema. The key positions run NotificationId 1, NotificationDetailId 2, TableOrder
    ''' 3 and TableName 4, the same four properties Fill filters on.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim Schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema()
        Schema.Name = _ListInterface.FullName
        Schema.ItemCaption = "Notificationservice Notification Detail"
        Schema.TableName = "NTS_NOTIFICATION_DETAIL"
        Schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

        Dim pNotificationId As CALNENIX.API.Core.LongValuePropertyInfo
        pNotificationId = New CALNENIX.API.Core.LongValuePropertyInfo()
        With pNotificationId
            .Name = "NotificationId"
            .ColumnName = "NOTIFICATION_ID"
            .Type = GetType(System.Int64)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Notification Id"
            .Description = "This value property displays the Notification ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 1
            .MinValue = 0
            ' Twelve nines, well inside the Int64 range, and MinValue 0 rules out negative ids.
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(pNotificationId)
        Dim pNotificationDetailId As CALNENIX.API.Core.LongValuePropertyInfo
        pNotificationDetailId = New CALNENIX.API.Core.LongValuePropertyInfo()
        With pNotificationDetailId
            .Name = "NotificationDetailId"
            .ColumnName = "NOTIFICATION_DETAIL_ID"
            .Type = GetType(System.Int64)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Notification Detail Id"
            .Description = "This value property displays the Notification Detail ID."
            .IsValueType = True
            ' Unlike NotificationId, this id is flagged auto-numbered and
            ' IsNumberGeneratedUpfront, and it is read-only on update.
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 2
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(pNotificationDetailId)
        Dim pTableName As CALNENIX.API.Core.StringValuePropertyInfo
        pTableName = New CALNENIX.API.Core.StringValuePropertyInfo()
        With pTableName
            .Name = "TableName"
            .ColumnName = "TABLE_NAME"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Table Name"
            .Description = "This value property displays the table name."
            .IsValueType = True
            .IsRequired = True
            ' Takes key position 4 although it is declared before TableOrder, which takes position
            ' 3; names are capped at 30 characters.
            .KeyPosition = 4
            .MaxLength = 30
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "TABLE_VIEW_NAME"
        End With
        Schema.Add(pTableName)
        Dim pTableOrder As CALNENIX.API.Core.IntegerValuePropertyInfo
        pTableOrder = New CALNENIX.API.Core.IntegerValuePropertyInfo()
        With pTableOrder
            .Name = "TableOrder"
            .ColumnName = "TABLE_ORDER"
            .Type = GetType(System.Int32)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Table Order"
            .Description = "This value property displays the table sequence order."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 3
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "int"
        End With
        Schema.Add(pTableOrder)
        Dim pActiveFlag As CALNENIX.API.Core.BooleanValuePropertyInfo
        pActiveFlag = New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With pActiveFlag
            .Name = "ActiveFlag"
            .ColumnName = "ACTIVE_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Active"
            .Description = "This value property allows for the setting of the Active flag."
            .IsValueType = True
            ' New records default to active.
            .DefaultValue = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "YES_NO"
        End With
        Schema.Add(pActiveFlag)
        Dim pAddedBy As CALNENIX.API.Core.StringValuePropertyInfo
        pAddedBy = New CALNENIX.API.Core.StringValuePropertyInfo()
        With pAddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Added By"
            .Description = "This value property displays the name of the person who created the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            ' Values follow the ToUpper capitalization rule. AddedBy is required, while ChangedBy
            ' below is not.
            .Capitalization = Enumerations.CapitalizationRuleEnum.ToUpper
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        Schema.Add(pAddedBy)
        Dim pAddedOn As CALNENIX.API.Core.DateValuePropertyInfo
        pAddedOn = New CALNENIX.API.Core.DateValuePropertyInfo()
        With pAddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Added On"
            .Description = "This value property displays the date the record was created."
            .IsValueType = True
            .IsRequired = True
            ' Date.Today.Date is evaluated once, when this schema is built, so the default is that
            ' day's date with no time part.
            .DefaultValue = Date.Today.Date
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        Schema.Add(pAddedOn)
        Dim pChangedBy As CALNENIX.API.Core.StringValuePropertyInfo
        pChangedBy = New CALNENIX.API.Core.StringValuePropertyInfo()
        With pChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Changed By"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.ToUpper
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        Schema.Add(pChangedBy)
        Dim pChangedOn As CALNENIX.API.Core.DateValuePropertyInfo
        pChangedOn = New CALNENIX.API.Core.DateValuePropertyInfo()
        ' ChangedOn, like ChangedBy, is neither required nor given a default.
        With pChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Changed On"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        Schema.Add(pChangedOn)
        Dim pConcurrencyId As CALNENIX.API.Core.LongValuePropertyInfo
        pConcurrencyId = New CALNENIX.API.Core.LongValuePropertyInfo()
        With pConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Concurrency Id"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            ' Starts at 0 and may range from -999999999999 to 999999999999.
            .DefaultValue = 0
            .MinValue = - 999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"
        End With
        Schema.Add(pConcurrencyId)
        ' The two transient flags get no ColumnName, which matches the field-backed properties on
        ' the detail class that bypass Getter and Setter.
        Dim pAttachmentTableFlag As CALNENIX.API.Core.BooleanValuePropertyInfo
        pAttachmentTableFlag = New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With pAttachmentTableFlag
            .Name = "AttachmentTableFlag"
            .Type = GetType(System.Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Attachment Table"
            .Description = "This transient property allows for the setting of the Attachment Table flag."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        Schema.Add(pAttachmentTableFlag)
        Dim pPreventRecursion As CALNENIX.API.Core.BooleanValuePropertyInfo
        pPreventRecursion = New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With pPreventRecursion
            .Name = "PreventRecursion"
            .Type = GetType(System.Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "PreventRecursion"
            .Description = "This transient property displays the prevent recursion"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        Schema.Add(pPreventRecursion)
        ' The schema is registered only after all twelve properties have been added to it.
        Schemas.Add(Schema)
    End Sub
    ''' <summary>
    ''' Looks up a public static PropertyDescriptors method on the resolved item type;
    ''' FlattenHierarchy also finds one declared on a base class. It invokes that method with no
    ''' target and no arguments, which for the detail class returns its sorted bindable list. If no
    ''' such method exists, it falls back to TypeDescriptor.GetProperties on the type.
    ''' </summary>
    Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
        Dim objType As Type, objMember As MethodInfo
        objType = App.GetAPITypeForInterface(GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationDetail))
        objMember = objType.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
        If objMember Is Nothing Then
            Return TypeDescriptor.GetProperties(objType)
        Else
            Return CType(objMember.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

#End Region
End Class

End Namespace
