' Holds a list of membership join product rows read from the WEB_MBR_JOIN_PRODUCTS_VW database
' view, built on BusinessObjectCollection. InitializeClass records the list and item interfaces
' and resolves their concrete types through App. InitializeSchema then builds the column map from
' the list interface's name, so the class setup must run before the schema setup. Fill narrows a
' load to one UniqueId before handing off to the base fill. The typed Item, Add, AddNew, CreateNew
' and Remove wrap base members to take or return the item interface, and PropertyDescriptors
' borrows its descriptors from the item type.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Core
Imports CALNENIX.API
Imports System.Reflection

Namespace WebInfo

  <Serializable(),
   ListBindable(True),
   Bindable(True),
   Description("A collection of Web Membership Join Products View objects")>
  Public Class WebMembershipJoinProductsViewList

    Inherits BusinessObjectCollection
    Implements CALNENIX.API.WebInfo.IWebMembershipJoinProductsViewList

    Public Sub New()
      Call MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      Call MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      Call MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      Call MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
      ' A name that is already set is kept, and the class name is used only when it is empty; the
      ' check assumes Name is not Nothing, or Length throws.
      If Me.Name.Length = 0 Then
        Me.Name = "WebMembershipJoinProductsViewList"
      End If

      CALNENIXNamespace = NamespaceEnum.WebInfo
      ' The interfaces are fixed here, while the concrete list and item types are whatever App
      ' maps those interfaces to; InitializeSchema and PropertyDescriptors both rely on this
      ' mapping.
      _ListInterface = GetType(CALNENIX.API.WebInfo.IWebMembershipJoinProductsViewList)
      _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.WebInfo.IWebMembershipJoinProductsView)
      _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    <System.Runtime.CompilerServices.IndexerName("Item")>
    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebMembershipJoinProductsView Implements CALNENIX.API.WebInfo.IWebMembershipJoinProductsViewList.Item

      Get
        ' Out-of-range indexes return Nothing instead of throwing, so callers must test the
        ' result: in a list of 3 items, index 3 or -1 gives Nothing. And does not short-circuit,
        ' but both tests are harmless to evaluate.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.WebInfo.IWebMembershipJoinProductsView)
        Else
          Return Nothing
        End If

      End Get

    End Property

    Public Overridable Shadows Sub Fill(ByVal UniqueId As Long)


      ' Clears criteria left by any earlier fill so they cannot combine with this one, keeping the
      ' load limited to the given UniqueId.
      Filter.Reset()
      ' UniqueId is the only column the schema marks with a KeyPosition, so this filter targets
      ' rows by that key.
      Filter.Add("UniqueId", UniqueId)
      Call MyBase.Fill()
    End Sub

    Public Overloads Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebMembershipJoinProductsView) As Integer Implements CALNENIX.API.WebInfo.IWebMembershipJoinProductsViewList.Add

      Call MyBase.Add(Item)
      ' Returns the new item's index on the premise that the base Add appends to the end: adding
      ' to a list of 4 returns 4.
      Return MyBase.Count - 1
    End Function

    Public Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebMembershipJoinProductsView Implements CALNENIX.API.WebInfo.IWebMembershipJoinProductsViewList.AddNew
      Return DirectCast(MyBase.AddNew(), CALNENIX.API.WebInfo.IWebMembershipJoinProductsView)
    End Function

    Public Overloads Function CreateNew() As CALNENIX.API.WebInfo.IWebMembershipJoinProductsView Implements CALNENIX.API.WebInfo.IWebMembershipJoinProductsViewList.CreateNew

      ' Unlike AddNew, this goes through BaseCreateNew and then sets IsNewObjectFlag itself;
      ' whether the item also lands in this list is up to the base method.
      Dim Result As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
      Result.IsNewObjectFlag = True
      Return DirectCast(Result, CALNENIX.API.WebInfo.IWebMembershipJoinProductsView)
    End Function

    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebMembershipJoinProductsView) Implements CALNENIX.API.WebInfo.IWebMembershipJoinProductsViewList.Remove
      MyBase.Remove(Item)

    End Sub

    Protected Overrides Sub InitializeSchema()

      Dim Schema As ISchema

      ' Schema.Name reads _ListInterface, which InitializeClass sets; if that has not run, this
      ' line throws NullReferenceException.
      Schema = New Schema
      Schema.Name = _ListInterface.FullName
      Schema.ItemCaption = "Web Membership Join Products View"
      Schema.TableName = "WEB_MBR_JOIN_PRODUCTS_VW"
      Schema.UsePrimarySearchGroup = "False"

      Schema.DatabaseObjectType = DatabaseObjectTypeEnum.View

      ' Each entry maps a property Name, the string used to read the value, to a ColumnName in the
      ' view; every entry here uses AccessModifiers.System_Only.
      Schema.Add(New LongValuePropertyInfo With {
        .Name = "ProductId",
        .ColumnName = "PRODUCT_ID",
        .Type = GetType(Int64),
        .PropertyType = PropertyTypeEnum.Normal,
        .Caption = "Product Id",
        .Description = "Product Id",
        .IsValueType = True,
        .AccessModifier = AccessModifiers.System_Only,
        .TypeRef = "NUMERIC_ID"
       })

      ' Organization codes are required, limited to 8 characters and kept uppercase by the
      ' capitalization rule; OrganizationUnitId below follows the same rules.
      Schema.Add(New StringValuePropertyInfo With {
        .Name = "OrganizationId",
        .ColumnName = "ORG_ID",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.Normal,
        .Caption = "Organization Id",
        .Description = "Organization Id",
        .IsValueType = True,
        .IsRequired = True,
        .MaxLength = 8,
        .Capitalization = CapitalizationRuleEnum.Uppercase,
        .AccessModifier = AccessModifiers.System_Only,
        .TypeRef = "ORG"
        })

      Schema.Add(New StringValuePropertyInfo With {
        .Name = "OrganizationUnitId",
        .ColumnName = "ORG_UNIT_ID",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.Normal,
        .Caption = "Organization Unit Id",
        .Description = "Organization Unit Id",
        .IsValueType = True,
        .IsRequired = True,
        .MaxLength = 8,
        .Capitalization = CapitalizationRuleEnum.Uppercase,
        .AccessModifier = AccessModifiers.System_Only,
        .TypeRef = "ORG"
        })

      ' ProductCode and ShortName are required, with limits of 24 and 500 characters; the two web
      ' descriptions that follow allow up to 8000 and are optional.
      Schema.Add(New StringValuePropertyInfo With {
        .Name = "ProductCode",
        .ColumnName = "PRODUCT_CODE",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.Normal,
        .Caption = "Product",
        .Description = "Product",
        .IsValueType = True,
        .IsRequired = True,
        .MaxLength = 24,
        .AccessModifier = AccessModifiers.System_Only,
        .TypeRef = "PRODUCT_CODE"
       })

      Schema.Add(New StringValuePropertyInfo With {
        .Name = "ShortName",
        .ColumnName = "SHORT_NAME",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.Normal,
        .Caption = "Short Name",
        .Description = "Short Name",
        .IsValueType = True,
        .IsRequired = True,
        .MaxLength = 500,
        .AccessModifier = AccessModifiers.System_Only,
        .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
       })

      Schema.Add(New StringValuePropertyInfo With {
        .Name = "WebShortDescription",
        .ColumnName = "WEB_SHORT_DESCRIPTION",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.Normal,
        .Caption = "Web Short Description",
        .Description = "Web Short Description",
        .IsValueType = True,
        .MaxLength = 8000,
        .AccessModifier = AccessModifiers.System_Only,
        .TypeRef = "varchar"
        })

      Schema.Add(New StringValuePropertyInfo With {
        .Name = "WebLongDescription",
        .ColumnName = "WEB_LONG_DESCRIPTION",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.Normal,
        .Caption = "Web Long Description",
        .Description = "Web Long Description",
        .IsValueType = True,
        .MaxLength = 8000,
        .AccessModifier = AccessModifiers.System_Only,
        .TypeRef = "varchar"
        })

      ' The image file name, language and questionnaire entries set no MaxLength, so any length
      ' limit comes from the property info defaults.
      Schema.Add(New StringValuePropertyInfo With {
        .Name = "SmallImageFileName",
        .ColumnName = "SMALL_IMAGE_FILE_NAME",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.Normal,
        .Caption = "Small Image File Name",
        .Description = "",
        .IsValueType = True,
        .AccessModifier = AccessModifiers.System_Only,
        .TypeRef = "FILE_NAME"
        })

      Schema.Add(New StringValuePropertyInfo With {
        .Name = "LargeImageFileName",
        .ColumnName = "LARGE_IMAGE_FILE_NAME",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.Normal,
        .Caption = "Large Image File Name",
        .Description = "",
        .IsValueType = True,
        .AccessModifier = AccessModifiers.System_Only,
        .TypeRef = "FILE_NAME"
        })

      Schema.Add(New StringValuePropertyInfo With {
        .Name = "LanguageShort",
        .ColumnName = "LANGUAGE_SHORT",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.Normal,
        .Caption = "Language Short",
        .Description = "",
        .IsValueType = True,
        .AccessModifier = AccessModifiers.System_Only,
        .TypeRef = "varchar"
        })

      ' The only entry with a KeyPosition, so UniqueId alone identifies a row and is the column
      ' Fill filters on.
      Schema.Add(New LongValuePropertyInfo With {
        .Name = "UniqueId",
        .ColumnName = "UNIQUE_ID",
        .Type = GetType(Int64),
        .PropertyType = PropertyTypeEnum.Normal,
        .Caption = "Unique Id",
        .Description = "",
        .IsValueType = True,
        .IsRequired = True,
        .KeyPosition = 1,
        .AccessModifier = AccessModifiers.System_Only,
        .TypeRef = "NUMERIC_ID"
        })

      ' Name and column differ here: LockedForCurrency reads CURRENCY_LOCK_CODE, a code of up to 6
      ' characters, and is the only entry given MedLow fill priority.
      Schema.Add(New StringValuePropertyInfo With {
        .Name = "LockedForCurrency",
        .ColumnName = "CURRENCY_LOCK_CODE",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.Normal,
        .Caption = "CURRENCY LOCK CODE",
        .Description = "LockedForCurrency",
        .IsValueType = True,
        .DatabaseFillPriority = DatabasePropertyLoadPriority.MedLow,
        .MaxLength = 6,
        .AccessModifier = AccessModifiers.System_Only,
        .TypeRef = "varchar"
       })
      ' The only entry with a DefaultValue, set to True.
      Schema.Add(New BooleanValuePropertyInfo With {
         .Name = "AddToCartFlag",
         .ColumnName = "ADD_TO_CART_FLAG",
         .Type = GetType(Boolean),
         .PropertyType = PropertyTypeEnum.Normal,
         .Caption = "Add To Cart Flag",
         .Description = "Add To Cart Flag",
         .IsValueType = True,
         .DefaultValue = True,
         .AccessModifier = AccessModifiers.System_Only,
         .TypeRef = "YES_NO"
        })
      Schema.Add(New StringValuePropertyInfo With {
        .Name = "QuestionnaireTitle",
        .ColumnName = "QUESTIONNAIRE_TITLE",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.Normal,
        .Caption = "QuestionnaireTitle",
        .Description = "",
        .IsValueType = True,
        .AccessModifier = AccessModifiers.System_Only,
        .TypeRef = "varchar"
        })

      ' The schema takes effect only once it is added to Schemas; each Schema.Add above just fills
      ' the local object.
      Schemas.Add(Schema)

    End Sub

    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

      Dim ObjType As Type
      Dim PDC As PropertyDescriptorCollection
      Dim MI As MethodInfo

      ObjType = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.IWebMembershipJoinProductsView))
      ' FlattenHierarchy also finds a public Shared PropertyDescriptors declared on a base class
      ' of the item type, not only one declared on the type itself.
      MI = ObjType.GetMethod("PropertyDescriptors",
          BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)

      ' Without such a method, the plain TypeDescriptor properties of the item type are returned,
      ' with no Bindable filter and no custom order.
      If MI Is Nothing Then
        PDC = TypeDescriptor.GetProperties(ObjType)
      Else
        ' Called with no target and no arguments because the method is Shared and takes no
        ' parameters; the Object result is converted to PropertyDescriptorCollection on
        ' assignment.
        PDC = MI.Invoke(Nothing, Nothing)
      End If

      Return PDC
    End Function

  End Class

End Namespace
