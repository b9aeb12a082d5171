' A bindable, serializable, typed collection of fund raising procurement credit items, built on
' BusinessObjectCollection. InitializeClass names the collection and resolves the concrete list
' and item types from their interfaces at runtime. InitializeSchema then describes the
' FND_PROCUREMENT_CREDIT table: its three-part key, data and audit columns, a code lookup and two
' links to customer data. The keyed Fill overload loads rows by writing the three key values into
' the filter before calling the base Fill. The typed accessors wrap base members, and
' PropertyDescriptors resolves the item type the same way InitializeClass does.
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.Shared
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.Reflection

Namespace FundRaisingInfo

  ' BEGIN IMPLEMENTATION CLASS

  <Serializable()> _
  <Bindable(true)> _
  <ComponentModel.ListBindable(True)> _
  <Description("A collection of Fund Raising Procurement Credit objects")>   
  Public Class FundRaisingProcurementCredits 
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementCredits

    
    ''' <summary>
    ''' The constructors only pass their arguments to the base class; naming and schema setup happen
    ''' in the overrides below, whenever the base invokes them.
    ''' </summary>
    Public Sub New()
      MyBase.New
    End Sub
    Public Sub New(OrgId As String, OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub
    ''' <summary>
    ''' InitializeClass assigns the default name only when Name is empty, so a name passed here is
    ''' kept as long as it is set before that override runs.
    ''' </summary>
    Public Sub New( ByVal Name As String, ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject) 
    End Sub
    ''' <summary>
    ''' This is the constructor signature .NET serialization calls to rebuild an instance of this
    ''' Serializable type; the base restores the state from info.
    ''' </summary>
    Public Sub New (ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets identity and type metadata for the collection. InitializeSchema reads _ListInterface,
    ''' so this override must have run before the schema is built.
    ''' </summary>
    Protected Overrides Sub InitializeClass() 
      'default the collection name 
      If Name.Length = 0 Then Name = "FundRaisingProcurementCredits"
      ' Tags the collection with the FundRaisingInfo namespace value from the shared enumeration.
      CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo
    
      ' Specify the IList Interface and Concrete Types for the collection 
      _ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementCredits)
      ' The concrete list type is looked up from the interface at runtime instead of being named
      ' here; PropertyDescriptors uses the same lookup for the item type.
      _ListType = App.GetAPITypeforInterface(_ListInterface)

      ' Specify the IItem Interface and Concrete Types for the items in the collection
      _ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementCredit)
      ' Same lookup for items: the concrete item type is whatever App maps to the item interface.
      _ItemType = App.GetAPITypeforInterface(_ItemInterface)

    End Sub 'InitializeClass

 
    ' *****************************************
    ' ***         "Typed" Accessors         ***    
    ' ***                                   ***
    ' *** allow Object refs to be returned  ***
    ' *** without casting                   ***
    ' *****************************************

    Default Public ReadOnly Property Item(ByVal nIndex as Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementCredit
      Get
        ' Out-of-range indexes return Nothing instead of throwing. With 3 items, indexes 0 to 2
        ' return items, while 3 or -1 return Nothing, so callers must check the result.
        If (nIndex >= 0 And nIndex < Me.Items.Count) Then
          ' The base item is cast to the item interface so callers get a typed reference without
          ' casting.
          Return CType(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementCredit)
        End If

        Return Nothing
      End Get
    End Property

   ''' <summary>
   ''' Loads the credits that match one full key: procurement id, master customer id and sub
   ''' customer id. These are the three KeyPosition columns in the schema.
   ''' </summary>
   Public Overridable Overloads Sub Fill(FundRaisingProcurementId As Long, MasterCustomerId As String, SubCustomerId As Integer) 
      ' The filter is reset first so conditions from an earlier Fill call do not combine with the
      ' new key values.
      Me.Filter.Reset()
      Me.Filter.Add("FundRaisingProcurementId",FundRaisingProcurementId)
      Me.Filter.Add("MasterCustomerId",MasterCustomerId)
      Me.Filter.Add("SubCustomerId",SubCustomerId)
      ' The parameterless Fill runs the load using the three filter conditions just added, e.g.
      ' Fill(42, "ABC", 0) asks for the rows with those key values.
      Fill()
   End Sub

   ''' <summary>
   ''' Typed wrapper over the base Add.
   ''' </summary>
   Public Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementCredit) As Integer
     MyBase.Add(Item)
     ' The returned index is computed as Count - 1, which is the new item's position when the base
     ' appends at the end. Adding to a 2-item collection returns 2.
     Return Me.Count - 1
   End Function

   ''' <summary>
   ''' Returns whatever the base AddNew produces, typed as the item interface. Unlike CreateNew, it
   ''' sets no flags itself.
   ''' </summary>
   Public Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementCredit
     Dim Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementCredit = MyBase.AddNew()
     Return Item
   End Function

   ''' <summary>
   ''' Creates an item through BaseCreateNew rather than the base AddNew.
   ''' </summary>
   Public Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementCredit
     Dim Item As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
     ' Marks the object as new explicitly; AddNew leaves that state to the base.
     Item.IsNewObjectFlag= True
     Return Item
   End Function

   ''' <summary>
   ''' Typed wrapper so only item-interface references are passed to the base Remove.
   ''' </summary>
   Public Sub Remove (ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementCredit)
     MyBase.Remove(Item)
   End Sub
  
    ''' <summary>
    ''' Builds one schema that maps each item property to its column, .NET type, constraints and
    ''' database type name (TypeRef), then registers it at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema() 
      Dim SchemaDef As CALNENIX.API.Core.ISchema
  
      SchemaDef = New CALNENIX.API.Core.Schema()
      ' The schema is keyed by the list interface's full name, which depends on InitializeClass
      ' having set _ListInterface.
      SchemaDef.Name = _ListInterface.FullName
      SchemaDef.ItemCaption = "Fund Raising Procurement Credit"
      SchemaDef.TableName = "FND_PROCUREMENT_CREDIT"
      SchemaDef.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table
      Dim FundRaisingProcurementId As CALNENIX.API.Core.LongValuePropertyInfo
      FundRaisingProcurementId = New CALNENIX.API.Core.LongValuePropertyInfo()
      With FundRaisingProcurementId
        .Name = "FundRaisingProcurementId"
        .ColumnName = "FND_PROCUREMENT_ID"
        .Type = GetType(System.Int64)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Fund Raising Procurement Id"
        .Description = "Fund Raising Procurement Id"
        .IsValueType = True
        .IsRequired = True
        ' Key positions 1 to 3 (procurement id, master customer id, sub customer id) form the
        ' composite key that the keyed Fill overload filters on.
        .KeyPosition = 1
        .MinValue = 0
        ' Allows 0 through twelve nines, well inside the Int64 range.
        .MaxValue = 999999999999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Restricted
        .TypeRef = "BIGINT"
      End With
      SchemaDef.Add(FundRaisingProcurementId)
      Dim MasterCustomerId As CALNENIX.API.Core.StringValuePropertyInfo
      MasterCustomerId = New CALNENIX.API.Core.StringValuePropertyInfo()
      With MasterCustomerId
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Master Customer Id"
        .Description = "Master Customer Id"
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        ' The maximum length comes from the runtime CustomerIDLength parameter rather than a fixed
        ' number. The value is also configured for upper-case and left padding with the '0'
        ' character and an empty prefix.
        .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength 
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
        .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"C
        .PaddingPrefix = ""
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Restricted
        .TypeRef = "CUSTOMER_ID"
      End With
      SchemaDef.Add(MasterCustomerId)
      Dim SubCustomerId As CALNENIX.API.Core.IntegerValuePropertyInfo
      SubCustomerId = New CALNENIX.API.Core.IntegerValuePropertyInfo()
      With SubCustomerId
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(System.Int32)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Sub Customer Id"
        .Description = "Sub Customer Id"
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 3
        ' Defaults to 0 and is limited to 0 through 999.
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Restricted
        .TypeRef = "SUB_SEQUENCE"
      End With
      SchemaDef.Add(SubCustomerId)
      ' Not required and not part of the key; it is one of the four values linking a credit to a
      ' customer address detail below.
      Dim CustomerAddressId As CALNENIX.API.Core.LongValuePropertyInfo
      CustomerAddressId = New CALNENIX.API.Core.LongValuePropertyInfo()
      With CustomerAddressId
        .Name = "CustomerAddressId"
        .ColumnName = "CUS_ADDRESS_ID"
        .Type = GetType(System.Int64)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Customer Address Id"
        .Description = "Customer Address Id"
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Restricted
        .TypeRef = "NUMERIC_ID"
      End With
      SchemaDef.Add(CustomerAddressId)
      Dim ContactPhone As CALNENIX.API.Core.StringValuePropertyInfo
      ContactPhone = New CALNENIX.API.Core.StringValuePropertyInfo()
      With ContactPhone
        .Name = "ContactPhone"
        .ColumnName = "CONTACT_PHONE"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Contact Phone"
        .Description = "Contact Phone"
        .IsValueType = True
        ' Phone numbers are capped at 25 characters, with no pattern check.
        .MaxLength = 25
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Restricted
        .TypeRef = "PHONE_NUMBER"
      End With
      SchemaDef.Add(ContactPhone)
      Dim ContactEmail As CALNENIX.API.Core.StringValuePropertyInfo
      ContactEmail = New CALNENIX.API.Core.StringValuePropertyInfo()
      With ContactEmail
        .Name = "ContactEmail"
        .ColumnName = "CONTACT_EMAIL"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Contact Email"
        .Description = "Contact Email"
        .IsValueType = True
        .MaxLength = 100
        .ValidationExpression = "^.+@[\w-]+\.\w+"
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Restricted
        .TypeRef = "EMAIL_ADDRESS"
      End With
      SchemaDef.Add(ContactEmail)
      Dim CreditPercent As CALNENIX.API.Core.DecimalValuePropertyInfo
      CreditPercent = New CALNENIX.API.Core.DecimalValuePropertyInfo()
      With CreditPercent
        .Name = "CreditPercent"
        .ColumnName = "CREDIT_PCT"
        .Type = GetType(System.Decimal)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Credit Percent"
        .Description = "Credit Percent"
        .IsValueType = True
        .MinValue = 0D
        ' The range is 0 to 999.999, so values above 100 pass this check.
        .MaxValue = 999.999D
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Restricted
        .TypeRef = "PERCENTAGE"
      End With
      SchemaDef.Add(CreditPercent)
      Dim CreditAmount As CALNENIX.API.Core.DecimalValuePropertyInfo
      CreditAmount = New CALNENIX.API.Core.DecimalValuePropertyInfo()
      With CreditAmount
        .Name = "CreditAmount"
        .ColumnName = "CREDIT_AMT"
        .Type = GetType(System.Decimal)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Credit Amount"
        .Description = "Credit Amt"
        .IsValueType = True
        .MinValue = 0D
        ' Amounts run from 0 to 9999999999999.99, two decimal places.
        .MaxValue = 9999999999999.99D
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Restricted
        .TypeRef = "AMOUNT"
      End With
      SchemaDef.Add(CreditAmount)
      Dim AnonymousFlag As CALNENIX.API.Core.BooleanValuePropertyInfo
      AnonymousFlag = New CALNENIX.API.Core.BooleanValuePropertyInfo()
      With AnonymousFlag
        .Name = "AnonymousFlag"
        .ColumnName = "ANONYMOUS_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Anonymous"
        .Description = "Anonymous"
        .IsValueType = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Restricted
        ' Boolean flag stored under the YES_NO database type.
        .TypeRef = "YES_NO"
      End With
      SchemaDef.Add(AnonymousFlag)
      Dim FundRaisingCreditId As CALNENIX.API.Core.LongValuePropertyInfo
      FundRaisingCreditId = New CALNENIX.API.Core.LongValuePropertyInfo()
      With FundRaisingCreditId
        .Name = "FundRaisingCreditId"
        .ColumnName = "FND_CREDIT_ID"
        .Type = GetType(System.Int64)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Fund Raising Credit Id"
        .Description = "Fund Raising Credit Id"
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Restricted
        .TypeRef = "NUMERIC_ID"
      End With
      SchemaDef.Add(FundRaisingCreditId)
      Dim AddedBy As CALNENIX.API.Core.StringValuePropertyInfo
      AddedBy = New CALNENIX.API.Core.StringValuePropertyInfo()
      With AddedBy
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Added By"
        .Description = "Added By"
        .IsValueType = True
        ' AddedBy is required, limited to 20 characters and configured for upper-case.
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Restricted
        .TypeRef = "USER_ID"
      End With
      SchemaDef.Add(AddedBy)
      Dim AddedOn As CALNENIX.API.Core.DateValuePropertyInfo
      AddedOn = New CALNENIX.API.Core.DateValuePropertyInfo()
      With AddedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Added On"
        .Description = "Added On"
        .IsValueType = True
        .IsRequired = True
        ' This default is evaluated once when the schema is built, so it holds that day's date at
        ' midnight rather than the date each item is created.
        .DefaultValue = Date.Today.Date
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Restricted
        .TypeRef = "datetime"
      End With
      SchemaDef.Add(AddedOn)
      Dim ChangedBy As CALNENIX.API.Core.StringValuePropertyInfo
      ChangedBy = New CALNENIX.API.Core.StringValuePropertyInfo()
      With ChangedBy
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Changed By"
        .Description = "Changed By"
        .IsValueType = True
        ' Unlike AddedBy, ChangedBy and ChangedOn are not required.
        .MaxLength = 20
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Restricted
        .TypeRef = "USER_ID"
      End With
      SchemaDef.Add(ChangedBy)
      Dim ChangedOn As CALNENIX.API.Core.DateValuePropertyInfo
      ChangedOn = New CALNENIX.API.Core.DateValuePropertyInfo()
      With ChangedOn
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Changed On"
        .Description = "Changed On"
        .IsValueType = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Restricted
        .TypeRef = "datetime"
      End With
      SchemaDef.Add(ChangedOn)
      Dim ConcurrencyId As CALNENIX.API.Core.LongValuePropertyInfo
      ConcurrencyId = New CALNENIX.API.Core.LongValuePropertyInfo()
      With ConcurrencyId
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(System.Int64)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Concurrency Id"
        .Description = "Concurrency Id"
        .IsValueType = True
        ' ConcurrencyId is required, defaults to 0 and shares the 0 to 999999999999 range of the
        ' id columns.
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Restricted
        .TypeRef = "CONCURRENCY_ID"
      End With
      SchemaDef.Add(ConcurrencyId)
      ' Code property whose values are looked up as code type ADDRESS_TYPE in subsystem CUS; its
      ' Type is AppCode rather than a primitive.
      Dim CustomerAddressTypeCode As CALNENIX.API.Core.CodePropertyInfo
      CustomerAddressTypeCode = New CALNENIX.API.Core.CodePropertyInfo()
      With CustomerAddressTypeCode
        .Name = "CustomerAddressTypeCode"
        .ColumnName = "CUS_ADDRESS_TYPE_CODE"
        .IsValueType = True
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
        .Type = GetType(CALNENIX.API.Core.AppCode)
        .Caption = "Customer Address"
        .Description = "Customer Address"
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Restricted
        .Parameters.Add(new CodeParameter("Type","ADDRESS_TYPE", False))
        .Parameters.Add(new CodeParameter("Subsystem","CUS", False))
      End With
      SchemaDef.Add(CustomerAddressTypeCode)
      ' Links each credit to at most one customer (0 to 1 occurrences) in the customer collection,
      ' matched on MasterCustomerId and SubCustomerId. No ColumnName is set, so no column of this
      ' table maps to it.
      Dim CreditCustomerInfo As CALNENIX.API.Core.ListPropertyInfo
      CreditCustomerInfo = New CALNENIX.API.Core.ListPropertyInfo()
      With CreditCustomerInfo
       .Name = "CreditCustomerInfo"
       .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
       .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
       .Caption = "Credit Customer"
       .Description = "Credit Customer Info"
       .IsValueType = False
       .Relationship.TargetCollectionInterface=GetType(CALNENIX.API.CustomerInfo.ICustomers)
       .Relationship.MinOccurs = 0
       .Relationship.MaxOccurs = 1
       .Relationship.Add(New RelationshipPair("MasterCustomerId","MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.Default))
       .Relationship.Add(New RelationshipPair("SubCustomerId","SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.Default))
       ' The link is declared Composite.
       .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Composite
       .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Restricted
      End With
      SchemaDef.Add(CreditCustomerInfo)
      ' Links to at most one customer address detail, matched on four values.
      Dim CreditCustomerAddressInfo As CALNENIX.API.Core.ListPropertyInfo
      CreditCustomerAddressInfo = New CALNENIX.API.Core.ListPropertyInfo()
      With CreditCustomerAddressInfo
       .Name = "CreditCustomerAddressInfo"
       .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
       .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
       .Caption = "Credit Customer Address"
       .Description = "Credit Customer Address Info"
       .IsValueType = False
       .Relationship.TargetCollectionInterface=GetType(CALNENIX.API.CustomerInfo.ICustomerAddressDetails)
       .Relationship.MinOccurs = 0
       .Relationship.MaxOccurs = 1
       .Relationship.Add(New RelationshipPair("MasterCustomerId","MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.Default))
       .Relationship.Add(New RelationshipPair("SubCustomerId","SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.Default))
       .Relationship.Add(New RelationshipPair("CustomerAddressId","CustomerAddressId", True, CALNENIX.Enumerations.ValuePropogationFlags.Default))
       ' This is the only pair whose names differ: the local CustomerAddressTypeCode matches
       ' AddressTypeCode on the address detail.
       .Relationship.Add(New RelationshipPair("CustomerAddressTypeCode","AddressTypeCode", True, CALNENIX.Enumerations.ValuePropogationFlags.Default))
       .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Composite
       .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Restricted
      End With
      SchemaDef.Add(CreditCustomerAddressInfo)
      ' A string-typed value with no ColumnName, so it is not mapped to a column of
      ' FND_PROCUREMENT_CREDIT.
      Dim CreditCustomerName As CALNENIX.API.Core.ObjectValuePropertyInfo
      CreditCustomerName = New CALNENIX.API.Core.ObjectValuePropertyInfo()
      With CreditCustomerName
        .Name = "CreditCustomerName"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Customer Name"
        .Description = "Credit Customer Name"
        .IsValueType = True
        .AccessModifier=CALNENIX.Enumerations.AccessModifiers.Restricted
      End With
      SchemaDef.Add(CreditCustomerName)
      ' The schema takes effect only once added to Schemas; each property definition above reaches
      ' the collection only through SchemaDef.
      Schemas.Add(SchemaDef) 
    End Sub 'InitializeSchema

    '***************************************
    '*****     Factory Methods            **
    '***************************************
    
    Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' Resolves the concrete item type from the item interface, the same mapping InitializeClass
      ' uses for _ItemType.
      Dim oType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementCredit))
      ' See if the interface object type has implemented a shared overload for this function
      Dim method As MethodInfo = oType.GetMethod("PropertyDescriptors",BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)

      ' If not, call the base method
      If method Is Nothing Then 
        ' Without such a method, the descriptors come from standard TypeDescriptor reflection over
        ' the concrete item type.
        Return TypeDescriptor.GetProperties(oType)
      Else ' call the overload implemented in BaseType or Derived Type
        ' The method is static, so it is invoked with no target and no arguments, and its result
        ' is cast back to PropertyDescriptorCollection.
        Return CType(method.Invoke(Nothing,Nothing), PropertyDescriptorCollection)
      End If 

    End Function
    
  End Class
  ' END IMPLEMENTATION CLASS 
End Namespace
