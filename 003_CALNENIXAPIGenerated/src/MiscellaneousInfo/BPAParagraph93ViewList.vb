' Holds rows of the BPA_PARAGRAPH_9_3_VW view as a typed collection of IBPAParagraph93View items.
' InitializeClass fills the interface and concrete-type fields that InitializeSchema later reads.
' InitializeSchema records how each item property maps to a view column, with its type, length or
' numeric range, and its immutability. The typed accessors and mutators forward to the base
' collection, changing only the index check, the return value or the new-object flag. The shared
' PropertyDescriptors finds the item type's own descriptor method by reflection, so binding sees
' the item's properties.
Imports System
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.MiscellaneousInfo
Imports CALNENIX.Enumerations

Namespace MiscellaneousInfo

''' <summary>
''' A collection of BPA Paragraph 9 3 View objects
''' </summary>
<Serializable()> _
<Description("A collection of BPA Paragraph 9 3 View objects")> _
<ListBindable(True)> _
<Bindable(True)> _
Public Class BPAParagraph93ViewList
  Inherits BusinessObjectCollection
  Implements IBPAParagraph93ViewList

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal OrgId As String, _
                 ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.New(info, context)
  End Sub

  Protected Overrides Sub InitializeClass()

    ' A name supplied through a constructor is kept; only an empty name falls back to the class
    ' name.
    If Me.Name.Length = 0 Then Me.Name = "BPAParagraph93ViewList"
    [CALNENIXNamespace] = CALNENIX.Enumerations.NamespaceEnum.MiscellaneousInfo

    _ListInterface = GetType(IBPAParagraph93ViewList)
    ' Concrete list and item types come from App.GetAPITypeForInterface rather than being fixed
    ' here, so whatever type is registered for each interface is the one this collection works
    ' with.
    _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
    _ItemInterface = GetType(IBPAParagraph93View)
    _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)

  End Sub


  ''' <summary>
  ''' Gets the item at the specified index.
  ''' </summary>
  ''' <param name="nIndex">Index to retrieve.</param>
  Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IBPAParagraph93View
    Get
      ' An out-of-range index returns Nothing instead of throwing; with three items, index 3 or -1
      ' gives Nothing. VB And evaluates both sides, which is harmless here because neither
      ' comparison can fail.
      If nIndex >= 0 And nIndex < Me.Items.Count Then
        Return MyBase.Item(nIndex)
      End If
      Return Nothing
    End Get
  End Property

  Public Function Add(ByVal Item As IBPAParagraph93View) As Integer
    Call MyBase.Add(Item)
    ' Returns Count - 1, which is the new item's position when the base Add appends; adding to a
    ' list of two items returns 2.
    Return Me.Count - 1
   End Function

  ''' <summary>
  ''' Adds a new object to the collection.
  ''' </summary>
  Public Shadows Function AddNew() As IBPAParagraph93View
    Return MyBase.AddNew()
  End Function


  ''' <summary>
  ''' Creates a new <see cref="BPAParagraph93View" /> object in the collection.
  ''' </summary>
  Public Shadows Function CreateNew() As IBPAParagraph93View
    Dim obj As IBusinessObject = MyBase.BaseCreateNew()
    ' The object is flagged as new before it is returned. The IBusinessObject result is converted
    ' implicitly to IBPAParagraph93View, and that conversion fails at run time if the created
    ' object does not implement the interface.
    obj.IsNewObjectFlag = True

    Return obj
  End Function

  ''' <summary>
  ''' Removes an object from the collection.
  ''' </summary>
  Public Sub Remove(ByVal Item As IBPAParagraph93View)
    Call MyBase.Remove(Item)
  End Sub


  Protected Overrides Sub InitializeSchema()


    Dim schema As ISchema

    ' A fresh Schema is built on each call and registered only at the end.
    schema = New Schema()

    ' This reads _ListInterface, so InitializeClass must have set it before this runs; otherwise
    ' FullName is read from Nothing.
    schema.Name = _ListInterface.FullName
    schema.ItemCaption = "BPA Paragraph 9 3 View"

    ' Every property below is set Immutable, in line with the item class exposing only getters.
    schema.TableName = "BPA_PARAGRAPH_9_3_VW"
    schema.DatabaseObjectType = DatabaseObjectTypeEnum.View


    ' Define all the Value Properties for this class

    Dim vp As StringValuePropertyInfo

    vp = New StringValuePropertyInfo()
    With vp
      ' Name must equal the string the item class passes to Getter, and ColumnName must equal the
      ' view's column, so a rename must change both places together.
      .Name = "OrganizationId"
      .ColumnName = "ORG_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Property
      .Caption = "Organization Id"
      .Description = "Organization Id"
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 8
      ' Only the two organization ids carry an uppercase rule; both are required and limited to 8
      ' characters.
      .Capitalization = CapitalizationRuleEnum.uppercase
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Immutable
      .TypeRef = "ORG"
    End With
    Call schema.Add(vp)


    ' vp is given a new instance before each With block, so configuring the next property never
    ' alters one that was already added.
    vp = New StringValuePropertyInfo()
    With vp
      .Name = "OrganizationUnitId"
      .ColumnName = "ORG_UNIT_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Property
      .Caption = "Organization Unit Id"
      .Description = "Organization Unit Id"
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 8
      .Capitalization = CapitalizationRuleEnum.uppercase
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Immutable
      .TypeRef = "ORG"
    End With
    Call schema.Add(vp)


    vp = New StringValuePropertyInfo()
    With vp
      .Name = "Publication"
      .ColumnName = "PUBLICATION"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Property
      .Caption = "Publication"
      .Description = "Publication"
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 24
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Immutable
      .TypeRef = "PRODUCT_CODE"
    End With
    Call schema.Add(vp)


    Dim dtvp As DateValuePropertyInfo

    dtvp = New DateValuePropertyInfo()
    With dtvp
      .Name = "StatementDate"
      .ColumnName = "STATEMENT_DATE"
      .Type = GetType(DateTime)
      .PropertyType = PropertyTypeEnum.Property
      .Caption = "Statement Date"
      .Description = "Statement Date"
      .IsValueType = True
      .IsRequired = True
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Immutable
      .TypeRef = "datetime"
    End With
    Call schema.Add(dtvp)


    Dim dvp As DecimalValuePropertyInfo

    dvp = New DecimalValuePropertyInfo()
    With dvp
      .Name = "AverageAnnualPrice"
      .ColumnName = "AVERAGE_ANNUAL_PRICE"
      .Type = GetType(Decimal)
      .PropertyType = PropertyTypeEnum.Property
      .Caption = "Average Annual Price"
      .Description = "Average Annual Price"
      .IsValueType = True
      .IsRequired = True
      ' The price range allows ten integer digits and two decimals, for example up to
      ' 9999999999.99. The three count columns below use the same ten-digit bound with no
      ' fractional part.
      .MinValue = -9999999999.99D
      .MaxValue = 9999999999.99D
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Immutable
      .TypeRef = "PRICE"
    End With
    Call schema.Add(dvp)


    dvp = New DecimalValuePropertyInfo()
    With dvp
      .Name = "QualifiedNonPaid"
      .ColumnName = "QUALIFIED_NON_PAID"
      .Type = GetType(Decimal)
      .PropertyType = PropertyTypeEnum.Property
      .Caption = "Qualified Non Paid"
      .Description = "Qualified Non Paid"
      .IsValueType = True
      .IsRequired = True
      .MinValue = -9999999999D
      .MaxValue = 9999999999D
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Immutable
      .TypeRef = "numeric"
    End With
    Call schema.Add(dvp)


    dvp = New DecimalValuePropertyInfo()
    With dvp
      .Name = "QualifiedPaid"
      .ColumnName = "QUALIFIED_PAID"
      .Type = GetType(Decimal)
      .PropertyType = PropertyTypeEnum.Property
      .Caption = "Qualified Paid"
      .Description = "Qualified Paid"
      .IsValueType = True
      .IsRequired = True
      .MinValue = -9999999999D
      .MaxValue = 9999999999D
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Immutable
      .TypeRef = "numeric"
    End With
    Call schema.Add(dvp)


    dvp = New DecimalValuePropertyInfo()
    With dvp
      .Name = "PostExpire"
      .ColumnName = "POST_EXPIRE"
      .Type = GetType(Decimal)
      .PropertyType = PropertyTypeEnum.Property
      .Caption = "Post Expire"
      .Description = "Post Expire"
      .IsValueType = True
      .IsRequired = True
      .MinValue = -9999999999D
      .MaxValue = 9999999999D
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Immutable
      .TypeRef = "numeric"
    End With
    Call schema.Add(dvp)


    vp = New StringValuePropertyInfo()
    With vp
      .Name = "CirculationClaimYear"
      .ColumnName = "CIRCULATION_CLAIM_YEAR"
      ' The year is typed as String with the varchar TypeRef, so the item property returns it as
      ' text rather than as a number.
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.Property
      .Caption = "Circulation Claim Year"
      .Description = "Circulation Claim Year"
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 8000
      .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Immutable
      .TypeRef = "varchar"
    End With
    Call schema.Add(vp)


    ' Registering the schema only after all nine properties have been added means it is never
    ' registered half-filled.
    Call Schemas.Add(schema)

  End Sub

  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    Dim mi As MethodInfo

    Dim t As Type = Global.App.GetAPITypeForInterface(GetType(IBPAParagraph93View))
    ' FlattenHierarchy lets a public shared PropertyDescriptors inherited from a base class be
    ' found as well. When the registered type is BPAParagraph93View, this finds its own method,
    ' which returns the bindable, ordered set.
    mi = t.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)

    If mi Is Nothing Then
      ' Without such a method, the plain reflection descriptors are returned, with no Bindable
      ' filter or custom order.
      Return TypeDescriptor.GetProperties(t)
    Else
      ' The method is invoked as a static with no arguments, and its Object result is converted
      ' implicitly to PropertyDescriptorCollection.
      Return mi.Invoke(Nothing, Nothing)
    End If

  End Function

End Class

End Namespace
