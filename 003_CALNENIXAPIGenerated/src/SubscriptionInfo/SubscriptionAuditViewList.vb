' Defines a typed collection of Subscription Audit View items on top of the generic
' BusinessObjectCollection, exposing them as ISubscriptionAuditView instead of IBusinessObject.
' InitializeClass names the list, sets its namespace and resolves the concrete list and item types
' from their interfaces through App.GetAPITypeForInterface. InitializeSchema then builds one
' schema that maps each item property to a column of the database view SUB_AUDIT_VW and registers
' it in Schemas; it reads _ListInterface, so it depends on InitializeClass having run first. The
' typed Item, Add, AddNew, CreateNew and Remove members only cast between the two interfaces
' around the base calls, and the shared PropertyDescriptors hands data binding the item type's
' descriptors.
Option Strict On
Imports System
Imports System.Collections.Generic
Imports CALNENIX
Imports CALNENIX.Shared
Imports CALNENIX.Enumerations

Namespace SubscriptionInfo

  ''' <summary>
  ''' (Generated)  A collection of Subscription Audit View objects
  ''' </summary>
  <System.Serializable(), System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True), System.ComponentModel.Description("A collection of Subscription Audit View objects")> _
  Public Class SubscriptionAuditViewList
    Inherits API.Core.BusinessObjectCollection
    Implements API.SubscriptionInfo.ISubscriptionAuditViewList

#Region "Initialize"

    ''' <summary>
    ''' Standard constructor.
    ''' </summary>
    Public Sub New()
      ' Parameterless construction; all set-up is left to the base constructor.
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Standard constructor.  Not used for objects in a list.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
      ' Forwards the organization and organization unit identifiers unchanged to the base
      ' constructor.
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Explicit StandAlone object constructor
    ''' </summary>
    ''' <param name="Name">The name of this collection when used as a StandAlone object</param>
    ''' <param name="ParentObject">The object that will serve as this object's parent when used as a compositional parent</param>
    Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)
      ' Forwards the collection name and the compositional parent unchanged to the base; a
      ' non-empty Name given here is kept by InitializeClass, which only fills in an empty one.
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor.  You must include this constructor if your object contains collections.
    ''' </summary>
    ''' <param name="info">The SerializationInfo to deserialize from.</param>
    ''' <param name="context">The streaming context (Remoting or Persistence).</param>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      ' Used when an instance of this Serializable class is rebuilt from a serialized stream; info
      ' and context go to the base untouched so it can restore its own state and contained items.
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Initialize the class with default values.  Required.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

      ' Only an empty Name is replaced with the default, so a name already set (for example
      ' through the StandAlone constructor) survives this step.
      If Name.Length.Equals(0) Then
        ' Default name, matching the class name.
        Name = "SubscriptionAuditViewList"
      End If

      ' Set the Namespace for the class
      CALNENIXNamespace = NamespaceEnum.SubscriptionInfo

      ' Set the type of list this is and the type of item this is
      _ListInterface = GetType(API.SubscriptionInfo.ISubscriptionAuditViewList)
      ' The concrete list type is looked up from the interface rather than hard-coded, so whatever
      ' type App maps to ISubscriptionAuditViewList is what gets recorded here.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      ' Item interface and type are resolved the same way as the list pair, so typed casts
      ' elsewhere in this class assume the items implement ISubscriptionAuditView.
      _ItemInterface = GetType(API.SubscriptionInfo.ISubscriptionAuditView)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region " ISubscriptionAuditViewList "
    ''' <summary>
    ''' Typed indexer that hides the base Item, so callers get ISubscriptionAuditView without
    ''' casting themselves.
    ''' </summary>
    Default Public Shadows ReadOnly Property Item(nIndex As Integer) As API.SubscriptionInfo.ISubscriptionAuditView Implements API.SubscriptionInfo.ISubscriptionAuditViewList.Item
      Get
        ' Bounds test against Items.Count; both comparisons are evaluated because And does not
        ' short-circuit, which is harmless here as neither has side effects.
        If nIndex >= 0 And nIndex < Items.Count Then
          ' The CType throws InvalidCastException if the stored object does not implement
          ' ISubscriptionAuditView.
          Return CType(MyBase.Item(nIndex), API.SubscriptionInfo.ISubscriptionAuditView)
        End If
        ' An out-of-range index yields Nothing instead of an exception: with three items, index 3
        ' or -1 both return Nothing, so callers must check for Nothing.
        Return Nothing
      End Get
    End Property

    ''' <summary>
    ''' Typed Add that shadows the base one; it is not part of the interface, so it is only
    ''' reachable through a variable typed as this class.
    ''' </summary>
    Public Shadows Function Add(ByVal Item As API.SubscriptionInfo.ISubscriptionAuditView) As Integer
      ' The item is widened to IBusinessObject so the base collection stores it; a Nothing
      ' argument passes through the cast as Nothing.
      MyBase.Add(CType(Item, API.Core.IBusinessObject))
      ' The returned index is derived from Count after the base call rather than from any base
      ' result: if the list held 4 items and the base appended one, Count is 5 and 4 is returned.
      Return Count - 1
    End Function

    ''' <summary>
    ''' Typed wrapper over the base AddNew, returning the same object cast to the item interface.
    ''' </summary>
    Public Shadows Function AddNew() As API.SubscriptionInfo.ISubscriptionAuditView Implements API.SubscriptionInfo.ISubscriptionAuditViewList.AddNew
      ' Throws InvalidCastException if the base produces an object that does not implement
      ' ISubscriptionAuditView.
      Return CType(MyBase.AddNew, API.SubscriptionInfo.ISubscriptionAuditView)
    End Function

    ''' <summary>
    ''' Builds an item through BaseCreateNew and, unlike AddNew here, explicitly marks it as new
    ''' before handing it back.
    ''' </summary>
    Public Function CreateNew() As API.SubscriptionInfo.ISubscriptionAuditView Implements API.SubscriptionInfo.ISubscriptionAuditViewList.CreateNew
      ' Held as IBusinessObject so IsNewObjectFlag can be set before the narrowing cast.
      Dim objItem As Core.IBusinessObject = BaseCreateNew()
      ' Flags the object as new so later code that checks IsNewObjectFlag treats it as not yet
      ' persisted.
      objItem.IsNewObjectFlag = True
      Return CType(objItem, API.SubscriptionInfo.ISubscriptionAuditView)
    End Function

    ''' <summary>
    ''' Typed Remove satisfying the list interface; it overloads rather than shadows, so the base
    ''' Remove taking IBusinessObject stays callable.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As API.SubscriptionInfo.ISubscriptionAuditView) Implements API.SubscriptionInfo.ISubscriptionAuditViewList.Remove
      ' The item is widened to IBusinessObject so the base can locate and remove it.
      MyBase.Remove(CType(Item, API.Core.IBusinessObject))
    End Sub

#End Region

#Region "Schema Information"

    ''' <summary>
    ''' Setup the fixed schema information about this object.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      ' Schema describing every property of one audit view row; built in a local and registered
      ' only at the end.
      Dim oSchema As API.Core.ISchema

      oSchema = New API.Core.Schema
      With oSchema
        ' The schema is named after the list interface's full name, so _ListInterface must already
        ' be set by InitializeClass or this line throws NullReferenceException.
        .Name = _ListInterface.FullName
        .ItemCaption = "Subscription Audit View"
        ' Items come from this database view; DatabaseObjectType on the next line records that it
        ' is a view rather than a table.
        .TableName = "SUB_AUDIT_VW"
        .DatabaseObjectType = Core.DatabaseObjectTypeEnum.View

        ' MasterCustomerId
        Dim MasterCustomerIdPropertyInfo As New API.Core.StringValuePropertyInfo
        With MasterCustomerIdPropertyInfo
          .Name = "MasterCustomerId"
          .ColumnName = "Master_Customer_ID"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Master Customer Id"
          .Description = "This value property displays the Master Customer ID."
          .IsValueType = True
          .IsRequired = True
          ' The maximum length is not fixed but read at run time from the application's
          ' CustomerIDLength parameter and converted with CInt, so it follows that setting.
          .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
          .Capitalization = CapitalizationRuleEnum.CapitalizeAll
          ' Padding is switched on with "0" as the pad character and an empty prefix, so no extra
          ' leading text is added in front of the padded value.
          .PaddingDirection = StringPaddingDirectionEnum.DO_PADDING
          .PaddingCharacter = "0"c
          .PaddingPrefix = ""
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "CUSTOMER_ID"
        End With
        ' Each property info is added to the schema in turn, so the order of these Add calls is
        ' the order the properties are registered.
        .Add(MasterCustomerIdPropertyInfo)

        ' SubCustomerId
        Dim SubCustomerIdPropertyInfo As New API.Core.IntegerValuePropertyInfo
        With SubCustomerIdPropertyInfo
          .Name = "SubCustomerId"
          .ColumnName = "Sub_Customer_ID"
          .Type = GetType(Int32)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Sub Customer Id"
          .Description = "This value property displays the Sub Customer ID."
          .IsValueType = True
          .IsRequired = True
          ' Range -999 to 999 inclusive; the same bounds are used for the decimal OrderLineNumber
          ' and SubscriptionLength below.
          .MinValue = -999
          .MaxValue = 999
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "SUB_SEQUENCE"
        End With
        .Add(SubCustomerIdPropertyInfo)

        ' Publication
        Dim PublicationPropertyInfo As New API.Core.StringValuePropertyInfo
        With PublicationPropertyInfo
          .Name = "Publication"
          .ColumnName = "Publication"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Publication"
          .Description = "This value property displays the Publication name."
          .IsValueType = True
          ' Free-text columns typed as varchar use 8000 as their maximum length; the address, city
          ' and state fields below use shorter limits.
          .MaxLength = 8000
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "varchar"
        End With
        .Add(PublicationPropertyInfo)

        ' AuditedIssueNumber
        Dim AuditedIssueNumberPropertyInfo As New API.Core.StringValuePropertyInfo
        With AuditedIssueNumberPropertyInfo
          .Name = "AuditedIssueNumber"
          .ColumnName = "Audited_Issue_Number"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Audited Issue Number"
          .Description = "This value property displays the Issue Number of the Audited Issue."
          .IsValueType = True
          .MaxLength = 8000
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "varchar"
        End With
        .Add(AuditedIssueNumberPropertyInfo)

        ' AuditedIssueDate
        Dim AuditedIssueDatePropertyInfo As New API.Core.DateValuePropertyInfo
        With AuditedIssueDatePropertyInfo
          .Name = "AuditedIssueDate"
          .ColumnName = "Audited_Issue_Date"
          .Type = GetType(DateTime)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Audited Issue Date"
          .Description = "This value property displays the issue date of the audited issue."
          .IsValueType = True
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "datetime"
        End With
        .Add(AuditedIssueDatePropertyInfo)

        ' CustomerType
        Dim CustomerTypePropertyInfo As New API.Core.StringValuePropertyInfo
        With CustomerTypePropertyInfo
          .Name = "CustomerType"
          .ColumnName = "Customer_Type"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Customer Type"
          .Description = "This value property displays the Customer Type (i.e., C, I, S). "
          .IsValueType = True
          .MaxLength = 8000
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "varchar"
        End With
        .Add(CustomerTypePropertyInfo)

        ' CustomerName
        Dim CustomerNamePropertyInfo As New API.Core.StringValuePropertyInfo
        With CustomerNamePropertyInfo
          .Name = "CustomerName"
          .ColumnName = "Customer_Name"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Customer Name"
          .Description = "This value property displays the customer's name. "
          .IsValueType = True
          .MaxLength = 8000
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "varchar"
        End With
        .Add(CustomerNamePropertyInfo)

        ' JobTitle
        Dim JobTitlePropertyInfo As New API.Core.StringValuePropertyInfo
        With JobTitlePropertyInfo
          .Name = "JobTitle"
          .ColumnName = "Job_Title"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Job Title"
          .Description = "This value property displays the customer's job title."
          .IsValueType = True
          .MaxLength = 8000
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "varchar"
        End With
        .Add(JobTitlePropertyInfo)

        ' Address1
        Dim Address1PropertyInfo As New API.Core.StringValuePropertyInfo
        With Address1PropertyInfo
          .Name = "Address1"
          .ColumnName = "ADDRESS_1"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Address 1"
          .Description = "This value property displays the fist line of the customer's address."
          .IsValueType = True
          ' Each of the four address lines is limited to 80 characters and shares the ADDRESS_LINE
          ' type reference.
          .MaxLength = 80
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "ADDRESS_LINE"
        End With
        .Add(Address1PropertyInfo)

        ' Address2
        Dim Address2PropertyInfo As New API.Core.StringValuePropertyInfo
        With Address2PropertyInfo
          .Name = "Address2"
          .ColumnName = "ADDRESS_2"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Address 2"
          .Description = "This value property displays the second line of the customer's address."
          .IsValueType = True
          .MaxLength = 80
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "ADDRESS_LINE"
        End With
        .Add(Address2PropertyInfo)

        ' Address3
        Dim Address3PropertyInfo As New API.Core.StringValuePropertyInfo
        With Address3PropertyInfo
          .Name = "Address3"
          .ColumnName = "ADDRESS_3"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Address 3"
          .Description = "This value property displays the third line of the customer's address."
          .IsValueType = True
          .MaxLength = 80
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "ADDRESS_LINE"
        End With
        .Add(Address3PropertyInfo)

        ' Address4
        Dim Address4PropertyInfo As New API.Core.StringValuePropertyInfo
        With Address4PropertyInfo
          .Name = "Address4"
          .ColumnName = "ADDRESS_4"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Address 4"
          .Description = "This value property displays the fourth line of the customer's address."
          .IsValueType = True
          .MaxLength = 80
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "ADDRESS_LINE"
        End With
        .Add(Address4PropertyInfo)

        ' City
        Dim CityPropertyInfo As New API.Core.StringValuePropertyInfo
        With CityPropertyInfo
          .Name = "City"
          .ColumnName = "City"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "City"
          .Description = "This value property displays the city associated with the customer's address."
          .IsValueType = True
          .MaxLength = 40
          ' City text is capitalized on the first letter of each word, whereas State below is
          ' fully upper-cased.
          .Capitalization = CapitalizationRuleEnum.CapitalizeFirstOfEachWord
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "ADDRESS_CITY"
        End With
        .Add(CityPropertyInfo)

        ' State
        Dim StatePropertyInfo As New API.Core.StringValuePropertyInfo
        With StatePropertyInfo
          .Name = "State"
          .ColumnName = "State"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "State"
          .Description = "This value property displays the state associated with the customer's address."
          .IsValueType = True
          .MaxLength = 40
          ' State is upper-cased in full and limited to 40 characters under the STATE_CODE type
          ' reference.
          .Capitalization = CapitalizationRuleEnum.CapitalizeAll
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "STATE_CODE"
        End With
        .Add(StatePropertyInfo)

        ' Zip
        Dim ZipPropertyInfo As New API.Core.StringValuePropertyInfo
        With ZipPropertyInfo
          .Name = "Zip"
          .ColumnName = "Zip"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Zip"
          .Description = "This value property displays the zip code associated with the customer's address."
          .IsValueType = True
          .MaxLength = 8000
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "varchar"
        End With
        .Add(ZipPropertyInfo)

        ' Country
        Dim CountryPropertyInfo As New API.Core.StringValuePropertyInfo
        With CountryPropertyInfo
          .Name = "Country"
          .ColumnName = "Country"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Country"
          .Description = "This value property displays the country associated with the customer's address."
          .IsValueType = True
          .MaxLength = 8000
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "varchar"
        End With
        .Add(CountryPropertyInfo)

        ' OrderNumber
        Dim OrderNumberPropertyInfo As New API.Core.StringValuePropertyInfo
        With OrderNumberPropertyInfo
          .Name = "OrderNumber"
          .ColumnName = "Order_No"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Order Number"
          .Description = "This value property displays the order number."
          .IsValueType = True
          .IsRequired = True
          ' Order numbers are limited to 10 characters and are required.
          .MaxLength = 10
          ' Unlike MasterCustomerId, padding here carries a prefix of "1" together with the "0"
          ' pad character.
          .PaddingDirection = StringPaddingDirectionEnum.DO_PADDING
          .PaddingCharacter = "0"c
          .PaddingPrefix = "1"
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "ORDER_NO"
        End With
        .Add(OrderNumberPropertyInfo)

        ' OrderStartIssueDate
        Dim OrderStartIssueDatePropertyInfo As New API.Core.DateValuePropertyInfo
        With OrderStartIssueDatePropertyInfo
          .Name = "OrderStartIssueDate"
          .ColumnName = "ORDER_START_ISSUE_DATE"
          .Type = GetType(DateTime)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Order Start Issue Date"
          .Description = "This value property displays the date the first issue was ordered."
          .IsValueType = True
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "datetime"
        End With
        .Add(OrderStartIssueDatePropertyInfo)

        ' OrderEndIssueDate
        Dim OrderEndIssueDatePropertyInfo As New API.Core.DateValuePropertyInfo
        With OrderEndIssueDatePropertyInfo
          .Name = "OrderEndIssueDate"
          .ColumnName = "ORDER_END_ISSUE_DATE"
          .Type = GetType(DateTime)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Order End Issue Date"
          .Description = "This value property displays the date of the last issue in the order."
          .IsValueType = True
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "datetime"
        End With
        .Add(OrderEndIssueDatePropertyInfo)

        ' OrderLineNumber
        Dim OrderLineNumberPropertyInfo As New API.Core.DecimalValuePropertyInfo
        With OrderLineNumberPropertyInfo
          .Name = "OrderLineNumber"
          .ColumnName = "Order_Line_No"
          .Type = GetType(Decimal)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Order Line Number"
          .Description = "This value property displays the order line number."
          .IsValueType = True
          .IsRequired = True
          ' Decimal range -999 to 999 inclusive, the same bounds as SubCustomerId but held as
          ' Decimal.
          .MinValue = -999
          .MaxValue = 999
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "numeric"
        End With
        .Add(OrderLineNumberPropertyInfo)

        ' SubscriptionLength
        Dim SubscriptionLengthPropertyInfo As New API.Core.DecimalValuePropertyInfo
        With SubscriptionLengthPropertyInfo
          .Name = "SubscriptionLength"
          .ColumnName = "SUBSCRIPTION_LENGTH"
          .Type = GetType(Decimal)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Subscription Length"
          .Description = "This value property displays the subscription length."
          .IsValueType = True
          .IsRequired = True
          ' Subscription length is required and bounded to -999 through 999 like the order line
          ' number.
          .MinValue = -999
          .MaxValue = 999
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "numeric"
        End With
        .Add(SubscriptionLengthPropertyInfo)

        ' OrderStartIssueNumber
        Dim OrderStartIssueNumberPropertyInfo As New API.Core.StringValuePropertyInfo
        With OrderStartIssueNumberPropertyInfo
          .Name = "OrderStartIssueNumber"
          .ColumnName = "Order_Start_Issue_Number"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Order Start Issue Number"
          .Description = "This value property displays the first issue's issue number."
          .IsValueType = True
          .MaxLength = 8000
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "varchar"
        End With
        .Add(OrderStartIssueNumberPropertyInfo)

        ' OrderEndIssueNumber
        Dim OrderEndIssueNumberPropertyInfo As New API.Core.StringValuePropertyInfo
        With OrderEndIssueNumberPropertyInfo
          .Name = "OrderEndIssueNumber"
          .ColumnName = "Order_End_Issue_Number"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Order End Issue Number"
          .Description = "This value property displays the last issue's issue number."
          .IsValueType = True
          .MaxLength = 8000
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "varchar"
        End With
        .Add(OrderEndIssueNumberPropertyInfo)

        ' NoOfIssues
        Dim NoOfIssuesPropertyInfo As New API.Core.StringValuePropertyInfo
        ' Declared as String with a varchar type reference, so the issue count reaches callers as
        ' text and any arithmetic must parse it first.
        With NoOfIssuesPropertyInfo
          .Name = "NoOfIssues"
          .ColumnName = "NO_OF_ISSUES"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "No Of Issues"
          .Description = "This value property displays the number of issue the customer received."
          .IsValueType = True
          .MaxLength = 8000
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "varchar"
        End With
        .Add(NoOfIssuesPropertyInfo)

        ' Copies
        Dim CopiesPropertyInfo As New API.Core.StringValuePropertyInfo
        ' Copies is also held as String, not a number, with the same 8000 limit as the other
        ' varchar columns.
        With CopiesPropertyInfo
          .Name = "Copies"
          .ColumnName = "Copies"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Copies"
          .Description = "This value property displays the number of copies received."
          .IsValueType = True
          .MaxLength = 8000
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "varchar"
        End With
        .Add(CopiesPropertyInfo)

        ' OrderPrice
        Dim OrderPricePropertyInfo As New API.Core.StringValuePropertyInfo
        ' Order price is held as String, so formatting and parsing of the amount are left to the
        ' caller.
        With OrderPricePropertyInfo
          .Name = "OrderPrice"
          .ColumnName = "Order_Price"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Order Price"
          .Description = "This value property displays the price of the subscription order."
          .IsValueType = True
          .MaxLength = 8000
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "varchar"
        End With
        .Add(OrderPricePropertyInfo)

        ' QualificationStatus
        Dim QualificationStatusPropertyInfo As New API.Core.StringValuePropertyInfo
        With QualificationStatusPropertyInfo
          .Name = "QualificationStatus"
          .ColumnName = "QUALIFICATION_STATUS"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Qualification Status"
          .Description = "This value property displays the qualification status."
          .IsValueType = True
          .MaxLength = 8000
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "varchar"
        End With
        .Add(QualificationStatusPropertyInfo)

        ' QualificationType
        Dim QualificationTypePropertyInfo As New API.Core.StringValuePropertyInfo
        With QualificationTypePropertyInfo
          .Name = "QualificationType"
          .ColumnName = "QUALIFICATION_TYPE"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Qualification Type"
          .Description = "This value property displays the qualification type."
          .IsValueType = True
          .MaxLength = 8000
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "varchar"
        End With
        .Add(QualificationTypePropertyInfo)

        ' QualificationDate
        Dim QualificationDatePropertyInfo As New API.Core.DateValuePropertyInfo
        With QualificationDatePropertyInfo
          .Name = "QualificationDate"
          .ColumnName = "Qualification_Date"
          .Type = GetType(DateTime)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Qualification Date"
          .Description = "This value property displays the qualification date."
          .IsValueType = True
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "datetime"
        End With
        .Add(QualificationDatePropertyInfo)

        ' Subqualmeth
        Dim SubqualmethPropertyInfo As New API.Core.StringValuePropertyInfo
        ' Property name and caption are kept as the column name in mixed case; the same pattern is
        ' used for the other SUB-prefixed columns that follow.
        With SubqualmethPropertyInfo
          .Name = "Subqualmeth"
          .ColumnName = "SUBQUALMETH"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Subqualmeth"
          .Description = "This value property displays the qualification method of the subscription."
          .IsValueType = True
          .MaxLength = 8000
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "varchar"
        End With
        .Add(SubqualmethPropertyInfo)

        ' Subindustry
        Dim SubindustryPropertyInfo As New API.Core.StringValuePropertyInfo
        With SubindustryPropertyInfo
          .Name = "Subindustry"
          .ColumnName = "SUBINDUSTRY"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Subindustry"
          .Description = "This value property displays the industry the subscriber is in."
          .IsValueType = True
          .MaxLength = 8000
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "varchar"
        End With
        .Add(SubindustryPropertyInfo)

        ' Subjobfun
        Dim SubjobfunPropertyInfo As New API.Core.StringValuePropertyInfo
        With SubjobfunPropertyInfo
          .Name = "Subjobfun"
          .ColumnName = "SUBJOBFUN"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Subjobfun"
          .Description = "This value property displays the job function of the subscriber."
          .IsValueType = True
          .MaxLength = 8000
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "varchar"
        End With
        .Add(SubjobfunPropertyInfo)

        ' Sunjobtitle
        Dim SunjobtitlePropertyInfo As New API.Core.StringValuePropertyInfo
        ' The name Sunjobtitle matches its column SUNJOBTITLE exactly, so renaming it would break
        ' the column mapping.
        With SunjobtitlePropertyInfo
          .Name = "Sunjobtitle"
          .ColumnName = "SUNJOBTITLE"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Sunjobtitle"
          .Description = "This value property displays the subscriber's job title."
          .IsValueType = True
          .MaxLength = 8000
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "varchar"
        End With
        .Add(SunjobtitlePropertyInfo)

        ' Subsiccode
        Dim SubsiccodePropertyInfo As New API.Core.StringValuePropertyInfo
        With SubsiccodePropertyInfo
          .Name = "Subsiccode"
          .ColumnName = "SUBSICCODE"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Subsiccode"
          .Description = "This value property displays the subscription SIC code."
          .IsValueType = True
          .MaxLength = 8000
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "varchar"
        End With
        .Add(SubsiccodePropertyInfo)

        ' Subcompsize
        Dim SubcompsizePropertyInfo As New API.Core.StringValuePropertyInfo
        With SubcompsizePropertyInfo
          .Name = "Subcompsize"
          .ColumnName = "SUBCOMPSIZE"
          .Type = GetType(String)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Subcompsize"
          .Description = "This value property displays the company size of the subscriber."
          .IsValueType = True
          .MaxLength = 8000
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "varchar"
        End With
        .Add(SubcompsizePropertyInfo)

        ' PaidFlag
        Dim PaidFlagPropertyInfo As New API.Core.BooleanValuePropertyInfo
        ' A Boolean property whose column uses the YES_NO type reference.
        With PaidFlagPropertyInfo
          .Name = "PaidFlag"
          .ColumnName = "PAID_FLAG"
          .Type = GetType(Boolean)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Paid Flag"
          .Description = "This value property allows for the setting of the 'Paid' flag."
          .IsValueType = True
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "YES_NO"
        End With
        .Add(PaidFlagPropertyInfo)

        ' ProcessDate
        Dim ProcessDatePropertyInfo As New API.Core.DateValuePropertyInfo
        With ProcessDatePropertyInfo
          .Name = "ProcessDate"
          .ColumnName = "Process_Date"
          .Type = GetType(DateTime)
          .PropertyType = PropertyTypeEnum.ValueProperty
          .Caption = "Process Date"
          .Description = "This value property displays the process date for the subscription."
          .IsValueType = True
          .AccessModifier = AccessModifiers.Internal
          .TypeRef = "datetime"
        End With
        .Add(ProcessDatePropertyInfo)

        ' AddressAnalysisCode
        Dim AddressAnalysisCodePropertyInfo As New API.Core.CodePropertyInfo
        ' The one code property in this schema; it is set up through CodePropertyInfo rather than
        ' a value property info.
        With AddressAnalysisCodePropertyInfo
          .Name = "AddressAnalysisCode"
          .ColumnName = "Address_Analysis_Code"
          .IsValueType = True
          ' Marked as a CodeProperty and typed as AppCode, so its value is a code object rather
          ' than a plain string.
          .PropertyType = PropertyTypeEnum.CodeProperty
          .Type = GetType(API.Core.AppCode)
          .Caption = "Address Analysis Code"
          .Description = "This code property displays the Address Analysis code."
          ' Required, like the identifier, order number, line number and subscription length
          ' properties.
          .IsRequired = True
          .AccessModifier = AccessModifiers.Internal
          ' A single CodeParameter named Type with value Address_Analysis_Code is attached to this
          ' property's parameter list.
          .Parameters.Add(New API.Core.CodeParameter("Type", "Address_Analysis_Code", False))
        End With
        .Add(AddressAnalysisCodePropertyInfo)

      End With
      ' Registers the finished schema with the collection; all property infos were added to
      ' oSchema above before this point.
      Schemas.Add(oSchema)
    End Sub

    ''' <summary>
    ''' Shared so that data binding can get item property descriptors without an instance; it
    ''' shadows the base version.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' Resolves the concrete item type from the interface, the same lookup InitializeClass uses,
      ' since a shared method cannot read _ItemType.
      Dim returnType As Type = App.GetAPITypeForInterface(GetType(API.SubscriptionInfo.ISubscriptionAuditView))
      ' Searches for a public static PropertyDescriptors method, including ones declared on base
      ' types because of FlattenHierarchy.
      Dim mInfo As System.Reflection.MethodInfo = returnType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
      ' With no such method on the item type, the standard reflection-based descriptors for that
      ' type are used instead.
      If mInfo Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(returnType)
      Else
        ' Invoked with a Nothing target and no arguments because the method is static and
        ' parameterless; the result is cast to PropertyDescriptorCollection.
        Return CType(mInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function
#End Region

  End Class


End Namespace
