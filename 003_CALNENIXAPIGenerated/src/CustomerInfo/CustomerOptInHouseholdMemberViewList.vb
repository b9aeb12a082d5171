' Holds customer opt-in household member view rows as a typed list on top of the shared
' business-object collection base. InitializeClass records the list and item interfaces and
' resolves a concrete type for each through App.GetAPITypeForInterface. InitializeSchema then
' describes every column of the underlying database view and appends that description to Schemas.
' Fill(CustomerOptInId) narrows a load to one opt-in by rebuilding the Filter before calling the
' parameterless Fill. Add, AddNew, CreateNew and Remove convert between the base object type and
' the item interface, and the shared PropertyDescriptors function gives binding code the item
' type's descriptors without needing a list instance.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo

  ''' <summary>
  ''' A collection of Customer Opt In Household Member View objects
  ''' </summary>
  <Serializable(),
      Description("A collection of Customer Opt In Household Member View objects"),
      ListBindable(True),
      Bindable(True)>
  Public Class CustomerOptInHouseholdMemberViewList
      Inherits CALNENIX.API.Core.BusinessObjectCollection
      Implements CALNENIX.API.CustomerInfo.ICustomerOptInHouseholdMemberViewList

#Region "Constructors"

      ''' <summary>
      ''' Creates a list with whatever defaults the base constructor sets. Name can still be empty
      ''' at this point; InitializeClass covers that case by assigning the class name.
      ''' </summary>
      Public Sub New()
          MyBase.New()
      End Sub

      ''' <summary>
      ''' Passes the organization and organization unit identifiers straight to the base
      ''' constructor. This class adds no checks of its own, so empty or Nothing values reach the
      ''' base unchanged.
      ''' </summary>
      Public Sub New(ByVal OrgId As String,
                     ByVal OrgUnitId As String)
          MyBase.New(OrgId, OrgUnitId)
      End Sub

      ''' <summary>
      ''' Builds the list as a named child of another business object. InitializeClass replaces Name
      ''' only when its length is zero, so a non-empty Name given here is kept by that method.
      ''' </summary>
      Public Sub New(ByVal Name As String,
                     ByVal ParentObject As IBusinessObject)
          MyBase.New(Name, ParentObject)
      End Sub

      ''' <summary>
      ''' The serializer calls this constructor when it rebuilds the list from a SerializationInfo.
      ''' Reading the stored state is left entirely to the base, because this class declares no
      ''' fields of its own.
      ''' </summary>
      Public Sub New(ByVal info As SerializationInfo,
                     ByVal context As StreamingContext)

          MyBase.New(info, context)

      End Sub

#End Region

      ''' <summary>
      ''' Initialize the class.
      ''' </summary>
      Protected Overrides Sub InitializeClass()
          ' A blank Name falls back to the class name. Name is read through Length directly, so it
          ' must not be Nothing when this runs.
          If Name.Length = 0 Then
              Name = "CustomerOptInHouseholdMemberViewList"
          End If
          ' Tags the list as belonging to the CustomerInfo namespace of the enumeration, which
          ' sets it apart from collections in other areas.
          MyBase.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CustomerInfo
          ' The interface must be assigned before the next line, because that line resolves the
          ' concrete list type from _ListInterface. Without this assignment, the lookup and the
          ' schema name built in InitializeSchema would both see Nothing.
          MyBase._ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerOptInHouseholdMemberViewList)
          MyBase._ListType = App.GetAPITypeForInterface(_ListInterface)
          ' The item interface and item type follow the same two-step order. The concrete type is
          ' whatever App maps this interface to, so changing the interface here changes which
          ' implementation the list works with.
          MyBase._ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerOptInHouseholdMemberView)
          MyBase._ItemType = App.GetAPITypeForInterface(_ItemInterface)
      End Sub

#Region "CollectionBase Overrides"

      ''' <summary>
      ''' Customer Opt In Household Member View object at specified index.
      ''' </summary>
      Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerOptInHouseholdMemberView
          Get
              ' Indexes out of range, whether negative or at or above Count, return Nothing
              ' instead of throwing. For example, with 3 items, index 3 or -1 gives Nothing, while
              ' 0 to 2 are cast and returned. And evaluates both comparisons, which does no harm
              ' here because neither has side effects. Because the property is Shadows, this typed
              ' accessor is used only when the reference is typed as this class; through a
              ' base-typed reference, the base Item is reached instead.
              If nIndex >= 0 And nIndex < Me.Items.Count Then
                  ' CType throws InvalidCastException if the stored object does not implement the
                  ' item interface. Items placed in the list are therefore expected to be of the
                  ' type resolved in InitializeClass.
                  Return CType(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerOptInHouseholdMemberView)
              Else
                  Return Nothing
              End If
          End Get
      End Property

#End Region

      ''' <summary>
      ''' Fill the collection with all of the Customer Opt In Household Member View objects
      ''' that meet the parameters specified.
      ''' </summary>
      Public Overridable Overloads Sub Fill(ByVal CustomerOptInId As Long)

          ' Reset runs first so that conditions left on the filter from earlier use do not carry
          ' into this load alongside the new condition.
          Filter.Reset()
          ' The key is the schema property name, not its CUS_OPT_IN_ID column, and the value is
          ' passed as text. For example, 1234 becomes "1234" and -5 becomes "-5"; nothing here
          ' checks the 0 to 999999999999 range declared in the schema.
          Filter.Add("CustomerOptInId", CStr(CustomerOptInId))
          ' The parameterless Fill is called only after the filter is complete. Calling it earlier
          ' would load with a partial or stale filter.
          Fill()

      End Sub

#Region " ICustomerOptInHouseholdMemberViewList Interface "

      ''' <summary>
      ''' Browsable(False) hides this member from design-time property browsers; calls from code are
      ''' unaffected.
      ''' </summary>
      <Browsable(False)>
      Public Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerOptInHouseholdMemberView) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerOptInHouseholdMemberViewList.Add

          ' The index is computed after the add as Count - 1, which is the last position. With two
          ' items already present, the new item reports 2. This holds only while the base Add
          ' appends to the end.
          MyBase.Add(Item)
          Return MyBase.Count - 1

      End Function

      Public Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerOptInHouseholdMemberView Implements CALNENIX.API.CustomerInfo.ICustomerOptInHouseholdMemberViewList.AddNew

          ' Narrows whatever the base AddNew returns to the item interface. A result that does not
          ' implement that interface makes CType throw.
          Return CType(MyBase.AddNew(), CALNENIX.API.CustomerInfo.ICustomerOptInHouseholdMemberView)

      End Function

      Public Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerOptInHouseholdMemberView Implements CALNENIX.API.CustomerInfo.ICustomerOptInHouseholdMemberViewList.CreateNew

          ' The object is held through IBusinessObject first so that IsNewObjectFlag, a member of
          ' that interface, can be set before the cast to the item interface.
          Dim Item As API.Core.IBusinessObject

          ' This method makes no Add call of its own, unlike AddNew, which goes through the base
          ' AddNew.
          Item = MyBase.BaseCreateNew()
          ' The flag is set here explicitly, so code that checks IsNewObjectFlag treats the
          ' returned object as new no matter what BaseCreateNew set.
          Item.IsNewObjectFlag = True

          Return CType(Item, CALNENIX.API.CustomerInfo.ICustomerOptInHouseholdMemberView)

      End Function

      <Browsable(False)>
      Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerOptInHouseholdMemberView) Implements CALNENIX.API.CustomerInfo.ICustomerOptInHouseholdMemberViewList.Remove

          ' Passes the item to the base Remove unchanged; this overload only fixes the parameter
          ' type to the item interface.
          MyBase.Remove(Item)

      End Sub

#End Region

#Region " Schema "

      ''' <summary>
      ''' Builds the column description used for this list's items. Each property below follows the
      ''' same pattern: create a typed PropertyInfo, configure it through IPropertyInfo, cast to
      ''' IValuePropertyInfo or the concrete class for column, length and range settings, then add
      ''' it to the schema. The order of the Add calls is the order of properties in the schema.
      ''' </summary>
      Protected Overrides Sub InitializeSchema()

          Dim Schema As CALNENIX.API.Core.ISchema
          Dim Item As CALNENIX.API.Core.IPropertyInfo

          ' A new Schema is built on every run and appended to Schemas only at the end, so it is
          ' complete before it is added.
          Schema = New CALNENIX.API.Core.Schema

          With Schema

              ' Uses _ListInterface.FullName, so InitializeClass must have set _ListInterface
              ' first; otherwise this line throws NullReferenceException.
              .Name = _ListInterface.FullName
              .ItemCaption = "Customer Opt In Household Member View"
              .TableName = "CUS_OPT_IN_HH_MEMBER_VW"
              ' CType converts the string "False" to the Boolean value False.
              .UsePrimarySearchGroup = CType("False", Boolean)
              ' The view object type agrees with TableName, which names a database view rather
              ' than a table.
              .DatabaseObjectType = DatabaseObjectTypeEnum.View

              Item = New CALNENIX.API.Core.LongValuePropertyInfo
              With CType(Item, CALNENIX.API.Core.IPropertyInfo)
                  .Name = "CustomerHouseholdMemberId"
                  CType(Item, CALNENIX.API.Core.IValuePropertyInfo).ColumnName = "CUS_HH_MEMBER_ID"
                  .Type = GetType(Long)
                  .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
                  .Caption = "Customer Household Member Id"
                  .Description = "Customer Household Member Id"
                  .IsValueType = True
                  .IsRequired = True
                  .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                  .TypeRef = "NUMERIC_ID"
              End With
              ' Each With block configures the current Item. This Add stores that configured Item
              ' in the schema before the variable is reused for the next property.
              .Add(Item)

              Item = New CALNENIX.API.Core.StringValuePropertyInfo
              With CType(Item, CALNENIX.API.Core.IPropertyInfo)
                  .Name = "CustomerHouseholdId"
                  CType(Item, CALNENIX.API.Core.IValuePropertyInfo).ColumnName = "CUS_HOUSEHOLD_ID"
                  .Type = GetType(String)
                  .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
                  .Caption = "Customer Household Id"
                  .Description = "Customer Household Id"
                  .IsValueType = True
                  .IsRequired = True
                  ' The maximum length comes from the runtime parameters rather than a constant,
                  ' so it follows whatever CustomerIDLength the application is configured with.
                  ' MasterCustomerId below carries the same upper-case, left-padding with '0' and
                  ' empty-prefix rules, so both customer identifiers are described alike.
                  CType(Item, StringValuePropertyInfo).MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                  CType(Item, StringValuePropertyInfo).Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.AllCaps
                  CType(Item, StringValuePropertyInfo).PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
                  CType(Item, StringValuePropertyInfo).PaddingCharacter = "0"c
                  CType(Item, StringValuePropertyInfo).PaddingPrefix = ""
                  .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                  .TypeRef = "CUSTOMER_ID"
              End With
              .Add(Item)

              Item = New CALNENIX.API.Core.StringValuePropertyInfo
              With CType(Item, CALNENIX.API.Core.IPropertyInfo)
                  .Name = "LastFirstName"
                  CType(Item, CALNENIX.API.Core.IValuePropertyInfo).ColumnName = "LAST_FIRST_NAME"
                  .Type = GetType(String)
                  .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
                  .Caption = "Household Member"
                  .Description = "Last First Name"
                  .IsValueType = True
                  ' LastFirstName is the first property without IsRequired, and its length is
                  ' capped at 80.
                  CType(Item, StringValuePropertyInfo).MaxLength = 80
                  .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                  .TypeRef = "FULL_NAME"
              End With
              .Add(Item)

              Item = New CALNENIX.API.Core.StringValuePropertyInfo
              With CType(Item, CALNENIX.API.Core.IPropertyInfo)
                  .Name = "OrganizationId"
                  CType(Item, CALNENIX.API.Core.IValuePropertyInfo).ColumnName = "ORG_ID"
                  .Type = GetType(String)
                  .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
                  .Caption = "Organization Id"
                  .Description = "Organization Id"
                  .IsValueType = True
                  .IsRequired = True
                  ' Both organization columns allow up to 8 characters, are required and are
                  ' upper-cased. They share the ORG TypeRef.
                  CType(Item, StringValuePropertyInfo).MaxLength = 8
                  CType(Item, StringValuePropertyInfo).Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.AllCaps
                  .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                  .TypeRef = "ORG"
              End With
              .Add(Item)

              Item = New CALNENIX.API.Core.StringValuePropertyInfo
              With CType(Item, CALNENIX.API.Core.IPropertyInfo)
                  .Name = "OrganizationUnitId"
                  CType(Item, CALNENIX.API.Core.IValuePropertyInfo).ColumnName = "ORG_UNIT_ID"
                  .Type = GetType(String)
                  .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
                  .Caption = "Organization Unit Id"
                  .Description = "Organization Unit Id"
                  .IsValueType = True
                  .IsRequired = True
                  CType(Item, StringValuePropertyInfo).MaxLength = 8
                  CType(Item, StringValuePropertyInfo).Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.AllCaps
                  .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                  .TypeRef = "ORG"
              End With
              .Add(Item)

              Item = New CALNENIX.API.Core.StringValuePropertyInfo
              With CType(Item, CALNENIX.API.Core.IPropertyInfo)
                  .Name = "MasterCustomerId"
                  CType(Item, CALNENIX.API.Core.IValuePropertyInfo).ColumnName = "MASTER_CUSTOMER_ID"
                  .Type = GetType(String)
                  .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
                  .Caption = "Master Customer Id"
                  .Description = "Master Customer Id"
                  .IsValueType = True
                  .IsRequired = True
                  CType(Item, StringValuePropertyInfo).MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                  CType(Item, StringValuePropertyInfo).Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.AllCaps
                  CType(Item, StringValuePropertyInfo).PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
                  CType(Item, StringValuePropertyInfo).PaddingCharacter = "0"c
                  CType(Item, StringValuePropertyInfo).PaddingPrefix = ""
                  .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                  .TypeRef = "CUSTOMER_ID"
              End With
              .Add(Item)

              ' SubCustomerId is declared as Integer, unlike the Long identifiers, and has no
              ' range set.
              Item = New CALNENIX.API.Core.IntegerValuePropertyInfo
              With CType(Item, CALNENIX.API.Core.IPropertyInfo)
                  .Name = "SubCustomerId"
                  CType(Item, CALNENIX.API.Core.IValuePropertyInfo).ColumnName = "SUB_CUSTOMER_ID"
                  .Type = GetType(Integer)
                  .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
                  .Caption = "Sub Customer Id"
                  .Description = "Sub Customer Id"
                  .IsValueType = True
                  .IsRequired = True
                  .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                  .TypeRef = "SUB_SEQUENCE"
              End With
              .Add(Item)

              Item = New CALNENIX.API.Core.StringValuePropertyInfo
              With CType(Item, CALNENIX.API.Core.IPropertyInfo)
                  .Name = "OptionShortName"
                  CType(Item, CALNENIX.API.Core.IValuePropertyInfo).ColumnName = "OPTION_SHORT_NAME"
                  .Type = GetType(String)
                  .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
                  .Caption = "Option Short Name"
                  .Description = "Option Short Name"
                  .IsValueType = True
                  .IsRequired = True
                  ' OptionShortName is required, while OptionShortSubname below has the same
                  ' length of 24 and the same TypeRef but is optional.
                  CType(Item, StringValuePropertyInfo).MaxLength = 24
                  .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                  .TypeRef = "PRODUCT_CODE"
              End With
              .Add(Item)

              Item = New CALNENIX.API.Core.StringValuePropertyInfo
              With CType(Item, CALNENIX.API.Core.IPropertyInfo)
                  .Name = "OptionShortSubname"
                  CType(Item, CALNENIX.API.Core.IValuePropertyInfo).ColumnName = "OPTION_SHORT_SUBNAME"
                  .Type = GetType(String)
                  .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
                  .Caption = "Option Short Subname"
                  .Description = "Option Short Subname"
                  .IsValueType = True
                  CType(Item, StringValuePropertyInfo).MaxLength = 24
                  .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                  .TypeRef = "PRODUCT_CODE"
              End With
              .Add(Item)

              Item = New CALNENIX.API.Core.StringValuePropertyInfo
              With CType(Item, CALNENIX.API.Core.IPropertyInfo)
                  .Name = "OptionDescription"
                  CType(Item, CALNENIX.API.Core.IValuePropertyInfo).ColumnName = "OPTION_DESCR"
                  .Type = GetType(String)
                  .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
                  .Caption = "Description"
                  .Description = "Option Description"
                  .IsValueType = True
                  .IsRequired = True
                  ' OptionDescription allows up to 500 characters and is required, although its
                  ' TypeRef names a medium description.
                  CType(Item, StringValuePropertyInfo).MaxLength = 500
                  .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                  .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
              End With
              .Add(Item)

              Item = New CALNENIX.API.Core.BooleanValuePropertyInfo
              With CType(Item, CALNENIX.API.Core.IPropertyInfo)
                  .Name = "OptedInFlag"
                  CType(Item, CALNENIX.API.Core.IValuePropertyInfo).ColumnName = "OPTED_IN_FLAG"
                  .Type = GetType(Boolean)
                  .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
                  .Caption = "Opted-In"
                  .Description = "Opted In"
                  .IsValueType = True
                  ' A new item's opt-in flag defaults to True rather than False.
                  CType(Item, BooleanValuePropertyInfo).DefaultValue = True
                  .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                  .TypeRef = "YES_NO"
              End With
              .Add(Item)

              ' None of the three date properties is marked IsRequired, so each may be left empty.
              Item = New CALNENIX.API.Core.DateValuePropertyInfo
              With CType(Item, CALNENIX.API.Core.IPropertyInfo)
                  .Name = "OptedInDate"
                  CType(Item, CALNENIX.API.Core.IValuePropertyInfo).ColumnName = "OPTED_IN_DATE"
                  .Type = GetType(Date)
                  .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
                  .Caption = "Opted In Date"
                  .Description = "Opted In Date"
                  .IsValueType = True
                  .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                  .TypeRef = "datetime"
              End With
              .Add(Item)

              Item = New CALNENIX.API.Core.DateValuePropertyInfo
              With CType(Item, CALNENIX.API.Core.IPropertyInfo)
                  .Name = "OptInExpirationDate"
                  CType(Item, CALNENIX.API.Core.IValuePropertyInfo).ColumnName = "OPT_IN_EXPIRATION_DATE"
                  .Type = GetType(Date)
                  .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
                  .Caption = "Exp"
                  .Description = "Opt In Expiration Date"
                  .IsValueType = True
                  .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                  .TypeRef = "datetime"
              End With
              .Add(Item)

              Item = New CALNENIX.API.Core.DateValuePropertyInfo
              With CType(Item, CALNENIX.API.Core.IPropertyInfo)
                  .Name = "OptedOutDate"
                  CType(Item, CALNENIX.API.Core.IValuePropertyInfo).ColumnName = "OPTED_OUT_DATE"
                  .Type = GetType(Date)
                  .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
                  .Caption = "Opted Out Date"
                  .Description = "Opted Out Date"
                  .IsValueType = True
                  .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                  .TypeRef = "datetime"
              End With
              .Add(Item)

              Item = New CALNENIX.API.Core.StringValuePropertyInfo
              With CType(Item, CALNENIX.API.Core.IPropertyInfo)
                  .Name = "Comments"
                  CType(Item, CALNENIX.API.Core.IValuePropertyInfo).ColumnName = "COMMENTS"
                  .Type = GetType(String)
                  .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
                  .Caption = "Comments"
                  .Description = "Comments"
                  .IsValueType = True
                  ' Comments is optional and allows up to 255 characters.
                  CType(Item, StringValuePropertyInfo).MaxLength = 255
                  .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                  .TypeRef = "COMMENTS_MEDIUM"
              End With
              .Add(Item)

              Item = New CALNENIX.API.Core.StringValuePropertyInfo
              With CType(Item, CALNENIX.API.Core.IPropertyInfo)
                  .Name = "DeliveryMethodCode"
                  CType(Item, CALNENIX.API.Core.IValuePropertyInfo).ColumnName = "DELIVERY_METHOD_CODE"
                  .Type = GetType(String)
                  .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
                  .Caption = "Delivery Method "
                  .Description = ""
                  .IsValueType = True
                  ' DeliveryMethodCode allows up to 50 characters, and its TypeRef is the generic
                  ' varchar.
                  CType(Item, StringValuePropertyInfo).MaxLength = 50
                  .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                  .TypeRef = "varchar"
              End With
              .Add(Item)

              Item = New CALNENIX.API.Core.LongValuePropertyInfo
              With CType(Item, CALNENIX.API.Core.IPropertyInfo)
                  .Name = "CustomerOptInId"
                  CType(Item, CALNENIX.API.Core.IValuePropertyInfo).ColumnName = "CUS_OPT_IN_ID"
                  .Type = GetType(Long)
                  .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
                  .Caption = "Customer Opt-In Id"
                  .Description = ""
                  .IsValueType = True
                  ' CustomerOptInId is the only property in this schema given a KeyPosition, and
                  ' it is also the column Fill(CustomerOptInId) filters on.
                  CType(Item, CALNENIX.API.Core.IValuePropertyInfo).KeyPosition = 1
                  CType(Item, LongValuePropertyInfo).MinValue = CType(0, Long)
                  ' The range is 0 to 999999999999 inclusive, bounds given as Long values.
                  CType(Item, LongValuePropertyInfo).MaxValue = CType(999999999999, Long)
                  .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                  .TypeRef = "NUMERIC_ID"
              End With
              .Add(Item)

              Item = New CALNENIX.API.Core.StringValuePropertyInfo
              With CType(Item, CALNENIX.API.Core.IPropertyInfo)
                  .Name = "DeliveryMethodCodeDesc"
                  ' The property name and the column name differ here: DeliveryMethodCodeDesc
                  ' reads the DELIVERY_METHOD_FULL_FORMATTED_ADDRESS column. No MaxLength is set
                  ' for it.
                  CType(Item, CALNENIX.API.Core.IValuePropertyInfo).ColumnName = "DELIVERY_METHOD_FULL_FORMATTED_ADDRESS"
                  .Type = GetType(String)
                  .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
                  .Caption = "Deliver To"
                  .Description = ""
                  .IsValueType = True
                  .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                  .TypeRef = "LONG_DESCRIPTION"
              End With
              .Add(Item)

              ' Code properties use PropertyType Code and the AppCode type instead of a plain
              ' value type. The two CodeParameter entries name the code Type and the Subsystem the
              ' codes are drawn from.
              Item = New CALNENIX.API.Core.CodePropertyInfo
              With CType(Item, CALNENIX.API.Core.IPropertyInfo)
                  .Name = "OptionTypeCode"
                  CType(Item, CALNENIX.API.Core.IValuePropertyInfo).ColumnName = "OPTION_TYPE_CODE"
                  .IsValueType = True
                  .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
                  .Type = GetType(CALNENIX.API.Core.AppCode)
                  .Caption = "Option Type"
                  .Description = "Option Type"
                  .IsRequired = True
                  .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                  ' OptionTypeCode draws from type OPTION_TYPE in subsystem MKT and is required.
                  CType(Item, CALNENIX.API.Core.ICodePropertyInfo).Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "OPTION_TYPE", False))
                  CType(Item, CALNENIX.API.Core.ICodePropertyInfo).Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "MKT", False))
              End With
              .Add(Item)

              Item = New CALNENIX.API.Core.CodePropertyInfo
              With CType(Item, CALNENIX.API.Core.IPropertyInfo)
                  .Name = "OptOutReasonCode"
                  CType(Item, CALNENIX.API.Core.IValuePropertyInfo).ColumnName = "OPT_OUT_REASON_CODE"
                  .IsValueType = True
                  .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
                  .Type = GetType(CALNENIX.API.Core.AppCode)
                  .Caption = "Opted-Out Reason"
                  .Description = "Opt Out Reason"
                  .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                  ' OptOutReasonCode draws from type OPT_OUT_REASON in subsystem CUS and, unlike
                  ' OptionTypeCode, is not required.
                  CType(Item, CALNENIX.API.Core.ICodePropertyInfo).Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "OPT_OUT_REASON", False))
                  CType(Item, CALNENIX.API.Core.ICodePropertyInfo).Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "CUS", False))
              End With
              .Add(Item)

          End With

          ' Registers the finished description. Calling InitializeSchema again appends a second
          ' Schema rather than replacing this one.
          Schemas.Add(Schema)

      End Sub

#End Region

#Region " Provider Property Descriptors "

      ''' <summary>
      ''' Provides the runtime property descriptors for the ICustomerOptInHouseholdMemberView item type.
      ''' </summary>
      Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

          Dim Method As System.Reflection.MethodInfo
          ' Resolves the same concrete item type InitializeClass uses. If App returns Nothing, the
          ' GetMethod call below throws NullReferenceException.
          Dim ApiType As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerOptInHouseholdMemberView))

          ' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class of
          ' the item type be found too. GetMethod by name alone throws AmbiguousMatchException if
          ' more than one such overload exists.
          Method = ApiType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
          ' When the item type has no such method, the descriptors come from
          ' TypeDescriptor.GetProperties for the type itself.
          If Method Is Nothing Then
              Return System.ComponentModel.TypeDescriptor.GetProperties(ApiType)
          End If
          ' Invokes the static method with no target and no arguments, so the method found must
          ' take no parameters. Its result is cast to PropertyDescriptorCollection, and CType
          ' throws if it is of another type.
          Return CType(Method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

      End Function

#End Region


  End Class

End Namespace
