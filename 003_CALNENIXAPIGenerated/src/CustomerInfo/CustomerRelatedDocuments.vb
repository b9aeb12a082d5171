' Typed collection of customer related document items, built on BusinessObjectCollection, whose
' schema maps each item to a row of the CUS_RELATED_DOC table. InitializeClass sets the collection
' name and resolves the concrete list and item types from their interfaces through
' App.GetAPITypeForInterface. InitializeSchema then reads _ListInterface, so it depends on
' InitializeClass having run first; otherwise _ListInterface.FullName would fail on Nothing. The
' public Item, Add, AddNew, CreateNew and Remove members wrap the base collection and cast to
' ICustomerRelatedDocument. Fill(Long) narrows a load to a single document id through the shared
' Filter.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.AccessModifiers
Imports [Global]

Namespace CustomerInfo
<Serializable()>
<ListBindable(True)>
<Bindable(True)>
<Description("A collection of CustomerRelatedDocument objects.")>
Public Class CustomerRelatedDocuments
    Inherits BusinessObjectCollection
    Implements ICustomerRelatedDocuments

    '* Default constructor
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Builds an empty collection scoped to an organization and organization unit, both passed
    ''' unchanged to the base constructor.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub


    '* Creates a collection named Name under ParentObject
    Public Sub New(Name As String, ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    '* Deserialization constructor
    Public Sub New(info As SerializationInfo, context As StreamingContext)   ' Serialization constructor
        MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
        ' Note: Class persistent properties only must be initialized here
        ' Do not initialize private and public properties, otherwise accessible from Public New() constructors to have them initialized

        If (Name.Length = 0) Then
            ' The default name is applied only when none is set, so a name given through New(Name,
            ' ParentObject) is kept.
            Name = "CustomerRelatedDocuments"
        End If

        CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo
        Me._ListInterface = GetType(ICustomerRelatedDocuments)
        ' The concrete list type is looked up from the interface instead of being hard-coded, so
        ' whatever App maps to ICustomerRelatedDocuments is what gets used.
        Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(ICustomerRelatedDocument)
        ' _ItemType is resolved the same way and is the same lookup that the shared
        ' PropertyDescriptors function performs for the item interface.
        Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

    Public ReadOnly Property Item(nIndex As Integer) As ICustomerRelatedDocument
        Get
            ' Out-of-range indexes return Nothing instead of throwing; with three items, indexes 0
            ' to 2 are cast and returned, while -1 or 3 give Nothing. Both bounds are always
            ' evaluated because And does not short-circuit, which is harmless here.
            If nIndex >= 0 And nIndex < Items.Count Then Return CType(MyBase.Item(nIndex), ICustomerRelatedDocument)
            Return Nothing
        End Get
    End Property

    Public Overridable Overloads Sub Fill(CustomerRelatedDocumentId As Long)
        ' The filter is reset before the single id criterion is added, so the following Fill runs
        ' with only this id as its criterion. The Long is passed as text, so 42 becomes "42".
        Filter.Reset()
        Filter.Add("CustomerRelatedDocumentId", CStr(CustomerRelatedDocumentId))
        Fill()
    End Sub

    Public Function Add(Item As ICustomerRelatedDocument) As Integer
        ' The returned index is Count - 1 read after the base Add. For example, a collection of 2
        ' items returns 2 once the third item is added, which is the new item's position when the
        ' base Add appends at the end.
        MyBase.Add(Item)
        Return Me.Count - 1
    End Function

    Public Function AddNew() As ICustomerRelatedDocument
        ' The base result is only cast, so it must already be an ICustomerRelatedDocument or the
        ' CType fails.
        Return CType(MyBase.AddNew(), ICustomerRelatedDocument)
    End Function

    Public Function CreateNew() As ICustomerRelatedDocument
        Dim NewItem = BaseCreateNew()
        ' The new object is flagged as new before it is returned. This method never calls Add
        ' itself, so whether the item sits in the collection depends on BaseCreateNew.
        NewItem.IsNewObjectFlag = True
        Return CType(NewItem, ICustomerRelatedDocument)
    End Function

    Public Sub Remove(Item As ICustomerRelatedDocument)
        MyBase.Remove(Item)
    End Sub

    Protected Overrides Sub InitializeSchema()

        Dim ObjectSchema As ISchema = New Schema
        ObjectSchema.Name = _ListInterface.FullName
        ObjectSchema.ItemCaption = "Customer Related Document"
        ' The table name is what ties this collection to CUS_RELATED_DOC; the existing note limits
        ' it to top-level collections.
        ObjectSchema.TableName = "CUS_RELATED_DOC"           ' Should be set only for top-level object collections
        ObjectSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        Dim Property_CustomerRelatedDocumentId As New LongValuePropertyInfo
        With Property_CustomerRelatedDocumentId
            .Name = "CustomerRelatedDocumentId"
            .ColumnName = "CUS_RELATED_DOC_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Document ID"
            .Description = "This value property displays the related document ID"
            .IsValueType = True
            ' The id is the first and only key position and is auto-numbered. It is read-only on
            ' update, so after the first save it cannot be changed, and its range runs from 0 to
            ' twelve nines.
            .IsAutoNumbered = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "NUMERIC_ID"
        End With
        ObjectSchema.Add(Property_CustomerRelatedDocumentId)

        Dim Property_CustomerCustomerId As New StringValuePropertyInfo
        With Property_CustomerCustomerId
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Customer ID"
            .Description = "This value property displays the customer ID."
            .IsValueType = True
            .IsRequired = True
            ' The maximum length is not fixed but read from the runtime parameter CustomerIDLength
            ' and converted with CInt, so it follows the installation's configured customer id
            ' length.
            .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
            .Capitalization = Enumerations.CapitalizationRuleEnum.ToUpper
            ' Together with the ToUpper rule above, values are upper-cased and right-justified
            ' with '0' as the padding character, with an empty prefix.
            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.RightJustify
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.PublicAccess
            .TypeRef = "CUSTOMER_ID"
        End With
        ObjectSchema.Add(Property_CustomerCustomerId)


        Dim Property_CustomerSubCustomerId As New IntegerValuePropertyInfo
        With Property_CustomerSubCustomerId
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Sub ID"
            .Description = "This value property displays the sub customer ID."
            .IsValueType = True
            .IsRequired = True
            .MinValue = 0
            ' The sub customer id is limited to 0 through 999.
            .MaxValue = 999
            .AccessModifier = PublicAccess
            .TypeRef = "SUB_SEQUENCE"
        End With
        ObjectSchema.Add(Property_CustomerSubCustomerId)

        Dim Property_CustomerRelatedDocumentDescription As New StringValuePropertyInfo
        With Property_CustomerRelatedDocumentDescription
            .Name = "RelatedDocumentDescription"
            .ColumnName = "RELATED_DOC_DESCR"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Related Document"
            .Description = "This value property displays the related document description."
            .IsValueType = True
            .IsRequired = True
            ' The description, the path and the comments further down each allow at most 255
            ' characters.
            .MaxLength = 255
            .AccessModifier = PublicAccess
            .TypeRef = "LONG_DESCRIPTION"
        End With
        ObjectSchema.Add(Property_CustomerRelatedDocumentDescription)

        Dim Property_CustomerRelatedDocumentPath As New StringValuePropertyInfo
        With Property_CustomerRelatedDocumentPath
            .Name = "RelatedDocumentPath"
            .ColumnName = "RELATED_DOC_PATH"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Related Document Path"
            .Description = "This value property displays the related document path."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 255
            .AccessModifier = PublicAccess
            .TypeRef = "varchar"
        End With
        ObjectSchema.Add(Property_CustomerRelatedDocumentPath)

        Dim Property_CustomerRelatedDocumentDate As New DateValuePropertyInfo
        With Property_CustomerRelatedDocumentDate
            .Name = "RelatedDocumentDate"
            .ColumnName = "RELATED_DOC_DATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Related Document Date"
            .Description = "This value property displays the related document date."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = PublicAccess
            .TypeRef = "datetime"
        End With
        ObjectSchema.Add(Property_CustomerRelatedDocumentDate)

        Dim Property_CustomerRelatedDocumentYear As New IntegerValuePropertyInfo
        With Property_CustomerRelatedDocumentYear
            .Name = "RelatedDocumentYear"
            .ColumnName = "RELATED_DOC_YEAR"
            .Type = GetType(Integer)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Related Document Year"
            .Description = "This value property displays the related document year."
            .IsValueType = True
            ' The year is the only numeric field here not marked required, and when given it must
            ' fall between 1900 and 2100.
            .MinValue = 1900
            .MaxValue = 2100
            .AccessModifier = PublicAccess
            .TypeRef = "numeric"
        End With
        ObjectSchema.Add(Property_CustomerRelatedDocumentYear)

        Dim Property_CreatedBy As New StringValuePropertyInfo
        With Property_CreatedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who created the record."
            .IsValueType = True
            ' AddedBy is required and upper-cased with a limit of 20, whereas ChangedBy below has
            ' the same limit and casing but is optional.
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.ToUpper
            .AccessModifier = PublicAccess
            .TypeRef = "USER_ID"
        End With
        ObjectSchema.Add(Property_CreatedBy)

        Dim Property_CreatedOn As New DateValuePropertyInfo
        With Property_CreatedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Added on"
            .Description = "This value property displays the date the record was created."
            .IsValueType = True
            ' Neither AddedOn nor ChangedOn is marked required, unlike RelatedDocumentDate.
            .AccessModifier = PublicAccess
            .TypeRef = "datetime"
        End With
        ObjectSchema.Add(Property_CreatedOn)

        Dim Property_ModifiedBy As New StringValuePropertyInfo
        With Property_ModifiedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.ToUpper
            .AccessModifier = PublicAccess
            .TypeRef = "USER_ID"
        End With
        ObjectSchema.Add(Property_ModifiedBy)

        Dim Property_ModifiedOn As New DateValuePropertyInfo
        With Property_ModifiedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = PublicAccess
            .TypeRef = "datetime"
        End With
        ObjectSchema.Add(Property_ModifiedOn)

        Dim Property_ConcurrencyId As New LongValuePropertyInfo
        With Property_ConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            ' The concurrency id defaults to 0 and shares the id range of 0 to twelve nines.
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = PublicAccess
            .TypeRef = "CONCURRENCY_ID"
        End With
        ObjectSchema.Add(Property_ConcurrencyId)

        Dim Property_Comments As New StringValuePropertyInfo
        With Property_Comments
            ' The property name RelatedDocumentComments maps to the plain COMMENTS column.
            .Name = "RelatedDocumentComments"
            .ColumnName = "COMMENTS"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Related Comments"
            .Description = "This value property is to display Related Document Comments"
            .IsValueType = True
            .MaxLength = 255
            .AccessModifier = PublicAccess
            .TypeRef = "LONG_DESCRIPTION"
        End With
        ObjectSchema.Add(Property_Comments)

        Dim property_CustomerDocCodeCd As New CodePropertyInfo
        With property_CustomerDocCodeCd
            .Name = "RelatedDocumentCode"
            .ColumnName = "RELATED_DOC_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(AppCode)
            .Caption = "Related Document"
            .Description = "This code property displays the Related Document code."
            .IsRequired = True
            .AccessModifier = PublicAccess
            ' Both fixed parameters are passed with False: subsystem CUS and type CUSTOMER_DOCS.
            .Parameters.Add(New CodeParameter("Subsystem", "CUS", False)) ' - Code property local parameter
            .Parameters.Add(New CodeParameter("Type", "CUSTOMER_DOCS", False)) ' - Code property local parameter
        End With
        ObjectSchema.Add(property_CustomerDocCodeCd)

        Dim property_CustomerDocSubcodeCd As New CodePropertyInfo
        With property_CustomerDocSubcodeCd
            .Name = "RelatedDocumentSubcode"
            .ColumnName = "RELATED_DOC_SUBCODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(AppSubcode)
            .Caption = "Sub-Document"
            .Description = "This code property displays the Related Document subcode."
            .AccessModifier = PublicAccess
            .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))         ' - Code property local parameter
            .Parameters.Add(New CodeParameter("Type", "CUSTOMER_DOCS", False))         ' - Code property local parameter
            ' This is the only parameter passed with True, and its value names the
            ' RELATED_DOC_CODE column of the code property above rather than a fixed literal. The
            ' subcode is also not marked required, unlike the code.
            .Parameters.Add(New CodeParameter("Code", "RELATED_DOC_CODE", True))
        End With
        ObjectSchema.Add(property_CustomerDocSubcodeCd)

        Dim IsFileUploadRequired As New BooleanValuePropertyInfo
        With IsFileUploadRequired
            ' No ColumnName is set here, unlike every other property in this schema, which matches
            ' its description as a transient property. It defaults to False.
            .Name = "IsFileUploadRequired"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Is File Upload Required"
            .Description = "This transient property allows setting Is File Upload Required."
            .IsValueType = True
            .AccessModifier = PublicAccess
            .DefaultValue = False
        End With
        ObjectSchema.Add(IsFileUploadRequired)

        ' The single schema built above is registered in the collection's Schemas.
        Schemas.Add(ObjectSchema)
    End Sub

    ' ***************************************************************
    '  PropertyDescriptors
    '
    '   This method calls into the item class to get the property descriptors.
    ' ***************************************************************
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' The item's concrete type is resolved through App, just as InitializeClass does for
        ' _ItemType.
        Dim oType As Type = App.GetAPITypeForInterface(GetType(ICustomerRelatedDocument))
        ' Only a public static method named PropertyDescriptors is searched, and FlattenHierarchy
        ' lets one declared on a base class of the item type be found as well.
        Dim PropertyDescriptorsMethod As System.Reflection.MethodInfo = oType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        ' If no such method exists, the descriptors fall back to the standard TypeDescriptor view
        ' of the item type.
        If PropertyDescriptorsMethod Is Nothing Then Return TypeDescriptor.GetProperties(oType)
        ' The method is static, so it is invoked with no target and no arguments, and its result
        ' is cast to a PropertyDescriptorCollection.
        Return CType(PropertyDescriptorsMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function
End Class
End Namespace
