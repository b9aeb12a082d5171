' Keeps a bindable, serializable collection of fund raising procurement items and describes how
' each item maps to the FND_PROCUREMENT table. InitializeClass records the collection's name,
' namespace, list and item interfaces, and the concrete types looked up from those interfaces
' through App.GetAPITypeForInterface. InitializeSchema builds one Schema that lists every item
' property: database columns, code lookups, child and associated lists, and properties with no
' column. InitializeSchema names that schema from _ListInterface, so it depends on InitializeClass
' having run first. The typed Item, Add, AddNew, CreateNew and Remove members wrap the base
' collection and cast between IFundRaisingProcurement and IBusinessObject, and Fill(Long) narrows
' the filter to one id before running the base retrieval.
Option Strict On
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports CALNENIX.API.Interfaces.CoreReadWrite
Imports CALNENIX.Enumerations
Imports System.ComponentModel
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.FundRaisingInfo


Namespace FundRaisingInfo
''' <summary>
'''  A collection of Fund Raising Procurement objects
''' </summary>
<Serializable()> _
<System.ComponentModel.ListBindable(True)> _
<System.ComponentModel.Bindable(True)> _
<System.ComponentModel.Description("A collection of Fund Raising Procurement objects")> _
Partial Public Class FundRaisingProcurements
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurements

    ''' <summary>
    ''' Each of the four constructors only forwards to the matching BusinessObjectCollection
    ''' constructor and adds no state of its own, so the class-specific setup lives in the
    ''' InitializeClass and InitializeSchema overrides below.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Organization and unit ids pass to the base unchanged; the matching OrganizationId and
    ''' OrganizationUnitId schema properties allow at most 8 characters and declare an upper-case
    ''' rule.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub
    ''' <summary>
    ''' Used when the collection hangs off another business object; InitializeClass keeps a
    ''' non-empty Name and supplies a default only when the name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub
    ''' <summary>
    ''' Deserialization constructor shape (SerializationInfo, StreamingContext); restoring the
    ''' collection's state is left entirely to the base constructor.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub


    ''' <summary>
    ''' Sets the identity metadata the rest of the class relies on: the list and item interfaces
    ''' used for casting and the concrete types resolved from them.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Only a zero-length name is replaced, so a caller-supplied name such as "Contacts" stays
        ' as it is, while "" becomes "FundRaisingProcurements".
        If Me.Name.Length = 0 Then
            Me.Name = "FundRaisingProcurements"
        End If
        Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo
        ' The list interface serves two uses: it is the key for the type lookup on the next line,
        ' and InitializeSchema uses its FullName as the schema name, so it must be set before the
        ' schema is built.
        Me._ListInterface = GetType(IFundRaisingProcurements)
        ' The concrete list type is looked up from the interface at run time instead of being
        ' written here as FundRaisingProcurements.
        Me._ListType = App.GetAPITypeForInterface(_ListInterface)
        Me._ItemInterface = GetType(IFundRaisingProcurement)
        ' Item type resolved the same way from IFundRaisingProcurement; Item, AddNew and CreateNew
        ' all cast results to that interface, so the resolved type must implement it or those
        ' casts throw InvalidCastException.
        Me._ItemType = CType(App.GetAPITypeForInterface(_ItemInterface), Type)
    End Sub


#Region "Collection Element Accessors"
    ''' <summary>
    '''  Returns a item of type: <see cref="IFundRaisingProcurement">IFundRaisingProcurement</see> with ordinal position = index .
    ''' </summary>
    ''' <value>
    '''  The <see cref="IFundRaisingProcurement">IFundRaisingProcurement</see> item to be returned.
    ''' </value>
    ''' <remarks>
    '''  Use this property to iterate through the collection and/or to retrieve a specific item in the collection directly.
    ''' </remarks>
    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingProcurement Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurements.Item
        Get
            ' Valid indices run from 0 to Count-1: with 3 items, nIndex 2 returns the third item,
            ' while 3 or -1 fall through to Nothing. VB's And evaluates both comparisons, which is
            ' harmless here because neither has side effects.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                ' The stored element is cast to the item interface; an element that does not
                ' implement IFundRaisingProcurement raises InvalidCastException rather than
                ' returning Nothing.
                Return CType(MyBase.Item(nIndex), IFundRaisingProcurement)
            End If
            ' Out-of-range requests return Nothing instead of throwing
            ' ArgumentOutOfRangeException, so callers walking the list by index must test for
            ' Nothing.
            Return Nothing
        End Get
    End Property

#End Region

#Region "Public Shared Methods"
    ''' <summary>
    '''  Returns a collection of objects that match the retrieval/filter criteria.
    ''' </summary>
    ''' <remarks>
    '''  Hydrates the collection object based on the retrieval/filter criteria set on the object.
    ''' </remarks>
    Public Overridable Overloads Sub Fill(ByVal FundRaisingProcurementId As Long) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurements.Fill
        ' Clearing first means criteria left over from an earlier Fill or set by a caller do not
        ' combine with the id, so the id is the only criterion this overload adds.
        Me.Filter.Reset()
        ' The filter key must match the Name of the key property declared in InitializeSchema
        ' (column FND_PROCUREMENT_ID, KeyPosition 1). The Long becomes text without grouping, so
        ' 1234567 is passed as "1234567".
        Me.Filter.Add("FundRaisingProcurementId", CStr(FundRaisingProcurementId))
        ' The parameterless base Fill runs the retrieval with the filter just built, so the result
        ' is limited to rows matching that single key value.
        Me.Fill()
    End Sub

#End Region

#Region "Add & Remove Methods"
    ''' <summary>
    '''  Adds the <see cref="IFundRaisingProcurement">IFundRaisingProcurement</see> object to the collection.
    ''' </summary>
    ''' <param name="Item">Specifies the <see cref="IFundRaisingProcurement">IFundRaisingProcurement</see> item to be added.</param>
    ''' <returns>Returns the index of the added item.</returns>
    ''' <remarks>
    '''  The object added to a collection is also added to the Session and is ready to be persisted (i.e Inserted, Updated, or Deleted depending upon the object's state).
    ''' </remarks>
    Public Function Add(ByVal Item As IFundRaisingProcurement) As Integer Implements IFundRaisingProcurements.Add
        ' Stored through the base collection as IBusinessObject; the cast changes only the static
        ' type, not the instance.
        Call MyBase.Add(CType(Item, IBusinessObject))
        ' The returned index is Count-1, which is the added item's position when the base appends
        ' to the end. With 4 items before the call, Count becomes 5 and 4 is returned.
        Return (Me.Count - 1)
    End Function
    ''' <summary>
    '''  Adds a new  <see cref="IFundRaisingProcurement">IFundRaisingProcurement</see> object to the collection, and returns a reference to the object.
    ''' </summary>
    ''' <remarks>
    '''  The <see cref="FundRaisingProcurements.AddNew">AddNew()</see> method creates a new empty <see cref="IFundRaisingProcurement">IFundRaisingProcurement</see> object. This object is marked as New, and is also added to the Session.
    ''' </remarks>
    Public Overloads Function AddNew() As IFundRaisingProcurement 
		' Casts Me to BindingList(Of IBusinessObject) to reach its AddNew, so the collection must
		' derive from that list type or the cast fails. BindingList.AddNew creates the object,
		' adds it to the list and returns it, and the result is cast to the item interface. Unlike
		' CreateNew, this method does not itself set IsNewObjectFlag.
		Return Ctype (CType(Me, BindingList(Of IBusinessObject)).AddNew(), IFundRaisingProcurement)
	End Function
	''' <summary>
	'''  Creates an empty <see cref="IFundRaisingProcurement">IFundRaisingProcurement</see> object, and adds this object to the collection.
	''' </summary>
	''' <remarks>
	'''  The <see cref="FundRaisingProcurements.CreateNew">CreateNew()</see> method creates an empty <see cref="IFundRaisingProcurement">IFundRaisingProcurement</see> object. This object is marked as New, and is also added to the Session.
	''' </remarks>
    Public Function CreateNew() As IFundRaisingProcurement Implements IFundRaisingProcurements.CreateNew
        ' Holds the object from BaseCreateNew, typed as the item interface so the new-object flag
        ' can be set on it.
        Dim o As IFundRaisingProcurement
        ' Cast to IFundRaisingProcurement; this succeeds only if BaseCreateNew produces an
        ' instance of a type implementing that interface, such as the item type resolved in
        ' InitializeClass.
        o = CType(MyBase.BaseCreateNew, IFundRaisingProcurement)
        ' Set explicitly, so every caller receives an object already flagged as new, whatever
        ' state BaseCreateNew left it in.
        o.IsNewObjectFlag = True
        Return o
    End Function
    ''' <summary>
    '''  Removes the <see cref="IFundRaisingProcurement">IFundRaisingProcurement</see> with the specified reference from the collection.
    ''' </summary>
    ''' <param name="Item">Specifies the <see cref="IFundRaisingProcurement">IFundRaisingProcurement</see> to be removed from the collection.</param>
    Public Sub Remove(ByVal Item As IFundRaisingProcurement) Implements IFundRaisingProcurements.Remove
        ' Removal is by reference through the base collection; the cast only changes the static
        ' type, so the same instance is what the base looks for.
        Call MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#End Region

#Region "Public Method"

    ''' <summary>
    '''  This method is implimented in Core
    '''  It is here just to be overridden for child class.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Overridable Sub ProcessApproval(ByVal ProcessOption As String, ByVal ProcurementIdArray As ArrayList) Implements IFundRaisingProcurements.ProcessApproval
        ' Always throws, so any call through IFundRaisingProcurements ends here unless a derived
        ' class overrides this Overridable method. Neither ProcessOption nor ProcurementIdArray is
        ' read.
        Throw New NotImplementedException(" ProcessApproval is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

#End Region


    ''' <summary>
    ''' Builds one schema object, fills it in the order the properties are listed, and registers it
    ''' with Me.Schemas only in the last statement.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        'Schema Initialization
        Dim oVPI As IValuePropertyInfo
        ' List-valued properties (child and associated collections) go through this variable,
        ' scalar ones through oVPI; both end up in oRO as IPropertyInfo.
        Dim oLPI As IListPropertyInfo
        ' The schema under construction; nothing written to it is visible to the collection until
        ' it is added to Schemas at the end.
        Dim oRO As ISchema = New Schema

        ' Reads _ListInterface, which InitializeClass sets; if that field were still Nothing,
        ' FullName would throw NullReferenceException.
        oRO.Name = Me._ListInterface.FullName
        oRO.ItemCaption = "Fund Raising Procurement"
        ' Every property below that sets a ColumnName maps to a column of this table.
        oRO.TableName = "FND_PROCUREMENT"
        ' CBool("True") evaluates to True; the flag pairs with the PrimarySearchGroup property,
        ' which maps to the PRIMARY_SEARCH_GROUP column.
        oRO.UsePrimarySearchGroup = CBool("True")
        oRO.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        'FundRaisingProcurementId
        oVPI  = New LongValuePropertyInfo ()
		' Key property: auto-numbered with the number generated upfront, required, read-only on
		' update and first in key order, so an existing row's id cannot be changed through an
		' update.
		With CType(oVPI, LongValuePropertyInfo)
				.Name = "FundRaisingProcurementId"
				.ColumnName = "FND_PROCUREMENT_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Procurement Id"
				.Description = "Fund Raising Procurement Id"
				.IsValueType = True
				.IsAutoNumbered = True
				.IsNumberGeneratedUpfront = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 1
				.MinValue = 0
				' The range 0 to 999999999999 (twelve digits) fits easily in a Long, whose maximum
				' is about 9.2e18.
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "BIGINT"
				.IsAvailableforAdvancedSearch = True
				End With
        ' oVPI is reused for every scalar property, so each block must assign a fresh instance
        ' with New before its With block; otherwise the instance already added to the schema would
        ' be overwritten.
        oRO.Add(CType(oVPI, IPropertyInfo))

        'OrganizationId
        oVPI = New StringValuePropertyInfo()
		' OrganizationId: up to 8 characters with an upper-case rule, typed by the "ORG"
		' reference; it is not marked required.
		With CType(oVPI, StringValuePropertyInfo)
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Organization Id"
				.Description = "Organization Id"
				.IsValueType = True
				.MaxLength = 8
				.Capitalization =CapitalizationRuleEnum.UpperCase
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "ORG"
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'OrganizationUnitId
        oVPI = New StringValuePropertyInfo()
		' Same shape as OrganizationId: up to 8 characters, upper case, "ORG" type reference.
		With CType(oVPI, StringValuePropertyInfo)
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Organization Unit Id"
				.Description = "Organization Unit Id"
				.IsValueType = True
				.MaxLength = 8
				.Capitalization =CapitalizationRuleEnum.UpperCase
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "ORG"
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'ProcurementName
        oVPI = New StringValuePropertyInfo()
		' ProcurementName is required, limited to 50 characters, and offered in advanced search.
		With CType(oVPI, StringValuePropertyInfo)
				.Name = "ProcurementName"
				.ColumnName = "PROCUREMENT_NAME"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Procurement Name"
				.Description = "Procurement Name"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 50
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "varchar"
				.IsAvailableforAdvancedSearch = True
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'Description
        oVPI = New StringValuePropertyInfo()
		' Description and Restriction below share the same 2000-character "COMMENTS_LONG" shape
		' and are both optional.
		With CType(oVPI, StringValuePropertyInfo)
				.Name = "Description"
				.ColumnName = "DESCRIPTION"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Description"
				.Description = "Description"
				.IsValueType = True
				.MaxLength = 2000
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "COMMENTS_LONG"
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'Restriction
        oVPI = New StringValuePropertyInfo()
		With CType(oVPI, StringValuePropertyInfo)
				.Name = "Restriction"
				.ColumnName = "RESTRICTION"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Restriction"
				.Description = "Restriction"
				.IsValueType = True
				.MaxLength = 2000
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "COMMENTS_LONG"
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'FairMarketValue
        oVPI = New DecimalValuePropertyInfo()
		' FairMarketValue is required and allows negative values.
		With CType(oVPI, DecimalValuePropertyInfo)
				.Name = "FairMarketValue"
				.ColumnName = "FAIR_MARKET_VALUE"
				.Type = GetType(Decimal)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Fair Market Value"
				.Description = "Fair Market Value"
				.IsValueType = True
				.IsRequired = True
				' The D suffix makes these Decimal literals, so the bounds are exact: 13 integer
				' digits and 2 decimals, from -9999999999999.99 to 9999999999999.99.
				.MinValue = -9999999999999.99D
				.MaxValue = 9999999999999.99D
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "AMOUNT"
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'ProcuredQuantity
        oVPI = New LongValuePropertyInfo ()
		' ProcuredQuantity, AvailableQuantity and PromisedQuantity share the "QUANTITY" type
		' reference, are required and range from 0 to 9999999999.
		With CType(oVPI, LongValuePropertyInfo)
				.Name = "ProcuredQuantity"
				.ColumnName = "PROCURED_QTY"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Procured Quantity"
				.Description = "Procured Quantity"
				.IsValueType = True
				.IsRequired = True
				.MinValue = 0
				' 9999999999 exceeds Integer.MaxValue (2147483647), so this literal is a Long;
				' quantities may have up to ten digits.
				.MaxValue = 9999999999
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "QUANTITY"
				.IsAvailableforAdvancedSearch = True
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'AvailableQuantity
        oVPI = New LongValuePropertyInfo ()
		With CType(oVPI, LongValuePropertyInfo)
				.Name = "AvailableQuantity"
				.ColumnName = "AVAILABLE_QTY"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Available Quantity"
				.Description = "Available Quantity"
				.IsValueType = True
				.IsRequired = True
				.MinValue = 0
				.MaxValue = 9999999999
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "QUANTITY"
				.IsAvailableforAdvancedSearch = True
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'CertificateFlag
        oVPI = New BooleanValuePropertyInfo()
		' CertificateFlag and CreateCertificateFlag default to False and can be searched in
		' advanced search.
		With CType(oVPI, BooleanValuePropertyInfo)
				.Name = "CertificateFlag"
				.ColumnName = "CERTIFICATE_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Certificate"
				.Description = "Certificate Flag"
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "YES_NO"
				.IsAvailableforAdvancedSearch = True
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'CreateCertificateFlag
        oVPI = New BooleanValuePropertyInfo()
		With CType(oVPI, BooleanValuePropertyInfo)
				.Name = "CreateCertificateFlag"
				.ColumnName = "CREATE_CERTIFICATE_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Create Certificate"
				.Description = "Create Certificate Flag"
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "YES_NO"
				.IsAvailableforAdvancedSearch = True
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'CertificateExpirationDate
        oVPI = New DateValuePropertyInfo()
		' The expiration date is optional; nothing in this schema ties it to CertificateFlag.
		With CType(oVPI, DateValuePropertyInfo)
				.Name = "CertificateExpirationDate"
				.ColumnName = "CERTIFICATE_EXPIRATION_DATE"
				.Type = GetType(DateTime)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Certificate Expiration Date"
				.Description = "Certificate Expiration Date"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'ImageUrl
        oVPI = New StringValuePropertyInfo()
		' Stored image location, limited to 100 characters; it sits next to the transient
		' image-deletion properties declared further down.
		With CType(oVPI, StringValuePropertyInfo)
				.Name = "ImageUrl"
				.ColumnName = "IMAGE_URL"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Image Url"
				.Description = "Image Url"
				.IsValueType = True
				.MaxLength = 100
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "varchar"
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'AddedBy
        oVPI = New StringValuePropertyInfo()
		' Audit "added" pair: AddedBy (20 upper-case characters) and AddedOn are both required,
		' while the ChangedBy and ChangedOn pair below is optional.
		With CType(oVPI, StringValuePropertyInfo)
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Added By"
				.Description = "Added By"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization =CapitalizationRuleEnum.UpperCase
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "USER_ID"
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'AddedOn
        oVPI = New DateValuePropertyInfo()
		With CType(oVPI, DateValuePropertyInfo)
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(DateTime)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Added On"
				.Description = "Added On"
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'ChangedBy
        oVPI = New StringValuePropertyInfo()
		' ChangedBy mirrors AddedBy's length and capitalization but is not required.
		With CType(oVPI, StringValuePropertyInfo)
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Changed By"
				.Description = "Changed By"
				.IsValueType = True
				.MaxLength = 20
				.Capitalization =CapitalizationRuleEnum.UpperCase
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "USER_ID"
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'ChangedOn
        oVPI = New DateValuePropertyInfo()
		With CType(oVPI, DateValuePropertyInfo)
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(DateTime)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Changed On"
				.Description = "Changed On"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'ConcurrencyId
        oVPI = New LongValuePropertyInfo ()
		' The range is symmetric around zero, unlike the id and quantity ranges, which start at 0.
		' ConcurrencyId is also the flag named in every relationship pair below.
		With CType(oVPI, LongValuePropertyInfo)
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Concurrency Id"
				.Description = "Concurrency Id"
				.IsValueType = True
				.IsRequired = True
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "CONCURRENCY_ID"
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'PromisedQuantity
        oVPI = New LongValuePropertyInfo ()
		With CType(oVPI, LongValuePropertyInfo)
				.Name = "PromisedQuantity"
				.ColumnName = "PROMISED_QTY"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Promised Quantity"
				.Description = "Promised Quantity"
				.IsValueType = True
				.IsRequired = True
				.MinValue = 0
				.MaxValue = 9999999999
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "QUANTITY"
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'FundRaisingEventTaskId
        oVPI = New LongValuePropertyInfo ()
		' Optional foreign id (not marked required); the EventTaskInfo association below joins on
		' it, which is consistent with that association's MinOccurs of 0.
		With CType(oVPI, LongValuePropertyInfo)
				.Name = "FundRaisingEventTaskId"
				.ColumnName = "FND_EVENT_TASK_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Fund Raising Event Task Id"
				.Description = "Fund Raising Event Task Id"
				.IsValueType = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "BIGINT"
				.IsAvailableforAdvancedSearch = True
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'TangibleFlag
        oVPI = New BooleanValuePropertyInfo()
		' TangibleFlag defaults to True and is read-only on update, so it can only be chosen when
		' a procurement is first saved.
		With CType(oVPI, BooleanValuePropertyInfo)
				.Name = "TangibleFlag"
				.ColumnName = "TANGIBLE_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Tangible"
				.Description = "Tangible Flag"
				.IsValueType = True
				.IsReadOnly.OnUpdate = True
				.DefaultValue = True
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "YES_NO"
				.IsAvailableforAdvancedSearch = True
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'FundRaisingEventDetailId
        oVPI = New LongValuePropertyInfo ()
		' Foreign id for the EventDetailInfo association, fixed after insert because it is
		' read-only on update.
		With CType(oVPI, LongValuePropertyInfo)
				.Name = "FundRaisingEventDetailId"
				.ColumnName = "FND_EVENT_DETAIL_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Event Detail Id"
				.Description = "Event Detail Id"
				.IsValueType = True
				.IsReadOnly.OnUpdate = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "NUMERIC_ID"
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'ApprovedFlag
        oVPI = New BooleanValuePropertyInfo()
		' ApprovedFlag defaults to False and ActiveFlag below defaults to True; neither is
		' required.
		With CType(oVPI, BooleanValuePropertyInfo)
				.Name = "ApprovedFlag"
				.ColumnName = "APPROVED_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Approved Flag"
				.Description = "ApprovedFlag"
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "YES_NO"
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'ActiveFlag
        oVPI = New BooleanValuePropertyInfo()
		With CType(oVPI, BooleanValuePropertyInfo)
				.Name = "ActiveFlag"
				.ColumnName = "ACTIVE_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Active"
				.Description = "Active Flag"
				.IsValueType = True
				.DefaultValue = True
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "YES_NO"
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'PrimarySearchGroup
        oVPI = New StringValuePropertyInfo()
		' Pairs with UsePrimarySearchGroup on the schema; unlike the other varchar properties, no
		' MaxLength is set.
		With CType(oVPI, StringValuePropertyInfo)
				.Name = "PrimarySearchGroup"
				.ColumnName = "PRIMARY_SEARCH_GROUP"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Group"
				.Description = "Primary Search Group"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "varchar"
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'FundRaisingEventMasterId
        oVPI = New LongValuePropertyInfo ()
		' Foreign id for the EventMasterInfo association, also read-only on update.
		With CType(oVPI, LongValuePropertyInfo)
				.Name = "FundRaisingEventMasterId"
				.ColumnName = "FND_EVENT_MASTER_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Event Master Id"
				.Description = "Fund Raising Event Master Id"
				.IsValueType = True
				.IsReadOnly.OnUpdate = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "NUMERIC_ID"
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'PromisedDate
        oVPI = New DateValuePropertyInfo()
		With CType(oVPI, DateValuePropertyInfo)
				.Name = "PromisedDate"
				.ColumnName = "PROMISED_DATE"
				.Type = GetType(DateTime)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Promised Date"
				.Description = "Promised Date"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'ProcurementStatusCode
        oVPI = New CodePropertyInfo()
		' A code reference rather than a plain column value: its Type is AppCode, and the two
		' parameters, Type "PROCUREMENT_STATUS" and Subsystem "FND", select which code set the
		' value belongs to.
		With  CType(oVPI, CodePropertyInfo)
				.Name = "ProcurementStatusCode"
				.ColumnName = "PROCUREMENT_STATUS_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.InternalCodeReference
				.Type = GetType(AppCode)
				.Caption = "Procurement Status"
				.Description = "Procurement Status"
				.IsRequired = True
				.AccessModifier = AccessModifiers.Public
				.Parameters.Add(New CodeParameter("Type", "PROCUREMENT_STATUS", False))
				.Parameters.Add(New CodeParameter("Subsystem", "FND", False))
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'ProcurementTypeCode
        oVPI = New CodePropertyInfo()
		' Same code-reference pattern as the status, using Type "PROCUREMENT_TYPE" under the same
		' "FND" subsystem; both codes are required.
		With  CType(oVPI, CodePropertyInfo)
				.Name = "ProcurementTypeCode"
				.ColumnName = "PROCUREMENT_TYPE_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.InternalCodeReference
				.Type = GetType(AppCode)
				.Caption = "Procurement Type"
				.Description = "Procurement Type Code"
				.IsRequired = True
				.AccessModifier = AccessModifiers.Public
				.Parameters.Add(New CodeParameter("Type", "PROCUREMENT_TYPE", False))
				.Parameters.Add(New CodeParameter("Subsystem", "FND", False))
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'Contacts
        oLPI = New ListPropertyInfo()
		' A composite child list of contacts. Each child is joined by FundRaisingProcurementId,
		' and the names on both sides must exactly match the key property's Name declared above.
		With  CType(oLPI, ListPropertyInfo)
				.Name = "Contacts"
				.Type = GetType(IFundRaisingProcurementContacts)
				.PropertyType = PropertyTypeEnum.ChildList
				.Caption = ""
				.Description = "This list property lists the Procurement Contacts"
				.IsValueType = False
				With .Relationship 
						.TargetCollectionInterface = GetType(IFundRaisingProcurementContacts)
						.MinOccurs = 0
						' MaxOccurs is 0 for the composite child lists and 1 for the association
						' lists below, each of which links through a single foreign id.
						.MaxOccurs = 0
						' The pair maps the parent property name to the child property name and
						' carries the ConcurrencyId propagation flag; the third argument is True
						' in every pair in this schema.
						.Add (new RelationshipPair ("FundRaisingProcurementId", "FundRaisingProcurementId", 
                                                    True,ValuePropogationFlags.ConcurrencyId))
						.RelationshipType = RelationshipTypeEnum.Composite
				End With
				.AccessModifier = AccessModifiers.Public
				End With
        oRO.Add(CType(oLPI, IPropertyInfo))

        'Details
        oLPI = New ListPropertyInfo()
		' Composite child list of detail rows, joined on the procurement key in the same way as
		' Contacts.
		With  CType(oLPI, ListPropertyInfo)
				.Name = "Details"
				.Type = GetType(IFundRaisingProcurementDetails)
				.PropertyType = PropertyTypeEnum.ChildList
				.Caption = ""
				.Description = "This list property lists the Procurement Details"
				.IsValueType = False
				With .Relationship 
						.TargetCollectionInterface = GetType(IFundRaisingProcurementDetails)
						.MinOccurs = 0
						.MaxOccurs = 0
						.Add (new RelationshipPair ("FundRaisingProcurementId", "FundRaisingProcurementId", 
                                                    True,ValuePropogationFlags.ConcurrencyId))
						.RelationshipType = RelationshipTypeEnum.Composite
				End With
				.AccessModifier = AccessModifiers.Public
				End With
        oRO.Add(CType(oLPI, IPropertyInfo))

        'EventTaskInfo
        oLPI = New ListPropertyInfo()
		' An association, not a composite: the property's Type is the single item interface
		' IFundRaisingEventTask, while the target is the collection interface
		' IFundRaisingEventTasks, joined on the optional FundRaisingEventTaskId.
		With  CType(oLPI, ListPropertyInfo)
				.Name = "EventTaskInfo"
				.Type = GetType(IFundRaisingEventTask)
				.PropertyType = PropertyTypeEnum.ChildList
				.Caption = "Event Task"
				.Description = "This list property displays event task."
				.IsValueType = False
				With .Relationship 
						.TargetCollectionInterface = GetType(IFundRaisingEventTasks)
						.MinOccurs = 0
						.MaxOccurs = 1
						.Add (new RelationshipPair ("FundRaisingEventTaskId", "FundRaisingEventTaskId", 
                                                    True,ValuePropogationFlags.ConcurrencyId))
						.RelationshipType = RelationshipTypeEnum.Association
				End With
				.AccessModifier = AccessModifiers.Public
				End With
        oRO.Add(CType(oLPI, IPropertyInfo))

        'EventDetailInfo
        oLPI = New ListPropertyInfo()
		' Association to at most one event detail, joined on FundRaisingEventDetailId, which is
		' fixed after insert.
		With  CType(oLPI, ListPropertyInfo)
				.Name = "EventDetailInfo"
				.Type = GetType(IFundRaisingEventDetail)
				.PropertyType = PropertyTypeEnum.ChildList
				.Caption = "Event Detail"
				.Description = "Event Detail Info"
				.IsValueType = False
				With .Relationship 
						.TargetCollectionInterface = GetType(IFundRaisingEventDetails)
						.MinOccurs = 0
						.MaxOccurs = 1
						.Add (new RelationshipPair ("FundRaisingEventDetailId", "FundRaisingEventDetailId", 
                                                    True,ValuePropogationFlags.ConcurrencyId))
						.RelationshipType = RelationshipTypeEnum.Association
				End With
				.AccessModifier = AccessModifiers.Public
				End With
        oRO.Add(CType(oLPI, IPropertyInfo))

        'ProcurementCredits
        oLPI = New ListPropertyInfo()
		' Third composite child list, again keyed on FundRaisingProcurementId with the same
		' unbounded-style MaxOccurs of 0 as Contacts and Details.
		With  CType(oLPI, ListPropertyInfo)
				.Name = "ProcurementCredits"
				.Type = GetType(IFundRaisingProcurementCredits)
				.PropertyType = PropertyTypeEnum.ChildList
				.Caption = "Procurement Credits"
				.Description = "Procurement Credits"
				.IsValueType = False
				With .Relationship 
						.TargetCollectionInterface = GetType(IFundRaisingProcurementCredits)
						.MinOccurs = 0
						.MaxOccurs = 0
						.Add (new RelationshipPair ("FundRaisingProcurementId", "FundRaisingProcurementId", 
                                                    True,ValuePropogationFlags.ConcurrencyId))
						.RelationshipType = RelationshipTypeEnum.Composite
				End With
				.AccessModifier = AccessModifiers.Public
				End With
        oRO.Add(CType(oLPI, IPropertyInfo))

        'EventMasterInfo
        oLPI = New ListPropertyInfo()
		' Association to at most one event master through FundRaisingEventMasterId, in the same
		' shape as EventDetailInfo.
		With  CType(oLPI, ListPropertyInfo)
				.Name = "EventMasterInfo"
				.Type = GetType(IFundRaisingEventMaster)
				.PropertyType = PropertyTypeEnum.ChildList
				.Caption = "Event Master"
				.Description = "Event Master Info"
				.IsValueType = False
				With .Relationship 
						.TargetCollectionInterface = GetType(IFundRaisingEventMasters)
						.MinOccurs = 0
						.MaxOccurs = 1
						.Add (new RelationshipPair ("FundRaisingEventMasterId", "FundRaisingEventMasterId", 
                                                    True,ValuePropogationFlags.ConcurrencyId))
						.RelationshipType = RelationshipTypeEnum.Association
				End With
				.AccessModifier = AccessModifiers.Public
				End With
        oRO.Add(CType(oLPI, IPropertyInfo))

        'IsFileUploadRequired
        oVPI = New BooleanValuePropertyInfo()
		' From here to the end, the properties set no ColumnName, so none of them is tied to a
		' FND_PROCUREMENT column; their descriptions call them transient, even though PropertyType
		' is still DatabaseField.
		With CType(oVPI, BooleanValuePropertyInfo)
				.Name = "IsFileUploadRequired"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = ""
				.Description = "This transient property returns true if file upload is required"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'FilePath
        oVPI = New StringValuePropertyInfo()
		' FilePath and the image-deletion pair below are plain strings and booleans with no length
		' or required rules.
		With CType(oVPI, StringValuePropertyInfo)
				.Name = "FilePath"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = ""
				.Description = "This transient property returns File Path"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'IsImageFileDeleteRequired
        oVPI = New BooleanValuePropertyInfo()
		With CType(oVPI, BooleanValuePropertyInfo)
				.Name = "IsImageFileDeleteRequired"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = ""
				.Description = "This transient property returns true if emage is deleted"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'ImageNameToDelete
        oVPI = New StringValuePropertyInfo()
		With CType(oVPI, StringValuePropertyInfo)
				.Name = "ImageNameToDelete"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = ""
				.Description = "This transient property returns Image Name to be deleted"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'IsReceivedFromDonor
        oVPI = New BooleanValuePropertyInfo()
		' A flag with no column and no default set in the schema.
		With CType(oVPI, BooleanValuePropertyInfo)
				.Name = "IsReceivedFromDonor"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = ""
				.Description = "This transient property returns true if procurement item is received from Donor"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'IsQuantityAvailable
        oVPI = New BooleanValuePropertyInfo()
		' Has a caption, unlike the earlier blank-captioned transient flags.
		With CType(oVPI, BooleanValuePropertyInfo)
				.Name = "IsQuantityAvailable"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Is Quantity Available"
				.Description = "Is Quantity Available"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'ReceiptLocation
        oVPI = New LongValuePropertyInfo ()
		' Location ids are Long while their display names are separate string properties:
		' ReceiptLocation pairs with ReceiptLocationName, and the transfer ones pair with their
		' *Name properties.
		With CType(oVPI, LongValuePropertyInfo)
				.Name = "ReceiptLocation"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Storage Location"
				.Description = "This transient property will hold the ID of the location on which receipt has to be done."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'ReceiptLocationName
        oVPI = New StringValuePropertyInfo()
		With CType(oVPI, StringValuePropertyInfo)
				.Name = "ReceiptLocationName"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Storage Location"
				.Description = "This transient property will hold the Name of the location on which receipt has to be done."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'SourceTransferLocation
        oVPI = New LongValuePropertyInfo ()
		With CType(oVPI, LongValuePropertyInfo)
				.Name = "SourceTransferLocation"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Source location"
				.Description = "This transient property will hold the ID of the location from which transfer has to be done."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'DestinationTransferLocation
        oVPI = New LongValuePropertyInfo ()
		' Its description says "name", but the declared Type is Long, the same as
		' SourceTransferLocation.
		With CType(oVPI, LongValuePropertyInfo)
				.Name = "DestinationTransferLocation"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Destination Location"
				.Description = "This transient property will hold the name of the location on which transfer has to be done."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'DestinationTransferLocationName
        oVPI = New StringValuePropertyInfo()
		With CType(oVPI, StringValuePropertyInfo)
				.Name = "DestinationTransferLocationName"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Destination Location"
				.Description = "This transient property will hold the id of the location name on which transfer has to be done."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'SourceTransferLocationName
        oVPI = New StringValuePropertyInfo()
		With CType(oVPI, StringValuePropertyInfo)
				.Name = "SourceTransferLocationName"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Source Location"
				.Description = "This transient property will hold the Name of the location from which transfer has to be done."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'AdjustmentLocation
        oVPI = New ObjectValuePropertyInfo()
		' Declared through ObjectValuePropertyInfo while its Type is Long, whereas the other
		' location ids use LongValuePropertyInfo.
		With CType(oVPI, ObjectValuePropertyInfo)
				.Name = "AdjustmentLocation"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Storage Location"
				.Description = "This transient property will hold the ID of location on which adjustment has to be done."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'AdjustmentLocationName
        oVPI = New StringValuePropertyInfo()
		With CType(oVPI, StringValuePropertyInfo)
				.Name = "AdjustmentLocationName"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Storage Location"
				.Description = "This transient property will hold the Name of location on which adjustment has to be done."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'TransactionDate
        oVPI = New DateValuePropertyInfo()
		With CType(oVPI, DateValuePropertyInfo)
				.Name = "TransactionDate"
				.Type = GetType(DateTime)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Transaction Date"
				.Description = "This transient property will hold the transaction date."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'TransactionQuantity
        oVPI = New DecimalValuePropertyInfo()
		' Transaction and receipt quantities are Decimal here, although the stored quantity
		' columns above are Long.
		With CType(oVPI, DecimalValuePropertyInfo)
				.Name = "TransactionQuantity"
				.Type = GetType(Decimal)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Transaction Quantity"
				.Description = "This transient property will hold the transaction quantity."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'ReceiptQuantity
        oVPI = New DecimalValuePropertyInfo()
		With CType(oVPI, DecimalValuePropertyInfo)
				.Name = "ReceiptQuantity"
				.Type = GetType(Decimal)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Receipt Quantity"
				.Description = "This transient property will hold the receipt quantity."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'AdjustmentReasonCodeValue
        oVPI = New StringValuePropertyInfo()
		' The adjustment reason is carried as a plain string, not as a CodePropertyInfo like the
		' status and type codes.
		With CType(oVPI, StringValuePropertyInfo)
				.Name = "AdjustmentReasonCodeValue"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "AdjustmentReasonCodeValue"
				.Description = "This transient property will hold the value of reason code for adjustment."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'AdjustmentComment
        oVPI = New StringValuePropertyInfo()
		With CType(oVPI, StringValuePropertyInfo)
				.Name = "AdjustmentComment"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "AdjustmentComment"
				.Description = "This transient property will hold the adjustment comment."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'AutoCreateReceipt
        oVPI = New BooleanValuePropertyInfo()
		' Caption "Received"; per its description, it tells the system whether a receipt should be
		' generated automatically.
		With CType(oVPI, BooleanValuePropertyInfo)
				.Name = "AutoCreateReceipt"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Received"
				.Description = "This transient property let system know if the receipt needs to be generated autometically."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'TotalValue
        oVPI = New ObjectValuePropertyInfo()
		' Typed as Double through ObjectValuePropertyInfo, while every other amount in this schema
		' is Decimal.
		With CType(oVPI, ObjectValuePropertyInfo)
				.Name = "TotalValue"
				.Type = GetType(Double)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Total Value"
				.Description = "This transient property displays total amount."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'AllocatedCreditPercent
        oVPI = New DecimalValuePropertyInfo()
		' The four credit properties that follow (allocated and available, percent and amount) are
		' all Decimal, with no range limits set.
		With CType(oVPI, DecimalValuePropertyInfo)
				.Name = "AllocatedCreditPercent"
				.Type = GetType(Decimal)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Allocated Credit Percent"
				.Description = "This transient property displays Total Allocated Credit Percent."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'AvailableCreditPercent
        oVPI = New DecimalValuePropertyInfo()
		With CType(oVPI, DecimalValuePropertyInfo)
				.Name = "AvailableCreditPercent"
				.Type = GetType(Decimal)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Available Credit Percent"
				.Description = "This transient property displays Total Available Credit Percent."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'AllocatedCreditAmount
        oVPI = New DecimalValuePropertyInfo()
		With CType(oVPI, DecimalValuePropertyInfo)
				.Name = "AllocatedCreditAmount"
				.Type = GetType(Decimal)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Allocated Credit Amount"
				.Description = "This transient properties displays Total Allocated Credit Amount."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        'AvailableCreditAmount
        oVPI = New DecimalValuePropertyInfo()
		With CType(oVPI, DecimalValuePropertyInfo)
				.Name = "AvailableCreditAmount"
				.Type = GetType(Decimal)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Available Credit Amount."
				.Description = "This transient properties displays Available Credit Amount."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				End With
        oRO.Add(CType(oVPI, IPropertyInfo))

        ' Registers the finished schema; a property added to oRO after this line would not be part
        ' of what was registered here, so new properties belong above it.
        Me.Schemas.Add(oRO)
    End Sub

    ''' <summary>
    ''' Returns property descriptors for the item type, not the collection, so binding can show item
    ''' columns. It first tries a static PropertyDescriptors on the resolved item type and otherwise
    ''' falls back to TypeDescriptor.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim PDC As PropertyDescriptorCollection
        Dim T, I As System.Type
        Dim M As System.Reflection.MethodInfo

        ' Starts from the item interface and resolves its concrete type through
        ' App.GetAPITypeForInterface, the same lookup InitializeClass uses.
        I = GetType(IFundRaisingProcurement)
        T = App.GetAPITypeForInterface(I)
        ' Static, Public and FlattenHierarchy together find a public shared method declared on T
        ' or inherited from a base type. If more than one overload with this name matches,
        ' GetMethod throws AmbiguousMatchException.
        M = T.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        If M Is Nothing Then
            ' When no such method exists, standard component-model reflection over T supplies the
            ' descriptors.
            Return TypeDescriptor.GetProperties(T)
        End If
        ' Invoked with no target, because the method is static, and with no arguments, so the
        ' method found must take no parameters or Invoke throws TargetParameterCountException. Its
        ' result is then cast to PropertyDescriptorCollection.
        PDC = CType(M.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        Return PDC
    End Function

End Class


End Namespace
