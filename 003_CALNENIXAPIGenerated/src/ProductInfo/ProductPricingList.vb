' Exposes the PRODUCT_PRICING table as a bindable, serializable collection behind
' IProductPricingList, built on BusinessObjectCollection. InitializeClass records the list and
' item interfaces and resolves their concrete types through [Global].App.GetAPITypeForInterface.
' InitializeSchema then builds the list's single schema, named from that list interface, with
' mapped columns, a five-part key, code lookups, transient flags and relationship lists. Callers
' load rows with Fill, which turns a product, rate structure, rate code, currency and begin date
' into filter criteria before the base load runs, and they read and change rows through typed
' wrappers over the base collection. The price lookup and creation members only throw
' NotImplementedException here, and the default rate properties only return Friend fields, so any
' real result from them needs an overriding class.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace ProductInfo
  ''' <summary>
  ''' Serializable works with the SerializationInfo constructor below, which hands the stored state
  ''' to the base class; ListBindable and Bindable mark the list and its properties as usable
  ''' sources for designers and bound controls.
  ''' </summary>
  <Serializable()> _
  <Description("A collection of ProductPricing objects.")> _
  <ListBindable(True)> _
  <Bindable(True)> _
  Public Class ProductPricingList
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.ProductInfo.IProductPricingList

#Region " Business Methods "

    ' made internal so that they can be accessed from the classes that inherit this class
    Friend _DefaultRateStructure As String = String.Empty
    ''' <summary>
    ''' These Friend fields back the read-only DefaultRateStructure, DefaultRateCode and
    ''' DefaultCurrency properties. All three start as String.Empty and nothing in this class
    ''' assigns them again, so a different value has to be set by code in the same assembly, which
    ''' Friend allows, or supplied by an override of the properties.
    ''' </summary>
    Friend _DefaultRateCode As String = String.Empty
    Friend _DefaultCurrency As String = String.Empty

#End Region

#Region " " ' Initialization

    Public Sub New()
      ' Use explicit parameterless constructor to ensure the parameterless constructor
      ' can be made private in the business layer if necessary
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organisation and organisation-unit identifiers straight to
    ''' BusinessObjectCollection; this class keeps no copy of them.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Used when the list belongs to a parent business object. A Name given here survives
    ''' InitializeClass, which only writes its default when Name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor for the Serializable attribute above. It forwards the stream to
    ''' the base constructor and reads nothing itself, so the three Friend default fields are not
    ''' restored by this class.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region " " ' Initialization Code

    ''' <summary>
    ''' Sets the name, namespace and type metadata that later steps rely on. InitializeSchema reads
    ''' _ListInterface.FullName, so these assignments have to be in place before the schema is
    ''' built, or that read meets Nothing.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' A name that is already set, for example through the Name/ParentObject constructor, is
      ' kept; only an empty name is replaced with ProductPricingList.
      If Me.Name.Length = 0 Then Me.Name = "ProductPricingList"
      Me.CALNENIXNamespace = Enumerations.NamespaceEnum.ProductInfo
      _ListInterface = GetType(CALNENIX.API.ProductInfo.IProductPricingList)
      ' The concrete list and item types come from the interfaces at run time rather than being
      ' fixed here. Whatever type [Global].App maps to IProductPricingList and IProductPricing
      ' ends up in _ListType and _ItemType.
      _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.ProductInfo.IProductPricing)
      _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region " Collection Business "

#Region " List Business "

    ''' <summary>
    ''' Shadows the base indexer so callers get the IProductPricing interface without casting.
    ''' Because it is the Default property, list(i) resolves here.
    ''' </summary>
    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductPricing Implements CALNENIX.API.ProductInfo.IProductPricingList.Item
      Get
        ' Out-of-range indexes return Nothing instead of throwing. With three items, indexes 0 to
        ' 2 return rows, while -1 or 3 return Nothing. And evaluates both comparisons, which does
        ' no harm here because neither has side effects.
        If nIndex >= 0 And nIndex < Items.Count Then
          ' DirectCast expects every stored item to implement IProductPricing; an item of any
          ' other type raises InvalidCastException at this point.
          Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.ProductInfo.IProductPricing)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Loads the rows for one combination of the five properties the schema marks with KeyPosition
    ''' 1 to 5. It replaces the current filter with those five values and then hands off to the base
    ''' Fill.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal ProductId As Long, ByVal RateStructure As String, ByVal RateCode As String, ByVal CurrencyCode As String, ByVal PriceBeginDate As DateTime) Implements CALNENIX.API.ProductInfo.IProductPricingList.Fill
      ' Reset clears criteria left by an earlier Fill or set by a caller, so repeated calls search
      ' only for the new values and never combine them with old ones.
      Filter.Reset()
      ' The criteria names are the schema property names defined in InitializeSchema, such as
      ' ProductId, not the database column names such as PRODUCT_ID.
      Filter.Add("ProductId", ProductId)
      Filter.Add("RateCode", RateCode)
      Filter.Add("PriceBeginDate", PriceBeginDate)
      Filter.Add("CurrencyCode", CurrencyCode)
      Filter.Add("RateStructure", RateStructure)
      ' The parameterless base Fill runs the load with the Filter just built. Calling it without
      ' the Reset and Add steps above would reuse whatever filter was already set.
      Fill()
    End Sub

    ''' <summary>
    ''' Returns the index of the last item once the add is done. With two items already present, Add
    ''' leaves Count at 3 and returns 2.
    ''' </summary>
    Public Shadows Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductPricing) As Integer Implements CALNENIX.API.ProductInfo.IProductPricingList.Add
      ' Any value the base Add returns is not used; the result comes from Count below.
      MyBase.Add(Item)
      Return Count - 1
    End Function

    ''' <summary>
    ''' Typed wrapper over the base AddNew. DirectCast throws if the created object does not
    ''' implement IProductPricing, which depends on the _ItemType resolved in InitializeClass.
    ''' </summary>
    Public Shadows Function AddNew() As CALNENIX.API.ProductInfo.IProductPricing Implements CALNENIX.API.ProductInfo.IProductPricingList.AddNew
      Return DirectCast(MyBase.AddNew(), CALNENIX.API.ProductInfo.IProductPricing)
    End Function

    ''' <summary>
    ''' Builds an item through BaseCreateNew and returns it typed. Unlike AddNew, this method makes
    ''' no Add call of its own.
    ''' </summary>
    Public Shadows Function CreateNew() As CALNENIX.API.ProductInfo.IProductPricing Implements CALNENIX.API.ProductInfo.IProductPricingList.CreateNew
      Dim obj As IBusinessObject = MyBase.BaseCreateNew()
      ' Marks the object as new before it is handed out. Without this line the caller would
      ' receive it with whatever flag BaseCreateNew left on it.
      obj.IsNewObjectFlag = True
      Return DirectCast(obj, CALNENIX.API.ProductInfo.IProductPricing)
    End Function

    ''' <summary>
    ''' Delegates to the base Remove with the typed item; this class adds no checks of its own.
    ''' </summary>
    Public Shadows Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductPricing) Implements CALNENIX.API.ProductInfo.IProductPricingList.Remove
      MyBase.Remove(Item)
    End Sub

#End Region

#End Region

#Region " Business Method Placeholders in Generation Layer "

    ''' <summary>
    ''' The three default properties are read-only views of the Friend fields. Because they are
    ''' Overridable, a subclass can return another value without touching the fields.
    ''' </summary>
    Public Overridable ReadOnly Property DefaultRateStructure As String Implements CALNENIX.API.ProductInfo.IProductPricingList.DefaultRateStructure
      Get
        Return _DefaultRateStructure
      End Get
    End Property

    Public Overridable ReadOnly Property DefaultRateCode As String Implements CALNENIX.API.ProductInfo.IProductPricingList.DefaultRateCode
      Get
        Return _DefaultRateCode
      End Get
    End Property

    Public Overridable ReadOnly Property DefaultCurrency As String Implements CALNENIX.API.ProductInfo.IProductPricingList.DefaultCurrency
      Get
        Return _DefaultCurrency
      End Get
    End Property

    ''' <summary>
    ''' This GetPrice overload, and every other GetPrice, CreateNewPrice, GetMemberPrice,
    ''' SetPropertiesToReadOnly, SetRateCardYearCodes and GetBeginDate member below, throws
    ''' NotImplementedException on every call. They satisfy IProductPricingList, and each is
    ''' Overridable, so a caller only gets a result from a class that overrides them. A call with no
    ''' arguments binds here, since every other overload has required parameters.
    ''' </summary>
    Public Overridable Function GetPrice(Optional ByVal IsWebDefault As Boolean = False) As CALNENIX.API.ProductInfo.IProductPricing Implements CALNENIX.API.ProductInfo.IProductPricingList.GetPrice
      Throw New NotImplementedException(" GetPrice is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' A String followed by a Date binds to this overload. Three leading values of String, String
    ''' and Date bind to the RateCode overload below instead.
    ''' </summary>
    Public Overridable Function GetPrice(ByVal RateStructure As String, ByVal PriceDate As Date, Optional ByVal CurrencyCode As String = Nothing, Optional ByVal IsWebDefault As Boolean = False) As CALNENIX.API.ProductInfo.IProductPricing Implements CALNENIX.API.ProductInfo.IProductPricingList.GetPrice
      Throw New NotImplementedException(" GetPrice is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function GetPrice(ByVal RateStructure As String, ByVal RateCode As String, ByVal PriceDate As Date, Optional ByVal Currency As String = Nothing, Optional ByVal IsWeDefault As Boolean = False) As CALNENIX.API.ProductInfo.IProductPricing Implements CALNENIX.API.ProductInfo.IProductPricingList.GetPrice
      Throw New NotImplementedException(" GetPrice is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' A Date as the first argument selects this overload over the RateStructure overloads, whose
    ''' first parameter is a String.
    ''' </summary>
    Public Overridable Function GetPrice(ByVal PriceDate As Date, Optional ByVal Currency As String = Nothing, Optional ByVal IsWebDefault As Boolean = False) As CALNENIX.API.ProductInfo.IProductPricing Implements CALNENIX.API.ProductInfo.IProductPricingList.GetPrice
      Throw New NotImplementedException(" GetPrice is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Takes several rate structures in an untyped ArrayList rather than a single string, so the
    ''' element types are not checked at compile time.
    ''' </summary>
    Public Overridable Function GetPrice(ByVal RateStructures As ArrayList, ByVal PriceDate As Date, Optional ByVal Currency As String = Nothing, Optional ByVal IsWebDefault As Boolean = False) As CALNENIX.API.ProductInfo.IProductPricing Implements CALNENIX.API.ProductInfo.IProductPricingList.GetPrice
      Throw New NotImplementedException(" GetPrice is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' The three CreateNewPrice overloads differ only in which of currency and begin date the
    ''' caller supplies, and all of them throw here.
    ''' </summary>
    Public Overridable Function CreateNewPrice(ByVal PriceBeginDate As Date) As CALNENIX.API.ProductInfo.IProductPricing Implements CALNENIX.API.ProductInfo.IProductPricingList.CreateNewPrice
      Throw New NotImplementedException(" CreateNewPrice is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function CreateNewPrice(ByVal PriceCurrency As String, ByVal PriceBeginDate As Date) As CALNENIX.API.ProductInfo.IProductPricing Implements CALNENIX.API.ProductInfo.IProductPricingList.CreateNewPrice
      Throw New NotImplementedException(" CreateNewPrice is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function CreateNewPrice() As CALNENIX.API.ProductInfo.IProductPricing Implements CALNENIX.API.ProductInfo.IProductPricingList.CreateNewPrice
      Throw New NotImplementedException(" CreateNewPrice is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Sub SetPropertiesToReadOnly() Implements CALNENIX.API.ProductInfo.IProductPricingList.SetPropertiesToReadOnly
      Throw New NotImplementedException(" SetPropertiesToReadOnly is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    ''' <summary>
    ''' The two GetMemberPrice overloads differ only by the optional leading currency, and both
    ''' throw.
    ''' </summary>
    Public Overridable Function GetMemberPrice(Optional ByVal IsForWeb As Boolean = False) As CALNENIX.API.ProductInfo.IProductPricing Implements CALNENIX.API.ProductInfo.IProductPricingList.GetMemberPrice
      Throw New NotImplementedException(" GetMemberPrice is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function GetMemberPrice(ByVal Currency As String, Optional ByVal IsForWeb As Boolean = False) As CALNENIX.API.ProductInfo.IProductPricing Implements CALNENIX.API.ProductInfo.IProductPricingList.GetMemberPrice
      Throw New NotImplementedException(" GetMemberPrice is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Sub SetRateCardYearCodes() Implements CALNENIX.API.ProductInfo.IProductPricingList.SetRateCardYearCodes
      Throw New NotImplementedException(" SetRateCardYearCodes is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    ''' <summary>
    ''' GetBeginDate is the only stub here that returns a Date value type, and it too throws rather
    ''' than returning a default date.
    ''' </summary>
    Public Overridable Function GetBeginDate(RateStructure As String, RateCode As String, CurrencyCode As String, ProductAvailableDate As Date, Guid As String) As Date Implements CALNENIX.API.ProductInfo.IProductPricingList.GetBeginDate
      Throw New NotImplementedException(" GetBeginDate is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

#End Region

#Region " Initialize Schema "

    ''' <summary>
    ''' Builds the single schema for this list and adds it to Schemas. Mapped properties carry a
    ''' ColumnName in PRODUCT_PRICING, transient ones carry none, and list properties join to other
    ''' collections through RelationshipPair property names.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim objSchema As ISchema = New Schema
      ' The schema is named after the list interface's full name, which depends on InitializeClass
      ' having set _ListInterface.
      objSchema.Name = _ListInterface.FullName
      objSchema.ItemCaption = "Product Pricing"
      objSchema.TableName = "PRODUCT_PRICING"
      objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      ' Each property below gets a fresh instance assigned to pi, or to lpi for relationship
      ' lists, before it is configured, so no setting carries over from one property to the next.
      Dim pi As ValuePropertyInfo
      Dim lpi As ListPropertyInfo

      ' ProductId has KeyPosition 1. With RateStructure (2), RateCode (3), CurrencyCode (4) and
      ' PriceBeginDate (5) it forms the key the schema declares, and Fill filters on exactly these
      ' five.
      pi = New LongValuePropertyInfo
      With pi
        .Name = "ProductId"
        .ColumnName = "PRODUCT_ID"
        .Type = GetType(System.Int64)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Product ID"
        .Description = "This value property displays the product ID."
        .IsValueType = True
        .IsRequired = True
        DirectCast(pi, ValuePropertyInfo).KeyPosition = 1
        DirectCast(pi, LongValuePropertyInfo).MinValue = 0
        ' The bounds 0 to 999999999999 allow at most twelve digits; ConcurrencyId uses the same
        ' range.
        DirectCast(pi, LongValuePropertyInfo).MaxValue = 999999999999
        ' Every property in this schema, keys and lists included, is declared with
        ' AccessModifiers.ReadOnly_.
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "NUMERIC_ID"
      End With
      objSchema.Add(pi)

      pi = New DateValuePropertyInfo
      With pi
        .Name = "PriceBeginDate"
        .ColumnName = "PRICE_BEGIN_DATE"
        .Type = GetType(System.DateTime)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Valid from"
        .Description = "This value property displays the price begin date."
        .IsValueType = True
        .IsRequired = True
        ' PriceBeginDate is the last key part, so rows that share the first four key values differ
        ' in the key only by their begin date.
        DirectCast(pi, ValuePropertyInfo).KeyPosition = 5
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "datetime"
      End With
      objSchema.Add(pi)

      ' Unlike PriceBeginDate, PriceEndDate sets neither IsRequired nor KeyPosition.
      pi = New DateValuePropertyInfo
      With pi
        .Name = "PriceEndDate"
        .ColumnName = "PRICE_END_DATE"
        .Type = GetType(System.DateTime)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Valid thru"
        .Description = "This value property displays the price end date."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "datetime"
      End With
      objSchema.Add(pi)

      ' MinPrice, MaxPrice, WriteoffTolerance, Price and PercentFeeAmount share one pattern:
      ' required, default 0, TypeRef PRICE, and a range of 0 to 9999999999.99, which allows ten
      ' whole digits and two decimal places.
      pi = New DecimalValuePropertyInfo
      With pi
        .Name = "MinPrice"
        .ColumnName = "MIN_PRICE"
        .Type = GetType(System.Decimal)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Min Adjusted Price"
        .Description = "This value property displays the minimum adjusted price."
        .IsValueType = True
        .IsRequired = True
        DirectCast(pi, DecimalValuePropertyInfo).DefaultValue = 0
        DirectCast(pi, DecimalValuePropertyInfo).MinValue = 0.0
        DirectCast(pi, DecimalValuePropertyInfo).MaxValue = 9999999999.99D
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "PRICE"
      End With
      objSchema.Add(pi)

      pi = New DecimalValuePropertyInfo
      With pi
        .Name = "MaxPrice"
        .ColumnName = "MAX_PRICE"
        .Type = GetType(System.Decimal)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Max Adjusted Price"
        .Description = "This value property displays the maximum adjusted price."
        .IsValueType = True
        .IsRequired = True
        DirectCast(pi, DecimalValuePropertyInfo).DefaultValue = 0
        DirectCast(pi, DecimalValuePropertyInfo).MinValue = 0.0
        DirectCast(pi, DecimalValuePropertyInfo).MaxValue = 9999999999.99D
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "PRICE"
      End With
      objSchema.Add(pi)

      pi = New DecimalValuePropertyInfo
      With pi
        .Name = "WriteoffTolerance"
        .ColumnName = "WRITEOFF_TOLERANCE"
        .Type = GetType(System.Decimal)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Max Auto Write-off"
        .Description = "This value property displays the writeoff tolerance."
        .IsValueType = True
        .IsRequired = True
        DirectCast(pi, DecimalValuePropertyInfo).DefaultValue = 0
        DirectCast(pi, DecimalValuePropertyInfo).MinValue = 0.0
        DirectCast(pi, DecimalValuePropertyInfo).MaxValue = 9999999999.99D
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "PRICE"
      End With
      objSchema.Add(pi)

      pi = New DecimalValuePropertyInfo
      With pi
        .Name = "Price"
        .ColumnName = "PRICE"
        .Type = GetType(System.Decimal)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Price"
        .Description = "This value property displays the price."
        .IsValueType = True
        .IsRequired = True
        DirectCast(pi, DecimalValuePropertyInfo).DefaultValue = 0
        DirectCast(pi, DecimalValuePropertyInfo).MinValue = 0.0
        DirectCast(pi, DecimalValuePropertyInfo).MaxValue = 9999999999.99D
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "PRICE"
      End With
      objSchema.Add(pi)

      ' Of the Boolean flags, only UseScheduleFlag sets IsReadOnly.OnUpdate, and it gives no
      ' DefaultValue, unlike UseAdvertisingScheduleFlag below.
      pi = New BooleanValuePropertyInfo
      With pi
        .Name = "UseScheduleFlag"
        .ColumnName = "USE_SCHEDULE_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Price Membership by Schedule"
        .Description = "This value property allows for the setting of the Use Schedule flag."
        .IsValueType = True
        .IsReadOnly.OnUpdate = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "YES_NO"
      End With
      objSchema.Add(pi)

      ' FairMarketValue is the only amount allowed below zero, down to -9999999999.99. It is also
      ' optional and has no default.
      pi = New DecimalValuePropertyInfo
      With pi
        .Name = "FairMarketValue"
        .ColumnName = "FAIR_MARKET_VALUE"
        .Type = GetType(System.Decimal)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Fair Market Value"
        .Description = "This value property displays the fair market value."
        .IsValueType = True
        DirectCast(pi, DecimalValuePropertyInfo).MinValue = -9999999999.99D
        DirectCast(pi, DecimalValuePropertyInfo).MaxValue = 9999999999.99D
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "PRICE"
      End With
      objSchema.Add(pi)

      ' AddedBy and ChangedBy each hold up to 20 characters with their capitalization left
      ' unchanged. Of the four audit properties, only AddedBy is required.
      pi = New StringValuePropertyInfo
      With pi
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(System.String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who created the record."
        .IsValueType = True
        .IsRequired = True
        DirectCast(pi, StringValuePropertyInfo).MaxLength = 20
        DirectCast(pi, StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.Unchanged
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "USER_ID"
      End With
      objSchema.Add(pi)

      pi = New DateValuePropertyInfo
      With pi
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Added on"
        .Description = "This value property displays the date the record was created."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "datetime"
      End With
      objSchema.Add(pi)

      pi = New StringValuePropertyInfo
      With pi
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(System.String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        DirectCast(pi, StringValuePropertyInfo).MaxLength = 20
        DirectCast(pi, StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.Unchanged
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "USER_ID"
      End With
      objSchema.Add(pi)

      pi = New DateValuePropertyInfo
      With pi
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was modified."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "datetime"
      End With
      objSchema.Add(pi)

      ' ConcurrencyId is neither required nor part of the key, and it shares ProductId's 0 to
      ' 999999999999 bounds.
      pi = New LongValuePropertyInfo
      With pi
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(System.Int64)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        DirectCast(pi, LongValuePropertyInfo).MinValue = 0
        DirectCast(pi, LongValuePropertyInfo).MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "CONCURRENCY_ID"
      End With
      objSchema.Add(pi)

      pi = New DecimalValuePropertyInfo
      With pi
        .Name = "PercentFeeAmount"
        .ColumnName = "PCT_FEE_AMOUNT"
        .Type = GetType(System.Decimal)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Percent Fee"
        .Description = "This value property displays the percent fee amount."
        .IsValueType = True
        .IsRequired = True
        DirectCast(pi, DecimalValuePropertyInfo).DefaultValue = 0
        DirectCast(pi, DecimalValuePropertyInfo).MinValue = 0.0
        DirectCast(pi, DecimalValuePropertyInfo).MaxValue = 9999999999.99D
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "PRICE"
      End With
      objSchema.Add(pi)

      pi = New BooleanValuePropertyInfo
      With pi
        .Name = "UseAdvertisingScheduleFlag"
        .ColumnName = "USE_ADV_SCHEDULE_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Price by Schedule"
        .Description = "This value property allows for the setting of the Use Advertising Schedule flag."
        .IsValueType = True
        DirectCast(pi, BooleanValuePropertyInfo).DefaultValue = False
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "YES_NO"
      End With
      objSchema.Add(pi)

      ' AdvertisingScheduleId and ScheduleId are both varchar with a maximum of 12 characters. The
      ' AdvertisingSchedule lists and the Schedules list below join through them.
      pi = New StringValuePropertyInfo
      With pi
        .Name = "AdvertisingScheduleId"
        .ColumnName = "ADV_SCHEDULE_ID"
        .Type = GetType(System.String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Advertising Schedule"
        .Description = "This value property displays the advertising schedule ID."
        .IsValueType = True
        DirectCast(pi, StringValuePropertyInfo).MaxLength = 12
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "varchar"
      End With
      objSchema.Add(pi)

      ' Unlike the PRICE amounts, PricePercent is capped at 100 and typed PERCENTAGE, so its range
      ' is 0 to 100 inclusive.
      pi = New DecimalValuePropertyInfo
      With pi
        .Name = "PricePercent"
        .ColumnName = "PRICE_PCT"
        .Type = GetType(System.Decimal)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Price Percent"
        .Description = "This value property displays the price percent."
        .IsValueType = True
        .IsRequired = True
        DirectCast(pi, DecimalValuePropertyInfo).DefaultValue = 0
        DirectCast(pi, DecimalValuePropertyInfo).MinValue = 0.0
        DirectCast(pi, DecimalValuePropertyInfo).MaxValue = 100
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "PERCENTAGE"
      End With
      objSchema.Add(pi)

      pi = New StringValuePropertyInfo
      With pi
        .Name = "ScheduleId"
        .ColumnName = "SCHEDULE_ID"
        .Type = GetType(System.String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Schedule"
        .Description = "This value property displays the schedule ID."
        .IsValueType = True
        DirectCast(pi, StringValuePropertyInfo).MaxLength = 12
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "varchar"
      End With
      objSchema.Add(pi)

      pi = New BooleanValuePropertyInfo
      With pi
        .Name = "UseAdvertisingRateCardPricingFlag"
        .ColumnName = "USE_ADV_RATE_CARD_PRICING_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Price by Advertising Rate Card"
        .Description = "This value property let user specify that whether the Price is attached with Rate Card."
        .IsValueType = True
        DirectCast(pi, BooleanValuePropertyInfo).DefaultValue = False
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "YES_NO"
      End With
      objSchema.Add(pi)

      ' The rate card begin and end year codes each allow 24 characters, keep their capitalization
      ' and are typed CODE_CODE.
      pi = New StringValuePropertyInfo
      With pi
        .Name = "AdvertisingRateCardBeginYearCode"
        .ColumnName = "ADV_RATE_CARD_BEGIN_YEAR_CODE"
        .Type = GetType(System.String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Rate Card Begin Year"
        .Description = "This value property displays the Rate Card Begin Year"
        .IsValueType = True
        DirectCast(pi, StringValuePropertyInfo).MaxLength = 24
        DirectCast(pi, StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.Unchanged
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "CODE_CODE"
      End With
      objSchema.Add(pi)

      pi = New StringValuePropertyInfo
      With pi
        .Name = "AdvertisingRateCardEndYearCode"
        .ColumnName = "ADV_RATE_CARD_END_YEAR_CODE"
        .Type = GetType(System.String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Rate Card End Year"
        .Description = "This value property displays Rate Card End Year Code"
        .IsValueType = True
        DirectCast(pi, StringValuePropertyInfo).MaxLength = 24
        DirectCast(pi, StringValuePropertyInfo).Capitalization = Enumerations.CapitalizationRuleEnum.Unchanged
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "CODE_CODE"
      End With
      objSchema.Add(pi)

      pi = New BooleanValuePropertyInfo
      With pi
        .Name = "DisplaySalePriceFlag"
        .ColumnName = "DISPLAY_SALE_PRICE_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Show as Web Sale Price?"
        .Description = "This value property allows for the setting of the Display Sale Price Flag"
        .IsValueType = True
        DirectCast(pi, BooleanValuePropertyInfo).DefaultValue = False
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "YES_NO"
      End With
      objSchema.Add(pi)

      pi = New BooleanValuePropertyInfo
      With pi
        .Name = "DisplayEndDateFlag"
        .ColumnName = "DISPLAY_END_DATE_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Show Price End Date on Web?"
        .Description = "This value property allows for the setting of the Display End Date Flag"
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "YES_NO"
      End With
      objSchema.Add(pi)

      ' ComparisonPrice has a default of 0 but no MinValue, MaxValue or IsRequired, so this schema
      ' sets no bounds on it, unlike the other PRICE amounts.
      pi = New DecimalValuePropertyInfo
      With pi
        .Name = "ComparisonPrice"
        .ColumnName = "COMPARISON_PRICE"
        .Type = GetType(System.Decimal)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Strikethrough Price"
        .Description = "This value property allows for the setting of the Comparison Price"
        .IsValueType = True
        DirectCast(pi, DecimalValuePropertyInfo).DefaultValue = 0
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        .TypeRef = "PRICE"
      End With
      objSchema.Add(pi)

      ' Code properties carry their lookup filter as CodeParameter pairs. RateCode draws from
      ' Subsystem Product and Type RATE, has KeyPosition 3, and is read-only on update.
      pi = New CodePropertyInfo
      With pi
        .Name = "RateCode"
        .ColumnName = "RATE_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.Code
        .Type = GetType(AppCode)
        .Caption = "Rate Code"
        .Description = "This code property displays the Rate Code."
        DirectCast(pi, ValuePropertyInfo).KeyPosition = 3
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        DirectCast(pi, CodePropertyInfo).Parameters.Add(New CodeParameter("Subsystem", "Product", False))
        DirectCast(pi, CodePropertyInfo).Parameters.Add(New CodeParameter("Type", "RATE", False))
      End With
      objSchema.Add(pi)

      ' PercentCalculationMethodCode is optional and not part of the key. Its lookup is filtered
      ' to Subsystem ADV and Type PCT_CALCULATION_METHOD.
      pi = New CodePropertyInfo
      With pi
        .Name = "PercentCalculationMethodCode"
        .ColumnName = "PCT_CALCULATION_METHOD_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.Code
        .Type = GetType(AppCode)
        .Caption = "Percent Calculation Method"
        .Description = "This code property displays the Percent Calculation Method code."
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        DirectCast(pi, CodePropertyInfo).Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
        DirectCast(pi, CodePropertyInfo).Parameters.Add(New CodeParameter("Type", "PCT_CALCULATION_METHOD", False))
      End With
      objSchema.Add(pi)

      ' CurrencyCode is typed AvailableCurrencyCode and adds no CodeParameter. It has KeyPosition
      ' 4 and, like RateCode and RateStructure, is read-only on update.
      pi = New CodePropertyInfo
      With pi
        .Name = "CurrencyCode"
        .ColumnName = "CURRENCY_CODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.Code
        .Type = GetType(AvailableCurrencyCode)
        .Caption = "Currency"
        .Description = "This code property displays the Currency code."
        DirectCast(pi, ValuePropertyInfo).KeyPosition = 4
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
      End With
      objSchema.Add(pi)

      ' RateStructure, typed PricingRateStructure, has KeyPosition 2, so the key order is product,
      ' structure, rate code, currency, begin date.
      pi = New CodePropertyInfo
      With pi
        .Name = "RateStructure"
        .ColumnName = "RATE_STRUCTURE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.Code
        .Type = GetType(PricingRateStructure)
        .Caption = "Rate Structure"
        .Description = "This code property displays the Rate Structure."
        DirectCast(pi, ValuePropertyInfo).KeyPosition = 2
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
      End With
      objSchema.Add(pi)

      ' List properties set no ColumnName. Each RelationshipPair links a property of this row to
      ' the property of the same name on the target collection, and Schedules joins on ScheduleId
      ' alone with MaxOccurs 0.
      lpi = New ListPropertyInfo
      With lpi
        .Name = "Schedules"
        .Type = GetType(CALNENIX.API.MembershipInfo.IMembershipDuesSchedules)
        .PropertyType = Enumerations.PropertyTypeEnum.List
        .Caption = "Member Dues Schedules"
        .Description = "This list property returns the member dues schedule associated with schedule ID."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MembershipInfo.IMembershipDuesSchedules)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        ' Every RelationshipPair in this schema uses ValuePropogationFlags.Value except the one
        ' for AdvertisingScheduleInfo, which uses None.
        .Relationship.Add(New RelationshipPair("ScheduleId", "ScheduleId", True, Enumerations.ValuePropogationFlags.Value))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ParentChild
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
      End With
      objSchema.Add(lpi)

      ' ProductRateCode is a weak reference with MaxOccurs 1 that joins on ProductId,
      ' RateStructure and RateCode only. Rows that differ just in currency or begin date therefore
      ' point at the same rate code entry.
      lpi = New ListPropertyInfo
      With lpi
        .Name = "ProductRateCode"
        .Type = GetType(CALNENIX.API.ProductInfo.IProductRateCode)
        .PropertyType = Enumerations.PropertyTypeEnum.List
        .Caption = "ProductRateCode"
        .Description = "This list property displays the product rate code associated with the pricing."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductRateCodes)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.Value))
        .Relationship.Add(New RelationshipPair("RateStructure", "RateStructure", True, Enumerations.ValuePropogationFlags.Value))
        .Relationship.Add(New RelationshipPair("RateCode", "RateCode", True, Enumerations.ValuePropogationFlags.Value))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.WeakReference
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
      End With
      objSchema.Add(lpi)

      ' Product joins on ProductId alone, as a weak reference with MaxOccurs 1.
      lpi = New ListPropertyInfo
      With lpi
        .Name = "Product"
        .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
        .PropertyType = Enumerations.PropertyTypeEnum.List
        .Caption = "Product"
        .Description = "This list property displays the product associated with the pricing."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.Value))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.WeakReference
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
      End With
      objSchema.Add(lpi)

      ' Orders is the only relationship that joins on all five key properties, so its order
      ' details are tied to one full price key.
      lpi = New ListPropertyInfo
      With lpi
        .Name = "Orders"
        .Type = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
        .PropertyType = Enumerations.PropertyTypeEnum.List
        .Caption = "Orders"
        .Description = "This list property displays the orders using the created pricing."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.Value))
        .Relationship.Add(New RelationshipPair("RateCode", "RateCode", True, Enumerations.ValuePropogationFlags.Value))
        .Relationship.Add(New RelationshipPair("RateStructure", "RateStructure", True, Enumerations.ValuePropogationFlags.Value))
        .Relationship.Add(New RelationshipPair("CurrencyCode", "CurrencyCode", True, Enumerations.ValuePropogationFlags.Value))
        .Relationship.Add(New RelationshipPair("PriceBeginDate", "PriceBeginDate", True, Enumerations.ValuePropogationFlags.Value))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ParentChild
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
      End With
      objSchema.Add(lpi)

      ' CancelFees joins on four key properties but not PriceBeginDate. Price rows that differ
      ' only in begin date therefore share the same cancellation fees.
      lpi = New ListPropertyInfo
      With lpi
        .Name = "CancelFees"
        .Type = GetType(CALNENIX.API.ProductInfo.IProductCancelFees)
        .PropertyType = Enumerations.PropertyTypeEnum.List
        .Caption = "Cancel Fees"
        .Description = "This list property displays any cancellation fees associated with the created pricing."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductCancelFees)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.Value))
        .Relationship.Add(New RelationshipPair("RateStructure", "RateStructure", True, Enumerations.ValuePropogationFlags.Value))
        .Relationship.Add(New RelationshipPair("RateCode", "RateCode", True, Enumerations.ValuePropogationFlags.Value))
        .Relationship.Add(New RelationshipPair("CurrencyCode", "CurrencyCode", True, Enumerations.ValuePropogationFlags.Value))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ParentChild
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
      End With
      objSchema.Add(lpi)

      ' AdvertisingScheduleInfo joins on AdvertisingScheduleId alone, using
      ' ValuePropogationFlags.None instead of Value.
      lpi = New ListPropertyInfo
      With lpi
        .Name = "AdvertisingScheduleInfo"
        .Type = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingSchedules)
        .PropertyType = Enumerations.PropertyTypeEnum.List
        .Caption = "AdvertisingScheduleInfo"
        .Description = "This list property displays information about the Advertising Schedule."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingSchedules)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New RelationshipPair("AdvertisingScheduleId", "AdvertisingScheduleId", True, Enumerations.ValuePropogationFlags.None))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ParentChild
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
      End With
      objSchema.Add(lpi)

      ' AdvertisingScheduleDetailYears joins on AdvertisingScheduleId plus RateStructure, RateCode
      ' and CurrencyCode, but not ProductId or PriceBeginDate.
      lpi = New ListPropertyInfo
      With lpi
        .Name = "AdvertisingScheduleDetailYears"
        .Type = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYears)
        .PropertyType = Enumerations.PropertyTypeEnum.List
        .Caption = "Advertising Schedule Detail Years"
        .Description = "This property displays a list of Advertising Schedule Detail Years based on the Schedule Id, Rate Structure, Rate Code and Currency Code."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYears)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New RelationshipPair("AdvertisingScheduleId", "AdvertisingScheduleId", True, Enumerations.ValuePropogationFlags.Value))
        .Relationship.Add(New RelationshipPair("RateStructure", "RateStructure", True, Enumerations.ValuePropogationFlags.Value))
        .Relationship.Add(New RelationshipPair("RateCode", "RateCode", True, Enumerations.ValuePropogationFlags.Value))
        .Relationship.Add(New RelationshipPair("CurrencyCode", "CurrencyCode", True, Enumerations.ValuePropogationFlags.Value))
        .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ParentChild
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
      End With
      objSchema.Add(lpi)

      ' From SubSystem onward, the value properties set no ColumnName and are described as
      ' transient.
      pi = New StringValuePropertyInfo
      With pi
        .Name = "SubSystem"
        .Type = GetType(System.String)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "SubSystem"
        .Description = "This transient property displays the subsystem."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        DirectCast(pi, StringValuePropertyInfo).DefaultValue = """"
      End With
      objSchema.Add(pi)

      ' IsRateCodeValid, IsRateStructureValid, IsCurrencyValid and IsPriceBeginDateValid all
      ' default to True, while IsScheduleIdValid and IsAdvScheduleIdValid below default to False.
      pi = New BooleanValuePropertyInfo
      With pi
        .Name = "IsRateCodeValid"
        .Type = GetType(System.Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Is Rate Code Valid"
        .Description = "This transient property is true if the rate code has been validated."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        DirectCast(pi, BooleanValuePropertyInfo).DefaultValue = True
      End With
      objSchema.Add(pi)

      pi = New BooleanValuePropertyInfo
      With pi
        .Name = "IsRateStructureValid"
        .Type = GetType(System.Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Is Rate Structure Valid"
        .Description = "This transient property is true if the rate structure has been validated."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        DirectCast(pi, BooleanValuePropertyInfo).DefaultValue = True
      End With
      objSchema.Add(pi)

      pi = New BooleanValuePropertyInfo
      With pi
        .Name = "IsCurrencyValid"
        .Type = GetType(System.Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Is Currency Code Valid"
        .Description = "This transient property is true if the currency type has been validated."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        DirectCast(pi, BooleanValuePropertyInfo).DefaultValue = True
      End With
      objSchema.Add(pi)

      pi = New BooleanValuePropertyInfo
      With pi
        .Name = "IsPriceBeginDateValid"
        .Type = GetType(System.Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Is Price Begin Date Valid"
        .Description = "This transient property is true if the price begin date has been validated."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        DirectCast(pi, BooleanValuePropertyInfo).DefaultValue = True
      End With
      objSchema.Add(pi)

      pi = New BooleanValuePropertyInfo
      With pi
        .Name = "IsScheduleIdValid"
        .Type = GetType(System.Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Is ScheduleId Valid"
        .Description = "This transient property is true if the schedule ID has been validated."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        DirectCast(pi, BooleanValuePropertyInfo).DefaultValue = False
      End With
      objSchema.Add(pi)

      pi = New BooleanValuePropertyInfo
      With pi
        .Name = "IsAdvScheduleIdValid"
        .Type = GetType(System.Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Is Advertising ScheduleId Valid"
        .Description = "This transient property is true if the advertising schedule has been validated."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        DirectCast(pi, BooleanValuePropertyInfo).DefaultValue = False
      End With
      objSchema.Add(pi)

      ' PreventRecursion defaults to False, so the skip its description mentions only happens when
      ' it is set explicitly.
      pi = New BooleanValuePropertyInfo
      With pi
        .Name = "PreventRecursion"
        .Type = GetType(System.Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "PreventRecursion"
        .Description = "When this transient property is set to true, it skips certain business rules coded for the property. "
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        DirectCast(pi, BooleanValuePropertyInfo).DefaultValue = False
      End With
      objSchema.Add(pi)

      pi = New BooleanValuePropertyInfo
      With pi
        .Name = "IsOrderExistsForPrice"
        .Type = GetType(System.Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "IsOrderExistsForPrice"
        .Description = "This transient property is true if an order exists for the created price."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
        DirectCast(pi, BooleanValuePropertyInfo).DefaultValue = False
      End With
      objSchema.Add(pi)

      ' IsActive is the only transient Boolean here that sets no DefaultValue.
      pi = New BooleanValuePropertyInfo
      With pi
        .Name = "IsActive"
        .Type = GetType(System.Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "Is Active Price"
        .Description = "This transient property is true if the price is active as of the current date."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
      End With
      objSchema.Add(pi)

      ' ScheduleIdList holds an ICodeList object through ObjectValuePropertyInfo, yet it is still
      ' declared with IsValueType True and PropertyType Value.
      pi = New ObjectValuePropertyInfo
      With pi
        .Name = "ScheduleIdList"
        .Type = GetType(CALNENIX.API.Core.ICodeList)
        .PropertyType = Enumerations.PropertyTypeEnum.Value
        .Caption = "ScheduleId List"
        .Description = "This transient property displays the schedule list."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.ReadOnly_
      End With
      objSchema.Add(pi)

      ' The schema is registered only after every property has been added, so if any step above
      ' throws, nothing reaches Schemas.
      Me.Schemas.Add(objSchema)
    End Sub

    ''' <summary>
    ''' Shared, so binding code can call it without an instance. It returns the item type's
    ''' descriptors, not the list's own properties.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim minfo As MethodInfo
      Dim objType As Type
      ' Resolves the concrete item type from IProductPricing through the same mapping
      ' InitializeClass uses for _ItemType.
      objType = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductPricing))
      ' FlattenHierarchy lets the search find a public static PropertyDescriptors declared on a
      ' base class of the item type as well as on the type itself.
      minfo = objType.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
      If minfo Is Nothing Then
        ' With no such method, the descriptors come from TypeDescriptor, based on the item type's
        ' own public properties.
        Return TypeDescriptor.GetProperties(objType)
      Else
        ' Invoke gets Nothing as the target because the method is static, and Nothing as the
        ' argument list, so the method found must take no parameters.
        Return DirectCast(minfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If
    End Function

#End Region


  End Class


End Namespace
