' Defines a data-bound collection of customer appearance rows read from the CUS_APPEARANCE_VW
' database view, and the schema that maps each row's columns. InitializeClass resolves the list
' and item types through App, and InitializeSchema then builds one schema whose name comes from
' _ListInterface. That schema marks every column as ReadOnly. The four-argument Fill loads rows by
' resetting the inherited Filter, adding the four key values as strings and running the
' parameterless base Fill. The typed Item, Add, AddNew, CreateNew and Remove members wrap the base
' collection and cast to ICustomerAppearanceView. The shared PropertyDescriptors function
' describes the item type without needing a list instance.
Imports CALNENIX.API.Core
Imports CALNENIX.Shared
Imports CustomerInfoApi = CALNENIX.API.CustomerInfo

Namespace CustomerInfo

    ''' <summary>
    ''' Serializable works with the SerializationInfo constructor below, and ListBindable and
    ''' Bindable expose the collection to component-model data binding.
    ''' </summary>
    <System.Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True), System.ComponentModel.Description("A collection of Customer Appearance View objects")> _
    Public Class CustomerAppearanceViewList

        Inherits BusinessObjectCollection

        Implements CustomerInfoApi.ICustomerAppearanceViewList

#Region " Collection Constructors "

      ''' <summary>
      ''' Each constructor only forwards its arguments to the matching BusinessObjectCollection
      ''' constructor and adds no logic of its own.
      ''' </summary>
      Sub New()
         MyBase.New()
      End Sub

        Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' InitializeClass assigns its default name only when Name has zero length, so a non-empty
        ''' Name stored by the base from this argument is kept.
        ''' </summary>
        Sub New(ByVal Name As String, _
                ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

      ''' <summary>
      ''' Rebuilds the list during deserialization by passing info and context straight to the base
      ''' constructor.
      ''' </summary>
      Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
         MyBase.New(info, context)
      End Sub

#End Region

#Region " Schema "

        ''' <summary>
        ''' Sets the class name, the namespace and the four type fields that the schema and the
        ''' typed members rely on. InitializeSchema reads _ListInterface.FullName, so it needs this
        ''' to have run first, or that read fails on Nothing.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            If Name.Length = 0 Then Name = "CustomerAppearanceViewList"
            CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo
            _ListInterface = GetType(CustomerInfoApi.ICustomerAppearanceViewList)
            ' The concrete list type is looked up from the interface assigned just above, so the
            ' interface must be set before this call; the same order holds for the item pair
            ' below.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CustomerInfoApi.ICustomerAppearanceView)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

      ''' <summary>
      ''' Gives typed, bounds-checked access: an index outside the list yields Nothing instead of an
      ''' exception. A stored item that does not implement ICustomerAppearanceView makes the CType
      ''' cast throw InvalidCastException.
      ''' </summary>
      Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CustomerInfoApi.ICustomerAppearanceView Implements CustomerInfoApi.ICustomerAppearanceViewList.Item
         Get
            ' With three items, indexes 0 to 2 return items, while -1 or 3 fall through to
            ' Nothing. Both comparisons are always evaluated, which is harmless here because
            ' neither touches the list.
            If nIndex >= 0 And nIndex < Items.Count Then
               Return CType(MyBase.Item(nIndex), CustomerInfoApi.ICustomerAppearanceView)
            Else
               Return Nothing
            End If
         End Get
      End Property

#Region " Filter Fills "

        ''' <summary>
        ''' Fills the CustomerAppearanceViewCollection
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal ProductId As Long, ByVal TableName As String) Implements CustomerInfoApi.ICustomerAppearanceViewList.Fill
            ' Clears the shared Filter first, so criteria left on this list by an earlier call do
            ' not combine with the new ones.
            Filter.Reset()
            ' Each filter name matches a schema property name. The four filtered properties are
            ' exactly the key columns, with KeyPosition 1 to 4.
            Filter.Add("TableName", TableName)
            Filter.Add("MasterCustomerId", MasterCustomerId)
            ' Numeric keys are passed as text, so SubCustomerId 0 becomes "0" and ProductId 12345
            ' becomes "12345".
            Filter.Add("SubCustomerId", CStr(SubCustomerId))
            Filter.Add("ProductId", CStr(ProductId))
            ' Runs the inherited parameterless Fill, which loads rows using the Filter that was
            ' just built.
            Fill()
        End Sub

#End Region

#Region " Add/Remove/New "

        ''' <summary>
        ''' Returns Count - 1 after the base Add. That is the new item's index when the base appends
        ''' at the end: adding to a list of two items returns 2.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As CustomerInfoApi.ICustomerAppearanceView) As Integer Implements CustomerInfoApi.ICustomerAppearanceViewList.Add
         MyBase.Add(Item)
         Return Count - 1
      End Function

      ''' <summary>
      ''' Lets the base create and add the item, then only casts the result to the item interface.
      ''' </summary>
      Public Overloads Function AddNew() As CustomerInfoApi.ICustomerAppearanceView Implements CustomerInfoApi.ICustomerAppearanceViewList.AddNew
         Return CType(MyBase.AddNew(), CustomerInfoApi.ICustomerAppearanceView)
      End Function

      ''' <summary>
      ''' Unlike AddNew here, this sets IsNewObjectFlag on the created object before returning it.
      ''' </summary>
      Public Overloads Function CreateNew() As CustomerInfoApi.ICustomerAppearanceView Implements CustomerInfoApi.ICustomerAppearanceViewList.CreateNew
         Dim o As IBusinessObject = MyBase.BaseCreateNew()
         o.IsNewObjectFlag = True
         Return CType(o, CustomerInfoApi.ICustomerAppearanceView)
      End Function

      ''' <summary>
      ''' Removal is fully delegated to the base collection.
      ''' </summary>
      Public Overloads Sub Remove(ByVal Item As CustomerInfoApi.ICustomerAppearanceView) Implements CustomerInfoApi.ICustomerAppearanceViewList.Remove
         MyBase.Remove(Item)
      End Sub

#End Region

      ''' <summary>
      ''' Builds the single schema for this list and registers it only after all columns are added.
      ''' The table is declared as a database view, and each column entry carries its mapping, type,
      ''' limits and, for keys, a KeyPosition.
      ''' </summary>
      Protected Overloads Overrides Sub InitializeSchema()

         ' The schema is named after the list interface's full name, so the name changes if that
         ' interface is renamed or moved.
         Dim aListSchema As ISchema = New Schema()
         aListSchema.Name = _ListInterface.FullName
         aListSchema.ItemCaption = "Customer Appearance View"
         aListSchema.TableName = "CUS_APPEARANCE_VW"
         aListSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

         Dim aStringPropertyInfo As StringValuePropertyInfo

         '  TableName
         'AppInfoProperty
         aStringPropertyInfo = New StringValuePropertyInfo()
         ' Each column gets its own New property-info instance, so a reused variable never points
         ' back at an entry already added.
         With aStringPropertyInfo
            .Name = "TableName"
            .ColumnName = "TABLE_NAME"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.StringProperty
            .Caption = "Table Name"
            .Description = "This value property displays the Table Name."
            .IsValueType = True
            .MaxLength = 8000
            ' Key order is MasterCustomerId 1, SubCustomerId 2, ProductId 3 and TableName 4, even
            ' though TableName is declared first.
            .KeyPosition = 4
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "varchar"
         End With
         aListSchema.Add(aStringPropertyInfo)

         'MasterCustomerId
         'KeyProperty(s)
         aStringPropertyInfo = New StringValuePropertyInfo()
         With aStringPropertyInfo
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.StringProperty
            .Caption = "Master Customer Id"
            .Description = "This value property displays the customer's Master Customer ID."
            .IsValueType = True
            .IsRequired = True
            ' The maximum length is read from runtime parameters when the schema is built, not
            ' fixed in code.
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            .KeyPosition = 1

            .TypeRef = "CUSTOMER_ID"
            ' These settings describe the master customer ID as upper case, left-padded with the
            ' character '0' and with no prefix.
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
         End With
         aListSchema.Add(aStringPropertyInfo)

         'SubCustomerId of Master
         'KeyProperty(s)
         Dim aIntegerPropertyInfo As IntegerValuePropertyInfo
         aIntegerPropertyInfo = New IntegerValuePropertyInfo()
         With aIntegerPropertyInfo
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType = Enumerations.PropertyTypeEnum.StringProperty
            .Caption = "Sub Customer Id"
            .Description = "This value property displays the customer's Subcustomer ID."
            .IsValueType = True
            .IsRequired = True
            ' Allows values from -999 to 999, that is, up to three digits either side of zero.
            .MinValue = -999
            .MaxValue = 999
            .KeyPosition = 2
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "SUB_SEQUENCE"
         End With
         aListSchema.Add(aIntegerPropertyInfo)

#Region "Evaluation"

            'Evaluation
            aStringPropertyInfo = New StringValuePropertyInfo()
            ' Evaluation is an 8000-character, non-key column that is not required.
            With aStringPropertyInfo
                .Name = "Evaluation"
                .ColumnName = "EVALUATION"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.StringProperty
                .Caption = "Evaluation"
                .Description = "This value property displays the evaluation."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "varchar"
            End With
            aListSchema.Add(aStringPropertyInfo)

#End Region

#Region "ProductId"

         'ProductId
         'KeyProperty(s)
         Dim aLongPropertyInfo As LongValuePropertyInfo

         aLongPropertyInfo = New LongValuePropertyInfo()
         With aLongPropertyInfo
            .Name = "ProductId"
            .ColumnName = "PRODUCT_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.StringProperty
            .Caption = "Product Id"
            .Description = "This value property displays the product ID."
            .IsValueType = True
            .IsRequired = True
            ' The range covers up to twelve digits either side of zero, well within Long.
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .KeyPosition = 3
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "NUMERIC_ID"
         End With
         aListSchema.Add(aLongPropertyInfo)
#End Region

#Region "Product info"

         'ParentProduct
         aStringPropertyInfo = New StringValuePropertyInfo()
         ' ParentProduct and ProductCode share the PRODUCT_CODE type reference and the
         ' 24-character limit.
         With aStringPropertyInfo
            .Name = "ParentProduct"
            .ColumnName = "PARENT_PRODUCT"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.StringProperty
            .Caption = "Parent Product"
            .Description = "This value property displays the Parent Product."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 24
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "PRODUCT_CODE"
         End With
         aListSchema.Add(aStringPropertyInfo)

         'ProductCode
         aStringPropertyInfo = New StringValuePropertyInfo()
         With aStringPropertyInfo
            .Name = "ProductCode"
            .ColumnName = "PRODUCT_CODE"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.StringProperty
            .Caption = "Product Code"
            .Description = "This value property displays the product code."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 24
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "PRODUCT_CODE"
         End With
         aListSchema.Add(aStringPropertyInfo)

         'LongName
         aStringPropertyInfo = New StringValuePropertyInfo()
         With aStringPropertyInfo
            .Name = "LongName"
            .ColumnName = "LONG_NAME"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.StringProperty
            .Caption = "Long Name"
            .Description = "This value property displays the product's long name."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 1000
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "PRODUCT_LONG_DESCRIPTION"
         End With
         aListSchema.Add(aStringPropertyInfo)
#End Region

#Region "Start Date and Start Time"

         ' Start Date
         Dim aDatePropertyInfo As DateValuePropertyInfo
         aDatePropertyInfo = New DateValuePropertyInfo()
         ' StartDate and StartTime both map to Date values with the datetime type reference and
         ' have no range limits set.
         With aDatePropertyInfo
            .Name = "StartDate"
            .ColumnName = "START_DATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.StringProperty
            .Caption = "Start Date"
            .Description = "This value property displays the start date."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "datetime"
         End With
         aListSchema.Add(aDatePropertyInfo)

         ' Start Time
         aDatePropertyInfo = New DateValuePropertyInfo()
         With aDatePropertyInfo
            .Name = "StartTime"
            .ColumnName = "START_TIME"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.StringProperty
            .Caption = "Start Time"
            .Description = "This value property displays the start time."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "datetime"
         End With
         aListSchema.Add(aDatePropertyInfo)
#End Region

#Region "Abstract Id"

         'AbstractId
         aLongPropertyInfo = New LongValuePropertyInfo()
         ' AbstractId uses the same twelve-digit range as ProductId but is neither required nor
         ' part of the key.
         With aLongPropertyInfo
            .Name = "AbstractId"
            .ColumnName = "ABSTRACT_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.StringProperty
            .Caption = "Abstract Id"
            .Description = "This value property displays the abstract ID."
            .IsValueType = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "NUMERIC_ID"
         End With
         aListSchema.Add(aLongPropertyInfo)

#End Region

#Region "Title"

            ' Title
            aStringPropertyInfo = New StringValuePropertyInfo()
         ' Title is the only column marked IsAvailableforAdvancedSearch.
         With aStringPropertyInfo
            .Name = "Title"
            .ColumnName = "TITLE"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.StringProperty
            .Caption = "Title"
            .Description = "This value property displays the Title. "
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8000
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "varchar"
         End With
         aListSchema.Add(aStringPropertyInfo)

#End Region

#Region "Start Time Offset, duration"
         ' Start Time Offset
         aIntegerPropertyInfo = New IntegerValuePropertyInfo()
         ' StartTimeOffset and Duration are required integers with the same -999 to 999 range.
         With aIntegerPropertyInfo
            .Name = "StartTimeOffset"
            .ColumnName = "START_TIME_OFFSET"
            .Type = GetType(Integer)
            .PropertyType = Enumerations.PropertyTypeEnum.StringProperty
            .Caption = "Start Time Offset"
            .Description = "This value property displays the Start Time Offset."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "numeric"
         End With
         aListSchema.Add(aIntegerPropertyInfo)

         ' Duration
         aIntegerPropertyInfo = New IntegerValuePropertyInfo()
         With aIntegerPropertyInfo
            .Name = "Duration"
            .ColumnName = "DURATION"
            .Type = GetType(Integer)
            .PropertyType = Enumerations.PropertyTypeEnum.StringProperty
            .Caption = "Duration"
            .Description = "This value property displays the duration."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .TypeRef = "numeric"
         End With
         aListSchema.Add(aIntegerPropertyInfo)
#End Region

#Region "Customer Appearance"
         ' Code columns hold AppCode values. Their CodeParameter entries give the code Type used
         ' to look them up, and for some a Subsystem as well.
         Dim aCodePropertyInfo As CodePropertyInfo

         ' CusrelationCode
         aCodePropertyInfo = New CodePropertyInfo()
         ' CusrelationCode gives only a Type parameter, CUSRELATION, with no Subsystem.
         With aCodePropertyInfo
            .Name = "CusrelationCode"
            .ColumnName = "CUSRELATION_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(AppCode)
            .Caption = "Cusrelation Code"
            .Description = "This code property displays the Customer Relationship code."
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .Parameters.Add(New CodeParameter("Type", "CUSRELATION", False))

         End With
         aListSchema.Add(aCodePropertyInfo)
#End Region

#Region "Product Class Code"

            aCodePropertyInfo = New CodePropertyInfo()
            With aCodePropertyInfo
                .Name = "ProductClassCode"
                .ColumnName = "PRODUCT_CLASS_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Product Class Code"
                .Description = "This code property displays the Product Class code."
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .Parameters.Add(New CodeParameter("Type", "PRODUCT_CLASS", False))
            End With
            aListSchema.Add(aCodePropertyInfo)

#End Region

#Region "Grade Code"

            aCodePropertyInfo = New CodePropertyInfo()
            With aCodePropertyInfo
                .Name = "GradeCode"
                .ColumnName = "GRADE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Grade"
                .Description = "This code property displays the Grade code."
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                ' GradeCode and RelationStatusCode are the only code columns that also pass a
                ' Subsystem parameter, MTG.
                .Parameters.Add(New CodeParameter("Subsystem", "MTG", False))
                .Parameters.Add(New CodeParameter("Type", "GRADE", False))
            End With
            aListSchema.Add(aCodePropertyInfo)

#End Region

#Region "Relationship status code"
         ' RelationStatusCode
         aCodePropertyInfo = New CodePropertyInfo()
         With aCodePropertyInfo
            .Name = "RelationStatusCode"
            .ColumnName = "RELATION_STATUS_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(AppCode)
            .Caption = "Relation Status"
            .Description = "This code property displays the Relationship Status code."
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            .Parameters.Add(New CodeParameter("Subsystem", "MTG", False))
            .Parameters.Add(New CodeParameter("Type", "RELATION_STATUS", False))
         End With
         aListSchema.Add(aCodePropertyInfo)

#End Region

#Region "Abstract Version Code"
            ' AbstractVersionCode
            aCodePropertyInfo = New CodePropertyInfo()
            ' AbstractVersionCode, like CusrelationCode and ProductClassCode, passes a Type
            ' parameter alone.
            With aCodePropertyInfo
                .Name = "AbstractVersionCode"
                .ColumnName = "ABSTRACT_VERSION_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Abstract Version"
                .Description = "This code property displays the Abstract Version code."
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .Parameters.Add(New CodeParameter("Type", "ABSTRACT_VERSION", False))

            End With
            aListSchema.Add(aCodePropertyInfo)
#End Region

         ' The schema is added to Schemas only once, after every column entry is in place.
         Schemas.Add(aListSchema)
      End Sub

      ''' <summary>
      ''' Returns collection of PropertyDescriptors.
      ''' </summary>
      ''' <returns>PropertyDescriptorCollection</returns>
      ''' <remarks>Duplicate implementation instead of calling MyBase to avoid unnecessary object creation on client</remarks>
      Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
         ' Being Shared, this needs no list instance. It resolves the concrete item type the same
         ' way InitializeClass does.
         Dim apiType As System.Type = App.GetAPITypeForInterface(GetType(CustomerInfoApi.ICustomerAppearanceView))
         Dim propertValue As System.Reflection.MethodInfo
         ' FlattenHierarchy with Static lets a public shared PropertyDescriptors declared on a
         ' base of the item type be found as well. If more than one method of that name matches,
         ' GetMethod throws AmbiguousMatchException.
         propertValue = apiType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Static)

         ' When the item type has no such method, standard TypeDescriptor reflection over the item
         ' type supplies the descriptors.
         If propertValue Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(apiType)
         Else
            ' The method is invoked with no target and no arguments, so it must be shared, take no
            ' parameters and return a PropertyDescriptorCollection, or the invoke or cast throws.
            Return CType(propertValue.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
         End If
      End Function

#End Region

   End Class

End Namespace
