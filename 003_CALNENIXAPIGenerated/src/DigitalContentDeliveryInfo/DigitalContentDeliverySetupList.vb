' Exposes a typed, bindable and serializable collection of digital content delivery setup business
' objects on top of BusinessObjectCollection. InitializeClass gives the collection a default name
' and namespace, and stores the list and item interfaces with the concrete API types that
' App.GetAPITypeForInterface resolves for them. InitializeSchema reads _ListInterface, which
' InitializeClass assigns, and builds one schema that maps each item property onto a column of the
' DCD_SETUP table, plus code lookups, a related product and two properties with no column. The
' typed members (Item, Add, AddNew, CreateNew, Remove) cast between the setup interface and
' Core.IBusinessObject and pass the work to the base class. Fill(FileId) replaces the current
' filter with a single FileId criterion before it calls the base Fill.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace DigitalContentDeliveryInfo

''' <summary>
''' Bindable and ListBindable mark the collection for data binding, and the SerializationInfo
''' constructor below supports the Serializable attribute when the collection is deserialized.
''' </summary>
<Serializable(), _
ListBindable(True), _
Bindable(True), _
Description("A collection of Digital Content Delivery Setup objects")> _
Public Class DigitalContentDeliverySetupList
    Inherits BusinessObjectCollection

    Implements API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetupList

#Region " Constructors "

    ''' <summary>
    ''' Every constructor passes its arguments straight to BusinessObjectCollection and does no work
    ''' of its own.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Builds a collection scoped to an organisation and organisation unit.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Builds a collection that has a name and belongs to a parent business object, for example as
    ''' a child list of another object.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor; the base class restores the state from the SerializationInfo.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region ' Constructors

#Region " Overrides "

    ''' <summary>
    ''' The default name is set only when Name is empty, so a name passed to the (Name,
    ''' ParentObject) constructor is kept.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

        'restore the object to a non-initialized state.

        If Me.Name.Length = 0 Then Me.Name = "DigitalContentDeliverySetupList"     'Default name of the class

        ' Each interface below is stored next to the concrete type resolved for it, once for the
        ' list and once for the item.
        Me.CALNENIXNamespace = NamespaceEnum.DigitalContentDeliveryInfo

        ' set supported interface types

        _ListInterface = GetType(API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetupList)
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetup)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#End Region ' Overrides

#Region " Properties "

    ''' <exclude/>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetup Implements CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetupList.Item
        Get
            ' An out-of-range index returns Nothing and does not throw; with 3 items, both -1 and
            ' 3 give Nothing. Because And does not short-circuit, both comparisons are always
            ' evaluated, which is harmless here.
            If nIndex >= 0 And nIndex < Me.Items.Count Then Return DirectCast(MyBase.Item(nIndex), API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetup)
            Return Nothing

        End Get
    End Property

#End Region ' Properties

#Region " Methods "

    ''' <summary>
    ''' Reset comes first so that no criterion from an earlier fill remains, and the FileId becomes
    ''' the only filter. The Long is passed as a string through CStr, so FileId 42 becomes "42". The
    ''' parameterless Fill then loads the collection using this filter.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal FileId As Long)
        Me.Filter.Reset()
        Me.Filter.Add("FileId", CStr(FileId))
        Me.Fill()
    End Sub

    ''' <summary>Add the specified item to the collection.</summary>
    Public Overloads Function Add(ByVal Item As API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetup) As Integer
        'Call the base function to add the item
        MyBase.Add(Item)
        ' The returned index is worked out from Count after the add, so it is the last position; a
        ' list that held 2 items before the call returns 2.
        Add = Me.Count - 1
    End Function

    ''' <summary>Adds a new DigitalContentDeliverySetup to the collection.</summary>
    Public Function AddNew() As API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetup
        ' Call the base function to do the dirty work
        Return DirectCast(MyBase.AddNew(), API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetup)
    End Function

    ''' <summary>Create a new business object and initialize it.</summary>
    Public Overloads Function CreateNew() As API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetup
        ' The item comes from BaseCreateNew, and DirectCast throws InvalidCastException if that
        ' object does not implement the setup interface.
        Dim Item As Core.IBusinessObject

        'Call the overloaded base function to create the item
        Item = MyBase.BaseCreateNew()

        'Mark the object as new so that it in inserted when saved
        Item.IsNewObjectFlag = True

        'return the item
        Return DirectCast(Item, API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetup)
    End Function

    ''' <summary>Remove the specified DigitalContentDeliverySetup from the collection.</summary>
    Public Overloads Sub Remove(ByVal Item As API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetup)
        ' The cast to Core.IBusinessObject selects the base Remove overload, so this typed
        ' overload does not call itself.
        MyBase.Remove(DirectCast(Item, Core.IBusinessObject))
    End Sub

    ''' <summary>
    ''' This version always throws NotImplementedException; since the method is Overridable, a
    ''' derived class must supply the behaviour before callers can use it.
    ''' </summary>
    Public Overridable Overloads Sub RemoveDeletedFiles() Implements API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetupList.RemoveDeletedFiles
        Throw New System.NotImplementedException(" RemoveDeletedFiles is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

#End Region ' Methods

#Region " Schema "

    ''' <summary>
    ''' Builds one schema for the list and adds it to Schemas. _ListInterface.FullName is read for
    ''' the schema name, so a NullReferenceException follows if InitializeClass has not set that
    ''' field yet.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        'Define the schema for this list.

        Dim mySchema As ISchema
        ' These variables are reused, but each property gets a fresh info object with New before
        ' it is configured, so no settings carry over from one property to the next.
        Dim ListProp As ListPropertyInfo
        Dim CodeProp As CodePropertyInfo
        Dim StringProp As StringValuePropertyInfo
        Dim DateProp As DateValuePropertyInfo
        Dim LongProp As LongValuePropertyInfo
        Dim IntProp As IntegerValuePropertyInfo
        Dim BoolProp As BooleanValuePropertyInfo

        mySchema = New Schema
        mySchema.Name = _ListInterface.FullName
        mySchema.ItemCaption = "Digital Content Delivery Setup"
        mySchema.TableName = "DCD_SETUP"
        mySchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        '==================== BEGIN PROPERTY INFO ====================

        LongProp = New LongValuePropertyInfo
        ' FileId is the only key (position 1). It is autonumbered with the number generated
        ' upfront, is read-only on update, and ranges from 0 to 999999999999 (twelve digits).
        With LongProp
            .Name = "FileId"
            .ColumnName = "FILE_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "File ID"
            .Description = "File Id"
            .IsValueType = True
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "NUMERIC_ID"
        End With
        mySchema.Add(LongProp)

        ' ProductId is required and read-only on update but is not part of the key; the
        ' ProductInfo relationship below joins on it.
        LongProp = New LongValuePropertyInfo
        With LongProp
            .Name = "ProductId"
            .ColumnName = "PRODUCT_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Product Id"
            .Description = "Product Id"
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "NUMERIC_ID"
        End With
        mySchema.Add(LongProp)

        ' FileName is optional and limited to 255 characters, whereas DocumentTitle has the same
        ' length limit but is required.
        StringProp = New StringValuePropertyInfo
        With StringProp
            .Name = "FileName"
            .ColumnName = "FILE_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "File Name"
            .Description = "File Name"
            .IsValueType = True
            .MaxLength = 255
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "LONG_DESCRIPTION"
        End With
        mySchema.Add(StringProp)

        StringProp = New StringValuePropertyInfo
        With StringProp
            .Name = "DocumentTitle"
            .ColumnName = "DOCUMENT_TITLE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Title"
            .Description = "Document Title"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 255
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "LONG_DESCRIPTION"
        End With
        mySchema.Add(StringProp)

        StringProp = New StringValuePropertyInfo
        With StringProp
            .Name = "Description"
            .ColumnName = "DESCRIPTION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Description"
            .Description = "Description"
            .IsValueType = True
            ' Description allows up to 2000 characters, far longer than the other limited strings.
            .MaxLength = 2000
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "COMMENTS_LONG"
        End With
        mySchema.Add(StringProp)

        DateProp = New DateValuePropertyInfo
        With DateProp
            .Name = "ValidFrom"
            .ColumnName = "VALID_FROM"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Available From"
            .Description = "Valid From"
            .IsValueType = True
            .IsRequired = True
            ' The default is the date part of App.ServerDateTime, read while the schema is built;
            ' a server time of 14:35 gives midnight of that day.
            .DefaultValue = App.ServerDateTime.Date
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        mySchema.Add(DateProp)

        DateProp = New DateValuePropertyInfo
        With DateProp
            ' ValidTo has neither a default nor a required flag, so an item can have no end date.
            .Name = "ValidTo"
            .ColumnName = "VALID_TO"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Available Until"
            .Description = "Valid To"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        mySchema.Add(DateProp)

        BoolProp = New BooleanValuePropertyInfo
        With BoolProp
            .Name = "LimitedDownloadsFlag"
            .ColumnName = "LIMITED_DOWNLOADS_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Limit Access"
            .Description = "Limited Downloads"
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "YES_NO"
        End With
        mySchema.Add(BoolProp)

        ' DownloadsAllowed is required and defaults to 1. Its range of 0 to 9999999999 (ten
        ' digits) is narrower than the twelve-digit ID ranges.
        LongProp = New LongValuePropertyInfo
        With LongProp
            .Name = "DownloadsAllowed"
            .ColumnName = "DOWNLOADS_ALLOWED"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Download Limit"
            .Description = "Downloads Allowed"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 1
            .MinValue = 0
            .MaxValue = 9999999999
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "QUANTITY"
        End With
        mySchema.Add(LongProp)

        BoolProp = New BooleanValuePropertyInfo
        With BoolProp
            .Name = "DisplayCopyrightFlag"
            .ColumnName = "DISPLAY_COPYRIGHT_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Purchase"
            .Description = "Display Copyright Flag"
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "YES_NO"
        End With
        mySchema.Add(BoolProp)

        StringProp = New StringValuePropertyInfo
        With StringProp
            .Name = "CopyrightText"
            .ColumnName = "COPYRIGHT_TEXT"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Copyright Text"
            .Description = "Copyright Text"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "text"
        End With
        mySchema.Add(StringProp)

        ' AllowedTimeToDownload is an Integer from 0 to 99999 with default 0. Its unit is not
        ' stored here but in TimeToDownloadUnitCode further down.
        IntProp = New IntegerValuePropertyInfo
        With IntProp
            .Name = "AllowedTimeToDownload"
            .ColumnName = "ALLOWED_TIME_TO_DOWNLOAD"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Quantity"
            .Description = "Allowed Time To Download"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 99999
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "COUNT_SMALL"
        End With
        mySchema.Add(IntProp)

        StringProp = New StringValuePropertyInfo
        With StringProp
            ' AddedBy is required, uppercased and at most 20 characters; ChangedBy uses the same
            ' rules but is optional.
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
        mySchema.Add(StringProp)

        DateProp = New DateValuePropertyInfo
        With DateProp
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            ' AddedOn takes the same build-time server date default as ValidFrom, while ChangedOn
            ' further down has no default.
            .DefaultValue = App.ServerDateTime.Date
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        mySchema.Add(DateProp)

        StringProp = New StringValuePropertyInfo
        With StringProp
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
        mySchema.Add(StringProp)

        DateProp = New DateValuePropertyInfo
        With DateProp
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
        mySchema.Add(DateProp)

        ' ConcurrencyId is the only property whose range allows negative values, from
        ' -999999999999 to 999999999999, and it defaults to 0.
        LongProp = New LongValuePropertyInfo
        With LongProp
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
        mySchema.Add(LongProp)

        ' The access and display flags from here on have empty descriptions, and each defaults to
        ' False except AccessDownloadFlag.
        BoolProp = New BooleanValuePropertyInfo
        With BoolProp
            .Name = "DisplayCopyrightAccessFlag"
            .ColumnName = "DISPLAY_COPYRIGHT_ACCESS_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Access"
            .Description = ""
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "YES_NO"
        End With
        mySchema.Add(BoolProp)

        BoolProp = New BooleanValuePropertyInfo
        With BoolProp
            .Name = "AccessDownloadFlag"
            .ColumnName = "ACCESS_DOWNLOAD_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Download"
            .Description = ""
            .IsValueType = True
            ' AccessDownloadFlag is the only flag whose default is True, so a new item allows
            ' download unless this is changed.
            .DefaultValue = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "YES_NO"
        End With
        mySchema.Add(BoolProp)

        BoolProp = New BooleanValuePropertyInfo
        With BoolProp
            .Name = "AccessViewFlag"
            .ColumnName = "ACCESS_VIEW_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "View"
            .Description = ""
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "YES_NO"
        End With
        mySchema.Add(BoolProp)

        BoolProp = New BooleanValuePropertyInfo
        With BoolProp
            .Name = "DisplayWatermarkFlag"
            .ColumnName = "DISPLAY_WATERMARK_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Display Watermark During View"
            .Description = ""
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "YES_NO"
        End With
        mySchema.Add(BoolProp)

        ' ContentSize is kept as a string, not a number, and has no MaxLength.
        StringProp = New StringValuePropertyInfo
        With StringProp
            .Name = "ContentSize"
            .ColumnName = "CONTENT_SIZE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Size"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "varchar"
        End With
        mySchema.Add(StringProp)

        StringProp = New StringValuePropertyInfo
        With StringProp
            .Name = "WatermarkText"
            .ColumnName = "WATERMARK_TEXT"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Watermark Text"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "text"
        End With
        mySchema.Add(StringProp)

        BoolProp = New BooleanValuePropertyInfo
        With BoolProp
            .Name = "AllowPrintFlag"
            .ColumnName = "ALLOW_PRINT_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Allow Print During View"
            .Description = ""
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "YES_NO"
        End With
        mySchema.Add(BoolProp)

        ' Code properties are typed as AppCode and marked DataCodeProperty. The Type and Subsystem
        ' parameters select the lookup for each one, here TIME_TO_DOWNLOAD_UNIT in the ECD
        ' subsystem. This one is not required, while the two code properties that follow are.
        CodeProp = New CodePropertyInfo
        With CodeProp
            .Name = "TimeToDownloadUnitCode"
            .ColumnName = "TIME_TO_DOWNLOAD_UNIT_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.DataCodeProperty
            .Type = GetType(AppCode)
            .Caption = "Time To Download Unit Code"
            .Description = "Time To Download Unit Code"
            .AccessModifier = AccessModifiers.ReadOnly
            .Parameters.Add(New CodeParameter("Type", "TIME_TO_DOWNLOAD_UNIT", False))
            .Parameters.Add(New CodeParameter("Subsystem", "ECD", False))
        End With
        mySchema.Add(CodeProp)

        ' ContentSourceCode is required and uses the CONTENT_SOURCE lookup in the same subsystem.
        CodeProp = New CodePropertyInfo
        With CodeProp
            .Name = "ContentSourceCode"
            .ColumnName = "CONTENT_SOURCE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.DataCodeProperty
            .Type = GetType(AppCode)
            .Caption = "Source"
            .Description = ""
            .IsRequired = True
            .AccessModifier = AccessModifiers.ReadOnly
            .Parameters.Add(New CodeParameter("Type", "CONTENT_SOURCE", False))
            .Parameters.Add(New CodeParameter("Subsystem", "ECD", False))
        End With
        mySchema.Add(CodeProp)

        ' ContentTypeCode is required and uses the CONTENT_TYPE lookup in the same subsystem.
        CodeProp = New CodePropertyInfo
        With CodeProp
            .Name = "ContentTypeCode"
            .ColumnName = "CONTENT_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.DataCodeProperty
            .Type = GetType(AppCode)
            .Caption = "Type"
            .Description = ""
            .IsRequired = True
            .AccessModifier = AccessModifiers.ReadOnly
            .Parameters.Add(New CodeParameter("Type", "CONTENT_TYPE", False))
            .Parameters.Add(New CodeParameter("Subsystem", "ECD", False))
        End With
        mySchema.Add(CodeProp)

        ' ProductInfo is an object property with no column. It aggregates at most one IProduct
        ' (MinOccurs 0, MaxOccurs 1) from an IProducts collection, matched by ProductId on both
        ' sides, with no value propagation flags.
        ListProp = New ListPropertyInfo
        With ListProp
            .Name = "ProductInfo"
            .Type = GetType(API.ProductInfo.IProduct)
            .PropertyType = PropertyTypeEnum.ObjectProperty
            .Caption = "ProductInfo"
            .Description = ""
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(API.ProductInfo.IProducts)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
            .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
            .AccessModifier = AccessModifiers.ReadOnly
        End With
        mySchema.Add(ListProp)

        ' IsFileUploadRequired and FilePath have no ColumnName, unlike every data property above
        ' them.
        BoolProp = New BooleanValuePropertyInfo
        With BoolProp
            .Name = "IsFileUploadRequired"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "IsFileUploadRequired"
            .Description = ""
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadOnly
        End With
        mySchema.Add(BoolProp)

        StringProp = New StringValuePropertyInfo
        With StringProp
            .Name = "FilePath"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "File Path"
            .Description = "File Name with Full Path"
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadOnly
        End With
        mySchema.Add(StringProp)

        '==================== END PROPERTY INFO ====================

        Me.Schemas.Add(mySchema)

    End Sub

#End Region ' Schema

#Region " Shared Methods "

    ''' <summary>Return the shared property descriptors for the current business object.</summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Finds the concrete item type and looks for a public static PropertyDescriptors method,
        ' counting inherited statics through FlattenHierarchy. If it finds one, it calls it with
        ' no target and no arguments; if not, it falls back to TypeDescriptor.GetProperties on the
        ' item type.
        Dim ItemType As Type
        Dim oMethod As System.Reflection.MethodInfo

        ItemType = App.GetAPITypeForInterface(GetType(API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetup))

        oMethod = ItemType.GetMethod("PropertyDescriptors", _
                        System.Reflection.BindingFlags.Static _
                        Or System.Reflection.BindingFlags.Public _
                        Or System.Reflection.BindingFlags.FlattenHierarchy)

        ' GetMethod returns Nothing when no such method exists, and that case takes the
        ' reflection-based fallback.
        If oMethod Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(ItemType)
        Else
            Return CType(oMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

#End Region ' Shared Methods


End Class

End Namespace
