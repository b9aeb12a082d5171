' Typed, read-only list over the BPA_PARAGRAPH_9_4_VW database view, built on
' BusinessObjectCollection. InitializeClass names the list and resolves the concrete list and item
' types from their interfaces through App. InitializeSchema then describes the view's nine columns
' and reads _ListInterface, so it relies on InitializeClass having set that field first. The typed
' members wrap the base collection's calls and cast to and from IBPAParagraph94View.
' PropertyDescriptors gives designers the item type's properties.
Option Explicit On
Option Strict On
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.DatabaseConstants
Imports CALNENIX.API.Core.User
Imports CALNENIX.API.Core.User.CheckAccess
Imports CALNENIX.API.DataAccess
Imports CALNENIX.Data

Namespace MiscellaneousInfo

  ''' <summary>
  ''' The attributes let the list be serialized and offered to data binding as a bindable list.
  ''' </summary>
  <Serializable()> _
  <System.ComponentModel.ListBindable(True)> _
  <System.ComponentModel.Bindable(True)> _
  <System.ComponentModel.Description("A collection of BPA Paragraph 9 4 View objects")> _
  Public Class BPAParagraph94ViewList
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph94ViewList

    ''' <summary>
    ''' Each constructor just forwards to the base, and setup specific to this list lives in the
    ''' InitializeClass and InitializeSchema overrides.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

#Region " Initialization "

    ''' <summary>
    ''' Deserialization constructor: the stored state in info is handed straight to the base.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
      ' A name given by a caller, for example through the Name/ParentObject constructor, is kept,
      ' and only an empty name falls back to the class name.
      If Name.Length = 0 Then
        Name = "BPAParagraph94ViewList"
      End If
      CALNENIXNamespace = Enumerations.NamespaceEnum.MiscellaneousInfo
      _ListInterface = GetType(CALNENIX.API.MiscellaneousInfo.IBPAParagraph94ViewList)
      ' Concrete types are looked up from the interfaces rather than named here, so the list and
      ' item types are whatever App maps these interfaces to.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.MiscellaneousInfo.IBPAParagraph94View)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region " Business Methods "

    ''' <summary>
    ''' Shadows the base indexer with a typed one that returns Nothing instead of failing when the
    ''' index is out of range: with 3 items, Item(-1) and Item(3) both give Nothing, and Item(2)
    ''' gives the last item.
    ''' </summary>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As API.MiscellaneousInfo.IBPAParagraph94View Implements API.MiscellaneousInfo.IBPAParagraph94ViewList.Item
      Get
        If nIndex >= 0 And nIndex < Items.Count Then
          Return CType(MyBase.Item(CInt(nIndex)), API.MiscellaneousInfo.IBPAParagraph94View)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Returns Count - 1 after adding, which is the new item's position when the base appends: a
    ''' list of 2 grows to 3 and Add returns 2. The item must also be an IBusinessObject, or the
    ''' CType conversion throws.
    ''' </summary>
    Public Function Add(ByVal Item As API.MiscellaneousInfo.IBPAParagraph94View) As Integer Implements API.MiscellaneousInfo.IBPAParagraph94ViewList.Add
      MyBase.Add(CType(Item, IBusinessObject))
      Return Count - 1
    End Function

    ''' <summary>
    ''' The base AddNew builds the item, and the result is only cast to the typed interface.
    ''' </summary>
    Public Shadows Function AddNew() As API.MiscellaneousInfo.IBPAParagraph94View Implements API.MiscellaneousInfo.IBPAParagraph94ViewList.AddNew
      Return CType(MyBase.AddNew, API.MiscellaneousInfo.IBPAParagraph94View)
    End Function

    ''' <summary>
    ''' Unlike AddNew, the object from BaseCreateNew is flagged with IsNewObjectFlag before it is
    ''' returned.
    ''' </summary>
    Public Function CreateNew() As API.MiscellaneousInfo.IBPAParagraph94View Implements API.MiscellaneousInfo.IBPAParagraph94ViewList.CreateNew
      Dim But As IBusinessObject = BaseCreateNew()
      But.IsNewObjectFlag = True
      Return CType(But, API.MiscellaneousInfo.IBPAParagraph94View)
    End Function

    ''' <summary>
    ''' As with Add, the item must also implement IBusinessObject for the conversion to succeed.
    ''' </summary>
    Public Sub Remove(ByVal Item As API.MiscellaneousInfo.IBPAParagraph94View) Implements API.MiscellaneousInfo.IBPAParagraph94ViewList.Remove
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#End Region

#Region " Schema "

    ''' <summary>
    ''' One schema per list, named after the list interface's full name and marked as a view, with
    ''' each property info mapping a property name to a column of that view.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim S As ISchema
      S = New Schema
      S.Name = _ListInterface.FullName
      S.ItemCaption = "BPA Paragraph 9 4 View"
      S.TableName = "BPA_PARAGRAPH_9_4_VW"
      S.DatabaseObjectType = Core.DatabaseObjectTypeEnum.View

      Dim PropInfo As StringValuePropertyInfo
      Dim DeciPropInfo As DecimalValuePropertyInfo

      ' Every property below is required and has ReadOnly access, matching a schema that describes
      ' a view.
      PropInfo = New StringValuePropertyInfo
      With PropInfo
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.GetSet
        .Caption = "Organization Id"
        .Description = "Organization Id"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = CInt(8)
        ' The two organization ids are the only columns with a capitalization rule, so they are
        ' uppercased, and both are limited to 8 characters.
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "ORG"
      End With
      S.Add(PropInfo)

      PropInfo = New StringValuePropertyInfo
      With PropInfo
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.GetSet
        .Caption = "Organization Unit Id"
        .Description = "Organization Unit Id"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = CInt(8)
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "ORG"
      End With
      S.Add(PropInfo)

      PropInfo = New StringValuePropertyInfo
      With PropInfo
        .Name = "Publication"
        .ColumnName = "PUBLICATION"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.GetSet
        .Caption = "Publication"
        .Description = "Publication"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = CInt(24)
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "PRODUCT_CODE"
      End With
      S.Add(PropInfo)

      ' The date column gets its own DateValuePropertyInfo type rather than reusing the string or
      ' decimal variables.
      Dim DateProp As New DateValuePropertyInfo
      With DateProp
        .Name = "StatementDate"
        .ColumnName = "STATEMENT_DATE"
        .Type = GetType(System.DateTime)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.GetSet
        .Caption = "Statement Date"
        .Description = "Statement Date"
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      S.Add(DateProp)


      DeciPropInfo = New DecimalValuePropertyInfo
      With DeciPropInfo
        .Name = "AverageAnnualPrice"
        .ColumnName = "AVERAGE_ANNUAL_PRICE"
        .Type = GetType(System.Decimal)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.GetSet
        .Caption = "Average Annual Price"
        .Description = "Average Annual Price"
        .IsValueType = True
        .IsRequired = True
        ' The price range keeps two decimal places, from -9,999,999,999.99 up to 9,999,999,999.99.
        .MinValue = CDec(-9999999999.99D)
        .MaxValue = CDec(9999999999.99D)
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "PRICE"
      End With
      S.Add(DeciPropInfo)

      DeciPropInfo = New DecimalValuePropertyInfo
      With DeciPropInfo
        .Name = "QualifiedNonPaid"
        .ColumnName = "QUALIFIED_NON_PAID"
        .Type = GetType(System.Decimal)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.GetSet
        .Caption = "Qualified Non Paid"
        .Description = "Qualified Non Paid"
        .IsValueType = True
        .IsRequired = True
        ' The three count columns are whole-number ranges of ten digits, from -9999999999 to
        ' 9999999999, with no fractional part, unlike the price.
        .MinValue = CDec(-9999999999D)
        .MaxValue = CDec(9999999999D)
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "numeric"
      End With
      S.Add(DeciPropInfo)

      DeciPropInfo = New DecimalValuePropertyInfo
      With DeciPropInfo
        .Name = "QualifiedPaid"
        .ColumnName = "QUALIFIED_PAID"
        .Type = GetType(System.Decimal)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.GetSet
        .Caption = "Qualified Paid"
        .Description = "Qualified Paid"
        .IsValueType = True
        .IsRequired = True
        .MinValue = CDec(-9999999999D)
        .MaxValue = CDec(9999999999D)
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "numeric"
      End With
      S.Add(DeciPropInfo)

      DeciPropInfo = New DecimalValuePropertyInfo
      With DeciPropInfo
        .Name = "PostExpire"
        .ColumnName = "POST_EXPIRE"
        .Type = GetType(System.Decimal)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.GetSet
        .Caption = "Post Expire"
        .Description = "Post Expire"
        .IsValueType = True
        .IsRequired = True
        .MinValue = CDec(-9999999999D)
        .MaxValue = CDec(9999999999D)
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "numeric"
      End With
      S.Add(DeciPropInfo)

      PropInfo = New StringValuePropertyInfo
      With PropInfo
        .Name = "CirculationClaimYear"
        .ColumnName = "CIRCULATION_CLAIM_YEAR"
        .Type = GetType(System.String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.GetSet
        .Caption = "Circulation Claim Year"
        .Description = "Circulation Claim Year"
        .IsValueType = True
        .IsRequired = True
        ' The claim year is stored as a string with an 8000-character limit, and its TypeRef is
        ' varchar rather than a date or numeric type.
        .MaxLength = CInt(8000)
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      S.Add(PropInfo)

      ' The schema is registered only after all nine property infos have been added to it.
      Schemas.Add(S)

    End Sub

#End Region

#Region " Designer Properties/Parameters "

    ''' <summary>
    ''' Reflection looks for a public static PropertyDescriptors method on the concrete item type,
    ''' with inherited static methods included through FlattenHierarchy. If one is found, its result
    ''' is used. Otherwise the item type's properties come from TypeDescriptor.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim sourceInterface As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.MiscellaneousInfo.IBPAParagraph94View))
      Dim prop As System.Reflection.MethodInfo = sourceInterface.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      If prop Is Nothing Then
        ' Use the default
        Return System.ComponentModel.TypeDescriptor.GetProperties(sourceInterface)
      Else
        ' Invoked with no target and no arguments because the method is static, and its return
        ' value must be a PropertyDescriptorCollection for the cast to succeed.
        Return CType(prop.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function


#End Region

  End Class ' BPAParagraph94ViewList (business object collection)

End Namespace
