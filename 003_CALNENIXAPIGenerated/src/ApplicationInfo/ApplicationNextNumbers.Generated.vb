' Describes rows of the APP_NEXT_NUMBER table, each keyed by a table name and a column name and
' holding a next ID plus audit and concurrency columns. ApplicationNextNumbers is the typed
' collection. Its InitializeClass resolves the concrete list and item types from their interfaces,
' and its InitializeSchema builds the column map. Fill sets the base filter to one table and
' column pair before calling the parameterless Fill. ApplicationNextNumber reads and writes values
' by property name through the base Getter and Setter, so each name must match a schema entry's
' Name. The collection's PropertyDescriptors reaches the item type's static PropertyDescriptors by
' reflection, and that method lists the bindable properties in a fixed order.
Option Explicit On
Option Infer On

Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo

Namespace ApplicationInfo

  ''' <summary>
  ''' A collection of ApplicationNextNumber objects.
  ''' </summary>
  <Serializable>
  <System.ComponentModel.ListBindable(True)>
  <System.ComponentModel.Bindable(True)>
  <System.ComponentModel.Description("A collection of ApplicationNextNumber objects.")>
  Public Class ApplicationNextNumbers
    Inherits BusinessObjectCollection
    Implements IApplicationNextNumbers

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(OrgId As String, OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(Name As String, ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' A name already set, for example by the constructor that takes Name and ParentObject, is
    ''' kept; the default name is used only when the current name is empty. The list and item types
    ''' come from the application's interface-to-type mapping rather than being fixed here.
    ''' InitializeSchema later reads _ListInterface, so it must be set before the schema is built.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      If Me.Name.Length = 0 Then
        Me.Name = "ApplicationNextNumbers"
      End If

      MyBase.CALNENIXNamespace = Enumerations.NamespaceEnum.ApplicationInfo

      MyBase._ListInterface = GetType(IApplicationNextNumbers)
      MyBase._ListType = [Global].App.GetAPITypeForInterface(MyBase._ListInterface)

      MyBase._ItemInterface = GetType(IApplicationNextNumber)
      MyBase._ItemType = [Global].App.GetAPITypeForInterface(MyBase._ItemInterface)
    End Sub

    ''' <summary>
    ''' Shadows the base Item so callers get the typed interface. An index outside 0 to Count - 1
    ''' returns Nothing instead of throwing: with 3 items, index 3 or -1 yields Nothing.
    ''' </summary>
    Public Shadows ReadOnly Property Item(nIndex As Integer) As IApplicationNextNumber Implements IApplicationNextNumbers.Item
      Get
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return CType(MyBase.Item(nIndex), IApplicationNextNumber)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Reset runs first so filter conditions left from an earlier call do not carry over. The
    ''' filter keys are the schema property names "TableName" and "ColumnName", not the database
    ''' column names TABLE_NAME and COLUMN_NAME.
    ''' </summary>
    Public Overridable Overloads Sub Fill(TableName As String, ColumnName As String) Implements IApplicationNextNumbers.Fill
      Filter.Reset()
      Filter.Add("TableName", TableName)
      Filter.Add("ColumnName", ColumnName)

      Fill()
    End Sub

    ''' <summary>
    ''' Reports Count - 1 after the add as the new item's index; for example, adding to a collection
    ''' that held 2 items returns 2.
    ''' </summary>
    Public Overloads Function Add(Item As IApplicationNextNumber) As Integer Implements IApplicationNextNumbers.Add
      MyBase.Add(CType(Item, IBusinessObject))
      Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Me is cast to BindingList(Of IBusinessObject) so that the list's own AddNew runs; calling
    ''' AddNew on this type would reach this shadowing method again. The result is then cast to the
    ''' item interface.
    ''' </summary>
    Public Shadows Function AddNew() As IApplicationNextNumber Implements IApplicationNextNumbers.AddNew
      Return CType(CType(Me, System.ComponentModel.BindingList(Of IBusinessObject)).AddNew(), IApplicationNextNumber)
    End Function

    ''' <summary>
    ''' Unlike AddNew, this goes through BaseCreateNew and explicitly sets the new-object flag on
    ''' the result before returning it as the item interface.
    ''' </summary>
    Public Function CreateNew() As IApplicationNextNumber Implements IApplicationNextNumbers.CreateNew
      Dim bo As IBusinessObject = MyBase.BaseCreateNew
      bo.IsNewObjectFlag = True
      Return CType(bo, IApplicationNextNumber)
    End Function

    Public Shadows Sub Remove(Item As IApplicationNextNumber) Implements IApplicationNextNumbers.Remove
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

    ''' <summary>
    ''' The schema's Name is the full name of _ListInterface, so InitializeClass must have run
    ''' first. Each property entry maps a property Name used by Getter, Setter and Fill to a
    ''' database ColumnName, and the finished schema is registered only after all eight entries are
    ''' added.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim sch As ISchema = New Schema
      sch.Name = MyBase._ListInterface.FullName
      sch.ItemCaption = "Application Next Number"
      sch.TableName = "APP_NEXT_NUMBER"
      sch.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      Dim strTableNameProperty As New StringValuePropertyInfo
      With strTableNameProperty
        .Name = "TableName"
        .ColumnName = "TABLE_NAME"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DatabaseValue
        .Caption = "Table Name"
        .Description = "This value property displays the table name."
        .IsValueType = True
        .IsRequired = True
        ' TableName (position 1) and ColumnName (position 2) together form the key, in that order;
        ' both are required and at most 60 characters.
        .KeyPosition = 1
        .MaxLength = 60
        .AccessModifier = Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "varchar"
      End With
      sch.Add(strTableNameProperty)

      Dim strColumnNameProperty As New StringValuePropertyInfo
      With strColumnNameProperty
        .Name = "ColumnName"
        .ColumnName = "COLUMN_NAME"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DatabaseValue
        .Caption = "Column Name"
        .Description = "This value property displays the column name."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .MaxLength = 60
        .AccessModifier = Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "varchar"
      End With
      sch.Add(strColumnNameProperty)

      Dim lngNextIdProperty As New LongValuePropertyInfo
      With lngNextIdProperty
        .Name = "NextId"
        .ColumnName = "NEXT_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.DatabaseValue
        .Caption = "Next ID"
        .Description = "This value property displays the next ID."
        .IsValueType = True
        .IsRequired = True
        ' NextId is bounded from 0 to 999999999999, twelve nines, which fits easily within a
        ' 64-bit Long.
        .MinValue = 0           '2.4.3 Min value
        .MaxValue = 999999999999    '2.4.4 Max value
        .AccessModifier = Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "NUMERIC_ID"
      End With
      sch.Add(lngNextIdProperty)

      '2.5 Audits
      '2.5.1 Added by
      Dim strAddedByProperty As New StringValuePropertyInfo
      ' AddedBy is required, while ChangedBy is not; both allow at most 20 characters and carry an
      ' uppercase capitalization rule.
      With strAddedByProperty
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DatabaseValue
        .Caption = "Added by"   '1.1
        .Description = "This value property displays the name of the person who added the record." '1.2
        .IsValueType = True
        .IsRequired = True    '2.2
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.ReadWrite '2.4.2
        .TypeRef = "USER_ID" '2.4.2
      End With
      sch.Add(strAddedByProperty)

      '2.5.2 Added on
      Dim datAddedOnProperty As New DateValuePropertyInfo
      ' Neither audit date sets IsRequired, unlike TableName, ColumnName, NextId and AddedBy.
      With datAddedOnProperty
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.DatabaseValue
        .Caption = "Added on"   '1.1
        .Description = "This value property displays the date the record was added."  '1.2
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadWrite  '2.4.2
        .TypeRef = "datetime"      '2.4.6
      End With
      sch.Add(datAddedOnProperty)

      '2.5.3 Modified by
      Dim strChangedByProperty As New StringValuePropertyInfo
      With strChangedByProperty
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.DatabaseValue
        .Caption = "Modified by"  '1.1
        .Description = "This value property displays the name of the person who last modified the record." '1.2
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.ReadWrite
        .TypeRef = "USER_ID"
      End With
      sch.Add(strChangedByProperty)

      '2.5.4 Modified on
      Dim datChangedOnProperty As New DateValuePropertyInfo
      With datChangedOnProperty
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.DatabaseValue
        .Caption = "Modified on"  '1.1
        .Description = "This value property displays the date the record was last modified."  '1.2
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadWrite  '2.4.2
        .TypeRef = "datetime"     '2.4.6
      End With
      sch.Add(datChangedOnProperty)

      '2.6 Concurrency ID
      Dim lngConcurrencyIdProperty As New LongValuePropertyInfo '64-bit long
      ' ConcurrencyId uses the same 0 to 999999999999 range as NextId but is not marked required.
      With lngConcurrencyIdProperty
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.DatabaseValue
        .Caption = "Concurrency ID" '1.1
        .Description = "This value property displays the concurrency ID."  '1.2
        .IsValueType = True
        .MinValue = 0           '2.4.3 Min value
        .MaxValue = 999999999999    '2.4.4 Max value
        .AccessModifier = Enumerations.AccessModifiers.ReadWrite '2.4.2
        .TypeRef = "CONCURRENCY_ID"   '2.4.6
      End With
      sch.Add(lngConcurrencyIdProperty)

      Me.Schemas.Add(sch)
    End Sub

    ''' <summary>
    ''' Looks for a public static PropertyDescriptors method on the resolved item type, including
    ''' inherited ones because of FlattenHierarchy, and invokes it with no instance and no
    ''' arguments. If no such method exists, it falls back to TypeDescriptor.GetProperties, which
    ''' applies neither the Bindable filter nor the ordering.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
      Dim objtype As Type = [Global].App.GetAPITypeForInterface(GetType(IApplicationNextNumber))
      Dim shdmethod As System.Reflection.MethodInfo = objtype.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
      If shdmethod Is Nothing Then
        Return ComponentModel.TypeDescriptor.GetProperties(objtype)
      Else
        Return CType(shdmethod.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
      End If
    End Function

  End Class

  ''' <summary>
  ''' Application Next Number
  ''' </summary>
  <Serializable>
  <System.ComponentModel.Description("Application Next Number")>
  Public Class ApplicationNextNumber
    Inherits BusinessObject
    Implements IApplicationNextNumber

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Ties each item back to the collection class that declares its schema.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        Return GetType(ApplicationNextNumbers)
      End Get
    End Property

    '1.3.1 Table Name
    Public Overridable Property TableName As String Implements IApplicationNextNumber.TableName
      Get
        ' The string passed to Getter and Setter must equal a schema property Name exactly; the
        ' result is converted with CStr, CLng or CDate to match the property type.
        Return CStr(Getter("TableName"))
      End Get
      Set(Value As String)
        Setter("TableName", Value)
      End Set
    End Property

    '1.3.1 Column Name
    Public Overridable Property ColumnName As String Implements IApplicationNextNumber.ColumnName
      Get
        Return CStr(Getter("ColumnName"))
      End Get
      Set(Value As String)
        Setter("ColumnName", Value)
      End Set
    End Property

    '1.3.1 Next ID
    Public Overridable Property NextId As Long Implements IApplicationNextNumber.NextId
      Get
        Return CLng(Getter("NextId"))
      End Get
      Set(Value As Long)
        Setter("NextId", Value)
      End Set
    End Property

    '1.3.1 Added by
    Public Overridable ReadOnly Property AddedBy As String Implements IApplicationNextNumber.AddedBy
      Get
        ' The audit and concurrency values are exposed read-only on this type, even though their
        ' schema entries carry ReadWrite access.
        Return CStr(Getter("AddedBy"))
      End Get
    End Property

    '1.3.3 Added on
    Public Overridable ReadOnly Property AddedOn As Date Implements IApplicationNextNumber.AddedOn
      Get
        Return CDate(Getter("AddedOn"))
      End Get
    End Property

    '1.3.1 Changed by
    Public Overridable ReadOnly Property ChangedBy As String Implements IApplicationNextNumber.ChangedBy
      Get
        Return CStr(Getter("ChangedBy"))
      End Get
    End Property

    '1.3.3 Changed on
    Public Overridable ReadOnly Property ChangedOn As Date Implements IApplicationNextNumber.ChangedOn
      Get
        Return CDate(Getter("ChangedOn"))
      End Get
    End Property

    '1.3.4 ConcurrencyId
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements IApplicationNextNumber.ConcurrencyId
      Get
        Return CLng(Getter("ConcurrencyId"))
      End Get
    End Property

    ''' <summary>
    ''' Order(7) declares eight slots, indexed 0 to 7, one for each schema property. Only properties
    ''' marked Bindable(True) are taken from the type cache.
    ''' PropertyDescriptorCollection.Sort(String()) returns a new collection with the named
    ''' properties first, in the array's order, and any others after them in alphabetical order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
      Dim Order(7) As String
      Dim attrs(0) As Attribute
      Dim memberlist As ComponentModel.PropertyDescriptorCollection

      Order(0) = "TableName"
      Order(1) = "ColumnName"
      Order(2) = "NextId"
      Order(3) = "AddedBy"
      Order(4) = "AddedOn"
      Order(5) = "ChangedBy"
      Order(6) = "ChangedOn"
      Order(7) = "ConcurrencyId"

      attrs(0) = New System.ComponentModel.BindableAttribute(True)
      memberlist = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IApplicationNextNumber)), attrs)
      Return memberlist.Sort(Order)
    End Function

  End Class

End Namespace
