' Defines a bindable, serializable collection of customer credit records that builds on the shared
' business-object collection and is typed through the ICustomerCreditInfo interfaces.
' InitializeClass names the list and resolves the concrete list and item types from their
' interfaces through App. InitializeSchema then describes the table columns, including the
' four-part key that Fill uses as its filter. Fill resets the collection's Filter, loads it with
' the key values and runs the parameterless base Fill, so the criteria are in place before loading
' starts. The typed Item, Add, AddNew, CreateNew and Remove members cast between
' ICustomerCreditInfo and IBusinessObject around the base collection.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo

  ''' <summary>
  ''' The binding attributes let designers and data-binding controls treat the class as a list
  ''' source. Serializable works together with the SerializationInfo constructor below so that the
  ''' collection can be rebuilt from a serialized stream.
  ''' </summary>
  <Serializable()> _
  <ListBindable(True)> _
  <Bindable(True)> _
  <Description("A collection of CustomerCreditInfo objects.")> _
  Public Class CustomerCreditInfoList
    Inherits BusinessObjectCollection
    Implements ICustomerCreditInfoList

#Region "Constructors"

    ''' <summary>
    ''' Initialize a new object instance of the <see cref="CustomerCreditInfoList" /> class.
    ''' </summary>
    Public Sub New()

      ' Passes straight to the base collection, so the Name, organization and type setup all come
      ' from the base class and its call to InitializeClass.
      MyBase.New()

    End Sub

    ''' <summary>
    ''' Initialize a new object instance of the <see cref="CustomerCreditInfoList" /> class.
    ''' </summary>
    ''' <param name="OrgId">The organization id.</param>
    ''' <param name="OrgUnitId">The organization unit id. </param>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

      ' The organization and organization unit values are passed to the base collection unchanged,
      ' without any checking here.
      MyBase.New(OrgId, OrgUnitId)

    End Sub

    ''' <summary>
    ''' Initialize a new object instance of the <see cref="CustomerCreditInfoList" /> class.
    ''' </summary>
    ''' <param name="Name">The name.</param>
    ''' <param name="ParentObject">The parent business object.</param>
    Public Sub New(ByVal [Name] As String, ByVal [ParentObject] As IBusinessObject)

      ' Attaches the list to a parent business object under the given name. A non-empty name here
      ' is kept, because InitializeClass only fills in a default name when Name is empty.
      MyBase.New([Name], [ParentObject])

    End Sub

    ''' <summary>
    ''' Initialize a new object instance of the <see cref="CustomerCreditInfoList" /> class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

      ' The deserialization constructor, which the runtime's serialization calls for a
      ' Serializable type; the base class restores the state from info.
      MyBase.New(info, context)

    End Sub

#End Region

    ''' <summary>
    ''' Sets up the collection's identity and type mapping. InitializeSchema builds the schema name
    ''' from _ListInterface, so this setup has to be in place before the schema is built.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

      ' Keeps a name already given by the Name/ParentObject constructor and falls back to the
      ' class name only when none was supplied.
      If Name.Length = 0 Then Name = "CustomerCreditInfoList"

      ' Casts a fixed integer to the namespace enumeration instead of naming one of its members,
      ' so the value has to be checked against the enumeration before it is changed.
      CALNENIXNamespace = CType(7, CALNENIX.Enumerations.NamespaceEnum)

      _ListInterface = GetType(ICustomerCreditInfoList)
      ' App maps the interface to the concrete API type, so the list type the base class creates
      ' can differ from this class.
      _ListType = App.GetAPITypeForInterface(_ListInterface)

      _ItemInterface = GetType(ICustomerCreditInfo)
      ' The item type is resolved the same way, and it decides what class AddNew and CreateNew
      ' produce for ICustomerCreditInfo.
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#Region "Public Properties And Methods"

    ''' <summary>
    ''' Indexer (default) property that provides access to the business objects 
    ''' held in the collection.
    ''' </summary>
    ''' <param name="nIndex">A number representing the index into the 
    ''' collection of business objects requested.</param>
    ''' <returns>A object that holds the business object.</returns>
    Public Default ReadOnly Property Item(ByVal nIndex As Integer) As ICustomerCreditInfo Implements ICustomerCreditInfoList.Item
      Get
        ' Valid indexes run from 0 to Items.Count - 1. With three items, indexes 0, 1 and 2 return
        ' objects, while -1 or 3 fall through to the Else branch.
        If nIndex >= 0 And nIndex < Items.Count Then
          Return CType(MyBase.Item(nIndex), ICustomerCreditInfo)
        Else
          ' An out-of-range index gives Nothing instead of an exception, so callers must test the
          ' result before they use it.
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Fill the list with multiple objects.
    ''' </summary>
    ''' <param name="MasterCustomerId">Specifies the value for selecting the Master Customer </param>
    ''' <param name="SubCustomerId">Specifies the value for selecting the Sub Customer</param>
    ''' <param name="OrganizationId">Specifies the value for selecting the organization.</param>
    ''' <param name="OrganizationUnitId">Specifies the value for selecting the organization unit.</param>
    Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal OrganizationId As String, ByVal OrganizationUnitId As String)

      ' Clears earlier criteria so that a second Fill with different keys does not add to the
      ' conditions left from the first one.
      Filter.Reset()
      Filter.Add("MasterCustomerId", MasterCustomerId)
      ' The filter takes strings, so the integer sub ID is converted; for example, 5 becomes "5".
      Filter.Add("SubCustomerId", CStr(SubCustomerId))
      Filter.Add("OrganizationId", OrganizationId)
      Filter.Add("OrganizationUnitId", OrganizationUnitId)

      ' The parameterless overload does the actual load and runs after all four criteria are set.
      ' The four names match the key properties defined in InitializeSchema.
      [Fill]()

    End Sub

    ''' <summary>
    ''' Adds the object reference to the list.
    ''' </summary>
    ''' <param name="Item">An object that is constrained to be or implement a ICustomerCreditInfo, containing 
    ''' the values to be added to the list.</param>
    ''' <returns>The item position in the collection.</returns>
    Public Function Add(ByVal Item As ICustomerCreditInfo) As Integer Implements ICustomerCreditInfoList.Add
      ' The typed item is widened to IBusinessObject so the base collection can store it.
      MyBase.Add(CType(Item, IBusinessObject))
      ' The position is worked out as the last index after the add. With two items already in the
      ' list, the count becomes 3 and 2 is returned.
      Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Adds a new object to the collection.
    ''' </summary>
    ''' <returns>A reference to the object that has been added to the collection</returns>
    ''' <remarks>Automatically called by data-binding architectures.</remarks>
    Public Function AddNew() As ICustomerCreditInfo Implements ICustomerCreditInfoList.AddNew
      ' The base AddNew creates the object, and the result is narrowed to the typed interface that
      ' data binding expects.
      Return CType((MyBase.AddNew()), ICustomerCreditInfo)
    End Function

    ''' <summary>
    ''' Creates a new object in the list.
    ''' </summary>
    ''' <returns>A reference to the newly created object.</returns>
    Public Function CreateNew() As ICustomerCreditInfo Implements ICustomerCreditInfoList.CreateNew
      Dim o As IBusinessObject
      ' The object comes from the base class, which builds an instance of the item type resolved
      ' in InitializeClass.
      o = MyBase.BaseCreateNew()
      ' Marks the object as new so that later handling can tell it apart from a record loaded from
      ' the table. Whether it also becomes a member of the list depends on BaseCreateNew.
      o.IsNewObjectFlag = True
      Return CType(o, ICustomerCreditInfo)
    End Function

    ''' <summary>
    ''' Removes the object reference from the list.
    ''' </summary>
    ''' <param name="Item">An object that is constrained to be or implement a ICustomerCreditInfo, containing 
    ''' the values to be removed from the list.</param>
    Public Sub Remove(ByVal Item As ICustomerCreditInfo) Implements ICustomerCreditInfoList.Remove
      ' Removal is done by the base collection once the item has been cast to IBusinessObject.
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#End Region

    ''' <summary>
    ''' This method defines the schema for this object.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim addedByInfo As StringValuePropertyInfo
      Dim addedOnInfo As DateValuePropertyInfo
      Dim changedByInfo As StringValuePropertyInfo
      Dim changedOnInfo As DateValuePropertyInfo
      Dim concurrencyIdInfo As LongValuePropertyInfo
      Dim creditCommentsInfo As StringValuePropertyInfo
      Dim creditLimitInfo As DecimalValuePropertyInfo
      Dim creditStatusCodeInfo, creditTermsCodeInfo As CodePropertyInfo
      Dim masterCustomerIdInfo, organizationIdInfo, organizationUnitIdInfo As StringValuePropertyInfo
      Dim s As ISchema

      s = New Schema
      ' The schema is named after the full interface name, which depends on _ListInterface having
      ' been set in InitializeClass.
      s.Name = _ListInterface.FullName
      s.ItemCaption = "Customer Credit Info"
      s.TableName = "CUS_CREDIT_INFO"
      s.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      masterCustomerIdInfo = New StringValuePropertyInfo
      Dim poRequiredFlagInfo As BooleanValuePropertyInfo
      Dim subCustomerIdInfo As IntegerValuePropertyInfo
      With masterCustomerIdInfo
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = CType(0, Enumerations.PropertyTypeEnum)
        .Caption = "Payor ID"
        .Description = "This value property displays the payor ID."
        .IsValueType = True
        .IsRequired = True
        ' KeyPositions 1 to 4 form a composite key made of MasterCustomerId, SubCustomerId,
        ' OrganizationId and OrganizationUnitId in that order, the same four values that Fill
        ' filters on.
        .KeyPosition = 1
        ' The maximum length comes from runtime parameters and is not a constant. Together with
        ' the left padding with "0", short IDs are widened to that length, so with a length of 8,
        ' 123 would read 00000123.
        .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
        .Capitalization = Enumerations.CapitalizationRuleEnum.Mixed
        .PaddingDirection = Enumerations.StringPaddingDirectionEnum.ToWidthOnLeft
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "CUSTOMER_ID"
      End With
      s.Add(masterCustomerIdInfo)

      subCustomerIdInfo = New IntegerValuePropertyInfo
      With subCustomerIdInfo
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(Integer)
        .PropertyType = CType(0, Enumerations.PropertyTypeEnum)
        .Caption = "Sub ID"
        .Description = "This value property displays the sub ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .DefaultValue = 0
        .MinValue = 0
        ' Sub IDs are limited to 0 through 999 and start at 0 when no value is given.
        .MaxValue = 999
        .AccessModifier = Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "SUB_SEQUENCE"
      End With
      s.Add(subCustomerIdInfo)

      organizationIdInfo = New StringValuePropertyInfo
      With organizationIdInfo
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = CType(0, Enumerations.PropertyTypeEnum)
        .Caption = "Organization"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 3
        .MaxLength = 8
        .Capitalization = Enumerations.CapitalizationRuleEnum.Mixed
        .AccessModifier = Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "ORG"
      End With
      s.Add(organizationIdInfo)

      organizationUnitIdInfo = New StringValuePropertyInfo
      With organizationUnitIdInfo
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = CType(0, Enumerations.PropertyTypeEnum)
        .Caption = "Org Unit"
        .Description = "This value property displays the Org Unit."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 4
        .MaxLength = 8
        .Capitalization = Enumerations.CapitalizationRuleEnum.Mixed
        .AccessModifier = Enumerations.AccessModifiers.ReadWrite
        ' The organization unit uses the same ORG type reference and the same 8-character limit as
        ' the organization ID.
        .TypeRef = "ORG"
      End With
      s.Add(organizationUnitIdInfo)

      creditLimitInfo = New DecimalValuePropertyInfo
      With creditLimitInfo
        .Name = "CreditLimit"
        .ColumnName = "CREDIT_LIMIT"
        .Type = GetType(Decimal)
        .PropertyType = CType(0, Enumerations.PropertyTypeEnum)
        .Caption = "Credit Limit"
        .Description = "This value property displays the customer's credit limit."
        .IsValueType = True
        .IsRequired = True
        .MinValue = 0D
        ' The limit allows up to 13 integer digits and 2 decimal places and cannot be negative.
        .MaxValue = 9999999999999.99D
        .AccessModifier = Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "AMOUNT"
      End With
      s.Add(creditLimitInfo)

      creditCommentsInfo = New StringValuePropertyInfo
      With creditCommentsInfo
        .Name = "CreditComments"
        .ColumnName = "CREDIT_COMMENTS"
        .Type = GetType(String)
        .PropertyType = CType(0, Enumerations.PropertyTypeEnum)
        .Caption = "Comments"
        .Description = "This value property displays the credit comments."
        .IsValueType = True
        ' Comments may be at most 120 characters and are the only free-text column that is not
        ' marked required.
        .MaxLength = 120
        .AccessModifier = Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "varchar"
      End With
      s.Add(creditCommentsInfo)

      poRequiredFlagInfo = New BooleanValuePropertyInfo
      With poRequiredFlagInfo
        .Name = "PORequiredFlag"
        .ColumnName = "PO_REQUIRED_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = CType(0, Enumerations.PropertyTypeEnum)
        .Caption = "PO Required"
        .Description = "This value property allows setting the PORequired flag."
        .IsValueType = True
        ' A new record starts with the flag off.
        .DefaultValue = False
        .AccessModifier = Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "YES_NO"
      End With
      s.Add(poRequiredFlagInfo)

      addedByInfo = New StringValuePropertyInfo
      With addedByInfo
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = CType(0, Enumerations.PropertyTypeEnum)
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        ' The adding user is required and limited to 20 characters, while the modifying user
        ' further down is optional.
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.Mixed
        .AccessModifier = Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "USER_ID"
      End With
      s.Add(addedByInfo)

      addedOnInfo = New DateValuePropertyInfo
      With addedOnInfo
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(DateTime)
        .PropertyType = CType(0, Enumerations.PropertyTypeEnum)
        .Caption = "Added on"
        .Description = "This value property displays the date the record is added."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "datetime"
      End With
      s.Add(addedOnInfo)

      changedByInfo = New StringValuePropertyInfo
      With changedByInfo
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = CType(0, Enumerations.PropertyTypeEnum)
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.Mixed
        .AccessModifier = Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "USER_ID"
      End With
      s.Add(changedByInfo)

      changedOnInfo = New DateValuePropertyInfo
      With changedOnInfo
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(DateTime)
        .PropertyType = CType(0, Enumerations.PropertyTypeEnum)
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "datetime"
      End With
      s.Add(changedOnInfo)

      concurrencyIdInfo = New LongValuePropertyInfo
      With concurrencyIdInfo
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = CType(0, Enumerations.PropertyTypeEnum)
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .DefaultValue = 0
        .MinValue = 0L
        ' The concurrency value is kept between 0 and twelve 9s and starts at 0.
        .MaxValue = 999999999999L
        .AccessModifier = Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "CONCURRENCY_ID"
      End With
      s.Add(concurrencyIdInfo)

      creditTermsCodeInfo = New CodePropertyInfo
      With creditTermsCodeInfo
        .Name = "CreditTermsCode"
        .ColumnName = "CREDIT_TERMS_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.AppCode
        .Type = GetType(AppCode)
        .Caption = "Credit Terms"
        .Description = "This code property displays the Credit Terms code."
        .IsRequired = True
        .AccessModifier = Enumerations.AccessModifiers.ReadWrite
        ' The Subsystem and Type parameters choose which application code list the value is
        ' checked against. The credit status code below uses the same subsystem with a different
        ' type.
        .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
        .Parameters.Add(New CodeParameter("Type", "CREDIT_TERMS", False))
      End With
      s.Add(creditTermsCodeInfo)

      creditStatusCodeInfo = New CodePropertyInfo
      With creditStatusCodeInfo
        .Name = "CreditStatusCode"
        .ColumnName = "CREDIT_STATUS_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.AppCode
        .Type = GetType(AppCode)
        .Caption = "Credit Status"
        .Description = "This code property displays the Credit Status code."
        .IsRequired = True
        .AccessModifier = Enumerations.AccessModifiers.ReadWrite
        .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
        .Parameters.Add(New CodeParameter("Type", "CREDIT_STATUS", False))
        ' New records start with the status code OK, while the terms code has no default and must
        ' be supplied because it is required.
        .DefaultValue = "OK"
      End With
      s.Add(creditStatusCodeInfo)

      ' Only this single schema is added, so the whole collection is described by it.
      Me.Schemas.Add(s)

    End Sub

    ''' <summary>
    ''' Returns the bindable property list for the item type. Shadows hides the base version, so a
    ''' call through this class uses the concrete credit-info type.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

      Dim cl As Type
      Dim mp As System.Reflection.MethodInfo

      cl = GetType(ICustomerCreditInfo)
      cl = App.GetAPITypeForInterface(cl)

      ' Looks for a public static PropertyDescriptors method on the concrete item type or on one
      ' of its base classes, which FlattenHierarchy allows.
      mp = cl.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

      If mp Is Nothing Then
        ' If no such method exists, the descriptors come from ordinary type reflection on the
        ' concrete type.
        Return TypeDescriptor.GetProperties(cl)
      Else
        ' The method is static and takes no arguments, so it is invoked with no instance and no
        ' parameters, and its result is cast to the descriptor collection.
        Return CType(mp.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If

    End Function

  End Class

End Namespace
