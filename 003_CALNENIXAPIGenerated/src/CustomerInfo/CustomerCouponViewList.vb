Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace CustomerInfo
  ''' <summary>
  '''   A collection of Customer Coupon View objects
  ''' </summary>
  <Bindable(True)>
  <Description("A collection of Customer Coupon View objects")>
  <ListBindable(True)>
  <Serializable>
  Public Class CustomerCouponViewList
    Inherits Core.BusinessObjectCollection
    Implements API.CustomerInfo.ICustomerCouponViewList

    ''' <summary>
    '''   Creates an instance of the CustomerCouponViewList class
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    '''   Creates an instance of the CustomerCouponViewList class
    ''' </summary>
    ''' <param name = "OrgId">The organization ID to be used when loading data</param>
    ''' <param name = "OrgUnitId">The org unit ID be used when loading data</param>
    Public Sub New(OrgId As String, OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    '''   Creates an instance of the CustomerCouponViewList class.  Note that this is used ONLY for lists nested in
    '''   specific objects.
    ''' </summary>
    ''' <param name = "Name">This parameter expects a value corresponding to the Property Name on the parent Poco objects that manifests as a property of this collection type.  This parameter value is used
    '''   when establishing parent-child relationships between business objects, when saving child lists to the database, and in a few other areas.</param>
    ''' <param name = "ParentObject">This interface represents the parent business object that contains this list</param>
    ''' <remarks>
    '''   This constructor will be called by Poco business objects when they auto-generate the list for the collection property.
    '''   This constructor is not used by application code.
    ''' </remarks>
    Public Sub New(Name As String, ParentObject As Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    '''   For internal use only. This constructor is used by the .NET serialization framework during deserialization, which occurs
    '''   during remote web service calls that include this object as a parameter or return value.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    '''   Initializes the Class level variables of a collection.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' A name passed in by the parent-object constructor is kept, and only an empty name gets
      ' this default, so a nested list keeps the parent property name it was built under.
      If Name.Length = 0 Then
        Name = "CustomerCouponViewList"
      End If
      ' List and item types come from App.GetAPITypeForInterface, not from this file. The concrete
      ' types used are whatever App maps each interface to, which may be a subclass of these
      ' generated classes.
      CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo
      _ListInterface = GetType(API.CustomerInfo.ICustomerCouponViewList)
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(API.CustomerInfo.ICustomerCouponView)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    '''   Gets the Customer Coupon View object at the specified index
    ''' </summary>
    ''' <param name = "nIndex">The index of the object</param>
    ''' <returns>The Customer Coupon View object at the specified index</returns>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1043: Use Integral Or String Argument For Indexers")>
    Default Public Shadows ReadOnly Property Item(nIndex As Integer) As API.CustomerInfo.ICustomerCouponView _
      Implements API.CustomerInfo.ICustomerCouponViewList.Item
      Get
        ' An index outside 0 to Count - 1 returns Nothing instead of throwing, so callers must
        ' check for Nothing. With three items, both -1 and 3 give Nothing.
        If nIndex >= 0 And nIndex < Items.Count Then
          Return DirectCast(MyBase.Item(nIndex), API.CustomerInfo.ICustomerCouponView)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    '''   Adds an existing Customer Coupon View object to the collection
    ''' </summary>
    ''' <param name = "Item">The Customer Coupon View object to be added</param>
    ''' <returns>The index of the added Customer Coupon View object</returns>
    Public Function Add(Item As API.CustomerInfo.ICustomerCouponView) As Integer _
      Implements API.CustomerInfo.ICustomerCouponViewList.Add
      MyBase.Add(Item)
      ' The reported index is always the last position. If the list held two items before the
      ' call, the result is 2.
      Return Count - 1
    End Function

    ''' <summary>
    '''   Adds a New Customer Coupon View object to the collection
    ''' </summary>
    ''' <returns>The newly added Customer Coupon View object</returns>
    Public Overloads Function AddNew() As API.CustomerInfo.ICustomerCouponView _
      Implements API.CustomerInfo.ICustomerCouponViewList.AddNew
      Return DirectCast(MyBase.AddNew(), API.CustomerInfo.ICustomerCouponView)
    End Function

    ''' <summary>
    '''   Creates a new Customer Coupon View object and adds it to the CustomerCouponViewList collection.
    ''' </summary>
    ''' <returns>The new Customer Coupon View object</returns>
    ''' <remarks>
    '''   Unlike AddNew, this method returns a business object, not the
    '''   IBindingList.AddNew data binding object which is a BusinessObject wrapped
    '''   in an ICustomTypeDescriptor required by data binding. CreateNew is used
    '''   by application code.
    ''' </remarks>
    Public Function CreateNew() As API.CustomerInfo.ICustomerCouponView _
      Implements API.CustomerInfo.ICustomerCouponViewList.CreateNew
      Dim obj As Core.IBusinessObject
      obj = BaseCreateNew()
      ' Only objects made through CreateNew are flagged as new here. Objects from AddNew go
      ' through MyBase.AddNew and this line never touches them.
      obj.IsNewObjectFlag = True
      Return DirectCast(obj, API.CustomerInfo.ICustomerCouponView)
    End Function

    ''' <summary>
    '''   Removes a Customer Coupon View object from the collection
    ''' </summary>
    ''' <param name = "Item">The Customer Coupon View object to be removed</param>
    Public Sub Remove(Item As API.CustomerInfo.ICustomerCouponView) _
      Implements API.CustomerInfo.ICustomerCouponViewList.Remove
      MyBase.Remove(Item)
    End Sub

    ''' <summary>
    '''   Initializes the table schema for the Customer Coupon View object
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim oSchema As Core.ISchema
      Dim oCouponCode As Core.StringValuePropertyInfo
      Dim oDescription As Core.StringValuePropertyInfo
      Dim oStatus As Core.StringValuePropertyInfo
      Dim oAmount As Core.StringValuePropertyInfo
      Dim oPercentage As Core.StringValuePropertyInfo
      Dim oInstructions As Core.StringValuePropertyInfo
      Dim oSubsystem As Core.StringValuePropertyInfo
      Dim oParentProduct As Core.StringValuePropertyInfo
      Dim oProductCode As Core.StringValuePropertyInfo
      Dim oMasterCustomerId As Core.StringValuePropertyInfo
      Dim oSubCustomerId As Core.IntegerValuePropertyInfo
      Dim oTargetOrderNumber As Core.StringValuePropertyInfo
      Dim oTargetLineNumber As Core.StringValuePropertyInfo
      Dim oExpirationDate As Core.DateValuePropertyInfo
      Dim oCouponScopeRuleCode As Core.CodePropertyInfo
      Dim oProductType As Core.CodePropertyInfo

      ' _ListInterface is read here, so InitializeClass must have run first. If it has not,
      ' FullName is read on Nothing and throws a NullReferenceException.
      oSchema = New Core.Schema
      oSchema.Name = _ListInterface.FullName
      oSchema.ItemCaption = "Customer Coupon View"
      oSchema.TableName = "CUS_COUPON_VW"
      ' The table is a database view, which is why every property on CustomerCouponView is
      ' read-only.
      oSchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.View


      ' Each Name below is also the key CustomerCouponView passes to Getter and the name its
      ' PropertyDescriptors sort list uses. Renaming one here without changing both places breaks
      ' the getter or drops the property from the sorted order.
      oCouponCode = New Core.StringValuePropertyInfo
      With oCouponCode
        .Name = "CouponCode"
        .ColumnName = "COUPON_CODE"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
        .Caption = "Coupon"
        .Description = "This value property displays the coupon code."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8000

        .AccessModifier = Enumerations.AccessModifiers.PublicScope
        .TypeRef = "varchar"
      End With
      oSchema.Add(oCouponCode)


      oDescription = New Core.StringValuePropertyInfo
      With oDescription
        .Name = "Description"
        .ColumnName = "DESCRIPTION"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
        .Caption = "Description"
        .Description = "This value property displays the coupon's description."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8000

        .AccessModifier = Enumerations.AccessModifiers.PublicScope
        .TypeRef = "varchar"
      End With
      oSchema.Add(oDescription)


      oStatus = New Core.StringValuePropertyInfo
      With oStatus
        .Name = "Status"
        .ColumnName = "STATUS"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
        .Caption = "Status"
        .Description = "This value property displays the coupon's status."
        .IsValueType = True
        .MaxLength = 8000

        .AccessModifier = Enumerations.AccessModifiers.PublicScope
        .TypeRef = "varchar"
      End With
      oSchema.Add(oStatus)


      ' Amount and Percentage are mapped as strings with no numeric range, so callers must parse
      ' the text themselves.
      oAmount = New Core.StringValuePropertyInfo
      With oAmount
        .Name = "Amount"
        .ColumnName = "AMOUNT"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
        .Caption = "Amount"
        .Description = "This value property displays the coupon's amount."
        .IsValueType = True
        .MaxLength = 8000

        .AccessModifier = Enumerations.AccessModifiers.PublicScope
        .TypeRef = "varchar"
      End With
      oSchema.Add(oAmount)


      oPercentage = New Core.StringValuePropertyInfo
      With oPercentage
        .Name = "Percentage"
        .ColumnName = "PERCENTAGE"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
        .Caption = "Percent"
        .Description = "This value property displays the coupon's percent."
        .IsValueType = True
        .MaxLength = 8000

        .AccessModifier = Enumerations.AccessModifiers.PublicScope
        .TypeRef = "varchar"
      End With
      oSchema.Add(oPercentage)


      oInstructions = New Core.StringValuePropertyInfo
      With oInstructions
        .Name = "Instructions"
        .ColumnName = "INSTRUCTIONS"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
        .Caption = "Instructions"
        .Description = "This value property displays the instructions."
        .IsValueType = True
        .MaxLength = 8000

        .AccessModifier = Enumerations.AccessModifiers.PublicScope
        .TypeRef = "varchar"
      End With
      oSchema.Add(oInstructions)


      oSubsystem = New Core.StringValuePropertyInfo()
      With oSubsystem
        .Name = "Subsystem"
        .ColumnName = "SUBSYSTEM"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
        .Caption = "Subsystem"
        .Description = "This value property displays the subsystem."
        .IsValueType = True
        .MaxLength = 4

        ' Subsystem is upper-cased and limited to 4 characters, unlike the free-text varchar
        ' columns above.
        .Capitalization = Enumerations.CapitalizationRuleEnum.AllCaps
        .AccessModifier = Enumerations.AccessModifiers.PublicScope
        .TypeRef = "SUBSYSTEM_CODE"
      End With
      oSchema.Add(oSubsystem)


      oParentProduct = New Core.StringValuePropertyInfo()
      With oParentProduct
        .Name = "ParentProduct"
        .ColumnName = "PARENT_PRODUCT"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
        .Caption = "Parent Product"
        .Description = "This value property displays the parent product."
        .IsValueType = True
        ' ParentProduct and ProductCode share the PRODUCT_CODE type and the 24-character limit.
        ' They should change together.
        .MaxLength = 24

        .AccessModifier = Enumerations.AccessModifiers.PublicScope
        .TypeRef = "PRODUCT_CODE"
      End With
      oSchema.Add(oParentProduct)


      oProductCode = New Core.StringValuePropertyInfo()
      With oProductCode
        .Name = "ProductCode"
        .ColumnName = "PRODUCT_CODE"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
        .Caption = "Product Code"
        .Description = "This value property displays the product code."
        .IsValueType = True
        .MaxLength = 24

        .AccessModifier = Enumerations.AccessModifiers.PublicScope
        .TypeRef = "PRODUCT_CODE"
      End With
      oSchema.Add(oProductCode)


      oMasterCustomerId = New Core.StringValuePropertyInfo
      With oMasterCustomerId
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
        ' The screen caption reads Ship-To ID even though the property is MasterCustomerId.
        ' Screens show the caption, and code uses the name.
        .Caption = "Ship-To ID"
        .Description = "This value property displays the master customer ID."
        .IsValueType = True
        .IsRequired = True
        ' The length is not fixed in code. It comes from the runtime parameter CustomerIDLength at
        ' the moment the schema is built.
        .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)

        .Capitalization = Enumerations.CapitalizationRuleEnum.AllCaps
        ' Short IDs are padded on the left with zeros up to the configured length, with no prefix.
        ' With a length of 8, the value 123 is meant to become 00000123.
        .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""

        .AccessModifier = Enumerations.AccessModifiers.PublicScope
        .TypeRef = "CUSTOMER_ID"
      End With
      oSchema.Add(oMasterCustomerId)


      oSubCustomerId = New Core.IntegerValuePropertyInfo
      With oSubCustomerId
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
        .Caption = "Sub ID"
        .Description = "This value property displays the sub customer ID."
        .IsValueType = True
        .IsRequired = True
        ' The range is symmetric, so negative sub IDs down to -999 are accepted as well as
        ' positive ones up to 999.
        .MinValue = -999
        .MaxValue = 999

        .AccessModifier = Enumerations.AccessModifiers.PublicScope
        .TypeRef = "SUB_SEQUENCE"
      End With
      oSchema.Add(oSubCustomerId)


      oTargetOrderNumber = New Core.StringValuePropertyInfo
      With oTargetOrderNumber
        .Name = "TargetOrderNumber"
        .ColumnName = "TARGET_ORDER_NO"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
        .Caption = "Order Number"
        .Description = "This value property displays the target order number."
        .IsValueType = True
        .MaxLength = 10

        ' The padding uses zeros with the prefix "1", unlike MasterCustomerId, which has an empty
        ' prefix. The padded result is limited to 10 characters.
        .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = "1"

        .AccessModifier = Enumerations.AccessModifiers.PublicScope
        .TypeRef = "ORDER_NO"
      End With
      oSchema.Add(oTargetOrderNumber)


      oTargetLineNumber = New Core.StringValuePropertyInfo
      With oTargetLineNumber
        .Name = "TargetLineNumber"
        .ColumnName = "TARGET_LINE_NO"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
        .Caption = "Line"
        .Description = "This value property displays the target line number."
        .IsValueType = True
        ' The target line number is a varchar string, not an integer, so line values are compared
        ' as text.
        .MaxLength = 8000

        .AccessModifier = Enumerations.AccessModifiers.PublicScope
        .TypeRef = "varchar"
      End With
      oSchema.Add(oTargetLineNumber)


      ' ExpirationDate is the only date column, and it is not marked required.
      oExpirationDate = New Core.DateValuePropertyInfo
      With oExpirationDate
        .Name = "ExpirationDate"
        .ColumnName = "EXPIRATION_DATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.NormalProperty
        .Caption = "Expiration"
        .Description = "This value property displays the coupon's expiration date."
        .IsValueType = True

        .AccessModifier = Enumerations.AccessModifiers.PublicScope
        .TypeRef = "datetime"
      End With
      oSchema.Add(oExpirationDate)


      oCouponScopeRuleCode = New Core.CodePropertyInfo
      With oCouponScopeRuleCode
        .Name = "CouponScopeRuleCode"
        .ColumnName = "COUPON_SCOPE_RULE_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
        .Type = GetType(Core.AppCode)
        .Caption = "Coupon Scope Rule"
        .Description = "This code property displays the Coupon Scope Rule code."
        .IsRequired = True

        .AccessModifier = Enumerations.AccessModifiers.PublicScope

        .Parameters.Add(New Core.CodeParameter("Type", "COUPON_SCOPE_RULE", False))

        ' Only the coupon scope rule has a default, "OPEN". ProductType has no default and is not
        ' required.
        .DefaultValue = "OPEN"
      End With
      oSchema.Add(oCouponScopeRuleCode)


      oProductType = New Core.CodePropertyInfo
      With oProductType
        .Name = "ProductType"
        .ColumnName = "PRODUCT_TYPE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
        .Type = GetType(Core.AppCode)
        .Caption = "Product Type"
        .Description = "This code property displays the Product Type."

        .AccessModifier = Enumerations.AccessModifiers.PublicScope

        .Parameters.Add(New Core.CodeParameter("Type", "PRODUCT_TYPE", False))
      End With
      oSchema.Add(oProductType)


      ' The schema is registered only after all sixteen properties are added, so nothing sees a
      ' partly built schema.
      Schemas.Add(oSchema)
    End Sub

    ''' <summary>
    '''   This method (which is always shared and always called PropertyDescriptors) returns
    '''   the PropertyDescriptorCollection for the class.  This is normally called by the
    '''   class that utilizes the PropertyDescriptors.  Classes do NOT ordinarily implement
    '''   an interface that declares this method (as the method is shared).  If the class
    '''   utilizes PropertyDescriptors, it must declare this method with NO parameters.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim mi As Reflection.MethodInfo
      Dim t As Type

      ' The list does not build its own descriptors. It reuses the item type's descriptors, so the
      ' bound columns of a list and of a single item stay the same.
      t = App.GetAPITypeForInterface(GetType(API.CustomerInfo.ICustomerCouponView))
      ' FlattenHierarchy also finds a public shared PropertyDescriptors declared on a base class
      ' of the item type. If more than one overload has that name, GetMethod throws an
      ' AmbiguousMatchException.
      mi = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or
                       Reflection.BindingFlags.Public Or
                       Reflection.BindingFlags.FlattenHierarchy)
      If mi Is Nothing Then
        ' Without that method, every property of the type is returned, with no Bindable filter and
        ' no custom order.
        Return TypeDescriptor.GetProperties(t)
      Else
        ' Invoke passes no arguments, so the method it finds must take no parameters. A
        ' parameterised one would throw a TargetParameterCountException.
        Return DirectCast(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If
    End Function
  End Class
End Namespace
