Option Explicit On
Option Strict On

Imports System.ComponentModel

Imports CALNENIX.API.Core

Namespace ApplicationInfo

   ''' <summary>
   ''' This is a typed collection of exchange rates read from a view and keyed by currency, base
   ''' currency and exchange date.
   ''' </summary>
   <Serializable(),
   Bindable(True),
   ListBindable(True),
   Description("A collection of ApplicationExchangeRate objects.")>
   Public Class ApplicationExchangeRates
      Inherits BusinessObjectCollection
      Implements API.ApplicationInfo.IApplicationExchangeRates

#Region " Factory Methods "

      Public Sub New()
         MyBase.new()
      End Sub

      Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
         MyBase.New(OrgId, OrgUnitId)
      End Sub

      Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
         MyBase.new(Name, ParentObject)
      End Sub

#End Region

#Region " Serialization Constructors "

      Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
         MyBase.New(info, context)
      End Sub

#End Region

#Region " Schema Initialization "

      ''' <summary>
      ''' Initializes the class.
      ''' </summary>
      Protected Overrides Sub InitializeClass()
         ' A default name is applied only when the constructor left Name empty. The Name and
         ' ParentObject constructor can supply one.
         If Name.Length = 0 Then
            Name = "ApplicationExchangeRates"
         End If
         CALNENIXNamespace = Enumerations.NamespaceEnum.ApplicationInfo
         _ListInterface = GetType(API.ApplicationInfo.IApplicationExchangeRates)
         ' Concrete list and item types are looked up from their interfaces. The interface field
         ' must be set before each lookup, which is why each interface line comes first.
         _ListType = App.GetAPITypeForInterface(_ListInterface)
         _ItemInterface = GetType(API.ApplicationInfo.IApplicationExchangeRate)
         _ItemType = App.GetAPITypeForInterface(_ItemInterface)
      End Sub

#End Region

#Region " Accessors "

      ''' <summary>
      ''' Returns the <b>i</b><sup>th</sup> member of the <see cref='API.ApplicationInfo.IApplicationExchangeRates'>Application Exchange Rates</see> collection,
      ''' where <b>i</b> is between <c>0</c> and <c>Count - 1</c>.
      ''' If the index is out of range, this method returns nothing.
      ''' </summary>
      ''' <param name="nIndex">The index of the <see cref="API.ApplicationInfo.IApplicationExchangeRate">Application Exchange Rate</see> object to return.</param>
      ''' <value>An <see cref="API.ApplicationInfo.IApplicationExchangeRate">Application Exchange Rate</see> object.</value>
      ''' <return>An <see cref="API.ApplicationInfo.IApplicationExchangeRate">Application Exchange Rate</see> object.</return>
      Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As API.ApplicationInfo.IApplicationExchangeRate Implements API.ApplicationInfo.IApplicationExchangeRates.Item
         Get
            ' An out-of-range index, including a negative one, returns Nothing rather than
            ' throwing, so callers must check the result.
            If nIndex >= 0 And nIndex < Items.Count Then
               Return DirectCast(MyBase.Item(nIndex), API.ApplicationInfo.IApplicationExchangeRate)
            Else
               Return Nothing
            End If
         End Get
      End Property

#End Region

#Region " Filling and Creation Methods "

      ''' <summary>
      ''' Retrieves a <see cref='API.ApplicationInfo.IApplicationExchangeRates'>Application Exchange Rates</see> object from the database using the specified key fields.
      ''' </summary>
      Public Overridable Overloads Sub Fill(CurrencyCode As String, BaseCurrencyCode As String, XrateDate As Date)
         ' Reset runs before the three key criteria are added, so each call filters on this
         ' currency, base currency and date alone.
         Filter.Reset()
         ' CStr formats the date with the current culture and leaves out the time when it is
         ' midnight, so the filter text depends on the thread culture and on whether XrateDate
         ' carries a time of day.
         Filter.Add("XrateDate", CStr(XrateDate))
         Filter.Add("CurrencyCode", CurrencyCode)
         Filter.Add("BaseCurrencyCode", BaseCurrencyCode)
         Fill()
      End Sub

      ''' <summary>Adds an existing object to the collection.</summary>
      ''' <param name="Item">The <see cref="API.ApplicationInfo.IApplicationExchangeRate">Application Exchange Rate</see> object to add.</param>
      ''' <returns>The index of the newly added object.</returns>
      Public Function Add(ByVal Item As API.ApplicationInfo.IApplicationExchangeRate) As Integer Implements API.ApplicationInfo.IApplicationExchangeRates.Add
         MyBase.Add(Item)
         ' The returned index is the last position after the add. For example, adding to a
         ' collection of 3 items returns 3.
         Return Count - 1
      End Function

      ''' <summary>Adds and returns a new <see cref="API.ApplicationInfo.IApplicationExchangeRate">Application Exchange Rate</see> object to the collection.</summary>
      ''' <remarks>Since the <see cref="API.ApplicationInfo.IApplicationExchangeRate.IsNewObjectFlag">IsNewObjectFlag</see> property is set to true, the <see cref="API.ApplicationInfo.IApplicationExchangeRate">Application Exchange Rate</see> object is not saved to the database unless <see cref="API.ApplicationInfo.IApplicationExchangeRates.Save()">Save</see> is called.</remarks>
      ''' <returns>An <see cref="API.ApplicationInfo.IApplicationExchangeRate">Application Exchange Rate</see> object.</returns>
      Shadows Function AddNew() As API.ApplicationInfo.IApplicationExchangeRate
         ' Shadows hides the base AddNew instead of overriding it. A call through a
         ' BusinessObjectCollection reference reaches the base method and returns an untyped
         ' object.
         Return DirectCast(MyBase.AddNew, API.ApplicationInfo.IApplicationExchangeRate)
      End Function

      ''' <remarks>This method is similar to the <see cref="AddNew">AddNew</see> method except that the object is not added to the collection's contained list.</remarks>
      Shadows Function CreateNew() As API.ApplicationInfo.IApplicationExchangeRate
         Dim NewApplicationExchangeRate As API.ApplicationInfo.IApplicationExchangeRate
         ' The object is created without being added to the contained list. The caller must Add it
         ' to have the collection track it.
         NewApplicationExchangeRate = DirectCast(BaseCreateNew(), API.ApplicationInfo.IApplicationExchangeRate)
         ' The flag is set explicitly here because the object never passes through AddNew.
         NewApplicationExchangeRate.IsNewObjectFlag = True
         Return NewApplicationExchangeRate
      End Function

      Public Sub Remove(ByVal Item As API.ApplicationInfo.IApplicationExchangeRate) Implements API.ApplicationInfo.IApplicationExchangeRates.Remove
         MyBase.Remove(Item)
      End Sub

#End Region

#Region " Schema Initialization "

      ''' <summary>
      ''' Initialize the class schema.
      ''' </summary>
      Protected Overrides Sub InitializeSchema()
         Dim NewSchema As ISchema = New Schema

         With NewSchema
            ' The schema is named after _ListInterface, so InitializeClass must have run before
            ' this method.
            .Name = _ListInterface.FullName
            .ItemCaption = "Application Exchange Rate"
            .TableName = "APP_EXCHANGE_RATE"
            ' The schema targets a database view, not a table.
            .DatabaseObjectType = DatabaseObjectTypeEnum.View
         End With

         ' Value Properties 
         Dim XrateDateProperty As New DateValuePropertyInfo
         With XrateDateProperty
            .Name = "XrateDate"
            .ColumnName = "XRATE_DATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Exchange Date"
            .Description = "This value property displays the exchange date."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 3
            .AccessModifier = Enumerations.AccessModifiers.Global
            .TypeRef = "datetime"
         End With
         NewSchema.Add(XrateDateProperty)

         Dim XrateProperty As New DecimalValuePropertyInfo
         With XrateProperty
            .Name = "Xrate"
            .ColumnName = "XRATE"
            .Type = GetType(System.Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Exchange Rate"
            .Description = "This value property displays the exchange rate."
            .IsValueType = True
            .IsRequired = True
            ' The exchange rate is limited to 0 through 1,000,000,000, and zero is allowed.
            .MinValue = 0D
            .MaxValue = 1000000000D
            .AccessModifier = Enumerations.AccessModifiers.Global
            .TypeRef = "EXCHANGE_RATE"
         End With
         NewSchema.Add(XrateProperty)

         Dim EndDateProperty As New DateValuePropertyInfo
         With EndDateProperty
            .Name = "EndDate"
            .ColumnName = "END_DATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "End Date"
            .Description = "This value property displays the end date."
            .IsValueType = True
            ' EndDate is read-only on insert and on update, so callers cannot supply it on either.
            ' The value only comes from what the view returns.
            .IsReadOnly.OnInsert = True
            .IsReadOnly.OnUpdate = True
            .AccessModifier = Enumerations.AccessModifiers.Global
            .TypeRef = "datetime"
         End With
         NewSchema.Add(EndDateProperty)

         ' Audit Properties 
         Dim AddedByProperty As New StringValuePropertyInfo
         With AddedByProperty
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            ' AddedBy is required, while ChangedBy, AddedOn and ChangedOn are optional.
            .IsRequired = True
            ' User IDs are at most 20 characters and are stored in upper case. The same rule
            ' applies to ChangedBy.
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Global
            .TypeRef = "USER_ID"
         End With
         NewSchema.Add(AddedByProperty)

         Dim AddedOnProperty As New DateValuePropertyInfo
         With AddedOnProperty
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Global
            .TypeRef = "datetime"
         End With
         NewSchema.Add(AddedOnProperty)

         Dim ChangedByProperty As New StringValuePropertyInfo
         With ChangedByProperty
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Global
            .TypeRef = "USER_ID"
         End With
         NewSchema.Add(ChangedByProperty)

         Dim ChangedOnProperty As New DateValuePropertyInfo
         With ChangedOnProperty
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Global
            .TypeRef = "datetime"
         End With
         NewSchema.Add(ChangedOnProperty)

         Dim ConcurrencyIdProperty As New LongValuePropertyInfo
         With ConcurrencyIdProperty
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            ' The concurrency ID is limited to 0 through 999,999,999,999, which is twelve digits.
            .MinValue = 0L
            .MaxValue = 999999999999L
            .AccessModifier = Enumerations.AccessModifiers.Global
            .TypeRef = "CONCURRENCY_ID"
         End With
         NewSchema.Add(ConcurrencyIdProperty)

         ' Code Properties 
         Dim BaseCurrencyCodeProperty As New StringValuePropertyInfo
         With BaseCurrencyCodeProperty
            .Name = "BaseCurrencyCode"
            .ColumnName = "BASE_CURRENCY_CODE"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Base Currency"
            .Description = "This value property displays the base currency code."
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 2
            .MaxLength = 24
            .AccessModifier = Enumerations.AccessModifiers.Global
            .TypeRef = "CURRENCY"
         End With
         NewSchema.Add(BaseCurrencyCodeProperty)

         Dim CurrencyCodeProperty As New CodePropertyInfo
         With CurrencyCodeProperty
            .Name = "CurrencyCode"
            .ColumnName = "CURRENCY_CODE"
            .IsValueType = True

            ' The target currency is a code property typed as an ICode, while the base currency is
            ' a plain string of up to 24 characters. The two sides of a pair are therefore set
            ' differently.
            .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.CurrencyCode)
            .Caption = "Currency"
            .Description = "This code property displays the Currency code."
            ' CurrencyCode, BaseCurrencyCode and XrateDate form a three-part key in positions 1, 2
            ' and 3. They are the same three fields Fill filters on. All three are read-only on
            ' update, so a key cannot change once the row exists.
            .KeyPosition = 1
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .AccessModifier = Enumerations.AccessModifiers.Global
         End With
         NewSchema.Add(CurrencyCodeProperty)

         ' List Properties 
         Dim ApplicationCurrencyProperty As New ListPropertyInfo
         With ApplicationCurrencyProperty
            .Name = "ApplicationCurrency"
            .Type = GetType(API.ApplicationInfo.IApplicationCurrency)
            .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
            .Caption = "Currency "
            .Description = "This list property displays the application currency."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(API.ApplicationInfo.IApplicationCurrencies)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' The pair maps this rate's BaseCurrencyCode onto CurrencyCode in the currency
            ' collection, so ApplicationCurrency resolves the base currency, not the currency in
            ' this rate's CurrencyCode. MinOccurs 0 allows no match; MaxOccurs 1 allows at most
            ' one.
            .Relationship.Add(New RelationshipPair("BaseCurrencyCode", "CurrencyCode", True, Enumerations.ValuePropogationFlags.None))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition
            .AccessModifier = Enumerations.AccessModifiers.Global
         End With
         NewSchema.Add(ApplicationCurrencyProperty)

         ' Transient Properties 
         Dim EndDateStringProperty As New StringValuePropertyInfo
         With EndDateStringProperty
            ' This property has no ColumnName, so it is not mapped to the view. Its value comes
            ' from the _EndDateString field rather than from Getter.
            .Name = "EndDateString"
            .Type = GetType(System.String)
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "End Date"
            .Description = "This transient property displays the string format end date."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Global
         End With
         NewSchema.Add(EndDateStringProperty)

         ' The schema is registered only after every property has been added to it.
         Schemas.Add(NewSchema)

      End Sub

#End Region

#Region " Property Descriptors "

      ''' <summary>
      ''' Returns the property descriptors of the <c>Application Exchange Rate</c> object.
      ''' </summary>
      ''' <returns>A <see cref="PropertyDescriptorCollection">Property
      ''' Descriptor Collection</see> object.</returns>
      Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
         ' The item type is resolved through App, so the descriptors come from whatever concrete
         ' type is registered for the interface, not necessarily ApplicationExchangeRate.
         Dim ApplicationExchangeRateType As Type = App.GetAPITypeForInterface(GetType(API.ApplicationInfo.IApplicationExchangeRate))
         Dim PDClassMethod As System.Reflection.MethodInfo

         ' FlattenHierarchy lets a public shared PropertyDescriptors declared on a base class of
         ' the item type be found too. Invoke passes no target and no arguments, so the method
         ' found must be shared and parameterless.
         PDClassMethod = ApplicationExchangeRateType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
         If PDClassMethod Is Nothing Then
            ' When the item type has no such method, the standard component model descriptors for
            ' that type are used instead.
            Return TypeDescriptor.GetProperties(ApplicationExchangeRateType)
         Else
            Return DirectCast(PDClassMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
         End If
      End Function

#End Region

   End Class

   ''' <summary>
   ''' Stores information about <c>Application Exchange Rate</c> objects.
   ''' </summary>
   <Serializable(), Description("Application Exchange Rate")>
   Public Class ApplicationExchangeRate
      Inherits BusinessObject
      Implements API.ApplicationInfo.IApplicationExchangeRate

#Region " Variable "

      ''' <summary>
      ''' The field is Friend because EndDateString is read-only. Code in this assembly sets it
      ''' directly. It starts as an empty string, not Nothing.
      ''' </summary>
      Friend _EndDateString As String = String.Empty

#End Region

#Region " Factory Methods "

      ''' <remarks>To create an instance of a <c>Application Exchange Rate</c> object,
      ''' use <see cref="API.ApplicationInfo.IApplicationExchangeRates.AddNew">AddNew</see> method.</remarks>
      Public Sub New()
         MyBase.New()
      End Sub

      ''' <remarks>To create an instance of a <c>Application Exchange Rate</c> object,
      ''' use <see cref="API.ApplicationInfo.IApplicationExchangeRates.AddNew">AddNew</see> method.</remarks>
      Public Sub New(ByVal Container As IBusinessObjectCollection)
         ' The object is created with no data row behind it.
         MyBase.New(Container, Nothing)
      End Sub

      ''' <remarks>To create an instance of a <c>Application Exchange Rate</c> object,
      ''' use <see cref="API.ApplicationInfo.IApplicationExchangeRates.AddNew">AddNew</see> method.</remarks>
      Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
         MyBase.New(Container, Row)
      End Sub

      ''' <summary>Creates a new <c>Application Exchange Rate</c> object from the specified schema.</summary>
      Public Sub New(ByVal Schema As ISchema)
         MyBase.New(Schema)
      End Sub

#End Region

#Region " Serialization Constructors "

      Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
         MyBase.New(info, context)
      End Sub

#End Region

#Region " Accessors "

      ''' <summary>
      ''' Returns the <c>Application Exchange Rate</c> class type.
      ''' </summary>
      ''' <value>The type of the business object.</value>
      ''' <returns>The type of the business object.</returns>
      Public Overrides ReadOnly Property ContainerType() As Type
         Get
            ' This links each exchange rate back to its typed collection class.
            Return GetType(ApplicationExchangeRates)
         End Get
      End Property

      ''' <summary>
      ''' Gets or sets the Exchange Date.
      ''' </summary>
      ''' <value>The Exchange Date.</value>
      ''' <returns>The Exchange Date.</returns>
      Public Overridable Property XrateDate() As Date Implements API.ApplicationInfo.IApplicationExchangeRate.XrateDate
         Get
            Return CDate(Getter("XrateDate"))
         End Get
         Set(ByVal Value As Date)
            Setter("XrateDate", Value)
         End Set
      End Property

      ''' <summary>
      ''' Gets or sets the Exchange Rate.
      ''' </summary>
      ''' <value>The Exchange Rate.</value>
      ''' <returns>The Exchange Rate.</returns>
      Public Overridable Property Xrate() As Decimal Implements API.ApplicationInfo.IApplicationExchangeRate.Xrate
         Get
            Return CDec(Getter("Xrate"))
         End Get
         Set(ByVal Value As Decimal)
            Setter("Xrate", Value)
         End Set
      End Property

      ''' <summary>
      ''' Gets or sets the End Date.
      ''' </summary>
      ''' <value>The End Date.</value>
      ''' <returns>The End Date.</returns>
      Public Overridable Property EndDate() As Date Implements API.ApplicationInfo.IApplicationExchangeRate.EndDate
         Get
            Return CDate(Getter("EndDate"))
         End Get
         Set(ByVal Value As Date)
            Setter("EndDate", Value)
         End Set
      End Property

      ''' <summary>
      ''' Gets the name of the person who added the record.
      ''' </summary>
      ''' <value>The name of the person who added the record.</value>
      ''' <returns>The name of the person who added the record.</returns>
      Public Overridable ReadOnly Property AddedBy() As String Implements API.ApplicationInfo.IApplicationExchangeRate.AddedBy
         Get
            Return CStr(Getter("AddedBy"))
         End Get
      End Property

      ''' <summary>
      ''' Gets the date the record was added.
      ''' </summary>
      ''' <value>The date the record was added.</value>
      ''' <returns>The date the record was added.</returns>
      Public Overridable ReadOnly Property AddedOn() As Date Implements API.ApplicationInfo.IApplicationExchangeRate.AddedOn
         Get
            Return CDate(Getter("AddedOn"))
         End Get
      End Property

      ''' <summary>
      ''' Gets the name of the person who last modified the record.
      ''' </summary>
      ''' <value>The name of the person who last modified the record.</value>
      ''' <returns>The name of the person who last modified the record.</returns>
      Public Overridable ReadOnly Property ChangedBy() As String Implements API.ApplicationInfo.IApplicationExchangeRate.ChangedBy
         Get
            Return CStr(Getter("ChangedBy"))
         End Get
      End Property

      ''' <summary>
      ''' Gets the date the record was last modified.
      ''' </summary>
      ''' <value>The date the record was last modified.</value>
      ''' <returns>The date the record was last modified.</returns>
      Public Overridable ReadOnly Property ChangedOn() As Date Implements API.ApplicationInfo.IApplicationExchangeRate.ChangedOn
         Get
            Return CDate(Getter("ChangedOn"))
         End Get
      End Property

      ''' <summary>
      ''' Gets the concurrency ID.
      ''' </summary>
      ''' <value>The concurrency ID.</value>
      ''' <returns>The concurrency ID.</returns>
      Public Overridable ReadOnly Property ConcurrencyId() As Long Implements API.ApplicationInfo.IApplicationExchangeRate.ConcurrencyId
         Get
            Return CLng(Getter("ConcurrencyId"))
         End Get
      End Property

      ''' <summary>
      ''' Gets or sets the Currency code.
      ''' </summary>
      ''' <value>The Currency code.</value>
      ''' <returns>The Currency code.</returns>
      Public Overridable Property CurrencyCode() As API.Core.ICode Implements API.ApplicationInfo.IApplicationExchangeRate.CurrencyCode
         Get
            Return CType(Getter("CurrencyCode"), API.Core.ICode)
         End Get
         Set(ByVal Value As API.Core.ICode)
            Setter("CurrencyCode", Value)
         End Set
      End Property

      ''' <summary>
      ''' Gets or sets the Currency code.
      ''' </summary>
      ''' <value>The Currency code.</value>
      ''' <returns>The Currency code.</returns>
      Public Property CurrencyCodeString() As String Implements API.ApplicationInfo.IApplicationExchangeRate.CurrencyCodeString
         Get
            ' This reads the same CurrencyCode value as the CurrencyCode property, but returns it
            ' as a string.
            Return CStr(Getter("CurrencyCode", True))
         End Get
         Set(Value As String)
            ' The lookup goes through the current CurrencyCode's List, so the property must
            ' already hold a code before a string is assigned.
            CurrencyCode = CurrencyCode.List.Item(Value).ToCodeObject
         End Set
      End Property

      ''' <summary>
      ''' Returns the Application currency.
      ''' </summary>
      ''' <value>The Application currency.</value>
      ''' <returns>The Application currency.</returns>
      Public Overridable ReadOnly Property ApplicationCurrency() As API.ApplicationInfo.IApplicationCurrency Implements API.ApplicationInfo.IApplicationExchangeRate.ApplicationCurrency
         Get
            Return CType(Getter("ApplicationCurrency"), API.ApplicationInfo.IApplicationCurrency)
         End Get
      End Property

      ''' <summary>
      ''' Returns the string format end date.
      ''' </summary>
      ''' <value>The string format end date.</value>
      ''' <returns>The string format end date.</returns>
      Public Overridable ReadOnly Property EndDateString() As String Implements API.ApplicationInfo.IApplicationExchangeRate.EndDateString
         Get
            Return _EndDateString
         End Get
      End Property

      ''' <summary>
      ''' Gets or sets the base currency code.
      ''' </summary>
      ''' <value>The base currency code.</value>
      ''' <returns>The base currency code.</returns>
      Public Overridable Property BaseCurrencyCode() As String Implements API.ApplicationInfo.IApplicationExchangeRate.BaseCurrencyCode
         Get
            Return CStr(Getter("BaseCurrencyCode"))
         End Get
         Set(ByVal Value As String)
            Setter("BaseCurrencyCode", Value)
         End Set
      End Property

#End Region

#Region " Methods "

      ''' <summary>
      ''' Checks 
      ''' whether a given exchange rate is the current rate, as of today.
      ''' </summary>
      ''' <returns>
      ''' True or false depending on whether the exchange rate is the current exchange rate.
      ''' </returns>
      Public Overridable Function IsExchangeRateCurrent() As Boolean Implements API.ApplicationInfo.IApplicationExchangeRate.IsExchangeRateCurrent
         Throw New NotImplementedException(" IsExchangeRateCurrent is not implemeted in the generated layer.  Please use the base layer method.")
      End Function

      ''' <summary>
      '''  Checks whether a given exchange rate is the 
      ''' current rate, as of today.
      ''' </summary>
      ''' <param name="ReferenceDate">The reference date to use. If not specified, the current date will be used.</param>
      ''' <returns>
      ''' True or false depending on whether the exchange rate is the current exchange rate.
      ''' </returns>
      Public Overridable Function IsExchangeRateCurrent(ByVal ReferenceDate As Date) As Boolean Implements API.ApplicationInfo.IApplicationExchangeRate.IsExchangeRateCurrent
         Throw New NotImplementedException(" IsExchangeRateCurrent is not implemeted in the generated layer.  Please use the base layer method.")
      End Function

#End Region

#Region " Property Descriptors "

      ''' <summary>
      ''' Returns the property descriptors of the <c>Application Exchange Rate</c> object.
      ''' </summary>
      ''' <returns>A <see cref="PropertyDescriptorCollection">Property
      ''' Descriptor Collection</see> object.</returns>
      ''' <remarks>Overrides the default functionality for property descriptors.</remarks>
      Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
         ' Only these ten names take part in the ordering. ApplicationCurrency and EndDateString
         ' are not listed.
         Dim PropertyDescriptorArray() As String = {"XrateDate", "Xrate", "EndDate", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "CurrencyCode", "BaseCurrencyCode"}
         Dim Attributes(0) As Attribute
         Dim PropertyDescriptorList As PropertyDescriptorCollection

         ' Set Attributes
         Attributes(0) = New BindableAttribute(True)
         PropertyDescriptorList = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.ApplicationInfo.IApplicationExchangeRate)), Attributes)
         ' Sort places the named properties first in the array's order, then the remaining
         ' descriptors in the collection's default order. It returns a new collection. A property
         ' missing from the array, such as EndDateString, still appears if bindable, but after
         ' these ten.
         Return PropertyDescriptorList.Sort(PropertyDescriptorArray)
      End Function

#End Region

   End Class

End Namespace
