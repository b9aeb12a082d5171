' Maps rows of the CUS_ACTIVITY_OUTLOOK_MSG table to a serializable, data-bindable collection
' class and an item class. The collection's InitializeClass records the list and item interfaces
' and resolves their concrete types through App.GetAPITypeForInterface, and InitializeSchema pairs
' each property name with a column. Fill(id) narrows the shared Filter to one
' CustomerActivityMsgId before running the base Fill. Each item property reads and writes through
' Getter and Setter keyed by a property name, so those strings must match the schema's Name
' entries exactly. The collection's PropertyDescriptors hands off by reflection to the item type's
' own static PropertyDescriptors.
Option Strict Off
Option Explicit On

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace CustomerInfo

    ''' <summary>
    ''' A collection of Customer Activity Outlook Msg objects
    ''' </summary>

    <Serializable()>
    <System.ComponentModel.ListBindable(True),
     System.ComponentModel.Bindable(True),
     System.ComponentModel.Description("A collection of Customer Activity Outlook Msg objects")>
    Public Class CustomerActivityOutlookMsgs
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsgs

#Region " Structors "

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' The organisation and unit identifiers go straight to the base collection; nothing in
        ''' this class reads them again.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' For internal use only.
        ''' Use <b>CreateNew()</b> to create a new instance of a collection
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' The base collection receives the name and parent object; a non-empty name given here
            ' is the one InitializeClass does not overwrite.
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' This method supports .Net Serialization
        ''' </summary>
        Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region 'Structors

#Region " Initializers "

        Protected Overrides Sub InitializeClass()
            ' Only an empty name gets the default, so a name already set on the collection is
            ' kept.
            If Name.Length = 0 Then Name = "CustomerActivityOutlookMsgs"

            ' The namespace, interfaces and types set here are the state the rest of the class
            ' relies on: InitializeSchema names its schema after _ListInterface, and the item type
            ' decides what the typed members cast to.
            CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CustomerInfo
            _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsgs)
            ' Each interface is stored before it is resolved, because the lookup takes the stored
            ' field as its argument; the concrete type comes from App, not from the classes in
            ' this file.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsg)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region 'Initializers

#Region " Indexors "

#Region " By Index "

        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsg Implements CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsgs.Item
            Get
                ' Out-of-range indexes return Nothing instead of throwing: with 3 items, indexes 0
                ' to 2 return items, while -1 or 3 return Nothing. Callers must test the result
                ' for Nothing.
                If (nIndex >= 0) And (nIndex < Items.Count) Then
                    ' DirectCast throws InvalidCastException if the stored object does not
                    ' implement the item interface; no conversion is attempted.
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsg)
                End If
                Return Nothing
            End Get
        End Property

#End Region 'By Index

#End Region 'Indexors

#Region " Fill "

        Public Overridable Overloads Sub Fill(ByVal CustomerActivityMsgId As Long) Implements CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsgs.Fill
            ' Resetting first drops any conditions left from an earlier call, so repeated Fill
            ' calls with different ids never combine their filters.
            Filter.Reset()
            ' The key is the schema property name, not the column name, and the id is passed as
            ' text: 42 becomes "42", and -7 becomes "-7".
            Filter.Add("CustomerActivityMsgId", CStr(CustomerActivityMsgId))
            ' The parameterless Fill inherited from the base runs with only this one condition in
            ' the filter.
            Fill()
        End Sub

#End Region 'Fill

#Region " Add/Remove Infrastructure "

        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsg) Implements CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsgs.Remove
            ' The interface-typed argument is narrowed to IBusinessObject for the base Remove; an
            ' object that implements only the interface, and not IBusinessObject, fails the
            ' DirectCast.
            MyBase.Remove(DirectCast(Item, IBusinessObject))
        End Sub

        Public Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsg) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsgs.Add
            ' The item is handed to the base collection as an IBusinessObject, so the same cast
            ' rule as Remove applies.
            MyBase.Add(DirectCast(Item, IBusinessObject))
            ' The reported index is the last position after the add: with 2 items already present,
            ' Count becomes 3 and Add returns 2.
            Add = Count - 1
        End Function

        Public Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsg Implements CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsgs.AddNew
            ' The base AddNew result is cast to the item interface, so the concrete type the base
            ' builds must implement it.
            Return DirectCast(MyBase.AddNew, CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsg)
        End Function

        Public Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsg Implements CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsgs.CreateNew
            ' BaseCreateNew builds the item; this method returns it only after marking it as a new
            ' object.
            Dim Item As IBusinessObject = BaseCreateNew()
            ' The flag is set on every item returned here, so later code can treat the object as
            ' not yet saved.
            Item.IsNewObjectFlag = True
            Return DirectCast(Item, CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsg)
        End Function

#End Region 'Add/Remove Infrastructure

#Region " Schema "

        ''' <summary>
        ''' Builds one schema for the collection, registered once all nine property entries are
        ''' added. Each entry's Name is the key that Filter, Getter and Setter use; ColumnName is
        ''' the table column behind it.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim Schema As ISchema = New Schema
            ' The schema takes the list interface's full name, so InitializeClass must have set
            ' _ListInterface before this runs.
            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "Customer Activity Outlook Msg"
            Schema.TableName = "CUS_ACTIVITY_OUTLOOK_MSG"
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            Dim p1 As New LongValuePropertyInfo
            With p1
                .Name = "CustomerActivityMsgId"
                .ColumnName = "CUS_ACTIVITY_MSG_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Customer Activity Msg Id"
                .Description = "This value property displays the customer activity message ID."
                .IsValueType = True
                .IsRequired = True
                ' This is the only entry with a key position, making CustomerActivityMsgId the
                ' single key column; it is also the field Fill filters on.
                .KeyPosition = 1
                ' The allowed range is twelve digits either way, -999999999999 to 999999999999,
                ' which is narrower than the full Long range.
                .MinValue = -999999999999L
                .MaxValue = 999999999999L
                ' Each of the nine schema entries declares the ReadOnly access modifier, even
                ' though the item class exposes public setters for the same names.
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(p1)

            Dim p2 As New StringValuePropertyInfo
            With p2
                .Name = "CustomerActivityMsgType"
                .ColumnName = "CUS_ACTIVITY_MSG_TYPE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Customer Activity Msg Type"
                .Description = "This value property displays the customer activity message type."
                .IsValueType = True
                ' Most text entries allow up to 8000 characters, with varchar as the type
                ' reference.
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            Schema.Add(p2)

            Dim p3 As New DateValuePropertyInfo
            With p3
                .Name = "MessageCreationTime"
                .ColumnName = "MESSAGE_CREATION_TIME"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Message Creation Time"
                .Description = "This value property displays the time the message was created."
                .IsValueType = True
                ' Only MessageCreationTime and CustomerActivityMsgId are marked required; every
                ' other entry leaves IsRequired unset.
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            Schema.Add(p3)

            Dim p4 As New StringValuePropertyInfo
            With p4
                .Name = "MessageSubject"
                .ColumnName = "MESSAGE_SUBJECT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Message Subject"
                .Description = "This value property displays the subject of the message."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            Schema.Add(p4)

            Dim p5 As New StringValuePropertyInfo
            With p5
                .Name = "MessageSender"
                .ColumnName = "MESSAGE_SENDER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Message Sender"
                .Description = "This value property displays the name of the person who sent the message."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            Schema.Add(p5)

            Dim p6 As New StringValuePropertyInfo
            With p6
                .Name = "MessageFileName"
                .ColumnName = "MESSAGE_FILE_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Message File Name"
                .Description = "This value property displays the name of the message file."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            Schema.Add(p6)

            Dim p7 As New StringValuePropertyInfo
            With p7
                .Name = "MessageFile"
                .ColumnName = "MESSAGE_FILE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Message File"
                .Description = "This value property displays the message file."
                .IsValueType = True
                .MaxLength = 16
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "image"
            End With
            Schema.Add(p7)

            Dim p8 As New StringValuePropertyInfo
            With p8
                .Name = "AttachmentFlag"
                .ColumnName = "ATTACHMENT_FLAG"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Attachment Flag"
                .Description = "This value property displays whether there was an attachment."
                .IsValueType = True
                ' This is the only entry in the schema with a declared default value, "N".
                .DefaultValue = "N"
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            Schema.Add(p8)

            Dim p9 As New StringValuePropertyInfo
            With p9
                .Name = "MessageType"
                .ColumnName = "MESSAGE_TYPE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Message Type"
                .Description = "This value property displays the type of message sent."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            Schema.Add(p9)

            ' The finished schema is added only after all property entries are in place, so
            ' anything reading Schemas sees the complete column list.
            Schemas.Add(Schema)
        End Sub

#End Region 'Schema

#Region " Property Descriptors "

        ''' <summary>
        ''' Gives the collection the item's property descriptors, for example for grid binding. The
        ''' item type is resolved at run time, so the result follows whatever class App maps the
        ''' item interface to.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim att As System.Reflection.MethodInfo
            Dim ClassType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsg))
            ' FlattenHierarchy also finds a public static PropertyDescriptors declared on a base
            ' class of the resolved type, and not only one declared on the type itself.
            att = ClassType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If att Is Nothing Then
                ' With no such method, the standard TypeDescriptor listing of the type's
                ' properties is returned, in its default order.
                Return System.ComponentModel.TypeDescriptor.GetProperties(ClassType)
            Else
                ' The method is static, so it is invoked with no target and no arguments; its
                ' result is cast back to a descriptor collection.
                Return CType(att.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

#End Region 'Property Descriptors

    End Class 'CustomerActivityOutlookMsgs

    ''' <summary>
    ''' Customer Activity Outlook Msg
    ''' </summary>

    <Serializable()>
    <System.ComponentModel.Description("Customer Activity Outlook Msg")>
    Public Class CustomerActivityOutlookMsg
        Inherits BusinessObject
        Implements CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsg

#Region " Structors "

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' With no row passed, the base object is built from the container alone.
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            ' The DataRow supplies the item's values through the base class, and the container
            ' links the item to its collection.
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' For internal use only.
        ''' Used by the framework to create a schema object.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            ' Builds the item around a schema rather than a container or row, as the framework
            ' does when it creates a schema object.
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' This method supports .Net Serialization
        ''' </summary>
        Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region 'Structors

#Region " Container "

        ''' <summary>
        ''' For internal use only.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                ' Each item reports CustomerActivityOutlookMsgs as its container type, which ties
                ' this class to the collection above.
                Return GetType(CustomerActivityOutlookMsgs)
            End Get
        End Property

#End Region 'Container

#Region " Business Properties and Methods "

#Region " CustomerActivityMsgId "

        ''' <summary>
        ''' Gets or sets the Customer Activity Msg Id.
        ''' </summary>
        ''' <value>The customer activity message ID.</value>
        ''' <remarks>
        ''' <para><b>Caption:</b>&#160;Customer Activity Msg Id</para>
        ''' <para>No remarks.</para>
        ''' </remarks>
        <System.ComponentModel.DataObjectField(True, True),
         System.ComponentModel.Description("This value property displays the customer activity message ID."),
         System.ComponentModel.DisplayName("Customer Activity Msg Id"),
         System.ComponentModel.Category("Customer")>
        Public Overridable Property CustomerActivityMsgId() As Long
            Get
                ' The value is read by the schema name "CustomerActivityMsgId"; if Getter returns
                ' Nothing, CType converts it to 0, not an error.
                Return CType(Getter("CustomerActivityMsgId"), Long)
            End Get
            Set(ByVal Value As Long)
                ' Setter stores under the same name the getter reads; renaming either string alone
                ' would disconnect the property from its schema entry and column.
                Setter("CustomerActivityMsgId", Value)
            End Set
        End Property

#End Region 'CustomerActivityMsgId

#Region " CustomerActivityMsgType "

        ''' <summary>
        ''' Gets or sets the Customer Activity Msg Type.
        ''' </summary>
        ''' <value>The customer activity message type.</value>
        ''' <remarks>
        ''' <para><b>Caption:</b>&#160;Customer Activity Msg Type</para>
        ''' <para>No remarks.</para>
        ''' </remarks>
        <System.ComponentModel.Description("This value property displays the customer activity message type."),
         System.ComponentModel.DisplayName("Customer Activity Msg Type"),
         System.ComponentModel.Category("Customer")>
        Public Overridable Property CustomerActivityMsgType() As String
            Get
                ' A Nothing value from Getter stays Nothing after CType to String, so callers may
                ' receive Nothing rather than an empty string.
                Return CType(Getter("CustomerActivityMsgType"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CustomerActivityMsgType", Value)
            End Set
        End Property

#End Region 'CustomerActivityMsgType

#Region " MessageCreationTime "

        ''' <summary>
        ''' Gets or sets the Message Creation Time.
        ''' </summary>
        ''' <value>The time the message was created.</value>
        ''' <remarks>
        ''' <para><b>Caption:</b>&#160;Message Creation Time</para>
        ''' <para>No remarks.</para>
        ''' </remarks>
        <System.ComponentModel.Description("This value property displays the time the message was created."),
         System.ComponentModel.DisplayName("Message Creation Time"),
         System.ComponentModel.Category("Customer")>
        Public Overridable Property MessageCreationTime() As Date
            Get
                ' If Getter returns Nothing, CType to Date yields the default Date value, midnight
                ' on 1 January of year 1, rather than failing.
                Return CType(Getter("MessageCreationTime"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("MessageCreationTime", Value)
            End Set
        End Property

#End Region 'MessageCreationTime

#Region " MessageSubject "

        ''' <summary>
        ''' Gets or sets the Message Subject.
        ''' </summary>
        ''' <value>The subject of the message.</value>
        ''' <remarks>
        ''' <para><b>Caption:</b>&#160;Message Subject</para>
        ''' <para>No remarks.</para>
        ''' </remarks>
        <System.ComponentModel.Description("This value property displays the subject of the message."),
         System.ComponentModel.DisplayName("Message Subject"),
         System.ComponentModel.Category("Customer")>
        Public Overridable Property MessageSubject() As String
            Get
                ' As with the other text properties, the value is returned as Getter gives it,
                ' possibly Nothing.
                Return CType(Getter("MessageSubject"), String)
            End Get
            Set(ByVal Value As String)
                Setter("MessageSubject", Value)
            End Set
        End Property

#End Region 'MessageSubject

#Region " MessageSender "

        ''' <summary>
        ''' Gets or sets the Message Sender.
        ''' </summary>
        ''' <value>The name of the person who sent the message.</value>
        ''' <remarks>
        ''' <para><b>Caption:</b>&#160;Message Sender</para>
        ''' <para>No remarks.</para>
        ''' </remarks>
        <System.ComponentModel.Description("This value property displays the name of the person who sent the message."),
         System.ComponentModel.DisplayName("Message Sender"),
         System.ComponentModel.Category("Customer")>
        Public Overridable Property MessageSender() As String
            Get
                ' The sender is read by the name "MessageSender", which matches the schema entry
                ' for the MESSAGE_SENDER column.
                Return CType(Getter("MessageSender"), String)
            End Get
            Set(ByVal Value As String)
                Setter("MessageSender", Value)
            End Set
        End Property

#End Region 'MessageSender

#Region " MessageFileName "

        ''' <summary>
        ''' Gets or sets the Message File Name.
        ''' </summary>
        ''' <value>The name of the message file.</value>
        ''' <remarks>
        ''' <para><b>Caption:</b>&#160;Message File Name</para>
        ''' <para>No remarks.</para>
        ''' </remarks>
        <System.ComponentModel.Description("This value property displays the name of the message file."),
         System.ComponentModel.DisplayName("Message File Name"),
         System.ComponentModel.Category("Customer")>
        Public Overridable Property MessageFileName() As String
            Get
                ' The file name is read by the name "MessageFileName", keeping it tied to the
                ' MESSAGE_FILE_NAME column.
                Return CType(Getter("MessageFileName"), String)
            End Get
            Set(ByVal Value As String)
                Setter("MessageFileName", Value)
            End Set
        End Property

#End Region 'MessageFileName

#Region " MessageFile "

        ''' <summary>
        ''' Gets or sets the Message File.
        ''' </summary>
        ''' <value>The message file.</value>
        ''' <remarks>
        ''' <para><b>Caption:</b>&#160;Message File</para>
        ''' <para>No remarks.</para>
        ''' </remarks>
        <System.ComponentModel.Description("This value property displays the message file."),
         System.ComponentModel.DisplayName("Message File"),
         System.ComponentModel.Category("Customer")>
        Public Overridable Property MessageFile() As String
            Get
                ' The file content is exposed as a String, matching the String type given for this
                ' entry in the schema.
                Return CType(Getter("MessageFile"), String)
            End Get
            Set(ByVal Value As String)
                Setter("MessageFile", Value)
            End Set
        End Property

#End Region 'MessageFile

#Region " AttachmentFlag "

        ''' <summary>
        ''' Gets or sets the Attachment Flag.
        ''' </summary>
        ''' <value>Whether there was an attachment.</value>
        ''' <remarks>
        ''' <para><b>Caption:</b>&#160;Attachment Flag</para>
        ''' <para>No remarks.</para>
        ''' </remarks>
        <System.ComponentModel.Description("This value property displays whether there was an attachment."),
         System.ComponentModel.DisplayName("Attachment Flag"),
         System.ComponentModel.Category("Customer")>
        Public Overridable Property AttachmentFlag() As String
            Get
                ' The schema declares "N" as this field's default; the getter itself returns
                ' whatever Getter holds, with no fallback of its own.
                Return CType(Getter("AttachmentFlag"), String)
            End Get
            Set(ByVal Value As String)
                Setter("AttachmentFlag", Value)
            End Set
        End Property

#End Region 'AttachmentFlag

#Region " MessageType "

        ''' <summary>
        ''' Gets or sets the Message Type.
        ''' </summary>
        ''' <value>The type of message sent.</value>
        ''' <remarks>
        ''' <para><b>Caption:</b>&#160;Message Type</para>
        ''' <para>No remarks.</para>
        ''' </remarks>
        <System.ComponentModel.Description("This value property displays the type of message sent."),
         System.ComponentModel.DisplayName("Message Type"),
         System.ComponentModel.Category("Customer")>
        Public Overridable Property MessageType() As String
            Get
                ' MessageType is a separate field from CustomerActivityMsgType, each with its own
                ' schema name and column.
                Return CType(Getter("MessageType"), String)
            End Get
            Set(ByVal Value As String)
                Setter("MessageType", Value)
            End Set
        End Property

#End Region 'MessageType

#End Region 'Business Properties and Methods

#Region " Property Descriptors "

        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' A one-element attribute array is filled below with BindableAttribute(True) and
            ' passed as the filter for the property lookup.
            Dim att() As Attribute = New Attribute(0) {}
            ' keys(8) declares upper bound 8, so the array holds nine names, one for each property
            ' in the schema.
            Dim keys(8) As String
            keys(0) = "CustomerActivityMsgId"
            keys(1) = "CustomerActivityMsgType"
            keys(2) = "MessageCreationTime"
            keys(3) = "MessageSubject"
            keys(4) = "MessageSender"
            keys(5) = "MessageFileName"
            keys(6) = "MessageFile"
            keys(7) = "AttachmentFlag"
            keys(8) = "MessageType"
            att(0) = New System.ComponentModel.BindableAttribute(True)
            ' The properties come from App.TypeCache for the type mapped to the item interface,
            ' which is not necessarily this class.
            Dim props As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerActivityOutlookMsg)), att)
            ' Sort with a name array puts the listed properties first, in this order, with
            ' CustomerActivityMsgId at position 0 and MessageType at 8; any other properties
            ' follow in default order. A new sorted collection is returned.
            Return (props.Sort(keys))
        End Function

#End Region 'Property Descriptors

    End Class 'CustomerActivityOutlookMsg

End Namespace 'CALNENIX.API.Generated.CustomerInfo
