' Keeps a list of NotifyResendChronicle items and describes how they map onto the
' NOTIFY_RESEND_CHRONICLE table. InitializeClass records the list and item interfaces and resolves
' their concrete types through app. InitializeSchema then reads _ListInterface, so class
' initialization has to run before schema initialization. The typed members wrap the untyped base
' collection and cast items to the item interface, and Fill loads the rows for one ResendId
' through the base Filter. The shared PropertyDescriptors forwards to the item type's own function
' when one exists, so binding to the list sees the same ordered columns as binding to an item.
Imports MiscInfo = CALNENIX.API.MiscellaneousInfo
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Reflection

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Namespace MiscellaneousInfo
''' <summary>
''' A collection of Notify Resend Chronicle objects
''' </summary>
<Serializable(), _
 Description("A collection of Notify Resend Chronicle objects"), _
 Bindable(True), ListBindable(True)> _
Public Class NotifyResendChronicles
    Inherits BusinessObjectCollection
    Implements MiscInfo.INotifyResendChronicles

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Protected "

    Protected Overrides Sub InitializeClass()
        ' A name that is already set is kept, and only an empty name gets the default; this lets a
        ' name passed to the Name/ParentObject constructor survive initialization.
        If Me.Name.Length = 0 Then Me.Name = "NotifyResendChronicles"
        Me.CALNENIXNamespace = NamespaceEnum.MiscellaneousInfo
        _ListInterface = GetType(MiscInfo.INotifyResendChronicles)
        ' The concrete list and item types come from app's mapping of each interface rather than
        ' being written in as these classes, so they follow whatever type app registers.
        _ListType = CType(app.GetAPITypeForInterface(_ListInterface), Type)
        _ItemInterface = GetType(MiscInfo.INotifyResendChronicle)
        _ItemType = CType(app.GetAPITypeForInterface(_ItemInterface), Type)
    End Sub

#End Region

#Region " ListInterface "

    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As MiscInfo.INotifyResendChronicle Implements MiscInfo.INotifyResendChronicles.Item
        Get
            ' An index outside the list returns Nothing instead of throwing. With 3 items, indexes
            ' 0 to 2 return items, while -1 or 3 return Nothing.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(MyBase.Item(nIndex), MiscInfo.INotifyResendChronicle)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Filter.Reset clears any earlier criteria first, so a filter left over from a previous load
    ''' cannot narrow this one. The parameterless Fill then loads with ResendId as the single
    ''' condition.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal ResendId As Long) Implements MiscInfo.INotifyResendChronicles.Fill
        Filter.Reset()
        Filter.Add("ResendId", ResendId)
        Fill()
    End Sub

    ''' <summary>
    ''' Returns Count - 1 as the new item's index, on the basis that MyBase.Add appends at the end.
    ''' With 4 items beforehand, the result is 4.
    ''' </summary>
    Public Function Add(ByVal Item As MiscInfo.INotifyResendChronicle) As Integer Implements MiscInfo.INotifyResendChronicles.Add
        MyBase.Add(Item)
        Return Count - 1
    End Function

    Public Function AddNew() As MiscInfo.INotifyResendChronicle Implements MiscInfo.INotifyResendChronicles.AddNew
        Return CType(MyBase.AddNew(), MiscInfo.INotifyResendChronicle)
    End Function

    ''' <summary>
    ''' Shadows hides the base CreateNew. This version takes the item from BaseCreateNew and sets
    ''' IsNewObjectFlag on it before casting it to the item interface.
    ''' </summary>
    Public Shadows Function CreateNew() As MiscInfo.INotifyResendChronicle Implements MiscInfo.INotifyResendChronicles.CreateNew
        Dim Item As IBusinessObject = MyBase.BaseCreateNew()
        Item.IsNewObjectFlag = True
        Return CType(Item, MiscInfo.INotifyResendChronicle)
    End Function

    Public Sub Remove(ByVal Item As MiscInfo.INotifyResendChronicle) Implements MiscInfo.INotifyResendChronicles.Remove
        MyBase.Remove(Item)
    End Sub


#End Region

#Region " Schema "

    ''' <summary>
    ''' Builds one Schema that maps each property Name to its ColumnName, for example AddedBy to
    ''' ADDOPER. These Name values must equal the strings the item class passes to Getter and
    ''' Setter.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim itemSchema As ISchema = New Schema()
        ' This uses _ListInterface, which InitializeClass sets; calling this method first would
        ' dereference Nothing.
        itemSchema.Name = _ListInterface.FullName
        itemSchema.ItemCaption = "Notify Resend Chronicle"
        itemSchema.TableName = "NOTIFY_RESEND_CHRONICLE"
        itemSchema.UsePrimarySearchGroup = "False"
        itemSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
        ' These four variables are reused across blocks. Each block assigns a new instance before
        ' configuring it, so entries already added to itemSchema are not altered by later blocks.
        Dim longValuePropertyInfo As LongValuePropertyInfo
        Dim stringValuePropertyInfo As StringValuePropertyInfo
        Dim dateValuePropertyInfo As DateValuePropertyInfo
        Dim boolValuePropertyInfo As BooleanValuePropertyInfo

        longValuePropertyInfo = New LongValuePropertyInfo()
        With longValuePropertyInfo
            .Name = "ResendId"
            .ColumnName = "RESEND_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Resend Id"
            .Description = "Resend Id"
            .IsValueType = True
            ' KeyPosition 1 marks ResendId as the key column; it is the only property here with a
            ' KeyPosition, and it is also the value Fill filters on.
            .KeyPosition = 1
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "NUMERIC_ID"
        End With
        itemSchema.Add(longValuePropertyInfo)

        longValuePropertyInfo = New LongValuePropertyInfo()
        With longValuePropertyInfo
            .Name = "MessageId"
            .ColumnName = "MESSAGE_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Message Id"
            .Description = "Message Id"
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "NUMERIC_ID"
        End With
        itemSchema.Add(longValuePropertyInfo)

        longValuePropertyInfo = New LongValuePropertyInfo()
        With longValuePropertyInfo
            .Name = "NotificationId"
            .ColumnName = "NOTIFICATION_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Notification Id"
            .Description = "Notification Id"
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "NUMERIC_ID"
        End With
        itemSchema.Add(longValuePropertyInfo)

        stringValuePropertyInfo = New StringValuePropertyInfo()
        With stringValuePropertyInfo
            .Name = "EmailAddress"
            .ColumnName = "EMAIL_ADDRESS"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Email Address"
            .Description = "Email Address"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 100
            .ValidationExpression = "^.+@[\w-]+\.\w+"
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "EMAIL_ADDRESS"
        End With
        itemSchema.Add(stringValuePropertyInfo)

        stringValuePropertyInfo = New StringValuePropertyInfo()
        With stringValuePropertyInfo
            .Name = "MessageSubject"
            .ColumnName = "MESSAGE_SUBJECT"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Message Subject"
            .Description = "Message Subject"
            .IsValueType = True
            .IsRequired = True
            ' MessageSubject is limited to 510 characters, whereas MessageText below sets no
            ' MaxLength.
            .MaxLength = 510
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "nvarchar"
        End With
        itemSchema.Add(stringValuePropertyInfo)

        stringValuePropertyInfo = New StringValuePropertyInfo()
        With stringValuePropertyInfo
            .Name = "MessageText"
            .ColumnName = "MESSAGE_TEXT"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Message Text"
            .Description = "Message Text"
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "nvarchar"
        End With
        itemSchema.Add(stringValuePropertyInfo)

        boolValuePropertyInfo = New BooleanValuePropertyInfo()
        With boolValuePropertyInfo
            .Name = "ProcessedFlag"
            .ColumnName = "PROCESSED_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Processed"
            .Description = "Processed"
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "YES_NO"
        End With
        itemSchema.Add(boolValuePropertyInfo)

        stringValuePropertyInfo = New StringValuePropertyInfo()
        With stringValuePropertyInfo
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            ' Capitalization is set to Uppercase for the user-id columns AddedBy and ChangedBy.
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "USER_ID"
        End With
        itemSchema.Add(stringValuePropertyInfo)

        dateValuePropertyInfo = New DateValuePropertyInfo()
        With dateValuePropertyInfo
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            ' DateTime.Today is evaluated once, when InitializeSchema runs, so the default holds
            ' the date on which the schema was built.
            .DefaultValue = DateTime.Today.Date
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        itemSchema.Add(dateValuePropertyInfo)

        stringValuePropertyInfo = New StringValuePropertyInfo()
        With stringValuePropertyInfo
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = True
            ' Unlike AddedBy and AddedOn, ChangedBy and ChangedOn are not marked required, so a
            ' record can exist before anyone has changed it.
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "USER_ID"
        End With
        itemSchema.Add(stringValuePropertyInfo)

        dateValuePropertyInfo = New DateValuePropertyInfo()
        With dateValuePropertyInfo
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        itemSchema.Add(dateValuePropertyInfo)

        stringValuePropertyInfo = New StringValuePropertyInfo()
        With stringValuePropertyInfo
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
            .IsRequired = True
            ' ConcurrencyId is required and limited to 9 characters.
            .MaxLength = 9
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "CONCURRENCY_ID"
        End With
        itemSchema.Add(stringValuePropertyInfo)

        stringValuePropertyInfo = New StringValuePropertyInfo()
        With stringValuePropertyInfo
            .Name = "Attachments"
            .ColumnName = "ATTACHMENTS"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Attachments"
            .Description = "Attachments"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadOnly
            ' Attachments is neither required nor length-limited in this schema.
            .TypeRef = "varchar"
        End With
        itemSchema.Add(stringValuePropertyInfo)

        ' The schema is registered in Schemas only after every property has been added to it.
        Schemas.Add(itemSchema)

     End Sub

#End Region

    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim Type As Type = app.GetAPITypeForInterface(GetType(MiscInfo.INotifyResendChronicle))
        ' FlattenHierarchy lets a public Shared PropertyDescriptors declared on a base class of
        ' the mapped type be found as well.
        Dim Method As MethodInfo = Type.GetMethod("PropertyDescriptors", _
           BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
        ' If the mapped type has no such function, this falls back to all of its properties
        ' through TypeDescriptor, with no Bindable filter and no custom ordering.
        If Method Is Nothing Then
            Return TypeDescriptor.GetProperties(Type)
        End If
        ' Invoke receives Nothing as both target and arguments, which relies on the found method
        ' being Shared and parameterless, as the item class's PropertyDescriptors is.
        Return CType(Method.Invoke(Nothing, Nothing), _
           PropertyDescriptorCollection)
    End Function

End Class
End Namespace
