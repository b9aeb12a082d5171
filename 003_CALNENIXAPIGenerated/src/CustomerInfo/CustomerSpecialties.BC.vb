' Defines the list type for customer specialty records stored in the CUS_SPECIALTY table.
' InitializeClass sets the list name and the list and item types, which are resolved through App
' from their interfaces. InitializeSchema maps each property to its column and marks the three key
' columns. Fill loads rows that match the key values passed in. Items come back typed as
' ICustomerSpecialty through the shadowed Item, AddNew and CreateNew members. InitializeSchema
' reads _ListInterface.FullName, so it depends on InitializeClass having set that field first.
Imports System.ComponentModel
Imports System.Collections.Generic

Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports System.Runtime.Serialization
Imports System.Reflection

Namespace CustomerInfo
  '''<summary>
  '''  A collection of CustomerSpecialty objects.
  '''</summary>
  <Serializable()>
  <ListBindable(True)>
  <Bindable(True)>
  <Description("A collection of CustomerSpecialty objects.")>
  Public Class CustomerSpecialties
    Inherits BusinessObjectCollection
    Implements ICustomerSpecialties

    Public Sub New()
      MyBase.New()
    End Sub
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.new(info, context)
    End Sub

    ''' <summary>
    ''' A name that is already set is kept. Only an empty name is replaced by the default
    ''' "CustomerSpecialties".
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      If Me.Name.Length = 0 Then
        Me.Name = "CustomerSpecialties"
      End If
      Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CustomerInfo
      _ListInterface = GetType(ICustomerSpecialties)
      ' The concrete list and item classes are looked up from their interfaces rather than named
      ' here, so App decides which types back this collection and its items.
      _ListType = App.GetApiTypeForInterface(_ListInterface)
      _ItemInterface = GetType(ICustomerSpecialty)
      _ItemType = App.GetApiTypeForInterface(_ItemInterface)
    End Sub
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As ICustomerSpecialty
      Get
        ' An index outside 0 to Count - 1, including a negative one, returns Nothing instead of
        ' throwing. For example, with 3 items, index 3 or -1 gives Nothing.
        If (nIndex >= 0 And nIndex < Items.Count) Then
          Return CType(MyBase.Item(nIndex), ICustomerSpecialty)
        End If
        Return Nothing
      End Get
    End Property

    ''' <summary>
    ''' The filter is reset before the three entries are added, so a repeated Fill does not mix in
    ''' earlier criteria. The three filter names are the schema's key properties at positions 1, 2
    ''' and 3.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal CustomerSpecialtyCode As String)
      Me.Filter.Reset
      Me.Filter.Add("MasterCustomerId", MasterCustomerId)
      Me.Filter.Add("SubCustomerId", SubCustomerId)
      Me.Filter.Add("CustomerSpecialtyCode", CustomerSpecialtyCode)
      Me.Fill
    End Sub

    ''' <summary>
    ''' The result is Count - 1 taken after the base Add, so it is the new item's index only if the
    ''' base Add appends at the end. With two items already present, adding a third returns 2.
    ''' </summary>
    Public Function Add(ByVal Item As ICustomerSpecialty) As Integer
      MyBase.Add(Item)
      Return Me.Count - 1
    End Function

    Public Shadows Function AddNew() As ICustomerSpecialty
      Return MyBase.AddNew()
    End Function

    ''' <summary>
    ''' The result is marked with IsNewObjectFlag so it is handled as a new record. The base result
    ''' is returned as ICustomerSpecialty by implicit conversion.
    ''' </summary>
    Public Function CreateNew() As ICustomerSpecialty
      Dim Result As IBusinessObject
      Result = MyBase.BaseCreateNew()
      Result.IsNewObjectFlag = True
      Return Result
    End Function

    Public Shadows Sub Remove(ByVal Item As ICustomerSpecialty)
      MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Builds one table schema named after the list interface's full name. Its key is
    ''' MasterCustomerId, SubCustomerId and CustomerSpecialtyCode at positions 1 to 3, and each of
    ''' these is required.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim s As API.Core.ISchema
      Dim prop As StringValuePropertyInfo
      Dim spctyCdProp As CodePropertyInfo

      s = New Schema
      s.Name = _ListInterface.FullName
      s.ItemCaption = "Customer Specialty"
      s.TableName = "CUS_SPECIALTY"
      s.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      prop = New StringValuePropertyInfo
      With prop
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(System.String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Customer ID"
        .Description = "This value property displays the customer ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 1
        ' The maximum length comes from the application's runtime parameters rather than a
        ' constant. The ID is uppercased and padded on the left with the character '0' and an
        ' empty prefix.
        .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "CUSTOMER_ID"
      End With
      s.Add(prop)

      Dim subCustIdProp = New IntegerValuePropertyInfo
      With subCustIdProp
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(System.Int32)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Sub ID"
        .Description = "This value property displays the sub customer ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        ' Sub customer IDs are bounded from 0 to 999 inclusive.
        .MinValue = 0
        .MaxValue = 999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "SUB_SEQUENCE"
      End With
      s.Add(subCustIdProp)

      ' RecordedDate is required. It has no key position, so it does not take part in the key that
      ' Fill filters on.
      Dim recordedDateProp As New DateValuePropertyInfo
      With recordedDateProp
        .Name = "RecordedDate"
        .ColumnName = "RECORDED_DATE"
        .Type = GetType(System.DateTime)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Recorded"
        .Description = "This value property displays the date recorded."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      s.Add(recordedDateProp)

      prop = New StringValuePropertyInfo
      With prop
        .Name = "Comments"
        .ColumnName = "COMMENTS"
        .Type = GetType(System.String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Comments"
        .Description = "This value property displays the comments."
        .IsValueType = True
        ' Comments are optional and limited to 120 characters.
        .MaxLength = 120
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      s.Add(prop)

      ' AddedBy is required, but ChangedBy further down is not. Both are uppercased and capped at
      ' 20 characters.
      prop = New StringValuePropertyInfo
      With prop
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(System.String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who created the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      s.Add(prop)

      Dim AddedOnProp = New DateValuePropertyInfo
      With AddedOnProp
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      s.Add(AddedOnProp)

      prop = New StringValuePropertyInfo
      With prop
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(System.String)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      s.Add(prop)

      Dim prop2 = New DateValuePropertyInfo
      With prop2
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      s.Add(prop2)

      Dim concurrencyIdProp = New LongValuePropertyInfo
      With concurrencyIdProp
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(System.Int64)
        .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        ' The concurrency ID defaults to 0 and is bounded from 0 to 999999999999 (twelve nines),
        ' which needs the Int64 type declared above.
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "CONCURRENCY_ID"
      End With
      s.Add(concurrencyIdProp)

      ' Both code properties use the AppCode type with Subsystem "CUS". The Type parameter is what
      ' separates them: CUS_SPECIALTY here and SPECIALTY_STATUS in the status code below.
      spctyCdProp = New CodePropertyInfo
      With spctyCdProp
        .Name = "CustomerSpecialtyCode"
        .ColumnName = "CUS_SPECIALTY_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Specialty"
        .Description = "This code property displays the Customer Specialty code."
        .KeyPosition = 3
        .IsRequired = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
        .Parameters.Add(New CodeParameter("Type", "CUS_SPECIALTY", False))
      End With
      s.Add(spctyCdProp)

      ' The status code is required but has no key position, so two rows for the same specialty
      ' cannot differ only by status.
      Dim statusCdProp = New CodePropertyInfo
      With statusCdProp
        .Name = "SpecialtyStatusCode"
        .ColumnName = "SPECIALTY_STATUS_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Specialty Status"
        .Description = "This code property displays the Specialty Status code."
        .IsRequired = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
        .Parameters.Add(New CodeParameter("Type", "SPECIALTY_STATUS", False))
      End With
      s.Add(statusCdProp)

      ' The schema takes effect only once it is added to Schemas. Properties built above but not
      ' added would be left out.
      Me.Schemas.Add(s)
    End Sub

    ''' <summary>
    ''' FlattenHierarchy lets the lookup find a public static PropertyDescriptors declared on the
    ''' item type or a base class of it. If none is found, TypeDescriptor.GetProperties returns
    ''' every property of the item type, with no Bindable filter applied.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim Tc As Type
      Dim ci As MethodInfo

      Tc = App.GetApiTypeForInterface(GetType(ICustomerSpecialty))
      ci = Tc.GetMethod("PropertyDescriptors", BindingFlags.FlattenHierarchy Or BindingFlags.Static Or BindingFlags.Public)
      If ci Is Nothing Then
        Return TypeDescriptor.GetProperties(Tc)
      Else
        Return ci.Invoke(Nothing, Nothing)
      End If
    End Function

  End Class 'CustomerSpecialties

End Namespace
