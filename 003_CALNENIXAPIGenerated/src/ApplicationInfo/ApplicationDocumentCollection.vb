' Defines a list of application documents and the single document object it holds, both resting on
' the CALNENIX business object base classes. InitializeClass names the list and caches the list
' and item interfaces and their API types. InitializeSchema maps the APP_DOCUMENT table column by
' column into eleven property descriptions that the item's Getter and Setter calls look up by
' name. InitializeSchema reads _ListInterface, so InitializeClass has to have set it first. Fill
' narrows loading to one document file name through the shared Filter, and the two
' PropertyDescriptors methods give data binding a fixed column order by having the list delegate
' to the item type.
Option Explicit On
Option Strict On

Imports System
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ApplicationInfo
''' <summary>
''' A collection of ApplicationDocument objects.
''' </summary>
<Serializable()> _
<System.ComponentModel.Description("A collection of ApplicationDocument objects.")> _
<System.ComponentModel.Bindable(True)> _
<System.ComponentModel.ListBindable(True)> _
Public Class ApplicationDocuments
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.ApplicationInfo.IApplicationDocuments

#Region "    Constructors"

    '''-----------------------------------------------------------------------------
    ''' <exclude />
    '''-----------------------------------------------------------------------------
    Public Sub New()
        MyBase.new()
    End Sub

    '''-----------------------------------------------------------------------------
    ''' <exclude />
    '''-----------------------------------------------------------------------------
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.new(OrgId, OrgUnitId)
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''  Constructor -- do not call directly
    ''' </summary>
    ''' <remarks>
    '''  Do not call directly.  To create a new collection, use the App.ChildCollectionFactory()
    '''  method with App.ChildCollectionFactory(). not App.GetChildCollection().
    '''    e.g., Dim ItemList as ItemList
    '''          ItemList = App.ChildCollectionFactory("ItemList", Me)
    ''' </remarks>
    '''-----------------------------------------------------------------------------
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    '''     Constructor used during deserialization
    ''' </summary>
    ''' <remarks>
    '''Required for .NET Serialization
    ''' </remarks>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region
#Region "    InitializeClass"
    ''' <exclude />
    Protected Overrides Sub InitializeClass()

        ' Only an empty name is replaced, so a name already given through the Name and
        ' ParentObject constructor is kept.
        If Me.Name.Length = 0 Then
            Me.Name = "ApplicationDocuments"
        End If

        '   Set the namespace
        CALNENIXNamespace = Enumerations.NamespaceEnum.ApplicationInfo

        'Cache reflection results
        _ListInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationDocuments)
        ' Each interface is mapped to its concrete API type once and kept in fields, so later
        ' schema and binding code need not repeat the reflection lookup. InitializeSchema uses
        ' _ListInterface.FullName as the schema name.
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationDocument)
        ' The item type resolved here is the type the collection creates for each row. It need not
        ' be ApplicationDocument itself if App maps the interface elsewhere.
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

    End Sub
#End Region
#Region "    Public Item Accessor"
    ''' <exclude />
    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationDocument
        Get
            ' An out-of-range index returns Nothing instead of throwing, so callers must test the
            ' result. With three items, indexes 0 to 2 return items, while 3 or -1 return Nothing.
            ' Both sides of And are always evaluated, which is harmless here because neither
            ' comparison can fail.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.ApplicationInfo.IApplicationDocument)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region
#Region "    Public Methods"

    '
    'Fill methods
    '
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Fills the collection with Application Document.
    ''' </summary>
    ''' <param name="DocumentFileName"></param>
    ''' -----------------------------------------------------------------------------
    Overridable Overloads Sub Fill(ByVal DocumentFileName As String)

        ' Filter is the collection's own filter object, not a copy, so the criterion added below
        ' stays on the collection after this call.
        Dim Filter As CALNENIX.API.Core.IFilter
        Filter = Me.Filter
        ' Resetting first means criteria from an earlier Fill are not combined with this one.
        ' Without it, two calls with different names could stack two DocumentFileName conditions.
        Filter.Reset()

        ' The key is the property name from the schema, not the column name. It is the single key
        ' column, DOCUMENT_FILE_NAME, so at most the matching document rows are expected back.
        Filter.Add("DocumentFileName", DocumentFileName)


        ' The parameterless base Fill loads rows using the filter just prepared.
        Fill()

    End Sub

    '
    'Collection object creation and management methods
    '
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''  Adds an item to the collection
    ''' </summary>
    ''' <param name="Item"></param>
    ''' <returns>The index of the new item within the collection</returns>
    ''' -----------------------------------------------------------------------------
    Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationDocument) As Integer Implements CALNENIX.API.ApplicationInfo.IApplicationDocuments.Add

        ' The interface item is cast to IBusinessObject because the base collection stores items
        ' through that interface.
        MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
        ' The index is taken as Count - 1 after the add, which is the last position. For example,
        ' with four items before, Count becomes 5 and 4 is returned.
        Return MyBase.Count - 1

    End Function

    Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationDocument Implements CALNENIX.API.ApplicationInfo.IApplicationDocuments.AddNew
        ' The base creates and adds the item, and the result is cast back to the document
        ' interface for callers of IApplicationDocuments.
        Return CType(MyBase.AddNew(), CALNENIX.API.ApplicationInfo.IApplicationDocument)
    End Function

    '
    'CreateNew methods
    '
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationDocument Implements CALNENIX.API.ApplicationInfo.IApplicationDocuments.CreateNew
        ' Unlike AddNew, this goes through BaseCreateNew and then explicitly marks the object as
        ' new, so the base can treat it as a record that has not been stored yet.
        Dim CreatednewApplicationDocument As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
        CreatednewApplicationDocument.IsNewObjectFlag = True
        Return CType(CreatednewApplicationDocument, CALNENIX.API.ApplicationInfo.IApplicationDocument)
    End Function

    '
    'Collection object method
    '
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''  Removes the specified item from the collection
    ''' </summary>
    ''' <param name="Item">The item that is passed in for removal</param>
    ''' -----------------------------------------------------------------------------
    Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationDocument) Implements CALNENIX.API.ApplicationInfo.IApplicationDocuments.Remove

        ' The item is cast to IBusinessObject so that the base Remove overload taking a business
        ' object is the one called.
        MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))

    End Sub


#End Region


#Region "    ClassSchema"

    ' Inherits the definitions from BusinessObjectCollection
    ' During run time, BuildSchema() is called from the ClassSchema() method
    ' of the MyObjects framework.  BuildSchema() stores the invariant portion 
    ' of the schema in IPropertyInfo and IPropertyInfoList objects.  This 
    ' unmodifiable class level schema is cached and used like a template.

    '''-----------------------------------------------------------------------------
    ''' <exclude />
    '''-----------------------------------------------------------------------------
    Protected Overrides Sub InitializeSchema()

        Dim Schema As CALNENIX.API.Core.ISchema
        Dim pi As IPropertyInfo


        ' Class level metadata
        '---------------------
        Schema = New CALNENIX.API.Core.Schema
        ' Naming the schema after the list interface's full name ties it to IApplicationDocuments.
        ' _ListInterface must already be set by InitializeClass, or this line throws a
        ' NullReferenceException.
        Schema.Name = _ListInterface.FullName
        Schema.ItemCaption = "Application Document"
        Schema.TableName = "APP_DOCUMENT"
        ' All eleven property descriptions below map columns of this one table.
        Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' 
        ' Property level metadata
        '------------------------
        '
        ' DocumentFileName value property
        '---------------
        pi = New StringValuePropertyInfo
        ' Each property block casts pi to ValuePropertyInfo for the shared settings. Settings
        ' belonging to a subtype, such as MaxLength, need a second cast inside the block.
        With CType(pi, ValuePropertyInfo)
            .Name = "DocumentFileName"
            .ColumnName = "DOCUMENT_FILE_NAME"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.RegularProperty
            .Caption = "Document File Name"
            .Description = "This value property displays the document file name."
            .IsValueType = True
            .IsRequired = True
            ' DocumentFileName is the only property given a KeyPosition, so the key is this single
            ' column. It is also the column Fill filters on.
            .KeyPosition = 1
            ' The limit of 40 characters is checked against this property's string values.
            ' Description allows 50, CompanyNumber 5, and AddedBy and ChangedBy 20 each.
            CType(pi, StringValuePropertyInfo).MaxLength = 40
            ' Every property in this schema, the code property included, gets Read access, even
            ' where ApplicationDocument exposes a setter.
            .AccessModifier = Enumerations.AccessModifiers.Read
            .TypeRef = "FILE_NAME"
        End With
        Schema.Add(pi)

        ' Description value property
        '---------------
        pi = New StringValuePropertyInfo
        With CType(pi, ValuePropertyInfo)
            .Name = "Description"
            .ColumnName = "DESCRIPTION"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.RegularProperty
            .Caption = "Description"
            .Description = "This value property displays the description."
            .IsValueType = True
            ' Five properties are marked required: DocumentFileName, Description, CompanyNumber,
            ' AddedBy and DocumentTypeCode. The flags, dates, ChangedBy and ConcurrencyId are left
            ' optional.
            .IsRequired = True
            CType(pi, StringValuePropertyInfo).MaxLength = 50
            .AccessModifier = Enumerations.AccessModifiers.Read
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        Schema.Add(pi)

        ' CompanyNumber value property
        '---------------
        pi = New StringValuePropertyInfo
        With CType(pi, ValuePropertyInfo)
            .Name = "CompanyNumber"
            .ColumnName = "COMPANY_NUMBER"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.RegularProperty
            .Caption = "Company"
            .Description = "This value property displays the company."
            .IsValueType = True
            .IsRequired = True
            CType(pi, StringValuePropertyInfo).MaxLength = 5
            .AccessModifier = Enumerations.AccessModifiers.Read
            .TypeRef = "COMPANY_NUMBER"
        End With
        Schema.Add(pi)

        ' ActiveFlag value property
        '---------------
        pi = New BooleanValuePropertyInfo
        With CType(pi, ValuePropertyInfo)
            .Name = "ActiveFlag"
            .ColumnName = "ACTIVE_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.RegularProperty
            .Caption = "Active"
            .Description = "This value property allows for the setting of the Active flag."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Read
            .TypeRef = "YES_NO"
        End With
        Schema.Add(pi)

        ' PersonalizationFlag value property
        '---------------
        pi = New BooleanValuePropertyInfo
        With CType(pi, ValuePropertyInfo)
            .Name = "PersonalizationFlag"
            .ColumnName = "PERSONALIZATION_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.RegularProperty
            .Caption = "Personalize"
            .Description = "This value property alllows for the setting of the Personalization flag."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Read
            .TypeRef = "YES_NO"
        End With
        Schema.Add(pi)

        ' AddedBy value property
        '---------------
        pi = New StringValuePropertyInfo
        With CType(pi, ValuePropertyInfo)
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.RegularProperty
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            CType(pi, StringValuePropertyInfo).MaxLength = 20
            ' AddedBy and ChangedBy both carry the Uppercase rule on top of the 20-character
            ' limit, and both refer to USER_ID.
            CType(pi, StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Read
            .TypeRef = "USER_ID"
        End With
        Schema.Add(pi)

        ' AddedOn value property
        '---------------
        pi = New DateValuePropertyInfo
        With CType(pi, ValuePropertyInfo)
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.RegularProperty
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Read
            .TypeRef = "datetime"
        End With
        Schema.Add(pi)

        ' ChangedBy value property
        '---------------
        pi = New StringValuePropertyInfo
        With CType(pi, ValuePropertyInfo)
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.RegularProperty
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            CType(pi, StringValuePropertyInfo).MaxLength = 20
            CType(pi, StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Read
            .TypeRef = "USER_ID"
        End With
        Schema.Add(pi)

        ' ChangedOn value property
        '---------------
        pi = New DateValuePropertyInfo
        With CType(pi, ValuePropertyInfo)
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = Enumerations.PropertyTypeEnum.RegularProperty
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Read
            .TypeRef = "datetime"
        End With
        Schema.Add(pi)

        ' ConcurrencyId value property
        '---------------
        pi = New LongValuePropertyInfo
        With CType(pi, ValuePropertyInfo)
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = Enumerations.PropertyTypeEnum.RegularProperty
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            CType(pi, LongValuePropertyInfo).MinValue = 0
            ' 999999999999 is larger than Integer.MaxValue (2147483647), so the literal is typed
            ' as Long. It fits the Int64 type declared for this property, and the range is 0 to
            ' 999999999999 inclusive.
            CType(pi, LongValuePropertyInfo).MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Read
            .TypeRef = "CONCURRENCY_ID"
        End With
        Schema.Add(pi)

        '
        'DocumentTypeCodeCode
        '-----
        pi = New CodePropertyInfo
        ' This is the one code property. Its value type is AppCode rather than a string, and it is
        ' marked CodeProperty so that it is read through the ICode property on the item.
        With CType(pi, ValuePropertyInfo)
            .Name = "DocumentTypeCode"
            .ColumnName = "DOCUMENT_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Document Type"
            .Description = "This code property displays the Document Type code."
            .IsRequired = True
            .AccessModifier = AccessModifiers.Read
        End With
        ' A second cast to CodePropertyInfo is needed to reach Parameters, which the
        ' ValuePropertyInfo view does not expose. The Subsystem APP and Type DOCUMENT_TYPE pairs
        ' select which code list applies.
        With CType(pi, CALNENIX.API.Core.CodePropertyInfo)
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "APP", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "DOCUMENT_TYPE", False))
        End With
        Schema.Add(pi)

        ' The schema is registered only after all eleven properties are added, in the order above.
        Schemas.Add(Schema)

    End Sub
#End Region
#Region "    PropertyDescriptors"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''  .NET PropertyDescriptors for data binding.  Returns the descriptors of the
    '''  item type, using its own PropertyDescriptors() method when it has one.
    ''' </summary>
    ''' <remarks>
    '''  Used by VS.NET for binding
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        Dim DescriptorMethod As System.Reflection.MethodInfo
        ' The item's API type is resolved from the interface here too, because a shared method
        ' cannot use the instance fields set in InitializeClass.
        Dim ItemApiType As System.Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationDocument))
        ' FlattenHierarchy together with Static and Public also finds a public shared
        ' PropertyDescriptors declared on a base class of the resolved type. When that type is
        ' ApplicationDocument, this finds the sorted method below.
        DescriptorMethod = ItemApiType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If DescriptorMethod Is Nothing Then
            ' When the item type has no such method, the plain component model descriptors of the
            ' type are returned, unsorted and unfiltered by binding attributes.
            Return System.ComponentModel.TypeDescriptor.GetProperties(ItemApiType)
        End If
        ' Both Invoke arguments are Nothing because the method is shared and takes no parameters.
        ' The result is cast to PropertyDescriptorCollection, which is what
        ' ApplicationDocument.PropertyDescriptors returns.
        Return CType(DescriptorMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

    End Function
#End Region

End Class


''' <summary>
''' One application document row. Each public property forwards to the base Getter or Setter under
''' the same name used in the ApplicationDocuments schema, so renaming either side alone breaks the
''' lookup.
''' </summary>
<Serializable()> _
<System.ComponentModel.Description("Application Document")> _
Public Class ApplicationDocument
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.ApplicationInfo.IApplicationDocument

#Region "    Constructors"
    '''-----------------------------------------------------------------------------
    ''' <exclude />
    '''-----------------------------------------------------------------------------
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <exclude />
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        ' The object is attached to its container with no DataRow behind it, unlike the
        ' constructor that takes a row.
        MyBase.New(Container, Nothing)
    End Sub

    '''-----------------------------------------------------------------------------
    ''' <exclude />
    '''-----------------------------------------------------------------------------
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        ' The row supplies the stored column values that the base maps through the container's
        ' schema.
        MyBase.New(Container, Row)
    End Sub

    '''-----------------------------------------------------------------------------
    ''' <exclude />
    '''-----------------------------------------------------------------------------
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <exclude />
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' This links the item type back to its list class, ApplicationDocuments, which holds
            ' the schema describing this object.
            Return GetType(ApplicationDocuments)
        End Get
    End Property


#Region "    Public Properties"


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''  Gets or sets the DocumentFileName property
    ''' </summary>
    ''' <value>A string containing the document file name.</value>
    ''' -----------------------------------------------------------------------------
    Public Overridable Property DocumentFileName() As String Implements CALNENIX.API.ApplicationInfo.IApplicationDocument.DocumentFileName
        Get
            ' The string passed to Getter must equal the Name set in InitializeSchema. The same
            ' holds for every property below.
            Return CType(Getter("DocumentFileName"), String)
        End Get
        Set(ByVal Value As String)
            Setter("DocumentFileName", Value)
        End Set
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''  Gets or sets the Description property
    ''' </summary>
    ''' <value>A string containing the description.</value>
    ''' -----------------------------------------------------------------------------
    Public Overridable Property Description() As String Implements CALNENIX.API.ApplicationInfo.IApplicationDocument.Description
        Get
            Return CType(Getter("Description"), String)
        End Get
        Set(ByVal Value As String)
            Setter("Description", Value)
        End Set
    End Property
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''  Gets or sets the DocumentTypeCode property
    ''' </summary>
    ''' <value>An ICode object reference.</value>
    ''' <remarks>
    '''  This Code property displays the DocumentTypeCode
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Overridable Property DocumentTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ApplicationInfo.IApplicationDocument.DocumentTypeCode
        Get
            ' The stored value is returned as ICode, the interface of the AppCode type declared in
            ' the schema.
            Return CType(Getter("DocumentTypeCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("DocumentTypeCode", Value)
        End Set
    End Property

    ''' <exclude/>
    Public Property DocumentTypeCodeString() As String
        Get
            ' The Getter overload with True is cast to String, giving the code's string form
            ' instead of the ICode object. It is not in the schema or the default binding order.
            Return CType(Getter("DocumentTypeCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' The new code is found through the List of the value DocumentTypeCode currently
            ' holds, so a code must already be set before this setter is used. The converted
            ' object is then assigned through DocumentTypeCode, so the normal Setter path still
            ' applies.
            DocumentTypeCode = DocumentTypeCode.List(Value).ToCodeObject()
        End Set
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''  Gets the CompanyNumber property
    ''' </summary>
    ''' <value>A string containing the company number.</value>
    ''' -----------------------------------------------------------------------------
    Public Overridable Property CompanyNumber() As String Implements CALNENIX.API.ApplicationInfo.IApplicationDocument.CompanyNumber
        Get
            Return CType(Getter("CompanyNumber"), String)
        End Get
        Set(ByVal Value As String)
            Setter("CompanyNumber", Value)
        End Set
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''  Gets the ActiveFlag property
    ''' </summary>
    ''' <value>A boolean value indicating the active status.</value>
    ''' -----------------------------------------------------------------------------
    Public Overridable Property ActiveFlag() As Boolean Implements CALNENIX.API.ApplicationInfo.IApplicationDocument.ActiveFlag
        Get
            ' CType turns an Object that is Nothing into False. ActiveFlag and PersonalizationFlag
            ' are not marked required in the schema.
            Return CType(Getter("ActiveFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("ActiveFlag", Value)
        End Set
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''  Gets the PersonalizationFlag property
    ''' </summary>
    ''' <value>A boolean value indicating the personalization status.</value>
    ''' -----------------------------------------------------------------------------
    Public Overridable Property PersonalizationFlag() As Boolean Implements CALNENIX.API.ApplicationInfo.IApplicationDocument.PersonalizationFlag
        Get
            Return CType(Getter("PersonalizationFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("PersonalizationFlag", Value)
        End Set
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''  Gets the AddedBy property
    ''' </summary>
    ''' <value>A string containing the name of the person who added the record.</value>
    ''' -----------------------------------------------------------------------------
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.ApplicationInfo.IApplicationDocument.AddedBy
        Get
            ' The audit properties AddedBy, AddedOn, ChangedBy and ChangedOn, along with
            ' ConcurrencyId, have getters only, so this class offers no way to write them.
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''  Gets the AddedOn property
    ''' </summary>
    ''' <value>A Date value indicating the date the record was added.</value>
    ''' -----------------------------------------------------------------------------
    Public Overridable ReadOnly Property AddedOn() As System.DateTime Implements CALNENIX.API.ApplicationInfo.IApplicationDocument.AddedOn
        Get
            ' A Nothing value converted with CType to Date gives Date's default value rather than
            ' an error. ChangedOn behaves the same way.
            Return CType(Getter("AddedOn"), Date)
        End Get
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''  Gets the ChangedBy property
    ''' </summary>
    ''' <value>A string containing the name of the person who last modified the record.</value>
    ''' -----------------------------------------------------------------------------
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.ApplicationInfo.IApplicationDocument.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''  Gets the ChangedOn property
    ''' </summary>
    ''' <value>A Date value indicating the date the record was last modified.</value>
    ''' -----------------------------------------------------------------------------
    Public Overridable ReadOnly Property ChangedOn() As System.DateTime Implements CALNENIX.API.ApplicationInfo.IApplicationDocument.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), Date)
        End Get
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''  Gets the ConcurrencyId property
    ''' </summary>
    ''' <value>A Int64 value containing the concurrency ID of the record.</value>
    ''' -----------------------------------------------------------------------------
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.ApplicationInfo.IApplicationDocument.ConcurrencyId
        Get
            ' The value is cast to Int64 to match the schema type. Its range there is 0 to
            ' 999999999999.
            Return CType(Getter("ConcurrencyId"), Int64)
        End Get
    End Property

#End Region
#Region "    PropertyDescriptors"
    '''-----------------------------------------------------------------------------
    ''' <exclude />
    '''-----------------------------------------------------------------------------
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim pdc As System.ComponentModel.PropertyDescriptorCollection
        Dim attributes() As System.Attribute
        ReDim attributes(0)
        ' The single BindableAttribute(True) acts as a filter, so only descriptors marked bindable
        ' come back from the cache.
        attributes(0) = New System.ComponentModel.BindableAttribute(True)

        ' Dim with upper bound 10 gives eleven slots, indexes 0 to 10, one per schema property.
        ' DocumentTypeCode is moved to third place here, while in the schema it comes last.
        Dim DefaultPropertyList(10) As String
        DefaultPropertyList(0) = "DocumentFileName"
        DefaultPropertyList(1) = "Description"
        DefaultPropertyList(2) = "DocumentTypeCode"
        DefaultPropertyList(3) = "CompanyNumber"
        DefaultPropertyList(4) = "ActiveFlag"
        DefaultPropertyList(5) = "PersonalizationFlag"
        DefaultPropertyList(6) = "AddedBy"
        DefaultPropertyList(7) = "AddedOn"
        DefaultPropertyList(8) = "ChangedBy"
        DefaultPropertyList(9) = "ChangedOn"
        DefaultPropertyList(10) = "ConcurrencyId"

        '  using TypeCache.GetProperties() returns a cached copy of the descriptors
        '  which is quicker than System.ComponentModel.TypeDescriptor.GetProperties(Me, attributes)
        pdc = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationDocument)), attributes)
        ' Sort puts the listed names first, in list order, and sorts any other returned descriptor
        ' alphabetically after them. This would include DocumentTypeCodeString if it passes the
        ' attribute filter.
        Return pdc.Sort(DefaultPropertyList)
    End Function

#End Region

End Class

End Namespace
