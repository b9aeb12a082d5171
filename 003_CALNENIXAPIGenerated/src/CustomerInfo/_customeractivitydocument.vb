' Defines a serializable, bindable collection of customer activity document business objects and
' the item class it holds. The collection describes the CUS_ACTIVITY_DOC table in
' InitializeSchema, mapping each property name to a column with its caption, limits and read-only
' rules, and adds that schema to Schemas. InitializeClass records the list and item interfaces and
' resolves their concrete types through App at runtime. Items read and write their stored values
' through the base Getter and Setter, keyed by the same property names the schema uses, so a name
' must match its schema entry exactly. The file-upload flag lives in a field on the item instead.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports CALNENIX.API.CustomerInfo


Namespace CustomerInfo
    ''' <summary>A collection of Customer Activity Documents.</summary>
    ''' <doc.role name="Business API"/>
    ''' <doc.class_accessibility value="public"/>
    <Serializable()>
    <Description("A collection of Customer Activity Document objects")>
    <ListBindable(True)>
    <Bindable(True)>
    Public Class CustomerActivityDocuments
        Inherits BusinessObjectCollection
        Implements ICustomerActivityDocuments

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and org-unit identifiers straight to the base constructor;
        ''' nothing in this class stores them.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Takes a name and parent object. Because InitializeClass only fills in a default when
        ''' Name is empty, any name the base keeps from here is left as it is.
        ''' </summary>
        Public Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Forwards the standard SerializationInfo/StreamingContext constructor signature to the
        ''' base, so a serialized collection can be rebuilt.
        ''' </summary>
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

        ''' <summary>
        ''' Base hook that fixes the collection's identity: a default name, its namespace, and the
        ''' interface and concrete type for both the list and its items.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Only an empty name is replaced, so a name that is already set is kept.
            If Name.Length = 0 Then
                Name = "CustomerActivityDocuments"
            End If

            CALNENIXNamespace = NamespaceEnum.CustomerInfo

            ' The interface is stored first because the concrete list type is looked up from it
            ' through App rather than being fixed to this class.
            _ListInterface = GetType(ICustomerActivityDocuments)
            _ListType = App.GetAPITypeForInterface(_ListInterface)

            ' The item type is resolved the same way; the shared PropertyDescriptors below repeats
            ' this lookup to find the item type's bindable properties.
            _ItemInterface = GetType(ICustomerActivityDocument)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Shadows the base indexer to return the typed item interface. An index outside 0 to
        ''' Count-1 returns Nothing instead of raising an error. For example, with 3 items, indexes
        ''' -1 and 3 give Nothing and index 2 gives the last item.
        ''' </summary>
        Default Public Shadows ReadOnly Property Item(nIndex As Integer) As ICustomerActivityDocument
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' DirectCast raises an InvalidCastException if the stored object does not
                    ' implement ICustomerActivityDocument.
                    Return DirectCast(MyBase.Item(nIndex), ICustomerActivityDocument)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>Fills the business layer object collection.</summary>
        ''' <doc.param name="CustomerActivityDocumentId">Customer Activity Document Id</doc.param>
        ''' <doc.seealso member="API.CustomerInfo.CustomerActivityDocuments.Fill()"/>
        ''' <doc.seealso member="API.CustomerInfo.CustomerActivityDocument"/>
        Public Overridable Overloads Sub Fill(CustomerActivityDocumentId As Long)
            ' Resetting first means the fill uses only the id criterion added next; otherwise
            ' earlier entries would stay in the filter.
            Filter.Reset()
            ' The key is the schema property name, not the column name CUS_ACTIVITY_DOC_ID, and
            ' the id is passed in its string form, so 42 becomes "42".
            Filter.Add("CustomerActivityDocumentId", CStr(CustomerActivityDocumentId))
            ' Runs the parameterless Fill, which uses the filter set just above.
            Fill()
        End Sub

        ''' <summary>
        ''' Returns Count - 1 after the base Add. That is the new item's index when the base appends
        ''' at the end, so adding to an empty collection returns 0.
        ''' </summary>
        Public Function Add(Item As ICustomerActivityDocument) As Integer Implements ICustomerActivityDocuments.Add
            MyBase.Add(Item)
            Return Count - 1
        End Function

        Public Function AddNew() As ICustomerActivityDocument Implements ICustomerActivityDocuments.AddNew
            Return DirectCast(MyBase.AddNew, ICustomerActivityDocument)
        End Function

        Public Function CreateNew() As ICustomerActivityDocument Implements ICustomerActivityDocuments.CreateNew
            ' The object comes from BaseCreateNew, and this method's only added step is to flag it
            ' as new before casting it to the item interface.
            Dim obj As IBusinessObject = BaseCreateNew()
            obj.IsNewObjectFlag = True
            Return DirectCast(obj, ICustomerActivityDocument)
        End Function

        Public Sub Remove(Item As ICustomerActivityDocument) Implements ICustomerActivityDocuments.Remove
            MyBase.Remove(Item)
        End Sub


        ''' <summary>
        ''' Builds the single schema that maps this collection's properties to the CUS_ACTIVITY_DOC
        ''' table and registers it at the end. Schema.Name reads _ListInterface, so InitializeClass
        ''' must already have run or the name lookup would fail.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim Schema As ISchema = New Schema()

            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "Customer Activity Document"

            Schema.TableName = "CUS_ACTIVITY_DOC"
            ' CBool("False") evaluates to False, so the primary search group is turned off.
            Schema.UsePrimarySearchGroup = CBool("False")
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


            ' Primary key entry: key position 1, auto-numbered and required, with values from 0 to
            ' 999999999999.
            Dim tmpPInfoLong = New LongValuePropertyInfo With {
                .Name = "CustomerActivityDocumentId",
                .ColumnName = "CUS_ACTIVITY_DOC_ID",
                .Type = GetType(Long),
                .PropertyType = PropertyTypeEnum.DataProperty,
                .Caption = "Customer Activity Document Id",
                .Description = "Customer Activity Document Id",
                .IsValueType = True,
                .IsAutoNumbered = True,
                .IsRequired = True,
                .KeyPosition = 1,
                .MinValue = 0,
                .MaxValue = 999999999999,
                .AccessModifier = AccessModifiers.Private,
                .TypeRef = "NUMERIC_ID"}
            ' Marked read-only on update only, so the key can be set when the row is first created
            ' but not changed afterwards.
            tmpPInfoLong.IsReadOnly.OnUpdate = True
            Schema.Add(tmpPInfoLong)

            ' Required id with the same numeric range as the key, but it is neither auto-numbered
            ' nor part of the key.
            tmpPInfoLong = New LongValuePropertyInfo With {
                .Name = "CustomerActivityId",
                .ColumnName = "CUS_ACTIVITY_ID",
                .Type = GetType(Long),
                .PropertyType = PropertyTypeEnum.DataProperty,
                .Caption = "Customer Activity Id",
                .Description = "Customer Activity Id",
                .IsValueType = True,
                .IsRequired = True,
                .MinValue = 0,
                .MaxValue = 999999999999,
                .AccessModifier = AccessModifiers.Private,
                .TypeRef = "NUMERIC_ID"}
            Schema.Add(tmpPInfoLong)

            ' Declared as the general PropertyInfo type so the same variable can hold the string
            ' and date entries that follow.
            Dim tmpPInfo As CALNENIX.API.Core.PropertyInfo = New StringValuePropertyInfo With {
                .Name = "DocumentDescription",
                .ColumnName = "DOC_DESCR",
                .Type = GetType(String),
                .PropertyType = PropertyTypeEnum.DataProperty,
                .Caption = "Document Description",
                .Description = "Document Description",
                .IsValueType = True,
                .IsRequired = True,
                .MaxLength = 255,
                .AccessModifier = AccessModifiers.Private,
                .TypeRef = "LONG_DESCRIPTION"}
            Schema.Add(tmpPInfo)

            ' Required string of up to 255 characters. It uses the same LONG_DESCRIPTION type
            ' reference as the description.
            tmpPInfo = New StringValuePropertyInfo With {
                .Name = "DocumentUploadPath",
                .ColumnName = "DOC_UPLOAD_PATH",
                .Type = GetType(String),
                .PropertyType = PropertyTypeEnum.DataProperty,
                .Caption = "Document Upload Path",
                .Description = "Document Upload Path",
                .IsValueType = True,
                .IsRequired = True,
                .MaxLength = 255,
                .AccessModifier = AccessModifiers.Private,
                .TypeRef = "LONG_DESCRIPTION"}
            Schema.Add(tmpPInfo)

            ' Optional date with no default value, unlike AddedOn.
            tmpPInfo = New DateValuePropertyInfo With {
                .Name = "DocumentUploadDate",
                .ColumnName = "DOC_UPLOAD_DATE",
                .Type = GetType(Date),
                .PropertyType = PropertyTypeEnum.DataProperty,
                .Caption = "Document Upload Date",
                .Description = "Document Upload Date",
                .IsValueType = True,
                .AccessModifier = AccessModifiers.Private,
                .TypeRef = "datetime"}
            Schema.Add(tmpPInfo)

            ' Optional string, limited to 255 characters like the other LONG_DESCRIPTION fields.
            tmpPInfo = New StringValuePropertyInfo With {
                .Name = "Comments",
                .ColumnName = "COMMENTS",
                .Type = GetType(String),
                .PropertyType = PropertyTypeEnum.DataProperty,
                .Caption = "Comments",
                .Description = "Comments",
                .IsValueType = True,
                .MaxLength = 255,
                .AccessModifier = AccessModifiers.Private,
                .TypeRef = "LONG_DESCRIPTION"}
            Schema.Add(tmpPInfo)

            ' Required user id of up to 20 characters, with an upper-case capitalization rule.
            tmpPInfo = New StringValuePropertyInfo With {
                .Name = "AddedBy",
                .ColumnName = "ADDOPER",
                .Type = GetType(String),
                .PropertyType = PropertyTypeEnum.DataProperty,
                .Caption = "Added By",
                .Description = "Added By",
                .IsValueType = True,
                .IsRequired = True,
                .MaxLength = 20,
                .Capitalization = CapitalizationRuleEnum.UpperCase,
                .AccessModifier = AccessModifiers.Private,
                .TypeRef = "USER_ID"}
            Schema.Add(tmpPInfo)

            ' The default is computed when the schema is built, not when a record is created. A
            ' process that built the schema on an earlier day keeps that earlier day's date as the
            ' default.
            tmpPInfo = New DateValuePropertyInfo With {
                .Name = "AddedOn",
                .ColumnName = "ADDDATE",
                .Type = GetType(Date),
                .PropertyType = PropertyTypeEnum.DataProperty,
                .Caption = "Added On",
                .Description = "Added On",
                .IsValueType = True,
                .IsRequired = True,
                .DefaultValue = Date.Today.Date,
                .AccessModifier = AccessModifiers.Private,
                .TypeRef = "datetime"}
            Schema.Add(tmpPInfo)

            ' Optional counterpart of AddedBy with the same 20-character, upper-case rules.
            tmpPInfo = New StringValuePropertyInfo With {
                .Name = "ChangedBy",
                .ColumnName = "MODOPER",
                .Type = GetType(String),
                .PropertyType = PropertyTypeEnum.DataProperty,
                .Caption = "Changed By",
                .Description = "Changed By",
                .IsValueType = True,
                .MaxLength = 20,
                .Capitalization = CapitalizationRuleEnum.UpperCase,
                .AccessModifier = AccessModifiers.Private,
                .TypeRef = "USER_ID"}
            Schema.Add(tmpPInfo)

            ' Optional counterpart of AddedOn, with no default value.
            tmpPInfo = New DateValuePropertyInfo With {
                .Name = "ChangedOn",
                .ColumnName = "MODDATE",
                .Type = GetType(Date),
                .PropertyType = PropertyTypeEnum.DataProperty,
                .Caption = "Changed On",
                .Description = "Changed On",
                .IsValueType = True,
                .AccessModifier = AccessModifiers.Private,
                .TypeRef = "datetime"}
            Schema.Add(tmpPInfo)

            ' Required, with a default of 0, so a new record starts with concurrency id 0.
            tmpPInfoLong = New LongValuePropertyInfo With {
                .Name = "ConcurrencyId",
                .ColumnName = "CONCURRENCY_ID",
                .Type = GetType(Long),
                .PropertyType = PropertyTypeEnum.DataProperty,
                .Caption = "Concurrency Id",
                .Description = "Concurrency Id",
                .IsValueType = True,
                .IsRequired = True,
                .DefaultValue = 0,
                .MinValue = 0,
                .MaxValue = 999999999999,
                .AccessModifier = AccessModifiers.Private,
                .TypeRef = "CONCURRENCY_ID"}
            Schema.Add(tmpPInfoLong)

            ' The only entry without a ColumnName. It is not mapped to any table column, and the
            ' item class backs it with a plain field instead of Getter and Setter.
            Dim tmpPInfoB = New BooleanValuePropertyInfo With {
                .Name = "IsFileUploadRequired",
                .Type = GetType(Boolean),
                .PropertyType = PropertyTypeEnum.DataProperty,
                .Caption = "Is File Upload Required",
                .Description = "This transient property allows setting the Is File Upload Required flag.",
                .IsValueType = True,
                .AccessModifier = AccessModifiers.Private,
                .DefaultValue = False}
            Schema.Add(tmpPInfoB)

            ' Registers the finished schema with the collection. All entries must be added to
            ' Schema before this call.
            Schemas.Add(Schema)
        End Sub

        ''' <summary>
        ''' Finds the concrete item type registered for ICustomerActivityDocument and looks for a
        ''' public static PropertyDescriptors method on it, inherited ones included. If one exists,
        ''' its sorted, filtered result is returned; otherwise every property of that type is
        ''' returned through TypeDescriptor.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            Dim leafType As Type
            Dim mi As MethodInfo
            Dim supertype As Type = GetType(ICustomerActivityDocument)
            leafType = App.GetAPITypeForInterface(supertype)
            mi = leafType.GetMethod("PropertyDescriptors",
               BindingFlags.Static Or
               BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            ' With no such method, TypeDescriptor.GetProperties returns all public properties of
            ' the type, with no Bindable filter and no custom order.
            If mi Is Nothing Then
                Return TypeDescriptor.GetProperties(leafType)
            Else
                ' The target is Nothing because the method is static, and the argument list is
                ' Nothing because it takes no parameters. When the item type is
                ' CustomerActivityDocument, this returns its eleven-name sorted list.
                Return DirectCast(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If
        End Function
    End Class


    '''<summary>Customer Activity Document</summary>
    '''<doc.role name="Business API"/>
    <Serializable()>
    <Description("Customer Activity Document")>
    Public Class CustomerActivityDocument
        Inherits BusinessObject
        Implements ICustomerActivityDocument

        ''' <summary>
        ''' Backing store for IsFileUploadRequired. It is held only in this field, not among the
        ''' Getter/Setter values, which matches its schema entry having no column. Friend access
        ''' lets other code in the assembly set it directly.
        ''' </summary>
        Friend _IsFileUploadRequired As Boolean

#Region " Constructors "


        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes Nothing for the data row, so the item is created with a container but no row.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Binds the item to an existing DataRow inside the given container.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the item from a schema directly, without a container.
        ''' </summary>
        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Standard serialization constructor, forwarded to the base.
        ''' </summary>
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

        ''' <summary>The type of the the "~.Container" object(s) that may contain an instance of this object type.</summary>
        ''' <doc.role name="Business API"/>
        ''' <doc.class_accessibility value="public"/>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                ' Points back to the collection class, pairing this item type with
                ' CustomerActivityDocuments.
                Return GetType(CustomerActivityDocuments)
            End Get
        End Property

        ''' <property hidden="true" type="Long">
        ''' <summary>Customer Activity Document Id</summary>
        ''' <doc.role name="Business API"/>
        ''' <doc.property_data_type value="~.Enumerations.PropertyDataType.Identifier"/>
        ''' <doc.property_access_modifier value="Private"/>
        ''' </property>
        Public Overridable Property CustomerActivityDocumentId As Long Implements ICustomerActivityDocument.CustomerActivityDocumentId
            Get
                ' Values are fetched by schema property name through the base Getter and converted
                ' with CType, so the name must match the schema entry exactly.
                Return CType(Getter("CustomerActivityDocumentId"), Long)
            End Get
            Set
                ' The schema marks this key read-only on update, so assigning it makes sense only
                ' while the record is new.
                Setter("CustomerActivityDocumentId", Value)
            End Set
        End Property

        ''' <property hidden="false" type="Long">
        ''' <summary>Customer Activity Id</summary>
        ''' <doc.role name="Business API"/>
        ''' <doc.property_data_type value="~.Enumerations.PropertyDataType.Numeric"/>
        ''' <doc.property_access_modifier value="Private"/>
        ''' </property>
        Public Overridable Property CustomerActivityId As Long Implements ICustomerActivityDocument.CustomerActivityId
            Get
                ' Read by the same schema name used in CustomerActivityDocuments.InitializeSchema.
                Return CType(Getter("CustomerActivityId"), Long)
            End Get
            Set
                Setter("CustomerActivityId", Value)
            End Set
        End Property

        ''' <property hidden="false" type="String">
        ''' <summary>Document Description</summary>
        ''' <doc.role name="Business API"/>
        ''' <doc.property_data_type value="~.Enumerations.PropertyDataType.String"/>
        ''' <doc.property_access_modifier value="Private"/>
        ''' </property>
        Public Overridable Property DocumentDescription As String Implements ICustomerActivityDocument.DocumentDescription
            Get
                ' Same Getter/Setter pattern. The schema limits this value to 255 characters and
                ' marks it required.
                Return CType(Getter("DocumentDescription"), String)
            End Get
            Set
                Setter("DocumentDescription", Value)
            End Set
        End Property

        ''' <property hidden="false" type="String">
        ''' <summary>Document Upload Path</summary>
        ''' <doc.role name="Business API"/>
        ''' <doc.property_data_type value="~.Enumerations.PropertyDataType.String"/>
        ''' <doc.property_access_modifier value="Private"/>
        ''' </property>
        Public Overridable Property DocumentUploadPath As String Implements ICustomerActivityDocument.DocumentUploadPath
            Get
                ' The schema limits this value to 255 characters and marks it required.
                Return CType(Getter("DocumentUploadPath"), String)
            End Get
            Set
                Setter("DocumentUploadPath", Value)
            End Set
        End Property

        ''' <property hidden="false" type="Date">
        ''' <summary>Document Upload Date</summary>
        ''' <doc.role name="Business API"/>
        ''' <doc.property_data_type value="~.Enumerations.PropertyDataType.Date"/>
        ''' <doc.property_access_modifier value="Private"/>
        ''' </property>
        Public Overridable Property DocumentUploadDate As DateTime Implements ICustomerActivityDocument.DocumentUploadDate
            Get
                ' Converted to DateTime. The schema gives this date no default and does not
                ' require it.
                Return CType(Getter("DocumentUploadDate"), DateTime)
            End Get
            Set
                Setter("DocumentUploadDate", Value)
            End Set
        End Property

        ''' <property hidden="false" type="String">
        ''' <summary>Comments</summary>
        ''' <doc.role name="Business API"/>
        ''' <doc.property_data_type value="~.Enumerations.PropertyDataType.String"/>
        ''' <doc.property_access_modifier value="Private"/>
        ''' </property>
        Public Overridable Property Comments As String Implements ICustomerActivityDocument.Comments
            Get
                Return CType(Getter("Comments"), String)
            End Get
            Set
                Setter("Comments", Value)
            End Set
        End Property

        ''' <property hidden="true" type="String">
        ''' <summary>Added By</summary>
        ''' <doc.role name="Business API"/>
        ''' <doc.property_data_type value="~.Enumerations.PropertyDataType.String"/>
        ''' <doc.property_access_modifier value="Private"/>
        ''' </property>
        Public Overridable ReadOnly Property AddedBy As String Implements ICustomerActivityDocument.AddedBy
            Get
                ' Exposed without a setter. The schema still lists it as required and upper-cased,
                ' with at most 20 characters.
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        ''' <property hidden="true" type="Date">
        ''' <summary>Added On</summary>
        ''' <doc.role name="Business API"/>
        ''' <doc.property_data_type value="~.Enumerations.PropertyDataType.Date"/>
        ''' <doc.property_access_modifier value="Private"/>
        ''' </property>
        Public Overridable ReadOnly Property AddedOn As DateTime Implements ICustomerActivityDocument.AddedOn
            Get
                ' Read-only here. Its schema default is the date on which the schema was built.
                Return CType(Getter("AddedOn"), DateTime)
            End Get
        End Property

        ''' <property hidden="true" type="String">
        ''' <summary>Changed By</summary>
        ''' <doc.role name="Business API"/>
        ''' <doc.property_data_type value="~.Enumerations.PropertyDataType.String"/>
        ''' <doc.property_access_modifier value="Private"/>
        ''' </property>
        Public Overridable ReadOnly Property ChangedBy As String Implements ICustomerActivityDocument.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        ''' <property hidden="true" type="Date">
        ''' <summary>Changed On</summary>
        ''' <doc.role name="Business API"/>
        ''' <doc.property_data_type value="~.Enumerations.PropertyDataType.Date"/>
        ''' <doc.property_access_modifier value="Private"/>
        ''' </property>
        Public Overridable ReadOnly Property ChangedOn As DateTime Implements ICustomerActivityDocument.ChangedOn
            Get
                ' Read-only; the schema marks it optional with no default.
                Return CType(Getter("ChangedOn"), DateTime)
            End Get
        End Property

        ''' <property hidden="true" type="Long">
        ''' <summary>Concurrency Id</summary>
        ''' <doc.role name="Business API"/>
        ''' <doc.property_data_type value="~.Enumerations.PropertyDataType.Numeric"/>
        ''' <doc.property_access_modifier value="Private"/>
        ''' </property>
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements ICustomerActivityDocument.ConcurrencyId
            Get
                ' Read-only here, starting from the schema default of 0.
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        ''' <property hidden="true" type="Boolean">
        ''' <summary>Is File Upload Required</summary>
        ''' <doc.remarks>This transient property allows setting the Is File Upload Required flag.</doc.remarks>
        ''' <doc.role name="Business API"/>
        ''' <doc.property_data_type value="~.Enumerations.PropertyDataType.Custom"/>
        ''' <doc.property_access_modifier value="Private"/>
        ''' </property>
        Public Overridable Property IsFileUploadRequired As Boolean Implements ICustomerActivityDocument.IsFileUploadRequired
            Get
                ' Returns the field, which is False for a new instance unless something sets it.
                ' That matches the schema default of False.
                Return _IsFileUploadRequired
            End Get
            Set
                _IsFileUploadRequired = Value
            End Set
        End Property

        ''' <summary>
        ''' <para>Gets the list of property descriptors for the bindable properties defined in this business object.</para>
        ''' </summary>
        ''' <doc.role name="Business API"/>
        ''' <doc.class_accessibility value="public"/>
        ''' <doc.returns>PropertyDescriptorCollection</doc.returns>
        ''' <remarks>An PropertyDescriptorCollection object containing one PropertyDescriptor object for each bindable object property in sorted order defined in the SortList.</remarks>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Gives the order of the returned descriptors. IsFileUploadRequired, the one property
            ' with no column, is not in this list.
            Dim SortList As String() = {
                "CustomerActivityDocumentId",
                "CustomerActivityId",
                "DocumentDescription",
                "DocumentUploadPath",
                "DocumentUploadDate",
                "Comments",
                "AddedBy",
                "AddedOn",
                "ChangedBy",
                "ChangedOn",
                "ConcurrencyId"
            }

            ' A single-element attribute array, so the lookup asks only for properties that match
            ' Bindable(True).
            Dim attrList(0) As Attribute
            attrList(0) = New BindableAttribute(True)
            ' The properties are taken from the concrete type registered for the interface, not
            ' from this class directly, so a registered subclass supplies its own properties
            ' before the sort is applied.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICustomerActivityDocument)), attrList).Sort(SortList)
        End Function
    End Class

End Namespace
