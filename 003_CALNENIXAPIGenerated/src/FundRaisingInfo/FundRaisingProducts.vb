' Holds a strongly typed, serializable and bindable collection of fundraising product business
' objects on top of BusinessObjectCollection. InitializeClass sets the collection name and
' namespace and resolves the concrete list and item types through App. InitializeSchema then
' builds the FND_PRODUCT column, code-lookup and relationship metadata, and it reads
' _ListInterface, so it depends on InitializeClass having run first. Fill(ProductId) narrows the
' shared Filter to a single product before calling the base load. The Item, Add, AddNew, CreateNew
' and Remove members wrap the base collection and cast its untyped results to IFundRaisingProduct.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace FundRaisingInfo

  ''' <summary>
  ''' Serializable works together with the SerializationInfo constructor below, and
  ''' Bindable/ListBindable expose the collection to component-model data binding.
  ''' </summary>
  <Serializable()> _
  <Description("A collection of Fundraising Product objects")> _
  <Bindable(True)> <ListBindable(True)> _
  Public Class FundRaisingProducts
    Inherits BusinessObjectCollection
    Implements API.FundRaisingInfo.IFundRaisingProducts


#Region " Constructors "

    ''' <summary>
    ''' Each constructor only forwards to the matching base constructor; the collection's setup
    ''' happens in the InitializeClass and InitializeSchema overrides.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Scopes the collection to an organization and organizational unit, passed through unchanged
    ''' to the base.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Takes a name and parent object; InitializeClass keeps any non-empty Name rather than
    ''' overwriting it.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor paired with the Serializable attribute, so a serialized
    ''' collection can be rebuilt through the base class.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
      ' This code runs after base is initialized, but before any only members are instanciated and data is loaded
      '  or collection items are intialized or added
      ' implement code behind this method to set properties on the class dynamically
      If Name.Length = 0 Then
        ' The default name is applied only when no name was set, so a name passed to the
        ' Name/ParentObject constructor is preserved.
        Name = "FundRaisingProducts"
      End If
      CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo
      ' _ListInterface must be set here because InitializeSchema uses its FullName as the schema
      ' name.
      _ListInterface = GetType(API.FundRaisingInfo.IFundRaisingProducts)
      ' The concrete runtime types are looked up from the interfaces through App, so the
      ' collection is not tied to a specific implementation class.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(API.FundRaisingInfo.IFundRaisingProduct)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region


#Region " Collection Interface Methods "

#Region " Strongly Typed List Methods - Override for non-Array Lists "


    ''' <summary>
    ''' Out-of-range indexes return Nothing instead of throwing; with 3 items, indexes 0 to 2 return
    ''' an item while -1 or 3 return Nothing.
    ''' </summary>
    Overloads ReadOnly Property Item(ByVal nIndex As Integer) As API.FundRaisingInfo.IFundRaisingProduct Implements API.FundRaisingInfo.IFundRaisingProducts.Item
      Get
        ' And evaluates both comparisons; the result is the same as AndAlso here because neither
        ' comparison has side effects.
        If nIndex >= 0 And nIndex < MyBase.Items.Count Then
          Return CType(MyBase.Item(nIndex), API.FundRaisingInfo.IFundRaisingProduct)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Fills the collection by passing the Fill method the unique index of object.
    ''' </summary>
    ''' <param name="ProductId">Type (long).</param>
    ''' <remarks>This method passes parameters to the utility class where the
    ''' actual database work is done. When being used object's data is populated by passing object's unique indexes 
    ''' </remarks>
    Public Overridable Overloads Sub Fill(ByVal ProductId As Long) Implements API.FundRaisingInfo.IFundRaisingProducts.Fill
      ' Clearing the filter first ensures earlier conditions do not combine with the product id,
      ' so only rows for this ProductId are loaded.
      Filter.Reset()
      ' The filter stores values as text, so a ProductId of 42 is added as "42" under the
      ' ProductId key, which is the schema's key column.
      Filter.Add("ProductId", CStr(ProductId))
      ' The parameterless base Fill performs the load using the filter just set.
      Fill()
    End Sub

    ''' <summary>
    ''' Adds a new object to the collection.
    ''' </summary>
    ''' <param name="Item">Fundraising Product object.</param>
    ''' <returns>Type (Integer).</returns>
    Public Overloads Function Add(ByVal Item As API.FundRaisingInfo.IFundRaisingProduct) As Integer Implements API.FundRaisingInfo.IFundRaisingProducts.Add
      MyBase.Add(Item)
      ' Count - 1 is the new item's index only when the base appends to the end; with two items
      ' already present, the call returns 2.
      Return Count - 1
    End Function

    ''' <summary>
    ''' Adds a new object to the collection.
    ''' </summary>
    ''' <returns>Type (API.FundRaisingInfo.IFundRaisingProduct).</returns>
    Public Shadows Function AddNew() As API.FundRaisingInfo.IFundRaisingProduct Implements API.FundRaisingInfo.IFundRaisingProducts.AddNew
      ' Shadows hides the base AddNew so callers get the typed interface; the cast is the only
      ' added work.
      Return CType(MyBase.AddNew(), API.FundRaisingInfo.IFundRaisingProduct)
    End Function

    ''' <summary>
    ''' Creates a new object in the collection.
    ''' </summary>
    ''' <returns>The created object containing the child object.</returns>
    Public Overloads Function CreateNew() As API.FundRaisingInfo.IFundRaisingProduct Implements API.FundRaisingInfo.IFundRaisingProducts.CreateNew
      ' BaseCreateNew creates the item, and the flag set next marks it as a new object, not one
      ' loaded from the database.
      Dim item As IBusinessObject = BaseCreateNew()
      item.IsNewObjectFlag = True
      Return CType(item, API.FundRaisingInfo.IFundRaisingProduct)
    End Function

    ''' <summary>
    ''' Removes the object from the collection.
    ''' </summary>
    ''' <param name="Item">Fundraising Product object.</param>
    Public Overloads Sub Remove(ByVal Item As API.FundRaisingInfo.IFundRaisingProduct) Implements API.FundRaisingInfo.IFundRaisingProducts.Remove
      ' Forwards to the base Remove, which receives the item through its typed interface.
      MyBase.Remove(Item)
    End Sub

#End Region

#End Region

#Region "Schema Definition"

    ''' <summary>
    ''' Builds a single schema for the item type and registers it in Schemas at the end; every
    ''' property below is marked ReadOnlyAccess.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      ' This method intializes the Schemas collection
      '  with the properties of the class and its children.  Call Add on you IPropertyInfoList, adding 
      '  on of the new Property Info classes such as StringValuePropertyInfo.  Fill in everything passible
      '  appropriate for your class.  

      '  Set EditReadWrite to ReadOnlyAccess on properties you dont want the user to be able to change.
      '  Include any other information you need available to all instances of the class,
      '  such a database table name and object type.

      '  Use the FillSchema of Relationship objects for List Properties to get a default implementation
      '  of creating the Property Info objects.  You still must Add them to the IPropertyInfoList.

      Dim Schema As ISchema = New Schema
      ' The database table name corresponds closely to the class name defined for this class

      Schema.Name = _ListInterface.FullName
      ' ItemCaption is the display name of one item, and the table and object type describe where
      ' the rows are stored.
      Schema.ItemCaption = "Fundraising Product"
      Schema.TableName = "FND_PRODUCT"
      Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
      Dim Prop As LongValuePropertyInfo
      Dim CodeProp As CodePropertyInfo
      Dim ListProp As ListPropertyInfo

      Prop = New LongValuePropertyInfo
      With Prop
        .Name = "ProductId"
        .ColumnName = "PRODUCT_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Product Id"
        .Description = "This value property displays the product ID."
        .IsValueType = True
        .IsRequired = True
        ' KeyPosition 1 makes ProductId the first key column, which is the column Fill(ProductId)
        ' filters on; its allowed range is 0 to 999999999999.
        .KeyPosition = 1
        .MinValue = 0L
        .MaxValue = 999999999999L
        .AccessModifier = Enumerations.AccessModifiers.ReadOnlyAccess
        .TypeRef = "NUMERIC_ID"
      End With

      Schema.Add(Prop)

      ' Unlike ProductId, this id is neither required nor part of the key; the
      ' MatchingGiftProductInfo relationship below joins on it.
      Prop = New LongValuePropertyInfo
      With Prop
        .Name = "MatchingGiftProductId"
        .ColumnName = "MATCHING_GIFT_PRODUCT_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Matching Gift Product Id"
        .Description = "This value property displays the matching gift product ID."
        .IsValueType = True
        .MinValue = 0L
        .MaxValue = 999999999999L
        .AccessModifier = Enumerations.AccessModifiers.ReadOnlyAccess
        .TypeRef = "NUMERIC_ID"
      End With

      Schema.Add(Prop)

      Dim BoolProp As BooleanValuePropertyInfo

      ' Boolean flag stored in ALLOW_RECURRING_GIFT_FLAG, defaulting to False, with the YES_NO
      ' type reference.
      BoolProp = New BooleanValuePropertyInfo
      With BoolProp
        .Name = "AllowRecurringGiftFlag"
        .ColumnName = "ALLOW_RECURRING_GIFT_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Allow Recurring Gift"
        .Description = "This value property allows for the setting of the gift as a Recurring gift."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = Enumerations.AccessModifiers.ReadOnlyAccess
        .TypeRef = "YES_NO"
      End With

      Schema.Add(BoolProp)

      Dim StringProp As StringValuePropertyInfo


      StringProp = New StringValuePropertyInfo
      With StringProp
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Added By"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        ' AddedBy is required, limited to 20 characters and forced to upper case under the USER_ID
        ' type reference.
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.AllCaps
        .AccessModifier = Enumerations.AccessModifiers.ReadOnlyAccess
        .TypeRef = "USER_ID"
      End With

      Schema.Add(StringProp)

      Dim DateProp As DateValuePropertyInfo


      DateProp = New DateValuePropertyInfo
      With DateProp
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Added On"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .IsRequired = True
        ' Date.Today is evaluated when InitializeSchema runs, so the default is the date the
        ' schema was built, not necessarily the date a record is created.
        .DefaultValue = Date.Today.Date
        .AccessModifier = Enumerations.AccessModifiers.ReadOnlyAccess
        .TypeRef = "datetime"
      End With

      Schema.Add(DateProp)

      ' The change-audit fields mirror the added fields but are not required and have no default,
      ' since a record that was never modified has no values for them.
      StringProp = New StringValuePropertyInfo
      With StringProp
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Changed By"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.AllCaps
        .AccessModifier = Enumerations.AccessModifiers.ReadOnlyAccess
        .TypeRef = "USER_ID"
      End With

      Schema.Add(StringProp)

      DateProp = New DateValuePropertyInfo
      With DateProp
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Changed On"
        .Description = "This value property displays the date the record was modified."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnlyAccess
        .TypeRef = "datetime"
      End With

      Schema.Add(DateProp)

      Prop = New LongValuePropertyInfo
      With Prop
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Concurrency Id"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .IsRequired = True
        ' ConcurrencyId is required and starts at 0 under the CONCURRENCY_ID type reference.
        .DefaultValue = 0
        .MinValue = 0L
        .MaxValue = 999999999999L
        .AccessModifier = Enumerations.AccessModifiers.ReadOnlyAccess
        .TypeRef = "CONCURRENCY_ID"
      End With

      Schema.Add(Prop)

      CodeProp = New CodePropertyInfo
      With CodeProp
        .Name = "DefaultSoftCreditAckStandardLetterId"
        .ColumnName = "DEFAULT_SOFT_CREDIT_ACK_STANDARD_LETTER_ID"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.Code
        ' The code lookups use FNDStandardLetterList as their source type, and the parameters
        ' added to each property narrow the choices.
        .Type = GetType(FNDStandardLetterList)
        .Caption = "Default Soft Credit Standard Letter"
        .Description = "This code property displays the default thank-you soft credit standard letter code."
        .AccessModifier = Enumerations.AccessModifiers.ReadOnlyAccess
        ' The SoftCreditFlag parameter is the only thing separating the two letter lookups: "Y"
        ' here for soft credit and "N" in the next property for hard credit.
        .Parameters.Add(New CodeParameter("SoftCreditFlag", "Y"))
      End With
      Schema.Add(CodeProp)

      CodeProp = New CodePropertyInfo
      With CodeProp
        .Name = "DefaultHardCreditAckStandardLetterId"
        .ColumnName = "DEFAULT_HARD_CREDIT_ACK_STANDARD_LETTER_ID"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.Code
        .Type = GetType(FNDStandardLetterList)
        .Caption = "Default Hard Credit Standard Letter"
        .Description = "This code property displays the default thank-you hard credit standard letter code."
        .AccessModifier = Enumerations.AccessModifiers.ReadOnlyAccess
        .Parameters.Add(New CodeParameter("SoftCreditFlag", "N"))
      End With
      Schema.Add(CodeProp)

      CodeProp = New CodePropertyInfo
      With CodeProp
        .Name = "DefaultSalutationCode"
        .ColumnName = "DEFAULT_SALUTATION_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.Code
        ' AppCode lookups are selected by a Subsystem and Type pair: the salutation comes from the
        ' CUS subsystem, while the signor below comes from FND.
        .Type = GetType(AppCode)
        .Caption = "Default Salutation"
        .Description = "This code property displays the default salutation type code."
        .AccessModifier = Enumerations.AccessModifiers.ReadOnlyAccess
        .Parameters.Add(New CodeParameter("Subsystem", "CUS"))
        .Parameters.Add(New CodeParameter("Type", "CUS_SALUTATION"))
      End With
      Schema.Add(CodeProp)

      CodeProp = New CodePropertyInfo
      With CodeProp
        .Name = "DefaultAckLetterSignorCode"
        .ColumnName = "DEFAULT_ACK_LETTER_SIGNOR_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.Code
        .Type = GetType(AppCode)
        .Caption = "Default Signor"
        .Description = "This code property displays the default letter signor code."
        .AccessModifier = Enumerations.AccessModifiers.ReadOnlyAccess
        .Parameters.Add(New CodeParameter("Subsystem", "FND"))
        .Parameters.Add(New CodeParameter("Type", "ACK_LETTER_SIGNOR"))
      End With
      Schema.Add(CodeProp)

      CodeProp = New CodePropertyInfo
      With CodeProp
        .Name = "TributeDonationContactAcknowledgementLetterId"
        .ColumnName = "TRIBUTE_DONATION_CONTACT_ACK_LETTER_ID"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.Code
        .Type = GetType(FNDStandardLetterList)
        .Caption = "Letter for Tribute Donation Contact"
        .Description = "This code property displays the letter code for tribute donation contact."
        .AccessModifier = Enumerations.AccessModifiers.ReadOnlyAccess
        ' The tribute-contact letter filters the same letter list by OPTION_1 instead of by
        ' SoftCreditFlag.
        .Parameters.Add(New CodeParameter("OPTION_1", "TRIBUTE_ACK"))
      End With
      Schema.Add(CodeProp)

      ListProp = New ListPropertyInfo
      With ListProp
        .Name = "ProductInfo"
        .Type = GetType(API.ProductInfo.IProduct)
        .PropertyType = Enumerations.PropertyTypeEnum.List
        .Caption = "Product Info"
        .Description = "This list property displays the product information."
        .IsValueType = False
        ' The related product is read from the IProducts collection as an Extension of this
        ' record, allowing zero or one match (MinOccurs 0, MaxOccurs 1).
        .Relationship.TargetCollectionInterface = GetType(API.ProductInfo.IProducts)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        ' Joins this object's ProductId to the product's ProductId, so each fundraising product
        ' extends the product that has the same key.
        .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Extension
        .AccessModifier = Enumerations.AccessModifiers.ReadOnlyAccess
      End With

      Schema.Add(ListProp)

      ListProp = New ListPropertyInfo
      With ListProp
        .Name = "MatchingGiftProductInfo"
        .Type = GetType(API.ProductInfo.IProduct)
        .PropertyType = Enumerations.PropertyTypeEnum.List
        .Caption = "Matching Gift Product Info"
        .Description = "This list property displays the matching gift product information."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.ProductInfo.IProducts)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        ' Uses the same target collection as ProductInfo but joins through MatchingGiftProductId,
        ' so a second product record can be reached for matching gifts.
        .Relationship.Add(New RelationshipPair("MatchingGiftProductId", "ProductId", True))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Extension
        .AccessModifier = Enumerations.AccessModifiers.ReadOnlyAccess
      End With

      Schema.Add(ListProp)

      ' The schema takes effect only once it is added here, after all property definitions have
      ' been attached.
      Schemas.Add(Schema)
    End Sub
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' Resolves the concrete item type and looks for a public static PropertyDescriptors method;
      ' FlattenHierarchy also finds one declared on a base class of that type.
      Dim ObjType As Type = App.GetAPITypeForInterface(GetType(API.FundRaisingInfo.IFundRaisingProduct)), _
      method = ObjType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
      If method Is Nothing Then
        ' When the item type has no such method, the descriptors come from the standard
        ' TypeDescriptor reflection over the item type.
        Return System.ComponentModel.TypeDescriptor.GetProperties(ObjType)
      End If
      ' The method is invoked as a static, parameterless call, and its result is cast to a
      ' PropertyDescriptorCollection.
      Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End Function
#End Region


  End Class

End Namespace
