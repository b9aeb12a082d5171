' Holds a typed collection of advertising contract business objects and describes how each
' contract maps to the ADV_CONTRACT table and to related collections. InitializeClass records the
' list and item interfaces and resolves their concrete types through App.GetAPITypeForInterface.
' InitializeSchema then reads that list interface to name a single Schema, fills it with value,
' code, list and column-less property descriptors, and registers it with the base collection. The
' typed members narrow the base collection's untyped ones to IAdvertisingContract.
' Fill(ContractId) rebuilds the filter before delegating, and the shared PropertyDescriptors
' resolves the item type the same way to supply data-binding descriptors.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.AdvertisingInfo


Namespace AdvertisingInfo
    ''' <summary>
    ''' Serializable lets the collection go through runtime serialization together with the
    ''' SerializationInfo constructor below. Bindable and ListBindable mark the class for data
    ''' binding, so designers and bound controls can treat it as a list source. The Description
    ''' attribute text is what design-time tools show for the class.
    ''' </summary>
    <Serializable(), ComponentModel.Bindable(True), ComponentModel.ListBindable(True), ComponentModel.Description("A collection of Advertising Contract objects")> _
    Public Class AdvertisingContracts : Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContracts

#Region "Class Construction and Schema Intialization"
        ''' <summary>
        ''' Each constructor only forwards to the matching base constructor and adds no state of its
        ''' own, so setup specific to this class lives only in the InitializeClass and
        ''' InitializeSchema overrides.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        ''' <summary>
        ''' If the name given here ends up in Me.Name, InitializeClass keeps it; only an empty name
        ''' is replaced with the default "AdvertisingContracts".
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
        ''' <summary>
        ''' This constructor has the signature that .NET serialization uses to rebuild an
        ''' ISerializable object; it passes the stored data and streaming context straight to the
        ''' base without reading either.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Sets up the type metadata the rest of the class depends on. The order inside matters:
        ''' _ListType and _ItemType are resolved from the interface fields assigned just before
        ''' them. InitializeSchema reads _ListInterface.FullName as the schema name, so it fails
        ''' with a null reference if it runs before this method has set _ListInterface.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Only an empty name is replaced, so a name already set survives. Me.Name must not be
            ' Nothing here, because Length is read on it directly.
            If Me.Name.Length = 0 Then Me.Name = "AdvertisingContracts"
            CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.AdvertisingInfo
            _ListInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingContracts)
            ' GetAPITypeForInterface maps the interface to a concrete type at run time, so the
            ' concrete list class is looked up from IAdvertisingContracts instead of being named
            ' in this class.
            _ListType = App.GetAPITypeForInterface(Me._ListInterface)
            _ItemInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingContract)
            ' The item type is resolved from IAdvertisingContract in the same way, so the concrete
            ' contract class is not named here either.
            _ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub

        ''' <summary>
        ''' Shadows the base indexer with one typed as IAdvertisingContract. An index outside the
        ''' list returns Nothing instead of throwing. With three items, indexes 0 to 2 return
        ''' contracts, while -1 or 3 return Nothing, so callers have to test the result.
        ''' </summary>
        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisingContract _
               Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContracts.Item
            Get
                ' Bounds are checked against Me.Items.Count; VB's And evaluates both comparisons,
                ' and neither has side effects. The base item is converted with CType, which
                ' throws InvalidCastException if a stored element does not implement
                ' IAdvertisingContract.
                If nIndex >= 0 And nIndex < Me.Items.Count Then Return CType(MyBase.Item(nIndex), CALNENIX.API.AdvertisingInfo.IAdvertisingContract)
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Populates the list based on the current filter settings and also the values passed in. 
        ''' </summary>
        ''' <param name="ContractId"></param>
        ''' <remarks></remarks>
        Public Overridable Overloads Sub Fill(ByVal ContractId As Long) _
               Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContracts.Fill
            ' Reset discards any filter conditions set before this call. After it, the filter
            ' holds only the ContractId condition added next, whatever the caller configured
            ' earlier.
            Me.Filter.Reset()

            ' ContractId is the schema's only key property (KeyPosition 1 below), so this
            ' condition filters on the contract key.
            Me.Filter.Add("ContractId", ContractId)


            ' The parameterless Fill runs with the filter just built. The order Reset, Add, Fill
            ' has to be kept: filling before the Add would run with an empty filter, and filling
            ' before the Reset would keep the old conditions.
            Me.Fill()
        End Sub

        ''' <summary>
        ''' Adds the specified Item to the List object
        ''' </summary>
        ''' <param name="Item">IAdvertisingContract object</param>
        ''' <returns>Integer index of the new item</returns>
        ''' <remarks></remarks>
        Public Shadows Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingContract) As Integer _
            Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContracts.Add
            ' Returns Count - 1, read after the base add. This equals the new item's index when
            ' the base appends at the end: with two items before, Count becomes 3 and 2 is
            ' returned.
            MyBase.Add(Item)
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Creates a new instance of an object that implements IAdvertisingContract return the item that has been added. 
        ''' </summary>
        ''' <returns>Recently added IAdvertisingContract object.</returns>
        ''' <remarks></remarks>
        Public Shadows Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingContract _
            Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContracts.AddNew
            ' The base AddNew creates and adds the item. Its result is converted to
            ' IAdvertisingContract on return, so the created object has to implement that
            ' interface or the conversion throws.
            Return MyBase.AddNew
        End Function

        ''' <summary>
        ''' Creates a new instance of an object that implements IAdvertisingContract but does not add it to the list. 
        ''' </summary>
        ''' <returns>New IAdvertisingContract object.</returns>
        ''' <remarks></remarks>
        Public Shadows Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingContract _
           Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContracts.CreateNew
            Dim Item As CALNENIX.API.Core.IBusinessObject
            Item = MyBase.BaseCreateNew()
            ' IsNewObjectFlag is set explicitly on this path after BaseCreateNew returns. Nothing
            ' in AddNew above sets it, so on that path any new-object marking is left to the base.
            Item.IsNewObjectFlag = True
            ' Item is declared as IBusinessObject, so returning it as IAdvertisingContract is an
            ' implicit narrowing conversion that throws at run time if the created object lacks
            ' that interface.
            Return Item
        End Function

        ''' <summary>
        ''' Removes the passed Item from the list.
        ''' </summary>
        ''' <param name="Item">IAdvertisingContract object to remove</param>
        ''' <remarks></remarks>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingContract) _
            Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContracts.Remove
            ' Passes the typed item to the base Remove; this overload only narrows the parameter
            ' type and adds no checks of its own.
            MyBase.Remove(Item)
        End Sub

#End Region

        ''' <summary>
        ''' Contract Copy
        ''' </summary>
        ''' <param name="oSourceContract">Source Contract</param>
        ''' <param name="boolCopySalesReps">Copy Sales Reps flag</param>
        ''' <param name="boolCopyContacts">Copy Contacts flag</param>
        ''' <param name="boolCopyMedia">Copy Media flag</param>
        ''' <param name="strAdvertiserMasterCustomerId">Advertising Customer MasterCustomerId</param>
        ''' <param name="intAdvertiserSubCustomerId">Advertising Customer SubCustomerId</param>
        ''' <param name="strAgencyMasterCustomerId">Agency Customer MasterCustomerId</param>
        ''' <param name="intAgencySubCustomerId">Agency Customer SubCustomerId</param>
        ''' <param name="strBillToMasterCustomerId">BillTo Customer MasterCustomerId</param>
        ''' <param name="intBillToSubCustomerId">BillTo Customer SubCustomerId</param>
        ''' <param name="strRateStructure">RateStructure</param>
        ''' <param name="strRateCode">Rate Code</param>
        ''' <param name="strRateCardYear">Rate Card Year</param>
        ''' <param name="strWebRateCode">Web Rate Code</param>
        ''' <param name="strContractClass">Contract Class</param>
        ''' <param name="lngContractId">ContractId</param>
        ''' <returns>IAdvertisingContract</returns>
        ''' <remarks></remarks>
        Public Overridable Function CopyContract(ByVal oSourceContract As CALNENIX.API.AdvertisingInfo.IAdvertisingContract, ByVal boolCopySalesReps As Boolean,
                                               ByVal boolCopyContacts As Boolean, ByVal boolCopyMedia As Boolean, ByVal strAdvertiserMasterCustomerId As String,
                                               ByVal intAdvertiserSubCustomerId As Integer, ByVal strAgencyMasterCustomerId As String, ByVal intAgencySubCustomerId As Integer,
                                               ByVal strBillToMasterCustomerId As String, ByVal intBillToSubCustomerId As Integer, ByVal strRateStructure As String,
                                               ByVal strRateCode As String, ByVal strRateCardYear As String, ByVal strWebRateCode As String, ByVal strContractClass As String,
                                               ByVal lngContractId As Long) As CALNENIX.API.AdvertisingInfo.IAdvertisingContract

            Throw New NotImplementedException(" CopyContract is not implemeted in the generated layer.  Please use the base layer method.")

        End Function

#Region "Schema Initialization"

        ''' <summary>
        ''' Builds the one schema that describes a contract. Value properties are tied to
        ''' ADV_CONTRACT columns, and code properties draw their values from code lists chosen by
        ''' parameters. List properties link a contract to other collections through
        ''' RelationshipPair mappings, and properties without a ColumnName are not tied to any
        ''' column. Each descriptor is created, configured and added in turn.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()


            ' The schema is named after the list interface's full name, which needs
            ' InitializeClass to have set _ListInterface first. ItemCaption, TableName and
            ' DatabaseObjectType tie the schema to the ADV_CONTRACT table.
            Dim o As CALNENIX.API.Core.ISchema = New Schema()
            ' pi is reused for every descriptor, but each block assigns a fresh instance before
            ' configuring it. Configuring pi again without a New would change the descriptor
            ' already added to the schema.
            Dim pi As PropertyInfo
            o.Name = Me._ListInterface.FullName
            o.ItemCaption = "Advertising Contract"
            o.TableName = "ADV_CONTRACT"
            o.DatabaseObjectType = DatabaseObjectTypeEnum.Table
            pi = New LongValuePropertyInfo
            ' pi is declared as the general PropertyInfo, so the CType is needed to reach members
            ' such as MinValue, MaxValue and MaxLength on the specific descriptor type created on
            ' the line above.
            With CType(pi, LongValuePropertyInfo)
                .Name = "ContractId"
                .ColumnName = "CONTRACT_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Contract ID"
                .Description = "This value property displays the advertising contract ID."
                .IsValueType = True
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                ' KeyPosition 1 makes ContractId the first key and, in this schema, the only one;
                ' Fill(ContractId) filters on this property. It is also auto-numbered, generated
                ' upfront and read-only on update.
                .KeyPosition = 1
                .MinValue = 0
                ' The upper bound of twelve nines, 999999999999, is beyond the Integer range,
                ' which is why the property is a Long; VB types this literal as Long without a
                ' suffix.
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
                .IsAvailableforAdvancedSearch = True
            End With
            o.Add(pi)


            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                ' OrganizationId and OrganizationUnitId share the same settings: required, 8
                ' characters, upper-case capitalization and the ORG type reference. The
                ' LinkedContracts and DesignatedPrimaryContractInfo relationships below match on
                ' both of them.
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            o.Add(pi)

            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            o.Add(pi)

            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "PONumber"
                .ColumnName = "PO_NUMBER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "PO Number"
                .Description = "This value property displays the PO number."
                .IsValueType = True
                ' PONumber is optional, limited to 20 characters, and has no capitalization rule,
                ' unlike the upper-cased id columns around it.
                .MaxLength = 20
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            o.Add(pi)

            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "AdvertiserMasterCustomerId"
                .ColumnName = "ADVERTISER_MAST_CUST_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Advertiser ID"
                .Description = "This value property displays the advertiser customer ID."
                .IsValueType = True
                .IsRequired = True
                ' The maximum length is read from
                ' App.ApplicationRuntimeParameters.CustomerIDLength when the schema is built, so
                ' all three master customer id columns follow that runtime setting instead of a
                ' fixed number. CInt requires that parameter to convert to Integer.
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.Upper
                ' Padding uses the character '0', an empty prefix and the Right direction. The
                ' bill-to and agency master ids repeat exactly this configuration, so a change
                ' here usually has to be mirrored in those two blocks.
                .PaddingDirection = StringPaddingDirectionEnum.Right
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            o.Add(pi)

            pi = New IntegerValuePropertyInfo
            With CType(pi, IntegerValuePropertyInfo)
                .Name = "AdvertiserSubCustomerId"
                .ColumnName = "ADVERTISER_SUB_CUST_ID"
                .Type = GetType(Integer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Sub ID"
                .Description = "This value property displays the advertiser subcustomer ID."
                .IsValueType = True
                .IsRequired = True
                ' The advertiser sub id is required, defaults to 0 and is limited to 0 through
                ' 999; the bill-to sub id below uses the same rules.
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            o.Add(pi)

            ' The bill-to customer id is required like the advertiser id and, unlike it, is also
            ' offered for advanced search.
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "BillMasterCustomerId"
                .ColumnName = "BILL_MAST_CUST_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Bill-To ID"
                .Description = "This value property displays the bill-to customer ID."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.Upper
                .PaddingDirection = StringPaddingDirectionEnum.Right
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
                .IsAvailableforAdvancedSearch = True
            End With
            o.Add(pi)

            pi = New IntegerValuePropertyInfo
            With CType(pi, IntegerValuePropertyInfo)
                .Name = "BillSubCustomerId"
                .ColumnName = "BILL_SUB_CUST_ID"
                .Type = GetType(Integer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Sub ID"
                .Description = "This value property displays the bill-to subcustomer ID."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            o.Add(pi)

            ' The agency pair is the optional one. Neither AgencyMasterCustomerId nor
            ' AgencySubCustomerId is marked required, and the agency sub id has no default, unlike
            ' the advertiser and bill-to sub ids, which default to 0.
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "AgencyMasterCustomerId"
                .ColumnName = "AGENCY_MAST_CUST_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Agency ID"
                .Description = "This value property displays the agency customer ID."
                .IsValueType = True
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.Upper
                .PaddingDirection = StringPaddingDirectionEnum.Right
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            o.Add(pi)

            pi = New IntegerValuePropertyInfo
            With CType(pi, IntegerValuePropertyInfo)
                .Name = "AgencySubCustomerId"
                .ColumnName = "AGENCY_SUB_CUST_ID"
                .Type = GetType(Integer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Sub ID"
                .Description = "This value property displays the agency subcustomer ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            o.Add(pi)

            ' Both override percentages here and further down are Decimal, required, default 0 and
            ' bounded 0 through 100, so values sit on a percent scale rather than a 0 to 1
            ' fraction.
            pi = New DecimalValuePropertyInfo
            With CType(pi, DecimalValuePropertyInfo)
                .Name = "OverrideAgencyDiscountPercent"
                .ColumnName = "OVERRIDE_AGENCY_DISCOUNT_PCT"
                .Type = GetType(Decimal)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Agency Discount"
                .Description = "This value property displays the agency discount percentage."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 100
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "PERCENTAGE"
            End With
            o.Add(pi)

            pi = New DateValuePropertyInfo
            With CType(pi, DateValuePropertyInfo)
                .Name = "EffectiveDate"
                .ColumnName = "EFFECTIVE_DATE"
                .Type = GetType(DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Effective Date"
                .Description = "This value property displays the effective begin date."
                .IsValueType = True
                .IsRequired = True
                ' The default is computed once, when this schema is built, from
                ' App.ServerDateTime.Date, which is the server's date with the time part cleared
                ' to midnight. The value is captured at that moment, not recomputed per object by
                ' this code.
                .DefaultValue = App.ServerDateTime.Date
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True
            End With
            o.Add(pi)

            ' ExpirationDate is required but has no default, so nothing in the schema supplies a
            ' value for it on a new contract.
            pi = New DateValuePropertyInfo
            With CType(pi, DateValuePropertyInfo)
                .Name = "ExpirationDate"
                .ColumnName = "EXPIRATION_DATE"
                .Type = GetType(DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Expiration Date"
                .Description = "This value property displays the expiration date."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True

            End With
            o.Add(pi)


            pi = New DateValuePropertyInfo
            With CType(pi, DateValuePropertyInfo)
                .Name = "ContractStatusDate"
                .ColumnName = "CONTRACT_STATUS_DATE"
                .Type = GetType(DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Status Date"
                .Description = "This value property displays the contract status date."
                .IsValueType = True
                .IsRequired = True
                ' ContractStatusDate's default keeps the time of day from App.ServerDateTime,
                ' whereas EffectiveDate above keeps only the date part. Both values are captured
                ' when the schema is built.
                .DefaultValue = App.ServerDateTime
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            o.Add(pi)

            pi = New DecimalValuePropertyInfo
            With CType(pi, DecimalValuePropertyInfo)
                ' FrequencyCommitment is required, defaults to 0 and ranges from 0 through 9999.
                ' ActualFrequency further down allows -9999 through 9999 and has no default, so it
                ' can go negative where the commitment cannot.
                .Name = "FrequencyCommitment"
                .ColumnName = "FREQUENCY_COMMITMENT"
                .Type = GetType(Decimal)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Frequency Commitment"
                .Description = "This value property displays the frequency commitment."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 9999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            o.Add(pi)

            pi = New DecimalValuePropertyInfo
            With CType(pi, DecimalValuePropertyInfo)
                ' Both tear-sheet quantities allow negative values down to -999, are optional, and
                ' have no default.
                .Name = "TearSheetAdvertiserQuantity"
                .ColumnName = "TEAR_SHEET_ADVERTISER_QTY"
                .Type = GetType(Decimal)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Advertiser Tear Sheet Quantity"
                .Description = "This value property displays the agency tear sheet quantity."
                .IsValueType = True
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            o.Add(pi)


            pi = New DecimalValuePropertyInfo
            With CType(pi, DecimalValuePropertyInfo)
                .Name = "TearSheetAgencyQuantity"
                .ColumnName = "TEAR_SHEET_AGENCY_QTY"
                .Type = GetType(Decimal)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Agency Tear Sheet Quantity"
                .Description = "This value property displays the agency tear sheet quantity."
                .IsValueType = True
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            o.Add(pi)


            ' The audit fields come in pairs. AddedBy and AddedOn are required, while ChangedBy
            ' and ChangedOn are optional. User ids are upper-cased and limited to 20 characters,
            ' and none of the four gets a schema default.
            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            o.Add(pi)

            pi = New DateValuePropertyInfo
            With CType(pi, DateValuePropertyInfo)
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            o.Add(pi)

            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            o.Add(pi)

            pi = New DateValuePropertyInfo
            With CType(pi, DateValuePropertyInfo)
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            o.Add(pi)

            ' ConcurrencyId is required with default 0, and its range runs twelve nines either
            ' side of zero, so negative values pass the range check too.
            pi = New LongValuePropertyInfo
            With CType(pi, LongValuePropertyInfo)
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            o.Add(pi)

            pi = New DecimalValuePropertyInfo
            With CType(pi, DecimalValuePropertyInfo)
                .Name = "ActualFrequency"
                .ColumnName = "ACTUAL_FREQUENCY"
                .Type = GetType(Decimal)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Actual Frequency"
                .Description = "This value property displays the actual frequency."
                .IsValueType = True
                .MinValue = -9999
                .MaxValue = 9999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            o.Add(pi)

            pi = New DecimalValuePropertyInfo
            With CType(pi, DecimalValuePropertyInfo)
                .Name = "EarnedPages"
                .ColumnName = "EARNED_PAGES"
                .Type = GetType(Decimal)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Earned Pages"
                .Description = "This value property displays the earned pages."
                .IsValueType = True
                ' The D suffix makes both bounds Decimal literals with three decimal places:
                ' 999.999 is within range, while 1000 and -1000 are not.
                .MinValue = -999.999D
                .MaxValue = 999.999D
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            o.Add(pi)

            pi = New DecimalValuePropertyInfo
            With CType(pi, DecimalValuePropertyInfo)
                .Name = "OverrideAgencyCommissionPercent"
                .ColumnName = "OVERRIDE_AGENCY_COMMISSION_PCT"
                .Type = GetType(Decimal)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Override Agency Commission Percent"
                .Description = "This value property displays the Override Agency Commission Percent."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 100
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "PERCENTAGE"
            End With
            o.Add(pi)

            ' GiveAgencyDiscountFlag defaults to True, so the flag starts set on new objects
            ' unless it is cleared. It uses the YES_NO type reference, like
            ' DesignatedPrimaryContract below.
            pi = New BooleanValuePropertyInfo
            With CType(pi, BooleanValuePropertyInfo)
                .Name = "GiveAgencyDiscountFlag"
                .ColumnName = "GIVE_AGENCY_DISCOUNT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Give Agency Discount"
                .Description = "This value property allows for the setting of the Give Agency Discount flag."
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            o.Add(pi)

            pi = New DecimalValuePropertyInfo
            With CType(pi, DecimalValuePropertyInfo)
                ' AdvertiserCommitmentQty is required with no default and bounded from 0 through
                ' 999999999 under the QUANTITY type reference.
                .Name = "AdvertiserCommitmentQty"
                .ColumnName = "ADVERTISER_COMMITMENT_QTY"
                .Type = GetType(Decimal)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Advertiser Commitment Quantity"
                .Description = "This value property displays the Commitment Quantity."
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "QUANTITY"
            End With
            o.Add(pi)


            pi = New LongValuePropertyInfo
            With CType(pi, LongValuePropertyInfo)
                .Name = "ContractBillAddressId"
                .ColumnName = "CONTRACT_BILL_ADDRESS_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Contract Bill Address Id"
                .Description = "This value property displays the Contract Bill Address ID."
                .IsValueType = True
                ' ContractBillAddressId is optional with range 0 through 999999999. It is one of
                ' the four values the ContractAddressInfo relationship below matches on, so
                ' renaming it means updating that pair as well.
                .PropertySequenceNumber = 1
                .MinValue = 0
                .MaxValue = 999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            o.Add(pi)

            ' LinkedToContractId drives three relationships below. LinkedContractInfo and
            ' DesignatedPrimaryContractInfo look up the contract it points to, and LinkedContracts
            ' collects the contracts whose LinkedToContractId equals this contract's ContractId.
            pi = New LongValuePropertyInfo
            With CType(pi, LongValuePropertyInfo)
                .Name = "LinkedToContractId"
                .ColumnName = "LINKED_TO_CONTRACT_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Linked to Contract Id"
                .Description = "This value property displays the Contract ID of the Linked Contract."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            o.Add(pi)

            pi = New LongValuePropertyInfo
            With CType(pi, LongValuePropertyInfo)
                .Name = "LinkedFromContractId"
                .ColumnName = "LINKED_FROM_CONTRACT_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Linked from Contract Id"
                .Description = "This value property displays the Linked From Contract ID."
                .IsValueType = True
                .MaxValue = 999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            o.Add(pi)

            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                ' Comments sets no MaxLength, so the schema configures no length limit for it,
                ' unlike the other string columns.
                .Name = "Comments"
                .ColumnName = "Comments"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Comments"
                .Description = "This value property displays any Comments."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            o.Add(pi)


            pi = New BooleanValuePropertyInfo
            With CType(pi, BooleanValuePropertyInfo)
                ' DesignatedPrimaryContract maps to the grouped-contracts flag column and has no
                ' default, unlike GiveAgencyDiscountFlag.
                .Name = "DesignatedPrimaryContract"
                .ColumnName = "PRIMARY_CONTRACT_FOR_GROUPED_CONTRACTS_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Designate as Primary Contract"
                .Description = "DesignatedPrimaryContract when set to 'Y' indicates that another contract or contracts " &
                               "are linked to this contract"
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            o.Add(pi)


            pi = New DecimalValuePropertyInfo
            With CType(pi, DecimalValuePropertyInfo)
                ' ActualTotalGroupContractsFrequency is a stored column with default 0 and range 0
                ' through 99999, so unlike ActualFrequency it cannot go negative.
                .Name = "ActualTotalGroupContractsFrequency"
                .ColumnName = "ACTUAL_TOTAL_GROUPED_CONTRACTS_FREQUENCY"
                .Type = GetType(Decimal)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Actual Group Contracts Frequency"
                .Description = "ActualTotalLinkedContractsFrequency is populated by the ADV 500 (Short-Rate/Rebate Processing)"
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 99999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            o.Add(pi)

            ' Code properties take AppCode as their type and choose a code list through
            ' CodeParameter name and value pairs. ContractClassCode selects Type CONTRACT_CLASS
            ' within Subsystem ADV and is optional.
            pi = New CodePropertyInfo
            With CType(pi, CodePropertyInfo)
                .Name = "ContractClassCode"
                .ColumnName = "CONTRACT_CLASS_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Type
                .Type = GetType(AppCode)
                .Caption = "Contract Class"
                .Description = "This code property displays a list of Contract Class codes."
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "CONTRACT_CLASS"))
                .Parameters.Add(New CodeParameter("Subsystem", "ADV"))
                .Parameters.Add(New CodeParameter("", ""))
            End With
            o.Add(pi)

            ' ContractStatusCode is required and offered for advanced search; among the code
            ' properties, only this one and RateCode are marked required.
            pi = New CodePropertyInfo
            With CType(pi, CodePropertyInfo)
                .Name = "ContractStatusCode"
                .ColumnName = "CONTRACT_STATUS_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Type
                .Type = GetType(AppCode)
                .Caption = "Contract Status"
                .Description = "This code property displays a list of Contract Status codes."
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "CONTRACT_STATUS"))
                .Parameters.Add(New CodeParameter("Subsystem", "ADV"))
            End With
            o.Add(pi)


            pi = New CodePropertyInfo
            With CType(pi, CodePropertyInfo)
                ' RateStructure uses RateStructureList as its type instead of AppCode and adds no
                ' Type or Subsystem parameters.
                .Name = "RateStructure"
                .ColumnName = "RATE_STRUCTURE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Type
                .Type = GetType(RateStructureList)
                .Caption = "Rate Structure"
                .Description = "This code property displays a list of Rate Structure codes."
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            o.Add(pi)


            ' RateCode and WebRateCode are configured with identical parameters, Subsystem ADV and
            ' Type RATE, but only RateCode is required and searchable.
            pi = New CodePropertyInfo
            With CType(pi, CodePropertyInfo)
                .Name = "RateCode"
                .ColumnName = "RATE_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Type
                .Type = GetType(AppCode)
                .Caption = "Rate Code"
                .Description = "This code property displays a list of Rate Codes."
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "ADV"))
                .Parameters.Add(New CodeParameter("Type", "RATE"))
            End With
            o.Add(pi)


            pi = New CodePropertyInfo
            With CType(pi, CodePropertyInfo)
                ' FrequencyRuleCode, FrequencyStatusCode and ContractBillAddressTypeCode pass only
                ' a Type parameter and no Subsystem, unlike the other AppCode properties.
                ' ContractBillAddressTypeCode is also matched to AddressTypeCode in
                ' ContractAddressInfo below.
                .Name = "FrequencyRuleCode"
                .ColumnName = "FREQUENCY_RULE_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Type
                .Type = GetType(AppCode)
                .Caption = "Frequency Rule"
                .Description = "This code property displays a list of Frequency Rule codes."
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "FREQUENCY_RULE"))
            End With
            o.Add(pi)

            pi = New CodePropertyInfo
            With CType(pi, CodePropertyInfo)
                .Name = "WebRateCode"
                .ColumnName = "WEB_RATE_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Type
                .Type = GetType(AppCode)
                .Caption = "Web Rate Code"
                .Description = "This code property displays a list of Web Rate Codes."
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "ADV"))
                .Parameters.Add(New CodeParameter("Type", "RATE"))
            End With
            o.Add(pi)

            pi = New CodePropertyInfo
            With CType(pi, CodePropertyInfo)
                .Name = "FrequencyStatusCode"
                .ColumnName = "FREQUENCY_STATUS_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Type
                .Type = GetType(AppCode)
                .Caption = "Frequency Status"
                .Description = "This code property displays a list of Frequency Status codes."
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "FREQUENCY_STATUS"))
            End With
            o.Add(pi)

            pi = New CodePropertyInfo
            With CType(pi, CodePropertyInfo)
                .Name = "ContractStatusReasonCode"
                .ColumnName = "CONTRACT_STATUS_REASON_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Type
                .Type = GetType(AppCode)
                .Caption = "Status Reason"
                .Description = "This code property displays a list of Contact Status Reason codes."
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "ADV"))
                .Parameters.Add(New CodeParameter("Type", "CONTRACT_STATUS_REASON"))
            End With
            o.Add(pi)

            pi = New CodePropertyInfo
            With CType(pi, CodePropertyInfo)
                .Name = "ContractBillAddressTypeCode"
                .ColumnName = "CONTRACT_BILL_ADDRESS_TYPE_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Type
                .Type = GetType(AppCode)
                .Caption = "Contract Bill Address Type Code"
                .Description = "This code property displays a list of Contact Bill Address Type codes."
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "ADDRESS_TYPE"))
            End With
            o.Add(pi)

            pi = New CodePropertyInfo
            With CType(pi, CodePropertyInfo)
                .Name = "RateCardYearCode"
                .ColumnName = "RATE_CARD_YEAR_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Type
                .Type = GetType(AppCode)
                .Caption = "Rate Card Year"
                .Description = "This code property displays a list of Rate Card Year codes."
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Subsystem", "ADV"))
                .Parameters.Add(New CodeParameter("Type", "RATE_CARD_YEAR"))
            End With
            o.Add(pi)

            ' List properties describe related collections instead of columns.
            ' TargetCollectionInterface names the collection, and each RelationshipPair maps a
            ' property of this contract to a property of the target, here ContractId to
            ' ContractId. Pairs name properties as strings, so the compiler will not catch a
            ' renamed property.
            pi = New ListPropertyInfo
            With CType(pi, ListPropertyInfo)
                .Name = "Contacts"
                .Type = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingContractContacts)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = ""
                .Description = "This list property displays the differenct contacts."
                .IsValueType = False
                With .Relationship
                    .TargetCollectionInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingContractContacts)
                    .MinOccurs = 0
                    ' MaxOccurs is 0 wherever the property's Type is a collection interface, such
                    ' as Contacts, MediaList, OrderMasters, SalesReps, OrderAdvertisingARDetails
                    ' and LinkedContracts. It is 1 wherever the Type is a single item interface,
                    ' such as the customer, address and contract infos.
                    .MaxOccurs = 0
                    .Add(New RelationshipPair("ContractId", "ContractId", True, ValuePropogationFlags.Long))
                    .RelationshipType = RelationshipTypeEnum.Parent
                End With
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            o.Add(pi)

            pi = New ListPropertyInfo
            With CType(pi, ListPropertyInfo)
                .Name = "MediaList"
                .Type = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaList)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = ""
                .Description = "This list property displays the media list."
                .IsValueType = False
                With .Relationship
                    .TargetCollectionInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaList)
                    .MinOccurs = 0
                    .MaxOccurs = 0
                    .Add(New RelationshipPair("ContractId", "ContractId", True, ValuePropogationFlags.Long))
                    .RelationshipType = RelationshipTypeEnum.Parent
                End With
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            o.Add(pi)

            pi = New ListPropertyInfo
            With CType(pi, ListPropertyInfo)
                ' OrderMasters maps ContractId onto the orders' AdvertisingContractId, a
                ' differently named target property, and is typed Child although it returns a
                ' collection, unlike Contacts and MediaList.
                .Name = "OrderMasters"
                .Type = GetType(CALNENIX.API.OrderInfo.IOrderMasters)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = ""
                .Description = "This list property displays the order masters."
                .IsValueType = False
                With .Relationship
                    .TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderMasters)
                    .MinOccurs = 0
                    .MaxOccurs = 0
                    .Add(New RelationshipPair("ContractId", "AdvertisingContractId", True, ValuePropogationFlags.Long))
                    .RelationshipType = RelationshipTypeEnum.Child
                End With
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            o.Add(pi)

            pi = New ListPropertyInfo
            With CType(pi, ListPropertyInfo)
                ' The three customer-info properties are typed as a single ICustomer while their
                ' target collection is ICustomers. Each matches a master id and a sub id, so both
                ' values take part in finding the one customer.
                .Name = "AdvertiserCustomerInfo"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Advertiser Customer Info"
                .Description = "This list property displays the information of the Advertising Customer."
                .IsValueType = False
                With .Relationship
                    .TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                    .MinOccurs = 0
                    .MaxOccurs = 1
                    .Add(New RelationshipPair("AdvertiserMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.Long))
                    .Add(New RelationshipPair("AdvertiserSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.Long))
                    .RelationshipType = RelationshipTypeEnum.Child
                End With
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            o.Add(pi)

            ' The agency ids are optional above, so this lookup can have nothing to match;
            ' MinOccurs 0 permits zero related records.
            pi = New ListPropertyInfo
            With CType(pi, ListPropertyInfo)
                .Name = "AgencyCustomerInfo"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Agency Customer Info"
                .Description = "This list property displays the information of the Agency Customer."
                .IsValueType = False
                With .Relationship
                    .TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                    .MinOccurs = 0
                    .MaxOccurs = 1
                    .Add(New RelationshipPair("AgencyMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.Long))
                    .Add(New RelationshipPair("AgencySubCustomerId", "SubCustomerId", True, ValuePropogationFlags.Long))
                    .RelationshipType = RelationshipTypeEnum.Child
                End With
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            o.Add(pi)

            pi = New ListPropertyInfo
            With CType(pi, ListPropertyInfo)
                .Name = "BillToCustomerInfo"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Bill-To CustomerInfo"
                .Description = "This list property displays information of the Bill-To Customer."
                .IsValueType = False
                With .Relationship
                    .TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                    .MinOccurs = 0
                    .MaxOccurs = 1
                    .Add(New RelationshipPair("BillMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.Long))
                    .Add(New RelationshipPair("BillSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.Long))
                    .RelationshipType = RelationshipTypeEnum.Child
                End With
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            o.Add(pi)

            pi = New ListPropertyInfo
            With CType(pi, ListPropertyInfo)
                ' LinkedContractInfo follows LinkedToContractId to the contract it names, matching
                ' only on ContractId. DesignatedPrimaryContractInfo below follows the same link
                ' but also requires the same organization and organization unit.
                .Name = "LinkedContractInfo"
                .Type = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingContract)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = ""
                .Description = "This list property displays the Liked Contract Information."
                .IsValueType = False
                With .Relationship
                    .TargetCollectionInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingContracts)
                    .MinOccurs = 0
                    .MaxOccurs = 1
                    .Add(New RelationshipPair("LinkedToContractId", "ContractId", True, ValuePropogationFlags.Long))
                    .RelationshipType = RelationshipTypeEnum.Child
                End With
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            o.Add(pi)

            pi = New ListPropertyInfo
            With CType(pi, ListPropertyInfo)
                ' All four pairs here take part in the match: address id, bill-to master id,
                ' bill-to sub id and address type code. These pairs pass
                ' ValuePropogationFlags.None, while every other relationship in the schema passes
                ' ValuePropogationFlags.Long.
                .Name = "ContractAddressInfo"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = ""
                .Description = "This list property displays the advertising Contract Address Information. "
                .IsValueType = False
                With .Relationship
                    .TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerAddressDetails)
                    .MinOccurs = 0
                    .MaxOccurs = 1
                    .Add(New RelationshipPair("ContractBillAddressId", "CustomerAddressId", True, ValuePropogationFlags.None))
                    .Add(New RelationshipPair("BillMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
                    .Add(New RelationshipPair("BillSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
                    .Add(New RelationshipPair("ContractBillAddressTypeCode", "AddressTypeCode", True, ValuePropogationFlags.None))
                    .RelationshipType = RelationshipTypeEnum.Child
                End With
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            o.Add(pi)

            pi = New ListPropertyInfo
            With CType(pi, ListPropertyInfo)
                .Name = "SalesReps"
                .Type = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingContractSalesReps)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "SalesReps"
                .Description = "This list property displays the sales reps."
                .IsValueType = False
                With .Relationship
                    .TargetCollectionInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingContractSalesReps)
                    .MinOccurs = 0
                    .MaxOccurs = 0
                    .Add(New RelationshipPair("ContractId", "ContractId", True, ValuePropogationFlags.Long))
                    .RelationshipType = RelationshipTypeEnum.Parent
                End With
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            o.Add(pi)

            pi = New ListPropertyInfo
            With CType(pi, ListPropertyInfo)
                ' Like OrderMasters, the AR detail view list is matched through
                ' AdvertisingContractId on the target, but this relationship is typed Parent.
                .Name = "OrderAdvertisingARDetails"
                .Type = GetType(CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailViewList)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Order Advertising AR Details"
                .Description = "This list property displays the Order Advertising Details."
                .IsValueType = False
                With .Relationship
                    .TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailViewList)
                    .MinOccurs = 0
                    .MaxOccurs = 0
                    .Add(New RelationshipPair("ContractId", "AdvertisingContractId", True, ValuePropogationFlags.Long))
                    .RelationshipType = RelationshipTypeEnum.Parent
                End With
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            o.Add(pi)

            pi = New ListPropertyInfo
            With CType(pi, ListPropertyInfo)
                ' LinkedContracts is the reverse of LinkedContractInfo: it collects contracts in
                ' the same organization and unit whose LinkedToContractId equals this contract's
                ' ContractId. For example, if contracts 101 and 102 both carry LinkedToContractId
                ' 100, the relationship for contract 100 matches those two.
                .Name = "LinkedContracts"
                .Type = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingContracts)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Linked Contracts"
                .Description = ""
                .IsValueType = False
                With .Relationship
                    .TargetCollectionInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingContracts)
                    .MinOccurs = 0
                    .MaxOccurs = 0
                    .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Long))
                    .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Long))
                    .Add(New RelationshipPair("ContractId", "LinkedToContractId", True, ValuePropogationFlags.Long))
                    .RelationshipType = RelationshipTypeEnum.Parent
                End With
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            o.Add(pi)

            pi = New ListPropertyInfo
            With CType(pi, ListPropertyInfo)
                ' DesignatedPrimaryContractInfo points from a linked contract to its primary by
                ' matching this contract's LinkedToContractId to another contract's ContractId,
                ' within the same organization and unit, with at most one result. Contract 101
                ' with LinkedToContractId 100 matches contract 100.
                .Name = "DesignatedPrimaryContractInfo"
                .Type = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingContract)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Designated Primary Contract Info"
                .Description = "DesignatedPrimaryContractInfo  provides informatiom on the linked  primary contract"
                .IsValueType = False
                With .Relationship
                    .TargetCollectionInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingContracts)
                    .MinOccurs = 0
                    .MaxOccurs = 1
                    .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Long))
                    .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Long))
                    .Add(New RelationshipPair("LinkedToContractId", "ContractId", True, ValuePropogationFlags.Long))
                    .RelationshipType = RelationshipTypeEnum.Parent
                End With
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            o.Add(pi)

            ' The properties from here to the end set no ColumnName, so they are not tied to
            ' ADV_CONTRACT columns. The monetary and frequency figures are typed Double, unlike
            ' the Decimal stored columns, and none of the Double ones gets a default.
            pi = New ObjectValuePropertyInfo
            With CType(pi, ObjectValuePropertyInfo)
                .Name = "ContractValueInvoiced"
                .Type = GetType(Double)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Inoiced Contract Value"
                .Description = "This transient property displays the Contract Value Invoiced."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            o.Add(pi)

            pi = New ObjectValuePropertyInfo
            With CType(pi, ObjectValuePropertyInfo)
                .Name = "ContractValueUninvoiced"
                .Type = GetType(Double)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Uninvoiced Contract Value"
                .Description = "This transient property displays the Contract Value Uninvoiced."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            o.Add(pi)

            pi = New ObjectValuePropertyInfo
            With CType(pi, ObjectValuePropertyInfo)
                .Name = "TotalContractBalance"
                .Type = GetType(Double)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Total Contract Balance"
                .Description = "This transient property displays the Total Balance against the contract."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            o.Add(pi)

            pi = New ObjectValuePropertyInfo
            With CType(pi, ObjectValuePropertyInfo)
                .Name = "TotalContractValue"
                .Type = GetType(Double)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Total Contract Value"
                .Description = "This transient property displays the Total Value against the contract."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            o.Add(pi)

            pi = New ObjectValuePropertyInfo
            With CType(pi, ObjectValuePropertyInfo)
                .Name = "TotalContractReceipts"
                .Type = GetType(Double)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Total Contract Receipts"
                .Description = "This transient property displays the Total Contract Receipts."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            o.Add(pi)

            pi = New ObjectValuePropertyInfo
            With CType(pi, ObjectValuePropertyInfo)
                .Name = "TotalContractScheduleReceipts"
                .Type = GetType(Double)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Total Contract Schedule Receipts"
                .Description = "This transient property displays the Total Contract Schedule Receipts."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            o.Add(pi)

            pi = New ObjectValuePropertyInfo
            With CType(pi, ObjectValuePropertyInfo)
                .Name = "NetContractReceipts"
                .Type = GetType(Double)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Net Contract Receipts"
                .Description = "This transient property displays the Net Contract Receipts."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            o.Add(pi)

            pi = New ObjectValuePropertyInfo
            With CType(pi, ObjectValuePropertyInfo)
                ' CalculatedActualFrequency and CalculatedEarnedPages are Double properties
                ' without a column, declared apart from the stored Decimal ActualFrequency and
                ' EarnedPages columns.
                .Name = "CalculatedActualFrequency"
                .Type = GetType(Double)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Sum Actual Frequency"
                .Description = "This transient property displays the Actual Frequency."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            o.Add(pi)

            pi = New BooleanValuePropertyInfo
            With CType(pi, BooleanValuePropertyInfo)
                ' MakeBillCustomerAsAgencyCustomer is a Boolean with no column and a default of
                ' False.
                .Name = "MakeBillCustomerAsAgencyCustomer"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Same as Bill-To Customer"
                .Description = "This transient property displays whether the Bill Customer can be marked as an Agency Customer also."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .DefaultValue = False
            End With
            o.Add(pi)

            pi = New ObjectValuePropertyInfo
            With CType(pi, ObjectValuePropertyInfo)
                .Name = "CalculatedEarnedPages"
                .Type = GetType(Double)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Calculated Earned Pages"
                .Description = "This transient property displays the Earned Pages."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            o.Add(pi)


            pi = New ObjectValuePropertyInfo
            With CType(pi, ObjectValuePropertyInfo)
                .Name = "ContractPurchaseAnalysis"
                ' ContractPurchaseAnalysis holds an IPurchaseAnalysis object rather than a number,
                ' yet it is declared with ObjectValuePropertyInfo and IsValueType True, like the
                ' numeric properties around it.
                .Type = GetType(IPurchaseAnalysis)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Contract Purchase Analysis"
                .Description = "This transient property displays the Contact Purchasing Analysis."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            o.Add(pi)


            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                ' AgencyName and AdvertiserName are strings with no column, no MaxLength and no
                ' capitalization rule.
                .Name = "AgencyName"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Agency Name"
                .Description = "This transient property displays the Agency Name of Contract."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            o.Add(pi)

            pi = New BooleanValuePropertyInfo
            With CType(pi, BooleanValuePropertyInfo)
                ' IsLinkedContractExist is a Boolean with no column and a default of False.
                .Name = "IsLinkedContractExist"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Is Linked Contract Exist"
                .Description = "IsLinkedContractExist Returns true if the Designated Primary contract has contracts already linked"
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .DefaultValue = False
            End With
            o.Add(pi)

            pi = New StringValuePropertyInfo
            With CType(pi, StringValuePropertyInfo)
                .Name = "AdvertiserName"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Advertiser Name"
                .Description = "This transient property displays the Advertiser Name of Contract."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            o.Add(pi)

            ' The schema is added only after every descriptor is configured, so an exception
            ' partway through leaves no partial schema in Schemas.
            MyBase.Schemas.Add(o)

        End Sub
#End Region
        ''' <summary>
        ''' Returns a System.ComponentModel.PropertyDescriptorCollection containing the PropertyDescriptor collection for this class. 
        ''' </summary>
        ''' <returns>Returns a System.ComponentModel.PropertyDescriptorCollection</returns>
        ''' <remarks>This function tests if the object has implemented a PropertyDescriptors Shared Function and executes that if it exists. Otherwise, the base class ValuePropertyDescriptor collection is returned. </remarks>
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim t As Type
            Dim method As System.Reflection.MethodInfo = Nothing
            ' This uses the same interface-to-type lookup as InitializeClass, but for the item
            ' interface and without an instance, because the method is Shared. The descriptors
            ' therefore describe the contract item type, not the collection.
            t = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingContract))
            ' FlattenHierarchy lets GetMethod find a public Shared PropertyDescriptors declared on
            ' a base class of the item type. GetMethod by name alone throws
            ' AmbiguousMatchException when more than one such overload is visible.
            method = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
            If method Is Nothing Then
                ' When no such method exists, TypeDescriptor.GetProperties(t) supplies the
                ' descriptors for the item type's properties.
                Return System.ComponentModel.TypeDescriptor.GetProperties(t)
            Else
                ' Invoke with Nothing as the target and no arguments fits only a Shared method
                ' without parameters. The result is cast to PropertyDescriptorCollection, so a
                ' method returning another type throws InvalidCastException here.
                Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function
    End Class

End Namespace
