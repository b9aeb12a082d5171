' Holds the rows of the chooser view as a typed, bindable collection of items implementing
' ICustomerBankAccountChooserView. InitializeClass sets the list name and namespace, and resolves
' the list and item types from their interfaces through App. InitializeSchema describes the
' database view, its key, the column-to-property mapping and the code lookups; the base collection
' uses that description. Fill(id) puts a single filter on the key and then runs the base Fill. The
' typed members mostly cast to and from the base IBusinessObject forms.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo

  <Serializable(), ListBindable(True), Bindable(True), Description("A collection of Customer Bank Account Chooser View objects")> _
  Public Class CustomerBankAccountChooserViewList
    Inherits BusinessObjectCollection
    Implements ICustomerBankAccountChooserViewList

#Region " Constructors "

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

#End Region

#Region " Initialization "

    Protected Overrides Sub InitializeClass()
      ' A name that is already set is kept; the class name is used only when Name is empty.
      If Name.Length = 0 Then
        Name = "CustomerBankAccountChooserViewList"
      End If
      CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.CustomerInfo
      _ListInterface = GetType(ICustomerBankAccountChooserViewList)
      ' The concrete list and item types come from App's interface mapping. The types actually
      ' created may therefore be whatever is registered for each interface.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(ICustomerBankAccountChooserView)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region " Overrides "

    ''' <summary>
    ''' Returns Nothing instead of throwing for an index out of range. For example, with 3 items,
    ''' indexes -1 and 3 both give Nothing, while 0 to 2 return the item. And evaluates both sides,
    ''' which does no harm here.
    ''' </summary>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As ICustomerBankAccountChooserView Implements ICustomerBankAccountChooserViewList.Item
      Get
        If nIndex >= 0 And nIndex < Items.Count Then
          Return CType(MyBase.Item(nIndex), ICustomerBankAccountChooserView)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Order matters. Reset clears any earlier criteria so repeated calls do not pile up filters,
    ''' then the key is added as text (42 becomes "42"), and only then does the base Fill run.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal CustomerEftInfoId As Long) Implements ICustomerBankAccountChooserViewList.Fill
      Filter.Reset()
      Filter.Add("CustomerEftInfoId", CStr(CustomerEftInfoId))
      Fill()
    End Sub

#End Region

#Region " Add "

    ''' <summary>
    ''' Returns Count - 1, the index of the last item once the base Add has run.
    ''' </summary>
    Public Function Add(ByVal Item As ICustomerBankAccountChooserView) As Integer Implements ICustomerBankAccountChooserViewList.Add
      MyBase.Add(CType(Item, IBusinessObject))
      Return Me.Count - 1
    End Function

    Public Shadows Function AddNew() As ICustomerBankAccountChooserView Implements ICustomerBankAccountChooserViewList.AddNew
      Return CType(MyBase.AddNew(), ICustomerBankAccountChooserView)
    End Function

    ''' <summary>
    ''' Unlike AddNew, this goes through BaseCreateNew and sets IsNewObjectFlag itself before
    ''' casting to the item interface.
    ''' </summary>
    Public Function CreateNew() As ICustomerBankAccountChooserView Implements ICustomerBankAccountChooserViewList.CreateNew
      Dim result As IBusinessObject = MyBase.BaseCreateNew()
      result.IsNewObjectFlag = True
      Return CType(result, ICustomerBankAccountChooserView)
    End Function

#End Region

#Region " Remove "

    Public Sub Remove(ByVal Item As ICustomerBankAccountChooserView) Implements ICustomerBankAccountChooserViewList.Remove
      ' The item is cast to IBusinessObject before it is handed to the base Remove, so an object
      ' that does not implement that interface fails the cast.
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#End Region

#Region " Schema "

    Protected Overrides Sub InitializeSchema()

      ' The schema is named after the list interface's full name and points at a database view
      ' rather than a table.
      Dim listSchema As ISchema = New Schema()
      listSchema.Name = _ListInterface.FullName
      listSchema.ItemCaption = "Customer Bank Account Chooser View"
      listSchema.TableName = "CUS_BANK_ACCOUNT_CHOOSER_VW"
      listSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

      Dim prop_ _
       As LongValuePropertyInfo = New LongValuePropertyInfo

      With prop_
        .Name = "CustomerEftInfoId"
        .ColumnName = "CUS_EFT_INFO_ID"
        .Type = GetType(Long)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.DirectProperty
        .Caption = "Customer Eft Info Id"
        .Description = "Customer Eft Info Id"
        .IsValueType = True
        .IsRequired = True
        ' CustomerEftInfoId is the only property given a KeyPosition. It is the same key Fill(id)
        ' filters on, limited to 0 through 999,999,999,999.
        .KeyPosition = 1
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.[ReadOnly]
        .TypeRef = "NUMERIC_ID"
      End With

      listSchema.Add(prop_)

      Dim prop2_ _
       As StringValuePropertyInfo = New StringValuePropertyInfo

      With prop2_
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.DirectProperty
        .Caption = "Master Customer Id"
        .Description = "Master Customer Id"
        .IsValueType = True
        .IsRequired = True
        ' The maximum length is read from the runtime parameters each time the schema is built,
        ' and converted with CInt.
        .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
        .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Shout
        .PaddingDirection = Global.CALNENIX.Enumerations.StringPaddingDirectionEnum.PostPad
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.[ReadOnly]
        .TypeRef = "CUSTOMER_ID"
      End With

      listSchema.Add(prop2_)

      Dim prop3_ _
       As IntegerValuePropertyInfo = New IntegerValuePropertyInfo

      With prop3_
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(Integer)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.DirectProperty
        .Caption = "Sub Customer Id"
        .Description = "Sub Customer Id"
        .IsValueType = True
        .IsRequired = True
        .MinValue = 0
        ' Limited to 0 through 999, at most three digits.
        .MaxValue = 999
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.[ReadOnly]
        .TypeRef = "SUB_SEQUENCE"
      End With

      listSchema.Add(prop3_)

      Dim prop4_ _
       As StringValuePropertyInfo = New StringValuePropertyInfo

      With prop4_
        .Name = "LastFirstName"
        .ColumnName = "LAST_FIRST_NAME"
        .Type = GetType(String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.DirectProperty
        .Caption = "Last First Name"
        .Description = "Last First Name"
        .IsValueType = True
        ' Unlike most fields here, LastFirstName does not set IsRequired.
        .MaxLength = 80
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.[ReadOnly]
        .TypeRef = "FULL_NAME"
      End With

      listSchema.Add(prop4_)

      Dim prop5_ _
       As StringValuePropertyInfo = New StringValuePropertyInfo

      With prop5_
        .Name = "BankName"
        .ColumnName = "BANK_NAME"
        .Type = GetType(String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.DirectProperty
        .Caption = "Bank Name"
        .Description = "Bank Name"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 23
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.[ReadOnly]
        .TypeRef = "varchar"
      End With

      listSchema.Add(prop5_)

      Dim prop6_ _
       As StringValuePropertyInfo = New StringValuePropertyInfo

      With prop6_
        .Name = "Last4DigitbankAccountNumber"
        .ColumnName = "LAST_4_DIGITBANK_ACCOUNT_NUMBER"
        .Type = GetType(String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.DirectProperty
        .Caption = "Last 4 Digitbank Account Number"
        .Description = "Last 4 Digitbank Account Number"
        .IsValueType = True
        ' MaxLength 4 matches the four trailing digits the property holds.
        .MaxLength = 4
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.[ReadOnly]
        .TypeRef = "varchar"
      End With

      listSchema.Add(prop6_)

      ' The two date fields are added before the two code fields. So schema order differs from the
      ' display order, which the item class's sortOrder sets separately.
      Dim prop9_ _
       As DateValuePropertyInfo = New DateValuePropertyInfo

      With prop9_
        .Name = "BankAccountStatusDate"
        .ColumnName = "BANK_ACCOUNT_STATUS_DATE"
        .Type = GetType(Date)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.DirectProperty
        .Caption = "Bank Account Status Date"
        .Description = "Bank Account Status Date"
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.[ReadOnly]
        .TypeRef = "datetime"
      End With

      listSchema.Add(prop9_)

      Dim prop10_ _
       As DateValuePropertyInfo = New DateValuePropertyInfo

      With prop10_
        .Name = "EndDate"
        .ColumnName = "END_DATE"
        .Type = GetType(Date)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.DirectProperty
        .Caption = "End Date"
        .Description = "End Date"
        .IsValueType = True
        ' EndDate does not set IsRequired, unlike BankAccountStatusDate.
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.[ReadOnly]
        .TypeRef = "datetime"
      End With

      listSchema.Add(prop10_)

      Dim prop7_ _
       As CodePropertyInfo = New CodePropertyInfo

      With prop7_
        .Name = "AccountTypeCode"
        .ColumnName = "ACCOUNT_TYPE_CODE"
        .IsValueType = True
        ' A code property is typed as AppCode, not as a plain value, and the item exposes it as
        ' ICode. Its Type and Subsystem parameters below pick which code list supplies the values.
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Code
        .Type = GetType(AppCode)
        .Caption = "Account Type"
        .Description = "Account Type"
        .IsRequired = True
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.[ReadOnly]

        ' The account type codes come from the ORD subsystem, while the status codes below come
        ' from EFT.
        .Parameters.Add(New CodeParameter("Type", "ACCOUNT_TYPE", False))
        .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))

      End With

      listSchema.Add(prop7_)

      Dim prop8_ _
       As CodePropertyInfo = New CodePropertyInfo

      With prop8_
        .Name = "BankAccountStatusCode"
        .ColumnName = "BANK_ACCOUNT_STATUS_CODE"
        .IsValueType = True
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Code
        .Type = GetType(AppCode)
        .Caption = "Bank Account Status"
        .Description = "Bank Account Status"
        .IsRequired = True
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.[ReadOnly]

        .Parameters.Add(New CodeParameter("Type", "BANK_ACCOUNT_STATUS", False))
        .Parameters.Add(New CodeParameter("Subsystem", "EFT", False))

      End With

      listSchema.Add(prop8_)

      ' Nothing above reaches the base collection until the finished schema is added to Schemas
      ' here.
      Schemas.Add(listSchema)

    End Sub

#End Region

#Region " TypeDescriptor "

    ''' <summary>
    ''' Resolves the mapped item type, then looks for a public static PropertyDescriptors on it.
    ''' FlattenHierarchy includes inherited statics in that search. If one is found, it is invoked
    ''' with no instance and no arguments, which gives the item class's sorted, bindable set.
    ''' Otherwise TypeDescriptor.GetProperties returns the type's properties unsorted and
    ''' unfiltered.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

      Dim apiType As Type = App.GetAPITypeForInterface(GetType(ICustomerBankAccountChooserView))
      Dim method As MethodInfo = apiType.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
      If method Is Nothing Then
        Return TypeDescriptor.GetProperties(apiType)
      Else
        Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If

    End Function

#End Region

  End Class

End Namespace
