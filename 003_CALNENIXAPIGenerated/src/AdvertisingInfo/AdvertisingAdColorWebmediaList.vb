Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations
Imports CALNENIX.API.AdvertisingInfo


Namespace AdvertisingInfo

    ''' <summary>
    ''' A collection that contains Advertising Ad Color Webmedia objects.
    ''' </summary>
    <Serializable()>
    <ComponentModel.ListBindable(True)>
    <Bindable(True)>
    <ComponentModel.Description("A collection of Advertising Ad Color Webmedia objects")>
    Public Class AdvertisingAdColorWebmediaList
        Inherits BusinessObjectCollection
        Implements IAdvertisingAdColorWebmediaList


#Region "Constructors"

        ''' <summary>
        ''' Creates a new instance of the AdvertisingAdColorWebmedia collection.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Creates a new instance of the <see cref="AdvertisingAdColorWebmediaList"/> class.
        ''' </summary>
        ''' <param name="OrgId">The Internal organization to which this class will belong.</param>
        ''' <param name="OrgUnitId">The organizationUnit to which this class will belong.</param>
        Public Sub New(
            ByVal OrgId As String,
            ByVal OrgUnitId As String)

            ' Scopes the collection to an organization and an organization unit.
            MyBase.New(OrgId, OrgUnitId)

        End Sub

        ''' <summary>
        ''' Initializes a new instance of the Advertising Ad Color Webmedia class.
        ''' </summary>
        ''' <param name="Name">Business Object name.</param>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

            ' Creates the collection under a name as a child of ParentObject.
            MyBase.New(Name, ParentObject)

        End Sub

#Region "Serialization"

        ''' <summary>Serialization constructor.</summary>
        ''' <param name="info">The info.</param>
        ''' <param name="context">The context.</param>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

        ''' <summary>
        ''' Initializes class member variables.
        ''' </summary>
        ''' <remarks>
        ''' Override this method to initialize your child class member variables
        ''' </remarks>
        Protected Overrides Sub InitializeClass()

            ' Set the name only if it has not been set yet.
            If Name.Length = 0 Then
                ' A name already set through a constructor is kept. Only an empty name falls back
                ' to this default.
                Name = "AdvertisingAdColorWebmediaList"
            End If

            ' Sets the module namespace that this collection is registered under.
            CALNENIXNamespace = NamespaceEnum.AdvertisingInfo
            _ListInterface = GetType(IAdvertisingAdColorWebmediaList)
            ' The list and item types come from the interfaces through App, so the interfaces must
            ' be registered before this runs. InitializeSchema later reads _ListInterface, so it
            ' must be assigned here first.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IAdvertisingAdColorWebmedia)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' Get the reference of the Advertising Ad Color Webmedia object at the specified index.
        ''' </summary>
        ''' <value>The Advertising Ad Color Webmedia index.</value>
        ''' <returns>Advertising Ad Color Webmedia object.</returns>
        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IAdvertisingAdColorWebmedia Implements IAdvertisingAdColorWebmediaList.Item
            Get

                ' An index outside 0 to Count - 1 returns Nothing rather than throwing, so callers
                ' must check the result. For example, with 3 items, index 3 or -1 gives Nothing.
                Dim obj As IAdvertisingAdColorWebmedia = Nothing

                ' Only process if the index is in the boundaries.
                If (nIndex >= 0) And (nIndex < Items.Count) Then

                    ' Get a reference to the Advertising Ad Color Webmedia item.
                    obj = CType(MyBase.Item(nIndex), IAdvertisingAdColorWebmedia)

                End If

                Return obj

            End Get
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' Fills the collection.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal AdColorWebmediaCode As String) Implements IAdvertisingAdColorWebmediaList.Fill

            ' Reset the filter.
            Filter.Reset()

            ' Setup the filter values
            Filter.Add("AdColorWebmediaCode", AdColorWebmediaCode)

            ' Fill the collection.
            Fill()

        End Sub

        ''' <summary>
        ''' Adds an item to the list
        ''' </summary>
        ''' <param name="Item">Item object to add to the list</param>
        ''' <returns>Index of the next item in the list</returns>
        Public Shadows Function Add(ByVal Item As IAdvertisingAdColorWebmedia) As Integer Implements IAdvertisingAdColorWebmediaList.Add

            ' The cast makes the base IBusinessObject overload run instead of this shadowing
            ' method.
            MyBase.Add(CType(Item, IBusinessObject))
            ' Returns Count - 1, the last position after the add. Adding to a list of 3 items
            ' returns 3.
            Return Count - 1

        End Function

        ''' <summary>
        ''' Adds a new item to the list
        ''' </summary>
        ''' <returns>Added item</returns>
        Public Shadows Function AddNew() As IAdvertisingAdColorWebmedia Implements IAdvertisingAdColorWebmediaList.AddNew

            ' The cast throws InvalidCastException if the base creates an object that does not
            ' implement IAdvertisingAdColorWebmedia.
            Return CType(MyBase.AddNew(), IAdvertisingAdColorWebmedia)

        End Function

        ''' <summary>
        ''' Creates a new business object.
        ''' </summary>
        ''' <returns>Created object</returns>
        Public Function CreateNew() As IAdvertisingAdColorWebmedia Implements IAdvertisingAdColorWebmediaList.CreateNew

            Dim bo As IBusinessObject

            bo = BaseCreateNew()
            ' The flag is set explicitly after BaseCreateNew. Without it, the created object is
            ' not marked as new.
            bo.IsNewObjectFlag = True

            Return CType(bo, IAdvertisingAdColorWebmedia)

        End Function

        ''' <summary>
        ''' Removes the given item from the list
        ''' </summary>
        ''' <param name="Item">Reference of the item to be removed</param>
        Public Shadows Sub Remove(ByVal Item As IAdvertisingAdColorWebmedia) Implements IAdvertisingAdColorWebmediaList.Remove

            ' The cast makes the base IBusinessObject overload run instead of this shadowing
            ' method.
            MyBase.Remove(CType(Item, IBusinessObject))

        End Sub

        ''' <summary>
        ''' Initializes class schema.
        ''' </summary>
        ''' <remarks>
        ''' Override this method to initialize your child class schema.
        ''' </remarks>
        Protected Overrides Sub InitializeSchema()

            Dim oNewSchema As ISchema
            Dim oAdColorWebmediaCode As StringValuePropertyInfo
            Dim oEnableForPrintProductFlag As BooleanValuePropertyInfo
            Dim oEnableForWebProductFlag As BooleanValuePropertyInfo
            Dim oEnableForAllProductsFlag As BooleanValuePropertyInfo
            Dim oActiveFlag As BooleanValuePropertyInfo
            Dim oAddedBy As StringValuePropertyInfo
            Dim oAddedOn As DateValuePropertyInfo
            Dim oChangedBy As StringValuePropertyInfo
            Dim oChangedOn As DateValuePropertyInfo
            Dim oConcurrencyId As LongValuePropertyInfo
            Dim oDescription As StringValuePropertyInfo
            Dim oProducts As ListPropertyInfo

            ' Create the new schema.
            oNewSchema = New Schema()
            ' Uses _ListInterface from InitializeClass. If the schema is built before that
            ' assignment, FullName fails on Nothing.
            oNewSchema.Name = _ListInterface.FullName
            oNewSchema.ItemCaption = "Advertising Ad Color Webmedia"
            oNewSchema.TableName = "ADV_AD_COLOR_WEBMEDIA"
            ' The schema maps to a table, not to a view or a procedure.
            oNewSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


            '*************************************************************
            '* AdColorWebmediaCode Property Information
            ' - Ad Color/Webmedia
            '*************************************************************
            oAdColorWebmediaCode = New StringValuePropertyInfo()
            With oAdColorWebmediaCode
                .Name = "AdColorWebmediaCode"
                .ColumnName = "AD_COLOR_WEBMEDIA_CODE"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Standard
                .Caption = "Ad Color/Webmedia"
                .Description = "This value property displays the advertisement color for the Web media."
                .IsValueType = True
                .IsRequired = True
                ' The code is the key, so it cannot change once the row exists.
                .IsReadOnly.OnUpdate = True
                ' This is the only property with a key position, so the code alone identifies a
                ' row.
                .KeyPosition = 1

                ' MaxLength 6 matches the {1,6} limit in the expression below. Change both
                ' together.
                .MaxLength = 6
                .Capitalization = CapitalizationRuleEnum.UpperCase
                ' Accepts 1 to 6 letters, digits, underscores or slashes. "RED/WB" passes; an
                ' empty code, a 7-character code, or one with a space fails. Lowercase passes the
                ' pattern, and UpperCase capitalization applies to the stored value.
                .ValidationExpression = "^[a-zA-Z0-9_/]{1,6}$"
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True

            End With
            oNewSchema.Add(oAdColorWebmediaCode)


            '*************************************************************
            '* Description Property Information
            ' - Description
            '*************************************************************
            oDescription = New StringValuePropertyInfo()
            With oDescription
                .Name = "Description"
                .ColumnName = "DESCR"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Standard
                .Caption = "Description"
                .Description = "This value property displays the description."
                .IsValueType = True
                .IsRequired = True
                ' Required and limited to 50 characters.
                .MaxLength = 50
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "MEDIUM_DESCRIPTION"
                .IsAvailableforAdvancedSearch = True

            End With
            oNewSchema.Add(oDescription)

            '*************************************************************
            '* EnableForPrintProductFlag Property Information
            ' - Enable for Print Product
            '*************************************************************
            oEnableForPrintProductFlag = New BooleanValuePropertyInfo()
            With oEnableForPrintProductFlag
                .Name = "EnableForPrintProductFlag"
                .ColumnName = "ENABLE_FOR_PRINT_PRODUCT_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Standard
                .Caption = "Enable for Print Product"
                .Description = "This value property allows for the setting of the Enable For Print Product flag."
                .IsValueType = True
                ' A new code starts disabled for print products.
                .DefaultValue = False
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "YES_NO"
                .IsAvailableforAdvancedSearch = True

            End With
            oNewSchema.Add(oEnableForPrintProductFlag)

            '*************************************************************
            '* EnableForWebProductFlag Property Information
            ' - Enable for Web Product
            '*************************************************************
            oEnableForWebProductFlag = New BooleanValuePropertyInfo()
            With oEnableForWebProductFlag
                .Name = "EnableForWebProductFlag"
                .ColumnName = "ENABLE_FOR_WEB_PRODUCT_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Standard
                .Caption = "Enable for Web Product"
                .Description = "This value property allows for the setting of the Enable For Web Product flag."
                .IsValueType = True
                ' A new code starts disabled for web products.
                .DefaultValue = False
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "YES_NO"
                .IsAvailableforAdvancedSearch = True

            End With
            oNewSchema.Add(oEnableForWebProductFlag)


            '*************************************************************
            '* EnableForAllProductsFlag Property Information
            ' - Enable for All Products
            '*************************************************************
            oEnableForAllProductsFlag = New BooleanValuePropertyInfo()
            With oEnableForAllProductsFlag
                .Name = "EnableForAllProductsFlag"
                .ColumnName = "ENABLE_FOR_ALL_PRODUCTS_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Standard
                .Caption = "Enable for All Products"
                .Description = "This value property allows for the setting of the Enable For All Products flag."
                .IsValueType = True
                ' Unlike the print and web flags, this one defaults to True. A new code therefore
                ' starts enabled for all products.
                .DefaultValue = True
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "YES_NO"
                .IsAvailableforAdvancedSearch = True

            End With
            oNewSchema.Add(oEnableForAllProductsFlag)

            '*************************************************************
            '* ActiveFlag Property Information
            ' - Active
            '*************************************************************
            oActiveFlag = New BooleanValuePropertyInfo()
            With oActiveFlag
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.Standard
                .Caption = "Active"
                .Description = "This value property allows for the setting of the Active flag."
                .IsValueType = True
                ' New codes start active.
                .DefaultValue = True
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "YES_NO"
                .IsAvailableforAdvancedSearch = True

            End With
            oNewSchema.Add(oActiveFlag)

            '*************************************************************
            '* AddedBy Property Information
            ' - Added by
            '*************************************************************
            oAddedBy = New StringValuePropertyInfo()
            With oAddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Standard
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                ' The added fields are required, but the changed fields below are not. A row that
                ' has never been modified can leave ChangedBy and ChangedOn empty.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "USER_ID"

            End With
            oNewSchema.Add(oAddedBy)

            '*************************************************************
            '* AddedOn Property Information
            ' - Added on
            '*************************************************************
            oAddedOn = New DateValuePropertyInfo()
            With oAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Standard
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "datetime"

            End With
            oNewSchema.Add(oAddedOn)

            '*************************************************************
            '* ChangedBy Property Information
            ' - Modified by
            '*************************************************************
            oChangedBy = New StringValuePropertyInfo()
            With oChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.Standard
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person" & _
                    " who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "USER_ID"

            End With
            oNewSchema.Add(oChangedBy)

            '*************************************************************
            '* ChangedOn Property Information
            ' - Modified on
            '*************************************************************
            oChangedOn = New DateValuePropertyInfo()
            With oChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Standard
                .Caption = "Modified on"
                .Description = "This value property displays the date the record" & _
                    " was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "datetime"

            End With
            oNewSchema.Add(oChangedOn)

            '*************************************************************
            '* ConcurrencyId Property Information
            ' - Concurrency ID
            '*************************************************************
            oConcurrencyId = New LongValuePropertyInfo()
            With oConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.Standard
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                ' A new row starts at 0.
                .DefaultValue = 0
                ' The range is plus or minus 999999999999, twelve nines. It is narrower than the
                ' full Int64 range.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.PublicReadWrite
                .TypeRef = "CONCURRENCY_ID"

            End With
            oNewSchema.Add(oConcurrencyId)

            '*************************************************************
            '* Products Property Information
            '*************************************************************
            oProducts = New ListPropertyInfo()
            With oProducts
                .Name = "Products"
                .Type = GetType(IAdvertisingProducts)
                .PropertyType = PropertyTypeEnum.List
                ' The caption is left empty for this list property.
                .Caption = ""
                .Description = "This list property displays the different products."
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(IAdvertisingProducts)
                ' MinOccurs 0 lets a code exist with no linked products.
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0

                ' Products link to the parent on AdColorWebmediaCode, which has the same name on
                ' both sides. ValuePropogationFlags.Always pushes the parent's code into its
                ' products.
                .Relationship.Add(New RelationshipPair("AdColorWebmediaCode", "AdColorWebmediaCode", True, ValuePropogationFlags.Always))

                ' Products are owned by the code as children, not referenced as independent
                ' records.
                .Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
                .AccessModifier = AccessModifiers.PublicReadWrite

            End With
            oNewSchema.Add(oProducts)

            ' Add the currently built schema and set the other parameters.
            Schemas.Add(oNewSchema)

        End Sub

#Region "Schema Static Methods"

        ''' <summary>
        ''' Returns the property descriptor collection for the Advertising Ad Color Webmedia business object type.
        ''' </summary>
        ''' <returns>PropertyDescriptorCollection object.</returns>
        Public Shared Shadows Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            ' Return the collection of property defined by the PropertyDescriptors method
            ' IMPORTANT DEVELOPMENT NOTES: Do NOT omit the FlattenHierarchy binding flag!
            Dim boType As Type = App.GetAPITypeForInterface(GetType(IAdvertisingAdColorWebmedia))
            ' FlattenHierarchy lets GetMethod find a public Shared PropertyDescriptors declared on
            ' a base class. Without it, an inherited static method is not found, and the generic
            ' fallback below is used instead.
            Dim oMethod As Reflection.MethodInfo

            oMethod = boType.GetMethod( _
                "PropertyDescriptors", Reflection.BindingFlags.Public Or _
                Reflection.BindingFlags.Static Or _
                Reflection.BindingFlags.FlattenHierarchy)

            ' If a descriptor method is not defined for this object... 
            If oMethod Is Nothing Then

                ' ...get the default property descriptors and return the collection
                Return ComponentModel.TypeDescriptor.GetProperties(boType)

            End If

            ' The method is Shared and takes no parameters, so there is no target and no
            ' arguments. Its result must be a PropertyDescriptorCollection, or CType throws
            ' InvalidCastException.
            Return CType(oMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)

        End Function

#End Region

#End Region

    End Class

End Namespace
