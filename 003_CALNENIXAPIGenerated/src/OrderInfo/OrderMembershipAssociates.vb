' Holds a typed list of order membership associate records on top of BusinessObjectCollection,
' narrowing the base members to the IOrderMembershipAssociate item interface. InitializeClass
' resolves the list and item interfaces to concrete types through App.GetAPITypeForInterface.
' InitializeSchema then builds a schema that maps each property to a column of the
' ORDER_MBR_ASSOCIATE table, using a four-part key of order number, order line, master customer
' and sub customer. The four-argument Fill filters on exactly those key properties before loading.
' PropertyDescriptors exposes the item's property descriptors without needing an instance.
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.Enumerations

Namespace OrderInfo
  ''' <summary>
  ''' Bindable and ListBindable mark the collection for data binding, and Serializable pairs with
  ''' the SerializationInfo constructor below.
  ''' </summary>
  <Serializable(), Description("A collection of OrderMembershipAssociate objects."), ListBindable(True), Bindable(True)> _
  Public Class OrderMembershipAssociates
    Inherits BusinessObjectCollection
    Implements IOrderMembershipAssociates

    '''--------------------------------------------------------------------------------
    ''' <summary>
    '''  Creates a new instance of the OrderMembershipAssociate list object.
    ''' </summary>
    '''--------------------------------------------------------------------------------
    Public Sub New()

      ' Each constructor only forwards to the matching base constructor; class and schema setup
      ' happen in the InitializeClass and InitializeSchema overrides.
      MyBase.New()

    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    '''  Creates a new instance of the OrderMembershipAssociate list object.
    ''' </summary>
    '''--------------------------------------------------------------------------------
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

      ' Passes the organization and organization unit identifiers to the base collection
      ' unchanged.
      MyBase.New(OrgId, OrgUnitId)

    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    '''  Creates a new instance of the OrderMembershipAssociate list object.
    ''' </summary>
    '''--------------------------------------------------------------------------------
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)

      ' Passes a name and an owning business object, for a collection that hangs off a parent
      ' object.
      MyBase.New(Name, ParentObject)

    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    '''  Creates a new instance of the OrderMembershipAssociate list object using serialization.
    ''' </summary>
    '''--------------------------------------------------------------------------------
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

      ' Used when the collection is deserialized, with the base restoring its state from info.
      MyBase.New(info, context)

    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    '''  Initializes class-level run-time settings for the OrderMembershipAssociate list object.
    ''' </summary>
    '''--------------------------------------------------------------------------------
    Protected Overrides Sub InitializeClass()

      ' A name given at construction is kept; only an empty name is replaced. For example, a
      ' collection created with Name "Associates" keeps that name.
      If (Name.Length = 0) Then Name = "OrderMembershipAssociates"
      ' Tags the collection with the OrderInfo namespace value.
      CALNENIXNamespace = NamespaceEnum.OrderInfo
      ' InitializeSchema reads _ListInterface.FullName for the schema name, so this must be set
      ' before the schema is built.
      _ListInterface = GetType(IOrderMembershipAssociates)
      ' The concrete list type is looked up from the interface rather than written in, so it
      ' follows whatever type App maps to IOrderMembershipAssociates.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(IOrderMembershipAssociate)
      ' The item type is resolved the same way, and PropertyDescriptors performs the same lookup
      ' on its own.
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' See the IOrderMembershipAssociates interface for details.
    ''' </summary>
    Public ReadOnly Property Item _
      (ByVal nIndex As Integer) As IOrderMembershipAssociate Implements IOrderMembershipAssociates.Item
      Get
        ' Both bounds are checked, so an index outside 0 to Count - 1 gives Nothing instead of
        ' raising an error. With 3 items, indexes 0, 1 and 2 return items, while 3 or -1 return
        ' Nothing.
        If ((nIndex >= 0) And (nIndex < Items.Count)) Then
          Return MyBase.Item(nIndex)
        Else
          Return Nothing
        End If
      End Get
    End Property

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' See the IOrderMembershipAssociates interface for details.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Integer, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer) Implements IOrderMembershipAssociates.Fill

      ' The filter is reset before the four key values are added, and the parameterless Fill then
      ' loads using this filter.
      Filter.Reset()
      Filter.Add("OrderNumber", OrderNumber)
      ' Integer key parts are turned into strings for the filter; for example, a line number of 3
      ' becomes "3" and -5 becomes "-5".
      Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
      Filter.Add("MasterCustomerId", MasterCustomerId)
      Filter.Add("SubCustomerId", CStr(SubCustomerId))
      ' Runs the inherited parameterless Fill, which uses the filter just built.
      Fill()

    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' See the IOrderMembershipAssociates interface for details.
    ''' </summary>
    Public Function Add(ByVal Item As IOrderMembershipAssociate) As Integer Implements IOrderMembershipAssociates.Add

      MyBase.Add(Item)
      ' The return value is computed as Count - 1 after the add. With 3 items before the call,
      ' Count becomes 4 and the method returns 3.
      Return Count - 1

    End Function

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' See the IOrderMembershipAssociates interface for details.
    ''' </summary>
    Public Function AddNew() As IOrderMembershipAssociate Implements IOrderMembershipAssociates.AddNew

      ' Returns the base AddNew result typed as the item interface.
      Return MyBase.AddNew()

    End Function

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' See the IOrderMembershipAssociates interface for details.
    ''' </summary>
    Public Function CreateNew() As IOrderMembershipAssociate Implements IOrderMembershipAssociates.CreateNew

      ' The object comes back as IBusinessObject, and the return statement converts it to
      ' IOrderMembershipAssociate. If the object does not implement that interface, the conversion
      ' fails at run time.
      Dim objNew As IBusinessObject = MyBase.BaseCreateNew()
      ' The object is flagged as new before it is returned, which AddNew does not do in this
      ' class.
      objNew.IsNewObjectFlag = True
      Return objNew

    End Function

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' See the IOrderMembershipAssociates interface for details.
    ''' </summary>
    Public Shadows Sub Remove(ByVal Item As IOrderMembershipAssociate) Implements IOrderMembershipAssociates.Remove

      ' Shadows hides the inherited Remove, so callers using this type get the typed signature.
      MyBase.Remove(Item)

    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    '''  Initializes the schema for the OrderMembershipAssociate list object.
    ''' </summary>
    '''--------------------------------------------------------------------------------
    Protected Overrides Sub InitializeSchema()

      Dim dtpOrderStatusDate As DateValuePropertyInfo
      Dim cdpAssociateClassCode As CodePropertyInfo
      Dim lpCustomer As ListPropertyInfo
      Dim lpOrderDetail As ListPropertyInfo
      Dim cdpAssociateStatusCode As CodePropertyInfo
      Dim lngConcurrencyId As LongValuePropertyInfo
      Dim strAddedBy As StringValuePropertyInfo
      Dim strAssociateJobTitle As StringValuePropertyInfo
      Dim dtpAddedOn As DateValuePropertyInfo
      Dim dtpChangedOn As DateValuePropertyInfo
      Dim strAssociateName As StringValuePropertyInfo
      Dim strOrderNumber As StringValuePropertyInfo
      Dim intOrderLineNumber As IntegerValuePropertyInfo
      Dim strMasterCustomerId As StringValuePropertyInfo
      Dim strChangedBy As StringValuePropertyInfo
      Dim intSubCustomerId As IntegerValuePropertyInfo

      ' Begin regular property definitions
      Dim objSchema As ISchema = New Schema()

      ' The schema is named after the list interface's full name, which comes from
      ' InitializeClass.
      objSchema.Name = _ListInterface.FullName
      objSchema.ItemCaption = "Order Membership Associate"
      objSchema.TableName = "ORDER_MBR_ASSOCIATE"
      ' The schema maps to a table, as opposed to another database object type.
      objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      ' First the raw data value properties
      ' OrderNumber
      strOrderNumber = New StringValuePropertyInfo
      With strOrderNumber
        .Name = "OrderNumber"
        .ColumnName = "ORDER_NO"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Order Number"
        .Description = "This value property displays the order number."
        .IsValueType = True
        .IsRequired = True
        ' KeyPosition 1 to 4 on OrderNumber, OrderLineNumber, MasterCustomerId and SubCustomerId
        ' makes up the composite key. These are the same four properties that the four-argument
        ' Fill filters on.
        .KeyPosition = 1
        ' Order numbers are limited to 10 characters and set to left-pad with '0', with a padding
        ' prefix of "1".
        .MaxLength = 10
        .PaddingDirection = StringPaddingDirectionEnum.LeftPad
        .PaddingCharacter = "0"c
        .PaddingPrefix = "1"
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ConstrainedReadWrite
        .TypeRef = "ORDER_NO"
      End With
      objSchema.Add(strOrderNumber)

      ' OrderLineNumber
      intOrderLineNumber = New IntegerValuePropertyInfo
      With intOrderLineNumber
        .Name = "OrderLineNumber"
        .ColumnName = "ORDER_LINE_NO"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Line"
        .Description = "This value property displays the order line number."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        ' The line number range is -999 to 999, so negative line numbers pass this range.
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ConstrainedReadWrite
        .TypeRef = "numeric"
      End With
      objSchema.Add(intOrderLineNumber)

      ' MasterCustomerId
      strMasterCustomerId = New StringValuePropertyInfo
      With strMasterCustomerId
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Associate ID"
        .Description = "This value property displays the customer ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 3
        ' The length limit is read from the application's runtime parameters when the schema is
        ' built, not fixed here.
        .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
        ' Customer IDs use upper-case capitalization and left-padding with '0', with an empty
        ' padding prefix.
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .PaddingDirection = StringPaddingDirectionEnum.LeftPad
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ConstrainedReadWrite
        .TypeRef = "CUSTOMER_ID"
      End With
      objSchema.Add(strMasterCustomerId)

      ' SubCustomerId
      intSubCustomerId = New IntegerValuePropertyInfo
      With intSubCustomerId
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Sub ID"
        .Description = "This value property displays the subcustomer ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 4
        ' Sub customer IDs range from 0 to 999, so unlike line numbers they cannot be negative.
        .MinValue = 0
        .MaxValue = 999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ConstrainedReadWrite
        .TypeRef = "SUB_SEQUENCE"
      End With
      objSchema.Add(intSubCustomerId)

      ' AddedBy
      strAddedBy = New StringValuePropertyInfo
      With strAddedBy
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who created the order."
        .IsValueType = True
        ' AddedBy is required, but ChangedBy below is not. Both are limited to 20 characters and
        ' use upper-case capitalization.
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ConstrainedReadWrite
        .TypeRef = "USER_ID"
      End With
      objSchema.Add(strAddedBy)

      ' AddedOn
      dtpAddedOn = New DateValuePropertyInfo
      ' The two audit dates have no range or required flag; only their type and column are set.
      With dtpAddedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Added on"
        .Description = "This value property displays the date the record was created."
        .IsValueType = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ConstrainedReadWrite
        .TypeRef = "datetime"
      End With
      objSchema.Add(dtpAddedOn)

      ' ChangedBy
      strChangedBy = New StringValuePropertyInfo
      With strChangedBy
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ConstrainedReadWrite
        .TypeRef = "USER_ID"
      End With
      objSchema.Add(strChangedBy)

      ' ChangedOn
      dtpChangedOn = New DateValuePropertyInfo
      With dtpChangedOn
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ConstrainedReadWrite
        .TypeRef = "datetime"
      End With
      objSchema.Add(dtpChangedOn)

      ' ConcurrencyId
      lngConcurrencyId = New LongValuePropertyInfo
      With lngConcurrencyId
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .MinValue = 0L
        ' The concurrency ID ranges from 0 to 999999999999, which is twelve nines and needs the
        ' Long type.
        .MaxValue = 999999999999L
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ConstrainedReadWrite
        .TypeRef = "CONCURRENCY_ID"
      End With
      objSchema.Add(lngConcurrencyId)

      ' AssociateStatusDate
      dtpOrderStatusDate = New DateValuePropertyInfo
      ' Although the variable is named dtpOrderStatusDate, it defines the AssociateStatusDate
      ' property.
      With dtpOrderStatusDate
        .Name = "AssociateStatusDate"
        .ColumnName = "ASSOCIATE_STATUS_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Associate Status Date"
        .Description = "This value property displays the associate status date."
        .IsValueType = True
        .IsRequired = True
        ' The default is computed once, when InitializeSchema runs, and .Date removes the time of
        ' day. A schema built late on one day therefore keeps that date as its default for every
        ' record until it is rebuilt.
        .DefaultValue = App.ServerDateTime.Date
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ConstrainedReadWrite
        .TypeRef = "datetime"
      End With
      objSchema.Add(dtpOrderStatusDate)

      ' Code Properties
      ' AssociateClassCode
      cdpAssociateClassCode = New CodePropertyInfo
      ' Code properties use the AppCode type, and their Subsystem and Type parameters select the
      ' group of codes to draw from.
      With cdpAssociateClassCode
        .Name = "AssociateClassCode"
        .ColumnName = "ASSOCIATE_CLASS_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeValue
        .Type = GetType(AppCode)
        .Caption = "Classification"
        .Description = "This code property displays the Associate Class code."
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ConstrainedReadWrite
        .Parameters.Add(New CodeParameter("Subsystem", "MBR", False))
        ' The class code is looked up under subsystem MBR, type ASSOCIATE_CLASS, and is optional.
        .Parameters.Add(New CodeParameter("Type", "ASSOCIATE_CLASS", False))
      End With
      objSchema.Add(cdpAssociateClassCode)

      ' AssociateStatusCode
      cdpAssociateStatusCode = New CodePropertyInfo
      With cdpAssociateStatusCode
        .Name = "AssociateStatusCode"
        .ColumnName = "ASSOCIATE_STATUS_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeValue
        .Type = GetType(AppCode)
        .Caption = "Associate Status"
        .Description = "This code property displays the Associate Status code."
        ' Unlike the class code, the status code is required. It is drawn from type
        ' ASSOCIATE_STATUS.
        .IsRequired = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ConstrainedReadWrite
        .Parameters.Add(New CodeParameter("Subsystem", "MBR", False))
        .Parameters.Add(New CodeParameter("Type", "ASSOCIATE_STATUS", False))
      End With
      objSchema.Add(cdpAssociateStatusCode)

      ' List Properties
      ' Customer
      lpCustomer = New ListPropertyInfo
      With lpCustomer
        .Name = "Customer"
        .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
        .PropertyType = PropertyTypeEnum.List
        .Caption = "Associate Customer"
        .Description = "This list property displays the associate customer."
        .IsValueType = False
        ' The Customer relationship targets the ICustomers collection and allows zero or one
        ' related object.
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        ' MasterCustomerId and SubCustomerId are matched to the same-named properties on the
        ' customer, with this object marked as the source for value propagation.
        .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.Source))
        .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.Source))
        .Relationship.RelationshipType = RelationshipTypeEnum.object
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ConstrainedReadWrite
      End With
      objSchema.Add(lpCustomer)

      ' OrderDetail
      lpOrderDetail = New ListPropertyInfo
      With lpOrderDetail
        .Name = "OrderDetail"
        .Type = GetType(IOrderDetail)
        .PropertyType = PropertyTypeEnum.List
        .Caption = "Order Detail"
        .Description = "This list property displays the order detail."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IOrderDetails)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        ' OrderDetail is linked through OrderNumber and OrderLineNumber, the first two key parts.
        ' It allows zero or one related detail.
        .Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.Source))
        .Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.Source))
        .Relationship.RelationshipType = RelationshipTypeEnum.object
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ConstrainedReadWrite
      End With
      objSchema.Add(lpOrderDetail)

      ' Transient PropertyInfo objects
      ' AssociateName
      strAssociateName = New StringValuePropertyInfo
      ' Unlike every property above, the two transient properties set no ColumnName or TypeRef, so
      ' neither names a table column.
      With strAssociateName
        .Name = "AssociateName"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Associate Name"
        .Description = "This transient property displays the associate name."
        .IsValueType = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ConstrainedReadWrite
      End With
      objSchema.Add(strAssociateName)

      ' AssociateJobTitle
      strAssociateJobTitle = New StringValuePropertyInfo
      With strAssociateJobTitle
        .Name = "AssociateJobTitle"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Associate Job Title"
        .Description = "This transient property displays the associate job title."
        .IsValueType = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ConstrainedReadWrite
      End With
      objSchema.Add(strAssociateJobTitle)

      ' IMPORTANT! DO NOT DELETE THE FOLLOWING SECTION!
      Schemas.Add(objSchema)
      ' END OF SECTION

    End Sub

    ''' <summary>
    ''' Being Shared, it gives the item's property descriptors without a collection or item
    ''' instance.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' The concrete item type is resolved through App from the item interface, the same mapping
      ' InitializeClass uses.
      Dim concreteType As Type = App.GetAPITypeForInterface(GetType(IOrderMembershipAssociate))
      ' FlattenHierarchy lets the lookup find a public static PropertyDescriptors method declared
      ' on a base class of the concrete type as well.
      Dim method As Reflection.MethodInfo = concreteType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
      If (method Is Nothing) Then
        ' When no such method exists, the descriptors come from standard TypeDescriptor reflection
        ' over the concrete type.
        Return System.ComponentModel.TypeDescriptor.GetProperties(concreteType)
      Else
        ' A static method is invoked with no target and no arguments, and its result is cast to
        ' PropertyDescriptorCollection.
        Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If
    End Function

  End Class
End Namespace
