' Maps product keyword records to business objects through two classes: the ProductKeywords
' collection and the ProductKeyword item it holds. The collection's InitializeClass records its
' list and item interfaces and resolves the concrete types for them through App. InitializeSchema
' then builds the schema that ties eight property names to columns of the PRODUCT_KEYWORD table.
' The item properties read and write values through the base Getter and Setter, keyed by those
' same names, so the schema names, the Getter and Setter keys and the names listed in
' ProductKeyword.PropertyDescriptors must stay spelled alike. Fill(ProductKeywordId) narrows the
' shared Filter before the base load runs, and the collection's PropertyDescriptors hands
' descriptor requests to the mapped item type by reflection.
Option Strict On
Option Explicit On

Imports CALNENIX
Imports CALNENIX.Enumerations
Imports CALNENIX.API
Imports CALNENIX.API.Core

Namespace ProductInfo

    ''' <summary>
    ''' A collection of ProductKeyword objects.
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.Bindable(True)> _
    <System.ComponentModel.ListBindable(True)> _
    <System.ComponentModel.Description("A collection of ProductKeyword objects.")> _
    Public Class ProductKeywords : Inherits BusinessObjectCollection
        Implements CALNENIX.API.ProductInfo.IProductKeywords

        ''' <summary>
        ''' Each constructor only forwards to the matching BusinessObjectCollection constructor; the
        ''' SerializationInfo overload is the one used to rebuild this Serializable collection from
        ''' a serialized stream.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' A name already supplied, for example through the (Name, ParentObject) constructor, is
        ''' kept; "ProductKeywords" is used only when Name is empty.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            If Name.Length = 0 Then
                Name = "ProductKeywords"
            End If
            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.ProductInfo
            _ListInterface = GetType(CALNENIX.API.ProductInfo.IProductKeywords)
            ' The list and item types are looked up from their interfaces through App rather than
            ' named directly, so _ListType and _ItemType hold whatever concrete types App maps to
            ' IProductKeywords and IProductKeyword.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.ProductInfo.IProductKeyword)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Returns the ProductKeyword in the given position in the collection.
        ''' </summary>
        ''' <param name="nIndex"></param>
        ''' <value>
        ''' Returns the ProductKeyword in the given position in the collection.
        ''' </value>
        Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductKeyword Implements CALNENIX.API.ProductInfo.IProductKeywords.Item
            Get
                ' An out-of-range index returns Nothing instead of throwing: with three items,
                ' indexes 0 to 2 return items, and -1 or 3 return Nothing, so callers must test
                ' the result for Nothing.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.ProductInfo.IProductKeyword)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads the rows that match one keyword ID, which is the key column of this schema,
        ''' through the collection's shared Filter.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal ProductKeywordId As Long) Implements CALNENIX.API.ProductInfo.IProductKeywords.Fill
            ' Reset clears any conditions left by an earlier fill, so that only the keyword ID
            ' condition applies; without it, old conditions would also narrow the load.
            Me.Filter.Reset()
            ' The filter value is passed as text, so an ID of 42 is added as "42" under the
            ' property name "ProductKeywordId".
            Me.Filter.Add("ProductKeywordId", CStr(ProductKeywordId))
            ' The parameterless base Fill performs the load using the filter built above.
            Fill()
        End Sub

        ''' <summary>
        ''' Add an existing ProductKeyword object to the collection.
        ''' </summary>
        ''' <param name="Item"></param>
        ''' <returns>
        ''' Returns the index of the object once it is added to the collection.
        ''' </returns>
        Public Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductKeyword) As Integer Implements CALNENIX.API.ProductInfo.IProductKeywords.Add
            ' The interface item is cast to IBusinessObject so that it goes through the base
            ' collection's Add.
            MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
            ' The index is computed as Count - 1 after the base Add, which is the new item's
            ' position when the base appends at the end: a collection of two items grows to three
            ' and returns 2.
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Adds a new ProductKeyword to the collection.
        ''' </summary>
        ''' <returns>
        ''' Return the new ProductKeyword once it is added to the collection.
        ''' </returns>
        Public Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductKeyword Implements CALNENIX.API.ProductInfo.IProductKeywords.AddNew
            ' The base AddNew result is cast to the keyword interface, so a mapped item type that
            ' does not implement IProductKeyword would fail at this cast.
            Return CType(MyBase.AddNew(), CALNENIX.API.ProductInfo.IProductKeyword)
        End Function

        ''' <summary>
        ''' <para>Creates a new ProductKeyword but does not add it to the collection.  Used
        '''   when adding a ProductKeyword object to this collection from another source.</para>
        ''' </summary>
        Public Overloads Function CreateNew() As CALNENIX.API.ProductInfo.IProductKeyword Implements CALNENIX.API.ProductInfo.IProductKeywords.CreateNew
            ' BaseCreateNew builds an item without adding it to this collection, unlike AddNew.
            Dim obj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
            ' The new flag is set here explicitly, so that the detached object is already marked
            ' new when the caller adds it to a collection.
            obj.IsNewObjectFlag = True
            Return CType(obj, CALNENIX.API.ProductInfo.IProductKeyword)
        End Function

        ''' <summary>
        ''' <para>Remove a ProductKeyword from the collection.</para>
        ''' </summary>
        ''' <param name="Item"></param>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductKeyword) Implements CALNENIX.API.ProductInfo.IProductKeywords.Remove
            ' The item is passed to the base Remove as IBusinessObject, the same form that Add
            ' uses.
            MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
        End Sub

        ''' <summary>
        ''' Builds the one table schema for this collection, adding property definitions for the
        ''' key, the product link, the keyword text and the audit and concurrency columns, and then
        ''' registers the schema in Schemas.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim objDataSchema As ISchema
            Dim objPropInfo As StringValuePropertyInfo
            Dim objPropInfo2 As DateValuePropertyInfo
            Dim objPropInfo3 As StringValuePropertyInfo
            Dim objPropInfo4 As DateValuePropertyInfo
            Dim objPropInfo5 As LongValuePropertyInfo
            Dim objPropInfo6 As StringValuePropertyInfo

            objDataSchema = New Schema()
            ' The schema name comes from _ListInterface, so InitializeClass must have run first;
            ' if it had not, _ListInterface would still be Nothing at this point.
            objDataSchema.Name = _ListInterface.FullName
            objDataSchema.ItemCaption = "Product Keyword"
            objDataSchema.TableName = "PRODUCT_KEYWORD"
            objDataSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' objPropInfo7 is only declared here and is created later; the key definition,
            ' objPropInfo8, is built and added first.
            Dim objPropInfo7 As LongValuePropertyInfo
            Dim objPropInfo8 As New LongValuePropertyInfo
            objPropInfo8.Name = "ProductKeywordId"
            objPropInfo8.ColumnName = "PRODUCT_KEYWORD_ID"
            objPropInfo8.Type = GetType(System.Int64)
            objPropInfo8.PropertyType = PropertyTypeEnum.DataProperty
            objPropInfo8.Caption = "Keyword ID"
            objPropInfo8.Description = "This value property displays the keyword ID."
            objPropInfo8.IsValueType = True
            ' The key value is auto-numbered and generated before the insert, so callers normally
            ' do not set it on new objects.
            objPropInfo8.IsAutoNumbered = True
            objPropInfo8.IsNumberGeneratedUpfront = True
            objPropInfo8.IsRequired = True
            ' The key may not be changed on update, and KeyPosition 1 makes it the only key column
            ' in this schema.
            objPropInfo8.IsReadOnly.OnUpdate = True
            objPropInfo8.KeyPosition = 1
            objPropInfo8.MinValue = 0
            ' IDs are limited to the range 0 to 999999999999, which fits easily in the Int64 type
            ' above.
            objPropInfo8.MaxValue = 999999999999
            objPropInfo8.AccessModifier = AccessModifiers.Public
            objPropInfo8.TypeRef = "NUMERIC_ID"

            objDataSchema.Add(objPropInfo8)
            objPropInfo7 = New LongValuePropertyInfo
            objPropInfo7.Name = "ProductId"
            objPropInfo7.ColumnName = "PRODUCT_ID"
            objPropInfo7.Type = GetType(System.Int64)
            objPropInfo7.PropertyType = PropertyTypeEnum.DataProperty
            objPropInfo7.Caption = "Product ID"
            objPropInfo7.Description = "This value property displays the product ID."
            objPropInfo7.IsValueType = True
            ' The product ID is required but is not part of the key, so several keyword rows can
            ' share one product.
            objPropInfo7.IsRequired = True
            objPropInfo7.MinValue = 0
            objPropInfo7.MaxValue = 999999999999
            objPropInfo7.AccessModifier = AccessModifiers.Public
            objPropInfo7.TypeRef = "NUMERIC_ID"

            objDataSchema.Add(objPropInfo7)
            objPropInfo6 = New StringValuePropertyInfo
            objPropInfo6.Name = "Keyword"
            objPropInfo6.ColumnName = "KEYWORD"
            objPropInfo6.Type = GetType(System.String)
            objPropInfo6.PropertyType = PropertyTypeEnum.DataProperty
            objPropInfo6.Caption = "Keyword"
            objPropInfo6.Description = "This value property displays the keyword."
            objPropInfo6.IsValueType = True
            objPropInfo6.IsRequired = True
            ' Keyword text is required and limited to 40 characters.
            objPropInfo6.MaxLength = 40
            objPropInfo6.AccessModifier = AccessModifiers.Public
            objPropInfo6.TypeRef = "varchar"

            objDataSchema.Add(objPropInfo6)
            objPropInfo = New StringValuePropertyInfo()
            objPropInfo.Name = "AddedBy"
            objPropInfo.ColumnName = "ADDOPER"
            objPropInfo.Type = GetType(System.String)
            objPropInfo.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            objPropInfo.Caption = "Added by"
            objPropInfo.Description = "This value property displays the name of the person who added the record."
            objPropInfo.IsValueType = True
            ' AddedBy is required and limited to 20 characters, while ChangedBy below is not
            ' required, so a row that has never been modified can leave ChangedBy empty.
            objPropInfo.IsRequired = True
            objPropInfo.MaxLength = 20
            objPropInfo.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.AnyCapitalization
            objPropInfo.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            objPropInfo.TypeRef = "USER_ID"

            objDataSchema.Add(objPropInfo)

            ' Neither AddedOn nor ChangedOn sets IsRequired or a range; each is typed as
            ' System.DateTime only.
            objPropInfo2 = New DateValuePropertyInfo()
            objPropInfo2.Name = "AddedOn"
            objPropInfo2.ColumnName = "ADDDATE"
            objPropInfo2.Type = GetType(System.DateTime)
            objPropInfo2.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            objPropInfo2.Caption = "Added on"
            objPropInfo2.Description = "This value property displays the date the record was added."
            objPropInfo2.IsValueType = True
            objPropInfo2.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            objPropInfo2.TypeRef = "datetime"

            objDataSchema.Add(objPropInfo2)

            objPropInfo3 = New StringValuePropertyInfo()
            objPropInfo3.Name = "ChangedBy"
            objPropInfo3.ColumnName = "MODOPER"
            objPropInfo3.Type = GetType(System.String)
            objPropInfo3.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            objPropInfo3.Caption = "Modified by"
            objPropInfo3.Description = "This value property displays the name of the person who last modified the record."
            objPropInfo3.IsValueType = True
            objPropInfo3.MaxLength = 20
            objPropInfo3.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.AnyCapitalization
            objPropInfo3.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            objPropInfo3.TypeRef = "USER_ID"

            objDataSchema.Add(objPropInfo3)

            objPropInfo4 = New DateValuePropertyInfo()
            objPropInfo4.Name = "ChangedOn"
            objPropInfo4.ColumnName = "MODDATE"
            objPropInfo4.Type = GetType(System.DateTime)
            objPropInfo4.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            objPropInfo4.Caption = "Modified on"
            objPropInfo4.Description = "This value property displays the date the record was last modified."
            objPropInfo4.IsValueType = True
            objPropInfo4.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            objPropInfo4.TypeRef = "datetime"

            objDataSchema.Add(objPropInfo4)

            objPropInfo5 = New LongValuePropertyInfo()
            objPropInfo5.Name = "ConcurrencyId"
            objPropInfo5.ColumnName = "CONCURRENCY_ID"
            objPropInfo5.Type = GetType(System.Int64)
            objPropInfo5.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            objPropInfo5.Caption = "Concurrency ID"
            objPropInfo5.Description = "This value property displays the concurrency ID."
            objPropInfo5.IsValueType = True
            ' ConcurrencyId uses the same 0 to 999999999999 range as the ID columns but carries
            ' its own TypeRef.
            objPropInfo5.MinValue = 0
            objPropInfo5.MaxValue = 999999999999
            objPropInfo5.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            objPropInfo5.TypeRef = "CONCURRENCY_ID"

            objDataSchema.Add(objPropInfo5)

            ' The schema takes effect only once it is added to Schemas; the property definitions
            ' added above stay in the order in which they were added.
            Me.Schemas.Add(objDataSchema)
            End Sub

            ''' <summary>
            ''' Returns the property descriptors for the business object.
            ''' </summary>
            ''' <returns></returns>
            Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
                Dim t As Type
                Dim shared_method As System.Reflection.MethodInfo
                t = App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductKeyword))
                ' FlattenHierarchy also finds a public shared PropertyDescriptors that the mapped
                ' type inherits from a base class, not only one it declares itself.
                shared_method = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
                If shared_method Is Nothing Then
                    ' If the mapped type has no such method, the fallback returns every property
                    ' from TypeDescriptor, with no Bindable filter and no fixed order.
                    Return System.ComponentModel.TypeDescriptor.GetProperties(t)
                Else
                    ' The method is shared and takes no arguments, so Invoke gets Nothing for both
                    ' the target and the arguments; when the mapped type is ProductKeyword below,
                    ' the result is its sorted list of eight properties.
                    Return CType(shared_method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
                End If
            End Function
        End Class

      ''' <summary>
      ''' Each property maps to a schema entry of the same name through Getter and Setter; AddedBy,
      ''' AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setter here, so they can only be
      ''' filled by the base class.
      ''' </summary>
      <Serializable()> _
      <System.ComponentModel.Description("Product Keyword")> _
      Public Class ProductKeyword : Inherits BusinessObject
          Implements CALNENIX.API.ProductInfo.IProductKeyword

          Public Sub New()
              MyBase.New()
          End Sub

          Public Sub New(ByVal Container As IBusinessObjectCollection)
              MyBase.New(Container)
          End Sub

          Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
              MyBase.New(Container, Row)
          End Sub

          Public Sub New(ByVal Schema As ISchema)
              MyBase.New(Schema)
          End Sub

          Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
              MyBase.New(info, context)
          End Sub

          ''' <summary>
          ''' Returns ProductKeywords, the collection type that this item belongs with.
          ''' </summary>
          Public Overrides ReadOnly Property ContainerType() As System.Type
              Get
                  Return GetType(ProductKeywords)
              End Get
          End Property

#Region " Properties and Methods "

          ''' <summary>
          ''' <para>This numeric ID field property displays the keyword ID.</para>
          ''' </summary>
          ''' <value>
          ''' <para></para>
          ''' </value>
          ''' <remarks>
          ''' </remarks>
          ''' <exceptionType name="BusinessException"></exceptionType>
          <System.ComponentModel.Description("This numeric ID field property displays the keyword ID.")> _
          Public Overridable Property ProductKeywordId() As System.Int64 Implements CALNENIX.API.ProductInfo.IProductKeyword.ProductKeywordId
              Get
                  ' Under Option Strict the Object returned by Getter is converted explicitly; a
                  ' value that comes back as Nothing converts to 0.
                  Return CType(Getter("ProductKeywordId"), Long)
              End Get

              Set(ByVal Value As System.Int64)
                  ' The key string must match the schema name "ProductKeywordId" exactly, and a
                  ' misspelling would not be caught at compile time.
                  Setter("ProductKeywordId", Value)
              End Set
          End Property

          ''' <summary>
          ''' <para>This numeric ID field property displays the product ID.</para>
          ''' </summary>
          ''' <value>
          ''' <para></para>
          ''' </value>
          ''' <remarks>
          ''' </remarks>
          ''' <exceptionType name="BusinessException"></exceptionType>
          <System.ComponentModel.Description("This numeric ID field property displays the product ID.")> _
          Public Overridable Property ProductId() As System.Int64 Implements CALNENIX.API.ProductInfo.IProductKeyword.ProductId
              Get
                  Return CType(Getter("ProductId"), Long)
              End Get

              Set(ByVal Value As System.Int64)
                  Setter("ProductId", Value)
              End Set
          End Property

          ''' <summary>
          ''' <para>This value field property displays the keyword.</para>
          ''' </summary>
          ''' <value>
          ''' <para></para>
          ''' </value>
          ''' <remarks>
          ''' </remarks>
          ''' <exceptionType name="BusinessException"></exceptionType>
          <System.ComponentModel.Description("This value field property displays the keyword.")> _
          Public Overridable Property Keyword() As System.String Implements CALNENIX.API.ProductInfo.IProductKeyword.Keyword
              Get
                  Return CType(Getter("Keyword"), String)
              End Get

              Set(ByVal Value As System.String)
                  ' The schema limits this value to 40 characters and marks it required.
                  Setter("Keyword", Value)
              End Set
          End Property

          ''' <summary>
          ''' <para>This field property displays the name of the person who added the record.</para>
          ''' </summary>
          ''' <value>
          ''' <para></para>
          ''' </value>
          ''' <remarks>
          ''' </remarks>
          ''' <exceptionType name="BusinessException"></exceptionType>
          <System.ComponentModel.Description("This field property displays the name of the person who added the record.")> _
          Public Overridable ReadOnly Property AddedBy() As System.String Implements CALNENIX.API.ProductInfo.IProductKeyword.AddedBy
              Get
                  Return CType(Getter("AddedBy"), String)
              End Get
          End Property

          ''' <summary>
          ''' <para>This value property displays the date the record was added.</para>
          ''' </summary>
          ''' <value>
          ''' <para></para>
          ''' </value>
          ''' <remarks>
          ''' </remarks>
          ''' <exceptionType name="BusinessException"></exceptionType>
          <System.ComponentModel.Description("This value property displays the date the record was added.")> _
          Public Overridable ReadOnly Property AddedOn() As System.DateTime Implements CALNENIX.API.ProductInfo.IProductKeyword.AddedOn
              Get
                  ' A value that comes back as Nothing converts to Date.MinValue rather than
                  ' raising an error.
                  Return CType(Getter("AddedOn"), Date)
              End Get
          End Property

          ''' <summary>
          ''' <para>This field property displays the name of the person who last modified the record.</para>
          ''' </summary>
          ''' <value>
          ''' <para></para>
          ''' </value>
          ''' <remarks>
          ''' </remarks>
          ''' <exceptionType name="BusinessException"></exceptionType>
          <System.ComponentModel.Description("This field property displays the name of the person who last modified the record.")> _
          Public Overridable ReadOnly Property ChangedBy() As System.String Implements CALNENIX.API.ProductInfo.IProductKeyword.ChangedBy
              Get
                  Return CType(Getter("ChangedBy"), String)
              End Get
          End Property

          ''' <summary>
          ''' <para>This value property displays the date the record was last modified.</para>
          ''' </summary>
          ''' <value>
          ''' <para></para>
          ''' </value>
          ''' <remarks>
          ''' </remarks>
          ''' <exceptionType name="BusinessException"></exceptionType>
          <System.ComponentModel.Description("This value property displays the date the record was last modified.")> _
          Public Overridable ReadOnly Property ChangedOn() As System.DateTime Implements CALNENIX.API.ProductInfo.IProductKeyword.ChangedOn
              Get
                  Return CType(Getter("ChangedOn"), Date)
              End Get
          End Property

          ''' <summary>
          ''' <para>This value property displays the concurrency ID.</para>
          ''' </summary>
          ''' <value>
          ''' <para></para>
          ''' </value>
          ''' <remarks>
          ''' </remarks>
          ''' <exceptionType name="BusinessException"></exceptionType>
          <System.ComponentModel.Description("This value property displays the concurrency ID.")> _
          Public Overridable ReadOnly Property ConcurrencyId() As System.Int64 Implements CALNENIX.API.ProductInfo.IProductKeyword.ConcurrencyId
              Get
                  Return CType(Getter("ConcurrencyId"), Long)
              End Get
          End Property

#End Region

          ''' <summary>
          ''' Returns only the Bindable properties of the type that App maps to IProductKeyword,
          ''' ordered by the names listed below.
          ''' </summary>
          Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
              Dim Filter() As System.Attribute = {New System.ComponentModel.BindableAttribute(True)}
              ' Despite its name, the array holds property names; Dim Attributes(7) creates eight
              ' slots, indexes 0 to 7, one for each schema property.
              Dim Attributes(7) As String
              Attributes(0) = "ProductKeywordId"
              Attributes(1) = "ProductId"
              Attributes(2) = "Keyword"
              Attributes(3) = "AddedBy"
              Attributes(4) = "AddedOn"
              Attributes(5) = "ChangedBy"
              Attributes(6) = "ChangedOn"
              Attributes(7) = "ConcurrencyId"
              Dim Properties As System.ComponentModel.PropertyDescriptorCollection = _
                  App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductKeyword)), Filter)
              ' PropertyDescriptorCollection.Sort puts the listed names first, in array order, and
              ' sorts any properties not in the list alphabetically after them.
              Return Properties.Sort(Attributes)
          End Function

      End Class
  End Namespace
