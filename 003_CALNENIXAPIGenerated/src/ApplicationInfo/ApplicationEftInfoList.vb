' Describes a bindable, serializable list of IApplicationEftInfo items together with the schema
' that maps each item property to an APP_EFT_INFO column, key position, length, range or lookup.
' InitializeClass fixes the list and item interfaces and asks Global.App for the concrete types
' behind them, and InitializeSchema builds one schema named after the list interface and adds it
' to Schemas. The five-argument Fill resets Filter, loads it with the five key values and then
' calls the parameterless Fill overload. The typed accessors and mutators only cast between
' IApplicationEftInfo and IBusinessObject around the matching base members. The shared
' PropertyDescriptors function repeats the item type lookup so that descriptors are available
' before any item exists.
Option Explicit On
Option Strict On

Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Enumerations

Namespace ApplicationInfo

    ''' <summary>
    ''' A bindable, serializable collection of IApplicationEftInfo rows from APP_EFT_INFO. Rows are
    ''' keyed by organization, unit, company number, profile code and max. rejected-payment
    ''' attempts. Items are handled through interfaces; their concrete types are resolved through
    ''' Global.App.
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.ListBindable(True)> _
    <System.ComponentModel.Bindable(True)> _
        <System.ComponentModel.Description("A collection of Application Eft Info objects")> _
    Public Class ApplicationEftInfoList
        Inherits BusinessObjectCollection
        Implements IApplicationEftInfoList

#Region " Constructors "

        ''' <summary>
        ''' Adds nothing to the base constructor. InitializeClass replaces Name only when its length
        ''' is 0, so a list built this way is named "ApplicationEftInfoList" whenever the base
        ''' leaves Name empty.
        ''' </summary>
        Public Sub New()

            MyBase.New()

        End Sub

        ' <summary>
        ' Creates a collection of application eft info objects preset with the CALNENIX.OrgID and CALNENIX.OrgUnitID.
        ' <param name="OrgId">The CALNENIX OrgID</param>
        ' <param name="OrgUnitID">The CALNENIX OrgUnitID</param>
        ' <remarks>Use this to create a collection related to its parent from within its parents
        ' PopulateCollection method.</remarks>
        ' </summary>    
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

            ' Both values go to the base unchanged, with no check here for empty or Nothing. The
            ' five-argument Fill below takes its own organization and unit arguments and does not
            ' read these two.
            MyBase.New(OrgId, OrgUnitId)

        End Sub

        ' <summary>
        ' For internal only use. This constuctor is used to support LoadFromXML and GetObjectData.
        ' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

            ' InitializeClass fills in Name only when its length is 0. If the base stores this
            ' Name first, a non-empty value such as "EftRows" is kept instead of being replaced by
            ' the default, and ParentObject is passed on untouched.
            MyBase.New(Name, ParentObject)

        End Sub

        ''' <summary>
        ''' The serialization runtime calls a constructor with exactly this signature when it
        ''' rebuilds an object that writes its own data through GetObjectData. It passes info and
        ''' context straight to the base and adds nothing of its own, so removing it breaks
        ''' deserialization of this list.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                       ByVal context As System.Runtime.Serialization.StreamingContext)

            MyBase.New(info, context)

        End Sub

#End Region

#Region " InitializeClass Method "

        Protected Overrides Sub InitializeClass()

            ' Only an empty name is replaced. A name that is already set is left as it is, so the
            ' default never overwrites a caller's name.
            If Name.Length = 0 Then Name = "ApplicationEftInfoList"
            ' Tags the list with the ApplicationInfo value of NamespaceEnum, which matches the
            ' namespace this class is declared in.
            CALNENIXNamespace = NamespaceEnum.ApplicationInfo
            ' Each interface field is set before the lookup that reads it: _ListType comes from
            ' _ListInterface and _ItemType from _ItemInterface. Moving a GetAPITypeForInterface
            ' call above its assignment would pass it the field's earlier value, which is Nothing
            ' on a fresh object.
            _ListInterface = GetType(IApplicationEftInfoList)
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IApplicationEftInfo)
            ' _ItemType is the concrete class registered for IApplicationEftInfo. The shared
            ' PropertyDescriptors function makes the same Global.App lookup on its own because it
            ' has no instance to read this field from.
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#Region " IApplicationEftInfoList Implementation "

        ' <summary>
        ' Returns the item at the specified index.
        ' <param name="nIndex">The item's index</param>
        ' </summary>
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IApplicationEftInfo Implements IApplicationEftInfoList.Item
            Get
                ' An out-of-range index returns Nothing instead of throwing. With 3 items, index 2
                ' returns the last item, while 3 or -1 give Nothing, so callers must check the
                ' result. And evaluates both comparisons, which is harmless here because neither
                ' has side effects.
                If nIndex >= 0 And nIndex < Items.Count Then Return CType(MyBase.Item(nIndex), IApplicationEftInfo)
                Return Nothing
            End Get
        End Property

        ' <summary>
        ' Does not return a value.
        ' </summary>
        Public Overridable Overloads Sub Fill(
                    ByVal OrganizationId As String,
                    ByVal MaxRejectPaymentCollectionAttempts As Integer,
                    ByVal OrganizationUnitId As String,
                    ByVal CompanyNumber As String,
                    ByVal ProfileCode As String) Implements IApplicationEftInfoList.Fill

            ' Filter is reset before the five criteria are added, so no criterion from an earlier
            ' call carries over into this one. The criteria are added in a different order from
            ' the parameters, but each is added by property name.
            Filter.Reset()
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("ProfileCode", ProfileCode)
            Filter.Add("CompanyNumber", CompanyNumber)
            ' Filter values are strings, so the integer is converted with CStr. A limit of 3
            ' becomes the criterion "3", and 0 becomes "0".
            Filter.Add("MaxRejectPaymentCollectionAttempts", CStr(MaxRejectPaymentCollectionAttempts))

            ' The parameterless Fill overload is called only after all five criteria are in place.
            ' Calling it before the Filter.Add lines would run it with an empty or partial filter.
            Fill()

        End Sub

        ' <summary>
        ' Adds an item.
        ' <param name="item">The object's interface</param>
        ' <remarks>Generally used in UI code to add a child object to this collection.</remarks>
        ' </summary>
        Public Overloads Function Add(ByVal Item As IApplicationEftInfo) As Integer Implements IApplicationEftInfoList.Add

            ' The item is cast up to IBusinessObject for the base Add. The cast throws
            ' InvalidCastException if the object does not also implement IBusinessObject.
            MyBase.Add(CType(Item, IBusinessObject))
            ' The index is worked out from Count after the base Add, so it is the last position. A
            ' list with 2 items returns 2 for the newly added third item.
            Return (Count - 1)

        End Function

        ' <summary>
        ' Method returns the interface of a new child object added to this collection.
        ' <remarks>New child objects are not marked IsNewObjectFlag = True.  This is usually 
        ' done within UI code manually.</remarks>
        ' </summary>
        Public Shadows Function AddNew() As IApplicationEftInfo Implements IApplicationEftInfoList.AddNew

            ' Only the cast is added here. Unlike CreateNew, IsNewObjectFlag is not touched, so it
            ' keeps whatever value the base gives it. CType throws InvalidCastException if the
            ' base returns an object that does not implement IApplicationEftInfo.
            Return CType(MyBase.AddNew(), IApplicationEftInfo)

        End Function

        ' <summary>
        ' Method returns the interface of a new child object created without a corresponding database operation.
        ' <remarks>Mostly used for screen code that requires a new object to work properly but will be thrown away 
        ' with or without being added.</remarks>
        ' </summary>
        Public Shadows Function CreateNew() As IApplicationEftInfo Implements IApplicationEftInfoList.CreateNew

            ' The object comes from BaseCreateNew rather than AddNew, so it is built without the
            ' add path that AddNew takes.
            Dim NewObj As IBusinessObject = MyBase.BaseCreateNew
            ' The flag is set here because this path, unlike AddNew, marks the object as new
            ' itself. Callers that later save such an object depend on it being flagged.
            NewObj.IsNewObjectFlag = True
            Return CType(NewObj, IApplicationEftInfo)

        End Function

        ' <summary>
        ' Removes an item
        ' <param name="Item">The item interface</param>
        ' </summary>
        Public Overloads Sub Remove(ByVal Item As IApplicationEftInfo) Implements IApplicationEftInfoList.Remove

            ' The cast to IBusinessObject throws InvalidCastException for an object that does not
            ' implement it. What happens when the item is not in the list is left to the base
            ' Remove.
            MyBase.Remove(CType(Item, IBusinessObject))

        End Sub

#End Region

#Region " Schema "

        ''' <summary>
        ''' Builds one schema that describes every property of an item. Its Name comes from
        ''' _ListInterface, so InitializeClass must already have run, or FullName is read from
        ''' Nothing and throws NullReferenceException.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim NewSchema As ISchema
            NewSchema = New Schema()

            ' Naming the schema after the full name of IApplicationEftInfoList ties it to this
            ' list type. Changing the interface's namespace or name therefore changes this
            ' schema's name as well.
            NewSchema.Name = _ListInterface.FullName
            NewSchema.ItemCaption = "Application Eft Info"
            NewSchema.TableName = "APP_EFT_INFO"
            ' Marks APP_EFT_INFO as a table. Each value property below that sets ColumnName maps
            ' to one of its columns, while the list property and the masked property set none.
            NewSchema.DatabaseObjectType = API.Core.DatabaseObjectTypeEnum.Table

            '===========================================================
            '= Table Mapped Properties
            '===========================================================

            Dim OrganizationIdInfo As New StringValuePropertyInfo
            With OrganizationIdInfo
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Organization"
                .Description = "This value property displays the organization."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                ' KeyPosition orders the composite key: OrganizationId 1, OrganizationUnitId 2,
                ' CompanyNumber 3, ProfileCode 4, MaxRejectPaymentCollectionAttempts 5. The first
                ' four are read-only on update, so they can be set only when the row is first written.
                .KeyPosition = 1
                ' Organization values are limited to 8 characters and forced to upper case, so
                ' "org1" is held as "ORG1". OrganizationUnitId below uses the same limit and rule.
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "ORG"
            End With
            ' Properties are added one by one to NewSchema, and the schema itself is registered
            ' only at the end of the method.
            NewSchema.Add(OrganizationIdInfo)

            Dim OrganizationUnitIdInfo As New StringValuePropertyInfo
            With OrganizationUnitIdInfo
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                ' Same settings as OrganizationId apart from the name, column, caption and key
                ' position 2, including the "ORG" TypeRef, the 8-character limit and upper case.
                .KeyPosition = 2
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "ORG"
            End With
            NewSchema.Add(OrganizationUnitIdInfo)

            Dim RoutingNumberInfo As New StringValuePropertyInfo
            With RoutingNumberInfo
                .Name = "RoutingNumber"
                .ColumnName = "ROUTING_NUMBER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Routing Number"
                .Description = "This value property displays the routing number."
                .IsValueType = True
                .IsRequired = True
                ' Required and limited to 9 characters, with no capitalization rule, so the value
                ' is kept exactly as entered.
                .MaxLength = 9
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "varchar"
            End With
            NewSchema.Add(RoutingNumberInfo)

            Dim BankNameInfo As New StringValuePropertyInfo
            With BankNameInfo
                .Name = "BankName"
                .ColumnName = "BANK_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Bank"
                .Description = "This value property displays the bank's name."
                .IsValueType = True
                .IsRequired = True
                ' Bank name and CorporateName both allow at most 23 characters and are both
                ' required.
                .MaxLength = 23
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "varchar"
            End With
            NewSchema.Add(BankNameInfo)

            Dim BankAccountNumberInfo As New StringValuePropertyInfo
            With BankAccountNumberInfo
                .Name = "BankAccountNumber"
                .ColumnName = "BANK_ACCOUNT_NUMBER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Bank Account Number"
                .Description = "This value property displays the bank account number."
                .IsValueType = True
                .IsRequired = True
                ' The stored account number allows up to 30 characters. The masked form shown to
                ' users is the separate BankAccountNumberEncrypted property at the end of the
                ' schema, which maps to no column.
                .MaxLength = 30
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "varchar"
            End With
            NewSchema.Add(BankAccountNumberInfo)

            Dim ContactLabelNameInfo As New StringValuePropertyInfo
            With ContactLabelNameInfo
                .Name = "ContactLabelName"
                .ColumnName = "CONTACT_LABEL_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Contact"
                .Description = "This value property displays the contact label name."
                .IsValueType = True
                ' Contact name, phone and email are all optional, unlike the ship-to name and
                ' address fields, which are mostly required.
                .MaxLength = 80
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "FULL_NAME"
            End With
            NewSchema.Add(ContactLabelNameInfo)

            Dim ContactFormattedPhoneInfo As New StringValuePropertyInfo
            With ContactFormattedPhoneInfo
                .Name = "ContactFormattedPhone"
                .ColumnName = "CONTACT_FORMATTED_PHONE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Phone"
                .Description = "This value property displays the contact's formatted phone."
                .IsValueType = True
                .MaxLength = 100
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "PHONE_NUMBER"
            End With
            NewSchema.Add(ContactFormattedPhoneInfo)

            Dim ContactEmailInfo As New StringValuePropertyInfo
            With ContactEmailInfo
                .Name = "ContactEmail"
                .ColumnName = "CONTACT_EMAIL"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Email"
                .Description = "This value property displays the contact's email."
                .IsValueType = True
                .MaxLength = 100
                .ValidationExpression = "^([a-zA-Z0-9_\-\.]+)@((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|(([a-zA-Z0-9\-]+\.)+))([a-zA-Z]{2,4}|[0-9]{1,3})(\]?)$"
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "EMAIL_ADDRESS"
            End With
            NewSchema.Add(ContactEmailInfo)

            Dim BeginDateInfo As New DateValuePropertyInfo
            With BeginDateInfo
                .Name = "BeginDate"
                .ColumnName = "BEGIN_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Begin Date"
                .Description = "This value property displays the begin date."
                .IsValueType = True
                ' BeginDate is required but EndDate below is not. The schema sets no rule that
                ' EndDate must come after BeginDate.
                .IsRequired = True
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "datetime"
            End With
            NewSchema.Add(BeginDateInfo)

            Dim EndDateInfo As New DateValuePropertyInfo
            With EndDateInfo
                .Name = "EndDate"
                .ColumnName = "END_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "End Date"
                .Description = "This value property displays the end date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "datetime"
            End With
            NewSchema.Add(EndDateInfo)

            Dim ShipLabelNameInfo As New StringValuePropertyInfo
            With ShipLabelNameInfo
                .Name = "ShipLabelName"
                .ColumnName = "SHIP_LABEL_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Ship-To Name"
                .Description = "This value property displays the ship-to customer's name."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "FULL_NAME"
            End With
            NewSchema.Add(ShipLabelNameInfo)

            Dim ShipPhoneInfo As New StringValuePropertyInfo
            With ShipPhoneInfo
                .Name = "ShipPhone"
                .ColumnName = "SHIP_PHONE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Phone"
                .Description = "This value property displays the ship-to customer's phone number."
                .IsValueType = True
                .MaxLength = 100
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "PHONE_NUMBER"
            End With
            NewSchema.Add(ShipPhoneInfo)

            Dim ShipAddress1Info As New StringValuePropertyInfo
            With ShipAddress1Info
                .Name = "ShipAddress1"
                .ColumnName = "SHIP_ADDRESS_1"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Address 1"
                .Description = "This value property displays the first line of the ship-to address."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "ADDRESS_LINE"
            End With
            NewSchema.Add(ShipAddress1Info)

            Dim ShipAddress2Info As New StringValuePropertyInfo
            With ShipAddress2Info
                .Name = "ShipAddress2"
                .ColumnName = "SHIP_ADDRESS_2"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Address 2"
                .Description = "This value property displays the second line of the ship-to address."
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "ADDRESS_LINE"
            End With
            NewSchema.Add(ShipAddress2Info)

            Dim ShipAddress3Info As New StringValuePropertyInfo
            With ShipAddress3Info
                .Name = "ShipAddress3"
                .ColumnName = "SHIP_ADDRESS_3"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Address 3"
                .Description = "This value property displays the third line of the ship-to address."
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "ADDRESS_LINE"
            End With
            NewSchema.Add(ShipAddress3Info)

            Dim ShipAddress4Info As New StringValuePropertyInfo
            With ShipAddress4Info
                .Name = "ShipAddress4"
                .ColumnName = "SHIP_ADDRESS_4"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Address 4"
                .Description = "This value property displays the fourth line of the ship-to address."
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "ADDRESS_LINE"
            End With
            NewSchema.Add(ShipAddress4Info)

            Dim ShipCityInfo As New StringValuePropertyInfo
            With ShipCityInfo
                .Name = "ShipCity"
                .ColumnName = "SHIP_CITY"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "City"
                .Description = "This value property displays the ship-to customer's city."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 40
                ' Unlike the upper-case codes, the city uses proper case, so it is the only field
                ' in this schema with that rule.
                .Capitalization = CapitalizationRuleEnum.ProperCase
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "ADDRESS_CITY"
            End With
            NewSchema.Add(ShipCityInfo)

            Dim ShipStateCodeInfo As New StringValuePropertyInfo
            With ShipStateCodeInfo
                .Name = "ShipStateCode"
                .ColumnName = "SHIP_STATE_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "State"
                .Description = "This value property displays the ship-to customer's state code."
                .IsValueType = True
                .IsRequired = True
                ' The state code allows up to 6 characters and is forced to upper case, so it
                ' matches the style of the organization codes.
                .MaxLength = 6
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "STATE_CODE"
            End With
            NewSchema.Add(ShipStateCodeInfo)

            Dim ShipPostalCodeInfo As New StringValuePropertyInfo
            With ShipPostalCodeInfo
                .Name = "ShipPostalCode"
                .ColumnName = "SHIP_POSTAL_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Postal Code"
                .Description = "This value property displays the ship-to customer's postal code."
                .IsValueType = True
                .IsRequired = True
                ' The postal code is kept as entered, up to 15 characters, with no capitalization
                ' rule or pattern.
                .MaxLength = 15
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "POSTAL_CODE"
            End With
            NewSchema.Add(ShipPostalCodeInfo)

            Dim ModemNumberInfo As New StringValuePropertyInfo
            With ModemNumberInfo
                .Name = "ModemNumber"
                .ColumnName = "MODEM_NUMBER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Modem Number"
                .Description = "This value property displays the modem number."
                .IsValueType = True
                .MaxLength = 100
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "varchar"
            End With
            NewSchema.Add(ModemNumberInfo)

            Dim ShipEmailInfo As New StringValuePropertyInfo
            With ShipEmailInfo
                .Name = "ShipEmail"
                .ColumnName = "SHIP_EMAIL"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Email"
                .Description = "This value property displays the ship-to customer's email."
                .IsValueType = True
                .MaxLength = 100
                ' Repeats the ContactEmail pattern verbatim, so a change to one pattern does not
                ' reach the other and both need editing together.
                .ValidationExpression = "^([a-zA-Z0-9_\-\.]+)@((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|(([a-zA-Z0-9\-]+\.)+))([a-zA-Z]{2,4}|[0-9]{1,3})(\]?)$"
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "EMAIL_ADDRESS"
            End With
            NewSchema.Add(ShipEmailInfo)

            Dim CorporateNameInfo As New StringValuePropertyInfo
            With CorporateNameInfo
                .Name = "CorporateName"
                .ColumnName = "CORPORATE_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Corporate Name"
                .Description = "This value property displays the corporate name."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 23
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "varchar"
            End With
            NewSchema.Add(CorporateNameInfo)

            Dim TaxIdInfo As New StringValuePropertyInfo
            With TaxIdInfo
                .Name = "TaxId"
                .ColumnName = "TAX_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Sales Tax ID"
                .Description = "This value property displays the tax ID."
                .IsValueType = True
                .IsRequired = True
                ' Required and limited to 11 characters, stored as varchar with no pattern, so its
                ' format is not checked by this schema.
                .MaxLength = 11
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "varchar"
            End With
            NewSchema.Add(TaxIdInfo)

            Dim AddedByInfo As New StringValuePropertyInfo
            With AddedByInfo
                .Name = "AddedBy"
                ' Property names and column names differ for the audit fields (AddedBy to ADDOPER,
                ' AddedOn to ADDDATE, ChangedBy to MODOPER, ChangedOn to MODDATE). ColumnName is
                ' what ties each property to the table.
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "USER_ID"
            End With
            NewSchema.Add(AddedByInfo)

            Dim AddedOnInfo As New DateValuePropertyInfo
            With AddedOnInfo
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                ' Only the "added" pair of audit fields is required. ChangedBy and ChangedOn may
                ' stay empty on a row that was never modified.
                .IsRequired = True
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "datetime"
            End With
            NewSchema.Add(AddedOnInfo)

            Dim ChangedByInfo As New StringValuePropertyInfo
            With ChangedByInfo
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "USER_ID"
            End With
            NewSchema.Add(ChangedByInfo)

            Dim ChangedOnInfo As New DateValuePropertyInfo
            With ChangedOnInfo
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "datetime"
            End With
            NewSchema.Add(ChangedOnInfo)

            Dim ConcurrencyIdInfo As New LongValuePropertyInfo
            With ConcurrencyIdInfo
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                ' ConcurrencyId defaults to 0 and is bounded by 0 and 999999999999. That upper
                ' literal is already beyond Integer range, so VB types it as Long anyway, and CLng
                ' only restates that.
                .DefaultValue = 0
                .MinValue = CLng(0)
                .MaxValue = CLng(999999999999)
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "CONCURRENCY_ID"
            End With
            NewSchema.Add(ConcurrencyIdInfo)

            Dim ProfileCodeInfo As New StringValuePropertyInfo
            With ProfileCodeInfo
                .Name = "ProfileCode"
                .ColumnName = "PROFILE_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Profile"
                .Description = "This value property displays the profile code."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                ' ProfileCode, unlike the organization keys, has no capitalization rule, so its
                ' case is kept as entered.
                .KeyPosition = 4
                ' ProfileCode allows up to 24 characters and is stored as varchar.
                .MaxLength = 24
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "varchar"
            End With
            NewSchema.Add(ProfileCodeInfo)

            Dim CompanyIdentificationInfo As New StringValuePropertyInfo
            With CompanyIdentificationInfo
                .Name = "CompanyIdentification"
                .ColumnName = "COMPANY_IDENTIFICATION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Company ID"
                .Description = "This value property displays the company information."
                .IsValueType = True
                .IsRequired = True
                ' CompanyIdentification is limited to 10 characters, and its TypeRef is "char"
                ' rather than the "varchar" used by the other free-text codes.
                .MaxLength = 10
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "char"
            End With
            NewSchema.Add(CompanyIdentificationInfo)

            Dim BankRejPaymentCollectionAttemptsInfo As New IntegerValuePropertyInfo
            With BankRejPaymentCollectionAttemptsInfo
                .Name = "BankRejPaymentCollectionAttempts"
                .ColumnName = "BANK_REJECTED_PYMT_COLLECTION_ATTEMPTS"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Bank Rej. Pymt.Collection Attempts:"
                ' Both collection-attempt counters have an empty Description, and their captions
                ' end in a colon.
                .Description = ""
                .IsValueType = True
                .MinValue = CInt(0)
                ' Both counters accept values from 0 to 9 only, so a value such as 10 is outside
                ' the declared range.
                .MaxValue = CInt(9)
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "numeric"
            End With
            NewSchema.Add(BankRejPaymentCollectionAttemptsInfo)

            Dim MaxRejectPaymentCollectionAttemptsInfo As New IntegerValuePropertyInfo
            With MaxRejectPaymentCollectionAttemptsInfo
                .Name = "MaxRejectPaymentCollectionAttempts"
                .ColumnName = "MAX_REJECTED_PYMT_COLLECTION_ATTEMPTS"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Max. Rej. Pymt. Collection Attempts:"
                .Description = ""
                .IsValueType = True
                ' Key position 5 makes the reject limit part of the row key, although it is not
                ' marked required. The five-argument Fill passes it as text through CStr.
                .KeyPosition = 5
                .MinValue = CInt(0)
                .MaxValue = CInt(9)
                .AccessModifier = AccessModifiers.PublicRead
                .TypeRef = "numeric"
            End With
            NewSchema.Add(MaxRejectPaymentCollectionAttemptsInfo)

            Dim ReceiptTypeCodeInfo As New CodePropertyInfo
            With ReceiptTypeCodeInfo
                .Name = "ReceiptTypeCode"
                .ColumnName = "RECEIPT_TYPE_CODE"
                .IsValueType = True
                ' A code property whose value is looked up through ReceiptTypeList rather than
                ' typed freely. IsRequired means every row needs a receipt type.
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(ReceiptTypeList)
                .Caption = "Receipt Type"
                .Description = "This code property displays the Receipt Type code."
                .IsRequired = True
                .AccessModifier = AccessModifiers.PublicRead
                ' The lookup is parameterised by the row's ORG_ID and ORG_UNIT_ID columns, under
                ' the names OrgID and OrgUnitID.
                .Parameters.Add(New CodeParameter("OrgID", "ORG_ID", True))
                .Parameters.Add(New CodeParameter("OrgUnitID", "ORG_UNIT_ID", True))
            End With
            NewSchema.Add(ReceiptTypeCodeInfo)

            Dim CompanyNumberInfo As New CodePropertyInfo
            With CompanyNumberInfo
                .Name = "CompanyNumber"
                .ColumnName = "COMPANY_NUMBER"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                ' CompanyNumber is both a lookup through FGLCompanyLookup and key position 3. It
                ' is also one of the four relationship pairs that link a row to its GL cash
                ' account below.
                .Type = GetType(FGLCompanyLookup)
                .Caption = "Company"
                .Description = "This code property displays the Company Number."
                .KeyPosition = 3
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.PublicRead
                ' These parameters point at the same ORG_ID and ORG_UNIT_ID columns as
                ' ReceiptTypeCode's, but under the names ORG_ID and ORG_UNIT_ID. Each code
                ' property keeps its own spelling, so the two sets are not interchangeable.
                .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
                .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
            End With
            NewSchema.Add(CompanyNumberInfo)

            Dim DebitAccountInfo As New CodePropertyInfo
            With DebitAccountInfo
                .Name = "DebitAccount"
                .ColumnName = "DEBIT_ACCOUNT"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AccountNumber)
                .Caption = "Debit Account"
                .Description = "This code property displays the Debit Account."
                .IsRequired = True
                .AccessModifier = AccessModifiers.PublicRead
                ' The debit account lookup is parameterised by company_number only, written in
                ' lower case, and not by organization or unit.
                .Parameters.Add(New CodeParameter("company_number", "company_number", True))
            End With
            NewSchema.Add(DebitAccountInfo)

            Dim MyPropertyInfo As ListPropertyInfo
            MyPropertyInfo = New ListPropertyInfo

            With MyPropertyInfo
                .Name = "GLCashAccount"
                ' GLCashAccount has no ColumnName and IsValueType is False, so it is a related
                ' list and not a column of APP_EFT_INFO. Its items come from IGLCashAccounts.
                .Type = GetType(API.GeneralLedgerInfo.IGLCashAccount)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "GL Cash Account"
                .Description = "This list property displays the GL cash account."
                .IsValueType = False
                With .Relationship
                    .TargetCollectionInterface = GetType(API.GeneralLedgerInfo.IGLCashAccounts)
                    .MinOccurs = 0
                    .MaxOccurs = 1            ' 1-1 or 1-0 relationship
                    ' Each pair links a property of this row to the property of the same name on
                    ' the GL cash account: organization, unit, company and debit account. The
                    ' ValuePropogationFlags.OnCreateNew flag names the create-new path as when
                    ' these values are copied.
                    .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.OnCreateNew))
                    .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.OnCreateNew))
                    .Add(New RelationshipPair("CompanyNumber", "CompanyNumber", True, ValuePropogationFlags.OnCreateNew))
                    .Add(New RelationshipPair("DebitAccount", "DebitAccount", True, ValuePropogationFlags.OnCreateNew))
                    ' A MinOccurs of 0 allows a row with no matching cash account. The OneToOne
                    ' type matches the MaxOccurs of 1.
                    .RelationshipType = RelationshipTypeEnum.OneToOne
                End With
                .AccessModifier = AccessModifiers.PublicRead
            End With
            NewSchema.Add(MyPropertyInfo)

            '===========================================================
            '= Masked fields as a result of calling method such as Fill
            '===========================================================

            ' This property is not included in the master db schema.

            Dim BankAccountNumberEncryptedInfo As New StringValuePropertyInfo
            With BankAccountNumberEncryptedInfo
                ' No ColumnName, MaxLength or IsRequired is set, so this is the only value
                ' property in the schema that maps to no column, and it has no length limit here.
                .Name = "BankAccountNumberEncrypted"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Bank Account Number"
                .Description = "This property displays masked bank account number."
                .IsValueType = True
                .AccessModifier = AccessModifiers.PublicRead
            End With
            NewSchema.Add(BankAccountNumberEncryptedInfo)

            ' The schema is registered only after every property has been added, so it is never in
            ' Schemas half-built. Each call to this method adds one new Schema object.
            Schemas.Add(NewSchema)

        End Sub

#End Region

#Region " Shared Property Descriptors "

        ''' <summary>
        ''' This shared function can be used to return property descriptors even when a data object
        ''' has no current instances (e.g. a new object has not been added to a collection yet)
        ''' and shared property values are desired (e.g. captions, descriptions, type information etc.)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            ' The item type is resolved again here because a shared function cannot read the
            ' _ItemType field. If Global.App returns Nothing, the GetMethod call on the next line
            ' throws NullReferenceException.
            Dim ObjType As Type = [Global].App.GetAPITypeForInterface(GetType(IApplicationEftInfo))

            Dim FromClassMeth As System.Reflection.MethodInfo
            ' FlattenHierarchy lets a public shared PropertyDescriptors declared on a base class
            ' of the item type be found as well. GetMethod throws AmbiguousMatchException if more
            ' than one public shared overload with that name is visible.
            FromClassMeth = ObjType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)

            If FromClassMeth Is Nothing Then
                ' With no such method on the item type, the descriptors come from
                ' TypeDescriptor.GetProperties on the item type itself.
                Return System.ComponentModel.TypeDescriptor.GetProperties(ObjType)
            Else
                ' The found method is shared and takes no arguments, so it is invoked with Nothing
                ' for both the target and the argument list. CType throws InvalidCastException if
                ' it returns anything other than a PropertyDescriptorCollection.
                Return CType(FromClassMeth.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If

        End Function

#End Region

    End Class

End Namespace
