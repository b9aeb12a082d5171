' Holds a customer's credit card profile records and describes, through a schema, how each
' record's properties map onto the CUS_CREDIT_CARD_PROFILE table. InitializeClass sets the default
' name and namespace, and resolves the concrete list and item types from their interfaces through
' [Global].App.GetAPITypeForInterface. InitializeSchema names its schema from _ListInterface, so
' it depends on InitializeClass having set that field first. The typed Item, Add, AddNew,
' CreateNew and Remove members cast to and from ICustomerCreditCardProfile and leave storage to
' BusinessObjectCollection. Fill(id) clears the shared Filter and adds one key criterion before
' running the parameterless Fill.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.CustomerInfo
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations

Namespace CustomerInfo
    ''' <summary>
    ''' The Serializable attribute goes with the SerializationInfo constructor below, and
    ''' ListBindable and Bindable let the collection be used as a data-binding list source.
    ''' </summary>
    <Serializable()> _
    <DescriptionAttribute("A collection of Customer Credit Card Profile objects")> _
    <ListBindable(True)> _
    <Bindable(True)> _
    Public Class CustomerCreditCardProfiles
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.CustomerInfo.ICustomerCreditCardProfiles

#Region " Constructors "

        ''' <summary>
        ''' Adds no setup of its own; every field this class uses lives in BusinessObjectCollection.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and unit identifiers straight to the base constructor; this
        ''' class keeps no extra state for them.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        ''' <summary>
        ''' A Name given here is kept, because InitializeClass only replaces Name when it is empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ' Used for Serialization
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' Deserialization calls this constructor, and the base restores the collection's state
            ' from info.
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Public Properties "

        ' This property allows for a more natural means of accessing the item at a given index.
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As ICustomerCreditCardProfile Implements API.CustomerInfo.ICustomerCreditCardProfiles.Item
            Get
                ' An index outside 0 to Count-1 returns Nothing instead of throwing. With three
                ' items, index 3 or -1 gives Nothing and index 2 gives the last item. The two
                ' comparisons are joined with And rather than AndAlso, so both are evaluated; each
                ' is only an integer comparison.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' The CType conversion throws InvalidCastException if the stored element does
                    ' not implement ICustomerCreditCardProfile.
                    Return CType(MyBase.Item(nIndex), ICustomerCreditCardProfile)
                End If
                Return Nothing
            End Get
        End Property
#End Region

#Region " Methods "

        ''' <summary>
        ''' An empty Name becomes "CustomerCreditCardProfiles", and a name set by a constructor is
        ''' left alone. The list and item types are looked up from the interfaces rather than fixed
        ''' to this class, so the application's interface-to-type mapping decides which concrete
        ''' classes are used.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            If Name.Length = 0 Then Name = "CustomerCreditCardProfiles"
            CALNENIXNamespace = NamespaceEnum.CustomerInfo
            _ListInterface = GetType(ICustomerCreditCardProfiles)
            ' _ListInterface must be assigned on the line above before this lookup, and
            ' InitializeSchema reads it as well.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(ICustomerCreditCardProfile)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Returns True for every instance, with no condition.
        ''' </summary>
        Public Overrides ReadOnly Property RequiresFillAfterSave() As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Filter.Reset runs first so that criteria left over from an earlier Fill do not narrow
        ''' this query. The Long id is turned into text with CStr, for example 42 becomes "42",
        ''' before the parameterless Fill runs with that single criterion.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal CustomerCreditCardProfileId As Long)
            Filter.Reset()
            Filter.Add("CustomerCreditCardProfileId", CStr(CustomerCreditCardProfileId))
            Fill()
        End Sub

        ''' <summary>
        ''' Returns Count - 1 read after the base Add. That is the new item's index when the base
        ''' appends at the end: adding to a list of two items returns 2.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As ICustomerCreditCardProfile) As Integer
            MyBase.Add(Item)
            Return Count - 1
        End Function

        ''' <summary>
        ''' Creation is left to the base AddNew, and its result is only cast to the item interface.
        ''' </summary>
        Public Overloads Function AddNew() As ICustomerCreditCardProfile
            Return CType(MyBase.AddNew(), ICustomerCreditCardProfile)
        End Function

        ''' <summary>
        ''' Unlike AddNew, this sets IsNewObjectFlag on the object itself before returning it. The
        ''' object comes from BaseCreateNew.
        ''' </summary>
        Public Overloads Function CreateNew() As ICustomerCreditCardProfile
            Dim obj As IBusinessObject = MyBase.BaseCreateNew()
            obj.IsNewObjectFlag = True
            Return CType(obj, ICustomerCreditCardProfile)
        End Function

        ''' <summary>
        ''' A typed wrapper, so callers pass the item interface instead of a general object.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As ICustomerCreditCardProfile)
            MyBase.Remove(Item)
        End Sub

#End Region

#Region " Schema Registration "

        ''' <summary>
        ''' Builds one schema whose Name is the list interface's full type name, adds one property
        ''' descriptor for each column or computed flag, and finally registers the schema in
        ''' Schemas. The property entries are added in the order written here.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim oSchema As CALNENIX.API.Core.ISchema = New Schema
            oSchema.Name = _ListInterface.FullName

            ' The ItemCaption and TableName is required by the Search Engine. Set these where applicable.
            oSchema.ItemCaption = "Customer Credit Card Profile"
            oSchema.TableName = "CUS_CREDIT_CARD_PROFILE"
            ' Marks the source as a table, as opposed to another kind of database object.
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' These variables are reused across the blocks below. Each block assigns a New
            ' instance before its With, so every entry added to the schema is its own descriptor
            ' object.
            Dim oLongProperty As LongValuePropertyInfo
            Dim oStringProperty As StringValuePropertyInfo
            Dim oDateProperty As DateValuePropertyInfo
            Dim oIntegerProperty As IntegerValuePropertyInfo
            Dim oDecimalProperty As DecimalValuePropertyInfo
            Dim oBooleanProperty As BooleanValuePropertyInfo
            Dim codeProperty As CodePropertyInfo

            ' This is the primary key: KeyPosition 1, autonumbered, required, and read-only once
            ' the record exists. Its range runs from 0 to 999999999999, that is, twelve nines.
            oLongProperty = New LongValuePropertyInfo
            With oLongProperty
                .Name = "CustomerCreditCardProfileId"
                .ColumnName = "CUS_CREDIT_CARD_PROFILE_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Database
                .Caption = "Customer Credit Card Profile Id"
                .Description = "This value property displays the Customer Credit Card Profile ID."
                .IsValueType = True
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                ' IsReadOnly.OnUpdate lets the value be set when the record is inserted but not
                ' changed afterwards; several customer and handler fields below use the same rule.
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MinValue = 0L
                .MaxValue = 999999999999L
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(oLongProperty)

            ' A required reference of at most 30 characters. It is not read-only on update, unlike
            ' the key and the customer identifiers.
            oStringProperty = New StringValuePropertyInfo
            With oStringProperty
                .Name = "ProfileReference"
                .ColumnName = "PROFILE_REFERENCE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Database
                .Caption = "Profile Reference"
                .Description = "This value property displays the Profile Reference."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 30
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "RECEIPT_REFERENCE"
            End With
            oSchema.Add(oStringProperty)

            ' A required date. It has no DefaultValue, unlike AddedOn.
            oDateProperty = New DateValuePropertyInfo
            With oDateProperty
                .Name = "ProfileDate"
                .ColumnName = "PROFILE_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Database
                .Caption = "Profile Date"
                .Description = "This value property dipslays the Profile Date."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "datetime"
            End With
            oSchema.Add(oDateProperty)

            ' The maximum length is read from ApplicationRuntimeParameters.CustomerIDLength when
            ' the schema is built, so it follows configuration rather than a constant. Values are
            ' upper-cased and padded on the left with '0' characters, and PaddingPrefix is empty.
            oStringProperty = New StringValuePropertyInfo
            With oStringProperty
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Database
                .Caption = "Master Customer Id"
                .Description = "This value property displays the customer's  Master Customer ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.AllCaps
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(oStringProperty)

            ' The range runs from -999 to 999. Like MasterCustomerId, this value is required and
            ' cannot be changed once the record is saved.
            oIntegerProperty = New IntegerValuePropertyInfo
            With oIntegerProperty
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.Database
                .Caption = "Sub Customer Id"
                .Description = "This value property displays the customer's subcustomer ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(oIntegerProperty)

            ' Declared with TypeRef varchar and a MaxLength of 8000. It is required and read-only
            ' on update.
            oStringProperty = New StringValuePropertyInfo
            With oStringProperty
                .Name = "MerchantId"
                .ColumnName = "MERCHANT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Database
                .Caption = "Merchant Id"
                .Description = "This value property displays the Merchant ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "varchar"
            End With
            oSchema.Add(oStringProperty)

            ' A required string of at most 50 characters. It can still be changed on update.
            oStringProperty = New StringValuePropertyInfo
            With oStringProperty
                .Name = "CCReference"
                .ColumnName = "CC_REFERENCE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Database
                .Caption = "CC Reference"
                .Description = "This value property displays the CC Reference."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 50
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "CREDIT_CARD_NUMBER"
            End With
            oSchema.Add(oStringProperty)

            ' Required, with no default value, and not locked on update.
            oDateProperty = New DateValuePropertyInfo
            With oDateProperty
                .Name = "CCExpirationDate"
                .ColumnName = "CC_EXPIRATION_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Database
                .Caption = "CC Expiration Date"
                .Description = "This value property displays the CC Expiration Date."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "datetime"
            End With
            oSchema.Add(oDateProperty)

            ' A required name of at most 80 characters, with no capitalization rule applied.
            oStringProperty = New StringValuePropertyInfo
            With oStringProperty
                .Name = "CCName"
                .ColumnName = "CC_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Database
                .Caption = "CC Name"
                .Description = "This value property displays the name on the credit card."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "FULL_NAME"
            End With
            oSchema.Add(oStringProperty)

            ' The address fields from here to CCPostalCode set no IsRequired, so a profile can be
            ' saved without them.
            oStringProperty = New StringValuePropertyInfo
            With oStringProperty
                .Name = "CCAddress1"
                .ColumnName = "CC_ADDRESS_1"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Database
                .Caption = "CC Address 1"
                .Description = "This value property displays the address associated with the credit card."
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "ADDRESS_LINE"
            End With
            oSchema.Add(oStringProperty)

            oStringProperty = New StringValuePropertyInfo
            With oStringProperty
                ' City values use FirstLetterEachWordCaps, while the state field below uses
                ' AllCaps.
                .Name = "CCCity"
                .ColumnName = "CC_CITY"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Database
                .Caption = "CC City"
                .Description = "This value property displays the credit card city."
                .IsValueType = True
                .MaxLength = 40
                .Capitalization = CapitalizationRuleEnum.FirstLetterEachWordCaps
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "ADDRESS_CITY"
            End With
            oSchema.Add(oStringProperty)

            oStringProperty = New StringValuePropertyInfo
            With oStringProperty
                .Name = "CCState"
                .ColumnName = "CC_STATE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Database
                .Caption = "CC State"
                .Description = "This value property displays the state associated with the credit card."
                .IsValueType = True
                .MaxLength = 40
                .Capitalization = CapitalizationRuleEnum.AllCaps
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "STATE_CODE"
            End With
            oSchema.Add(oStringProperty)

            oStringProperty = New StringValuePropertyInfo
            With oStringProperty
                ' A postal code of at most 15 characters, with no capitalization or padding rule.
                .Name = "CCPostalCode"
                .ColumnName = "CC_POSTAL_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Database
                .Caption = "CC Postal Code"
                .Description = "This value property displays the postal code associated with the credit card."
                .IsValueType = True
                .MaxLength = 15
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "POSTAL_CODE"
            End With
            oSchema.Add(oStringProperty)

            ' Optional, unlike CCExpirationDate, and it has no default value.
            oDateProperty = New DateValuePropertyInfo
            With oDateProperty
                .Name = "CCStartDate"
                .ColumnName = "CC_START_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Database
                .Caption = "CC Start Date"
                .Description = "This value property displays the start date associated with the credit card."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "datetime"
            End With
            oSchema.Add(oDateProperty)

            ' Stored as a Decimal bounded from 0 to 99, with no IsRequired.
            oDecimalProperty = New DecimalValuePropertyInfo
            With oDecimalProperty
                .Name = "CCIssuerNumber"
                .ColumnName = "CC_ISSUER_NO"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Database
                .Caption = "CC Issuer Number"
                .Description = "This value property displays the credit card issuer number."
                .IsValueType = True
                .MinValue = 0D
                .MaxValue = 99D
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "numeric"
            End With
            oSchema.Add(oDecimalProperty)

            oStringProperty = New StringValuePropertyInfo
            With oStringProperty
                ' The audit pair AddedBy and AddedOn is required, while ChangedBy and ChangedOn
                ' below are optional. All four user fields are capped at 20 characters and
                ' upper-cased.
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Database
                .Caption = "Added By"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.AllCaps
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oStringProperty)

            oDateProperty = New DateValuePropertyInfo
            With oDateProperty
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Database
                .Caption = "Added On"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .IsRequired = True
                ' DateTime.Today.Date is read once, when this method runs. The default is
                ' therefore the date on which the schema was built, not a value computed for each
                ' new record.
                .DefaultValue = DateTime.Today.Date
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "datetime"
            End With
            oSchema.Add(oDateProperty)

            oStringProperty = New StringValuePropertyInfo
            With oStringProperty
                ' Optional, so a record that has never been modified can leave this field empty.
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Database
                .Caption = "Changed By"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.AllCaps
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oStringProperty)

            oDateProperty = New DateValuePropertyInfo
            With oDateProperty
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.Database
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "datetime"
            End With
            oSchema.Add(oDateProperty)

            ' MUST HAVE THIS PROPERTY in order to be delta replicated.
            oLongProperty = New LongValuePropertyInfo
            With oLongProperty
                ' Required with a default of 0, and bounded from -999999999999 to 999999999999, so
                ' negative values are accepted, unlike the primary key.
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Database
                .Caption = "Concurrency Id"
                .Description = "This value property dipslays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999999999999L
                .MaxValue = 999999999999L
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "CONCURRENCY_ID"
            End With
            oSchema.Add(oLongProperty)

            oStringProperty = New StringValuePropertyInfo
            With oStringProperty
                ' A required string of at most 19 characters. Unlike CCReference, it has no
                ' capitalization rule.
                .Name = "PartialCCAccountNumber"
                .ColumnName = "PARTIAL_CC_ACCT_NO"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Database
                .Caption = "Partial CC Account Number"
                .Description = "This value property displays the partial crediit card account number."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 19
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "varchar"
            End With
            oSchema.Add(oStringProperty)

            oStringProperty = New StringValuePropertyInfo
            With oStringProperty
                ' Uses TypeRef CODE_CODE like the code fields below, but it is the only one of
                ' them with no MaxLength and no IsRequired set.
                .Name = "ProfileReferenceType"
                .ColumnName = "PROFILE_REFERENCE_TYPE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Database
                .Caption = "Profile Reference Type"
                .Description = "This value property displays the profile reference type."
                .IsValueType = True
                .Capitalization = CapitalizationRuleEnum.AllCaps
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "CODE_CODE"
            End With
            oSchema.Add(oStringProperty)

            oStringProperty = New StringValuePropertyInfo
            With oStringProperty
                ' The property name and the column name differ here: CardType maps to
                ' CARD_TYPE_CODE through ColumnName. The same is true of the next three code
                ' strings.
                .Name = "CardType"
                .ColumnName = "CARD_TYPE_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Database
                .Caption = "Card Type"
                .Description = "This value property displays the card type"
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.AllCaps
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "CODE_CODE"
            End With
            oSchema.Add(oStringProperty)

            oBooleanProperty = New BooleanValuePropertyInfo
            With oBooleanProperty
                ' A Boolean bound to a column whose TypeRef is YES_NO. It is optional and has no
                ' default.
                .Name = "PrepaidCardFlag"
                .ColumnName = "PREPAID_CARD_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Database
                .Caption = "Prepaid Card"
                .Description = "This value property displays the prepaid card flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(oBooleanProperty)

            oStringProperty = New StringValuePropertyInfo
            With oStringProperty
                ' This and the next two fields share one pattern: optional, at most 24 characters,
                ' upper-cased, and typed as CODE_CODE.
                .Name = "AffluenceIndicator"
                .ColumnName = "AFFLUENCE_INDICATOR_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Database
                .Caption = "Affluence Indicator"
                .Description = "This value property displays the affluence indicator code."
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.AllCaps
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "CODE_CODE"
            End With
            oSchema.Add(oStringProperty)

            oStringProperty = New StringValuePropertyInfo
            With oStringProperty
                .Name = "CardholderType"
                .ColumnName = "CARDHOLDER_TYPE_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Database
                .Caption = "Cardholder Type"
                .Description = "This value property displays the cardholder type."
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.AllCaps
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "CODE_CODE"
            End With
            oSchema.Add(oStringProperty)

            oStringProperty = New StringValuePropertyInfo
            With oStringProperty
                .Name = "SourceCountry"
                .ColumnName = "SOURCE_COUNTRY_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Database
                .Caption = "Source Country"
                .Description = "This value property displays the source country."
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.AllCaps
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .TypeRef = "CODE_CODE"
            End With
            oSchema.Add(oStringProperty)

            ' A code-typed property, so PropertyType is Code and its Type is AppCode rather than
            ' String. The two CodeParameter entries narrow it to subsystem "CCP" and code type
            ' "PAYMENT_HANDLER". It is required and fixed after insert.
            codeProperty = New CodePropertyInfo
            With codeProperty
                .Name = "PaymentHandler"
                .ColumnName = "PAYMENT_HANDLER"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Payment Handler"
                .Description = "This code property displays the Payment Handler."
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.ReadOnlyAccess
                .Parameters.Add(New CodeParameter("Subsystem", "CCP", False))
                .Parameters.Add(New CodeParameter("Type", "PAYMENT_HANDLER", False))
            End With
            oSchema.Add(codeProperty)

            codeProperty = New CodePropertyInfo
            With codeProperty
                ' Typed as CountryCode and given no CodeParameter entries, unlike PaymentHandler.
                ' It is optional.
                .Name = "CCCountryCode"
                .ColumnName = "CC_COUNTRY_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(CountryCode)
                .Caption = "Country"
                .Description = "This code property displays the credit card's country code."
                .AccessModifier = AccessModifiers.ReadOnlyAccess
            End With
            oSchema.Add(codeProperty)

            oBooleanProperty = New BooleanValuePropertyInfo
            With oBooleanProperty
                ' This flag and the next two are declared with PropertyType Database, but no
                ' ColumnName is assigned to them, unlike every entry above.
                .Name = "IsCardExpired"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Database
                .Caption = "Is Card Expired"
                .Description = "This Property determines whether Card is expired on not bases on the Expiration date"
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnlyAccess
            End With
            oSchema.Add(oBooleanProperty)

            oBooleanProperty = New BooleanValuePropertyInfo
            With oBooleanProperty
                ' According to its description, this flag reflects ProfileDate, just as
                ' IsCardExpired reflects CCExpirationDate.
                .Name = "IsProfileExpired"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Database
                .Caption = "Is Profile Expired"
                .Description = "This Property determines whether Card profile is expired on not bases on the profile date"
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnlyAccess
            End With
            oSchema.Add(oBooleanProperty)

            oBooleanProperty = New BooleanValuePropertyInfo
            With oBooleanProperty
                ' The last entry. After it is added, the schema is registered in Schemas, so
                ' properties appended below this point would still be part of the registered
                ' schema object.
                .Name = "IsExpirationDateChangeAllowed"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Database
                .Caption = "Is Expiration Date Change Allowed"
                .Description = "This Property determines whether Expiration date change is allowed or not."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnlyAccess
            End With
            oSchema.Add(oBooleanProperty)
            ' Add the schema to the list of schemas.
            Schemas.Add(oSchema)
        End Sub

        ''' <summary>
        ''' Resolves the concrete item type the same way InitializeClass does. It then looks for a
        ''' public static PropertyDescriptors method on that type or its ancestors;
        ''' BindingFlags.FlattenHierarchy lets the lookup include inherited static members. If
        ''' several public static overloads share that name, GetMethod raises
        ''' AmbiguousMatchException.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim OInfo As Reflection.MethodInfo
            Dim oType As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerCreditCardProfile))
            OInfo = oType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            ' When the item type offers no such method, the standard TypeDescriptor properties of
            ' the concrete type are returned instead.
            If OInfo Is Nothing Then Return ComponentModel.TypeDescriptor.GetProperties(oType)
            ' The Nothing target suits a static method, and the Nothing argument list means the
            ' method found must take no parameters. Otherwise Invoke throws
            ' TargetParameterCountException.
            Return CType(OInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End Function

#End Region
    End Class
End Namespace
