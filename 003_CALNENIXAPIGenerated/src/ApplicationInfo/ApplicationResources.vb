' Defines a typed, data-bindable collection of application resource business objects on top of the
' generic BusinessObjectCollection base. InitializeClass names the collection and resolves the
' list and item interfaces to concrete types through Global.App. InitializeSchema reads
' _ListInterface to build a schema that maps item properties to the APP_RESOURCE table, so it
' depends on InitializeClass having already run. The typed Item, Add, AddNew, CreateNew and Remove
' members cast between IApplicationResource and IBusinessObject and delegate to the base. Fill by
' ResourceId narrows the shared Filter before loading, and the shared PropertyDescriptors function
' returns binding metadata for whichever concrete item type is configured.
Option Strict On
Option Explicit On
Option Infer Off


Imports CALNENIX.API.ApplicationInfo
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization
Imports System.Reflection

Namespace ApplicationInfo

''' <summary>
''' Serializable is paired with the SerializationInfo constructor below, and Bindable and
''' ListBindable mark the collection for data binding; the Description text is design-time metadata
''' only.
''' </summary>
<Serializable(), Bindable(True), ListBindable(True), Description("A collection of Application Resources")> _
Public Class ApplicationResources
    Inherits BusinessObjectCollection
    Implements IApplicationResources

    ''' <summary>
    ''' Parameterless constructor; all setup is left to the base constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organisation and organisation unit identifiers straight to the base constructor
    ''' without checking them.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Passes a collection name and an owning business object to the base; a name given here is
    ''' kept because InitializeClass sets a default only when Name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor that the runtime calls for a Serializable type; the base
    ''' restores the state from info.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets the identity and type mapping that the rest of the class relies on: Item, AddNew and
    ''' the schema all use the interface and type fields assigned here.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

        ' A default name is applied only when no name is set, so a name given through a
        ' constructor is never overwritten.
        If Me.Name.Length = 0 Then Me.Name = "ApplicationResources"
        Me.CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.ApplicationInfo
        MyBase._ListInterface = GetType(IApplicationResources)
        ' The concrete list type comes from an application-wide mapping keyed by interface, so the
        ' implementing class can change without editing this collection.
        MyBase._ListType = [Global].App.GetAPITypeForInterface(MyBase._ListInterface)

        MyBase._ItemInterface = GetType(IApplicationResource)
        ' The item type is resolved the same way; base creation methods such as AddNew and
        ' BaseCreateNew presumably construct instances of this mapped type.
        MyBase._ItemType = [Global].App.GetAPITypeForInterface(MyBase._ItemInterface)
    End Sub

    ''' <summary>
    ''' Shadows the untyped base indexer so callers get IApplicationResource directly. An
    ''' out-of-range index returns Nothing instead of throwing: with 3 items, indexes 0 to 2 return
    ''' items, while 3 or -1 return Nothing.
    ''' </summary>
    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IApplicationResource Implements IApplicationResources.Item
        Get
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return CType(MyBase.Item(nIndex), IApplicationResource)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Loads only the resources whose ResourceId matches. Reset first clears any criteria left from
    ''' earlier fills, so for example Fill("42") queries with the single criterion ResourceId = "42"
    ''' and does not inherit older filters.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal ResourceId As String) Implements IApplicationResources.Fill
        Me.Filter.Reset()
        Me.Filter.Add("ResourceId", ResourceId)
        Me.Fill()
    End Sub

    ''' <summary>
    ''' Adds through the base and reports the new item's position as Count - 1 after the add; with 2
    ''' items already present, the result is 2.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As IApplicationResource) As Integer Implements IApplicationResources.Add
        MyBase.Add(CType(Item, IBusinessObject))
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Hides the base AddNew and only casts its result to the typed interface.
    ''' </summary>
    Public Shadows Function AddNew() As IApplicationResource Implements IApplicationResources.AddNew
        Return CType(MyBase.AddNew, IApplicationResource)
    End Function

    ''' <summary>
    ''' Creates an item through BaseCreateNew and sets IsNewObjectFlag before returning it, so the
    ''' object is marked as new rather than loaded.
    ''' </summary>
    Public Shadows Function CreateNew() As IApplicationResource Implements IApplicationResources.CreateNew
        Dim o As IBusinessObject
        o = MyBase.BaseCreateNew()
        o.IsNewObjectFlag = True
        Return CType(o, IApplicationResource)
    End Function

    ''' <summary>
    ''' Typed wrapper that removes the item through the base collection.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As IApplicationResource) Implements IApplicationResources.Remove
        MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

    ''' <summary>
    ''' Always throws NotImplementedException at this level. Because it is Overridable, a derived
    ''' class has to supply the real behaviour; callers holding only this class will get the
    ''' exception.
    ''' </summary>
    Public Overridable Overloads Sub AddResourceToBeDeleted(ByVal oResource As IApplicationResource) Implements IApplicationResources.AddResourceToBeDeleted
        Throw New System.NotImplementedException(" AddResourceToBeDeleted is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    ''' <summary>
    ''' Builds the single schema for this collection. Each property info gives an object property
    ''' name, and most also give a database column; entries without a ColumnName
    ''' (UploadResourceTypeEnum, IsImageResource, FullLocalPath, the four image sizes and CopyFrom)
    ''' have no column mapping here.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim oSchema As ISchema
        Dim oProperty As StringValuePropertyInfo
        Dim oDateProperty As DateValuePropertyInfo
        Dim oStringProperty As StringValuePropertyInfo
        Dim oDateTimeProperty As DateValuePropertyInfo
        Dim oConcurrencyIdProperty As StringValuePropertyInfo
        Dim oCopyFromResourceProperty As ObjectValuePropertyInfo

        Dim oCFResourceTypeProperty As CodePropertyInfo
        Dim oResourceSubFileNameProperty As StringValuePropertyInfo
        Dim oResourceSubfolderProperty As StringValuePropertyInfo
        Dim oCommandProperty As StringValuePropertyInfo
        Dim oResourceTooltipTextProperty As StringValuePropertyInfo
        Dim oUserFriendlyNameProperty As StringValuePropertyInfo
        Dim oOverridableFlagProperty As BooleanValuePropertyInfo
        Dim oFixedNameFlagProperty As BooleanValuePropertyInfo
        Dim oUploadRootProperty As CodePropertyInfo
        Dim oUploadResourceTypeEnumProperty As ObjectValuePropertyInfo
        Dim oIsImageResourceProperty As BooleanValuePropertyInfo
        Dim oFullLocalPathProperty As StringValuePropertyInfo
        Dim oImageHeightProperty As IntegerValuePropertyInfo
        Dim oImageWidthProperty As IntegerValuePropertyInfo
        Dim oMaxImageHeightProperty As IntegerValuePropertyInfo
        Dim oMaxImageWidthProperty As IntegerValuePropertyInfo
        Dim oCodeProperty As CodePropertyInfo

        oSchema = New Schema
        ' The schema is keyed by the list interface's full name, which InitializeClass must
        ' already have assigned.
        oSchema.Name = MyBase._ListInterface.FullName
        oSchema.ItemCaption = "Application Resource"
        oSchema.TableName = "APP_RESOURCE"
        oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' ResourceId is the only key (KeyPosition 1). It is auto-numbered with the number
        ' generated upfront, so it exists before the first save, and it is read-only on update
        ' with a 9-character limit.
        oProperty = New StringValuePropertyInfo
        With oProperty
            .Name = "ResourceId"
            .ColumnName = "RESOURCE_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataBound
            .Caption = "Resource Id"
            .Description = "Resource Id"
            .IsValueType = True
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            .MaxLength = 9
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(oProperty)

        ' FileName is required and fixed once created. Its sequence number 3 places it after
        ' UploadRoot (1) and Subfolder (2), ahead of UserFriendlyName (4), ResourceTypeCode (5)
        ' and ImageResizeCode (6).
        oStringProperty = New StringValuePropertyInfo
        With oStringProperty
            .Name = "FileName"
            .ColumnName = "FILE_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataBound
            .Caption = "File Name"
            .Description = "File Name"
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .PropertySequenceNumber = 3
            .MaxLength = 200
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "FILE_PATH"
        End With
        oSchema.Add(oStringProperty)

        ' Subfolder is optional, unlike FileName, but is likewise read-only after creation.
        oResourceSubfolderProperty = New StringValuePropertyInfo
        With oResourceSubfolderProperty
            .Name = "Subfolder"
            .ColumnName = "SUBFOLDER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataBound
            .Caption = "Subfolder"
            .Description = "Subfolder"
            .IsValueType = True
            .IsReadOnly.OnUpdate = True
            .PropertySequenceNumber = 2
            .MaxLength = 200
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "FILE_PATH"
        End With
        oSchema.Add(oResourceSubfolderProperty)

        oStringProperty = New StringValuePropertyInfo
        With oStringProperty
            .Name = "Description"
            .ColumnName = "DESCRIPTION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataBound
            .Caption = "Description"
            .Description = "Description"
            .IsValueType = True
            .MaxLength = 255
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "LONG_DESCRIPTION"
        End With
        oSchema.Add(oStringProperty)

        ' The variable names do not match the properties they hold here or below. Each instance is
        ' added to the schema before its variable is reassigned, so reusing a variable never
        ' changes an entry already registered.
        oOverridableFlagProperty = New BooleanValuePropertyInfo
        With oOverridableFlagProperty
            .Name = "SystemFlag"
            .ColumnName = "SYSTEM_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataBound
            .Caption = "System"
            .Description = "System"
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "YES_NO"
        End With
        oSchema.Add(oOverridableFlagProperty)


        oFixedNameFlagProperty = New BooleanValuePropertyInfo
        With oFixedNameFlagProperty
            .Name = "OverridableFlag"
            .ColumnName = "OVERRIDABLE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataBound
            .Caption = "Overridable"
            .Description = "Overridable"
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "YES_NO"
        End With
        oSchema.Add(oFixedNameFlagProperty)

        oUserFriendlyNameProperty = New StringValuePropertyInfo
        With oUserFriendlyNameProperty
            .Name = "UserFriendlyName"
            .ColumnName = "USER_FRIENDLY_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataBound
            .Caption = "User Friendly Name"
            .Description = "User Friendly Name"
            .IsValueType = True
            .PropertySequenceNumber = 4
            .MaxLength = 200
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "FILE_PATH"
        End With
        oSchema.Add(oUserFriendlyNameProperty)

        oResourceTooltipTextProperty = New StringValuePropertyInfo
        With oResourceTooltipTextProperty
            .Name = "TooltipText"
            .ColumnName = "TOOLTIP_TEXT"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataBound
            .Caption = "Tooltip Text"
            .Description = "Tooltip Text"
            .IsValueType = True
            .MaxLength = 255
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "LONG_DESCRIPTION"
        End With
        oSchema.Add(oResourceTooltipTextProperty)

        ' Command has no MaxLength, unlike the other string columns.
        oCommandProperty = New StringValuePropertyInfo
        With oCommandProperty
            .Name = "Command"
            .ColumnName = "COMMAND"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataBound
            .Caption = "Command"
            .Description = "Command"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "SQLSTATEMENT"
        End With
        oSchema.Add(oCommandProperty)

        ' AddedBy is required and stored upper-case with at most 20 characters; ChangedBy below
        ' has the same rules but is optional.
        oProperty = New StringValuePropertyInfo
        With oProperty
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataBound
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(oProperty)

        oDateProperty = New DateValuePropertyInfo
        With oDateProperty
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataBound
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            ' Date.Today is evaluated once, when this method runs, so the default is the date the
            ' schema was built, not the date a record is created.
            .DefaultValue = Date.Today.Date
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "datetime"
        End With
        oSchema.Add(oDateProperty)

        oStringProperty = New StringValuePropertyInfo
        With oStringProperty
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataBound
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(oStringProperty)

        oDateTimeProperty = New DateValuePropertyInfo
        With oDateTimeProperty
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataBound
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "datetime"
        End With
        oSchema.Add(oDateTimeProperty)

        ' The concurrency token is a required string that defaults to "0" and is limited to 9
        ' characters.
        oConcurrencyIdProperty = New StringValuePropertyInfo
        With oConcurrencyIdProperty
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataBound
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = "0"
            .MaxLength = 9
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "CONCURRENCY_ID"
        End With
        oSchema.Add(oConcurrencyIdProperty)

        oFixedNameFlagProperty = New BooleanValuePropertyInfo
        With oFixedNameFlagProperty
            .Name = "FixedNameFlag"
            .ColumnName = "FIXED_NAME_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataBound
            .Caption = "Fixed Name"
            .Description = ""
            .IsValueType = True
            ' FixedNameFlag is the only property given a low database fill priority; it has no
            ' description text.
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Low
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Private
            .TypeRef = "YES_NO"
        End With
        oSchema.Add(oFixedNameFlagProperty)

        ' UploadRoot is a required code property typed as UploadResourceTypeLookup with no lookup
        ' parameters. It comes first in the sequence and is read-only on update.
        oUploadRootProperty = New CodePropertyInfo()
        With oUploadRootProperty
            .Name = "UploadRoot"
            .ColumnName = "UPLOAD_ROOT"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(UploadResourceTypeLookup)
            .Caption = "Upload Resource Type"
            .Description = "Upload Root"
            .PropertySequenceNumber = 1
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .AccessModifier = AccessModifiers.Private
        End With
        oSchema.Add(oUploadRootProperty)

        ' The resource type code is looked up with the fixed parameters Subsystem APP and Type
        ' RESOURCE_TYPE, and it is required.
        oCodeProperty = New CodePropertyInfo()
        With oCodeProperty
            .Name = "ResourceTypeCode"
            .ColumnName = "RESOURCE_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Resource Type"
            .Description = "Resource Type"
            .PropertySequenceNumber = 5
            .IsRequired = True
            .AccessModifier = AccessModifiers.Private
            .Parameters.Add(New CodeParameter("Subsystem", "APP", False))
            .Parameters.Add(New CodeParameter("Type", "RESOURCE_TYPE", False))
        End With
        oSchema.Add(oCodeProperty)


        ' Image resize uses the same lookup with Type IMAGE_RESIZE but is optional.
        oCodeProperty = New CodePropertyInfo()
        With oCodeProperty
            .Name = "ImageResizeCode"
            .ColumnName = "IMAGE_RESIZE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Image Resize"
            .Description = "Image Resize"
            .PropertySequenceNumber = 6
            .AccessModifier = AccessModifiers.Private
            .Parameters.Add(New CodeParameter("Subsystem", "APP", False))
            .Parameters.Add(New CodeParameter("Type", "IMAGE_RESIZE", False))
        End With
        oSchema.Add(oCodeProperty)

        ' Holds an enumeration value from the server upload messages; no ColumnName is given, so
        ' it has no column mapping in this schema.
        oUploadResourceTypeEnumProperty = New ObjectValuePropertyInfo
        With oUploadResourceTypeEnumProperty
            .Name = "UploadResourceTypeEnum"
            .Type = GetType(Global.CALNENIX.Server.BusinessMessages.FileUploadDownload.UploadResourceType)
            .PropertyType = PropertyTypeEnum.DataBound
            .Caption = "Upload Resource Type"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        oSchema.Add(oUploadResourceTypeEnumProperty)

        ' IsImageResource defaults to False and, like the entries after it, has no column.
        oIsImageResourceProperty = New BooleanValuePropertyInfo
        With oIsImageResourceProperty
            .Name = "IsImageResource"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataBound
            .Caption = "Is Image Resource"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
            .DefaultValue = False
        End With
        oSchema.Add(oIsImageResourceProperty)

        oFullLocalPathProperty = New StringValuePropertyInfo
        With oFullLocalPathProperty
            .Name = "FullLocalPath"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataBound
            .Caption = "File Path"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        oSchema.Add(oFullLocalPathProperty)

        ' Height, width and their maximums are integers with no column mapping, each defaulting to
        ' 0.
        oImageHeightProperty = New IntegerValuePropertyInfo
        With oImageHeightProperty
            .Name = "ImageHeight"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataBound
            .Caption = "Image Height"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
            .DefaultValue = 0
        End With
        oSchema.Add(oImageHeightProperty)

        oImageWidthProperty = New IntegerValuePropertyInfo
        With oImageWidthProperty
            .Name = "ImageWidth"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataBound
            .Caption = "Image Width"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
            .DefaultValue = 0
        End With
        oSchema.Add(oImageWidthProperty)

        oMaxImageHeightProperty = New IntegerValuePropertyInfo
        With oMaxImageHeightProperty
            .Name = "MaxImageHeight"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataBound
            .Caption = "Max Image Height"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
            .DefaultValue = 0
        End With
        oSchema.Add(oMaxImageHeightProperty)

        oMaxImageWidthProperty = New IntegerValuePropertyInfo
        With oMaxImageWidthProperty
            .Name = "MaxImageWidth"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataBound
            .Caption = "Max Image Width"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
            .DefaultValue = 0
        End With
        oSchema.Add(oMaxImageWidthProperty)

        ' CopyFrom holds another IApplicationResource object, not a column value.
        oCopyFromResourceProperty = New ObjectValuePropertyInfo
        With oCopyFromResourceProperty
            .Name = "CopyFrom"
            .Type = GetType(IApplicationResource)
            .PropertyType = PropertyTypeEnum.DataBound
            .Caption = "Copy From Resource"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.Private
        End With
        oSchema.Add(oCopyFromResourceProperty)

        ' Registers the finished schema with the collection; none of the properties above are
        ' known to the collection until this call.
        Schemas.Add(oSchema)
    End Sub

    ''' <summary>
    ''' Returns binding metadata for the configured item type. If that type, or a base class through
    ''' FlattenHierarchy, has a public static PropertyDescriptors method, it is called with no
    ''' instance and no arguments. Otherwise the collection falls back to the standard
    ''' TypeDescriptor properties of the type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim myType As Type
        Dim myInfo As MethodInfo

        myType = [Global].App.GetAPITypeForInterface(GetType(IApplicationResource))
        myInfo = myType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
        If myInfo Is Nothing Then
            Return ComponentModel.TypeDescriptor.GetProperties(myType)
        Else
            Return CType(myInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function

End Class
End Namespace
