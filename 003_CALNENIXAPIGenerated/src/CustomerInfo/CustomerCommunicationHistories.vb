' Defines a bindable, serializable collection of customer communication history items whose schema
' points at the CUS_COMM_HISTORY table. InitializeClass turns the list and item interfaces into
' concrete types through App, and InitializeSchema builds the column metadata and registers it in
' Schemas. That metadata covers the key, customer ids, paired New/Old phone, flag, comment and
' country values, audit fields and coded lookups. Fill(id) narrows Filter to one history id before
' loading, and typed wrappers expose the base collection's add, create, remove and index
' operations. The shared PropertyDescriptors function supplies item property metadata for binding
' without needing an instance.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace CustomerInfo
''' <summary>
''' A collection of CustomerCommunicationHistory objects.
''' </summary>
<Serializable(), System.ComponentModel.Description("A collection of CustomerCommunicationHistory objects.")> _
<System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True)> _
Public Class CustomerCommunicationHistories
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistories

#Region "Constructors"

    ''' <summary>
    ''' Parameterless constructor; it adds nothing of its own, so name, namespace and schema setup
    ''' come only from the overrides below as the base class runs them.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Creates the collection scoped to an organization and organization unit, passing both values
    ''' straight to the base constructor.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub


    ''' <summary>
    ''' Creates the collection under a parent business object with a given name; InitializeClass
    ''' keeps a non-empty name given here instead of replacing it with the default.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor; it hands the stored serialization data to the base class, which
    ''' the Serializable attribute on this class relies on when instances are rebuilt from a stream.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Provides an overload for typed access by index.
    ''' </summary>
    ''' <param name="nIndex">
    ''' <para>Required. A 32-bit integer that represents the index of
    ''' the arraylike collection element to be returned.</para>
    ''' </param>
    Public Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory
        Get
            ' Out-of-range indexes return Nothing instead of throwing. With three items, indexes 0
            ' to 2 return items while 3 or -1 return Nothing, so callers must test for Nothing.
            ' Because And is used rather than AndAlso, both bounds are always evaluated, which is
            ' harmless here.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                ' DirectCast throws InvalidCastException if the stored element does not implement
                ' ICustomerCommunicationHistory. Because the property Shadows the base Item, this
                ' typed version is reached only through a reference typed as this class.
                Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory)
            Else
                ' Nothing signals "no such index" to callers; it is never a stored element.
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Sets up the collection's identity and its type mapping. InitializeSchema reads
    ''' _ListInterface.FullName, so it depends on this method having already assigned
    ''' _ListInterface.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

        ' A name already supplied, for example by the Name/ParentObject constructor, is kept; only
        ' an empty name gets the default.
        If Me.Name.Length = 0 Then
            Me.Name = "CustomerCommunicationHistories"
        End If
        ' Tags the collection with the CustomerInfo namespace value from NamespaceEnum.
        Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CustomerInfo

        ' The list and item interfaces are stored together with the concrete types App resolves
        ' for them, so the rest of the API can work in interfaces while instances are built from
        ' the resolved types.
        Me._ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerCommunicationHistories)
        ' Whatever App.GetAPITypeForInterface returns for the list interface becomes _ListType;
        ' this class does no checking of the result.
        Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory)
        ' The item type comes from the same lookup, so the concrete class used for elements can
        ' change without touching this collection.
        Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)

    End Sub

    ''' <summary>
    ''' Loads the rows for a single communication history id by replacing the filter with one
    ''' criterion and then running the parameterless Fill.
    ''' </summary>
    Public Overridable Overloads Sub Fill(CustomerCommHistoryId As Long)

        ' Resetting first means the parameterless Fill works from the single criterion added
        ' below, rather than also combining criteria left over from an earlier query.
        Filter.Reset()

        ' The filter value is text, so the Long id is converted with CStr. For example, 42 becomes
        ' "42" under the property name CustomerCommHistoryId, which the schema maps to column
        ' CUS_COMM_HISTORY_ID.
        Filter.Add("CustomerCommHistoryId", CStr(CustomerCommHistoryId))

        ' Runs the base Fill, which receives the id only through the Filter state set up above.
        Fill()

    End Sub

#Region "Collection Manipulation Methods"

    ''' <summary>
    ''' Adds an existing item and returns a position computed from the count after the add.
    ''' </summary>
    Public Function Add(Item As CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistories.Add
        MyBase.Add(Item)
        ' The result is Count - 1 after the add. With two items before, the count becomes 3 and
        ' the method returns 2, which is the new item's index only if MyBase.Add appended it at
        ' the end.
        Return MyBase.Count - 1
    End Function

    ''' <summary>
    ''' Shadows the base AddNew to give it the typed interface signature. The base result is
    ''' converted to ICustomerCommunicationHistory at runtime, and the conversion throws if the
    ''' object does not implement it.
    ''' </summary>
    Public Shadows Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistories.AddNew
        Return MyBase.AddNew()
    End Function

    ''' <summary>
    ''' Builds a new item through BaseCreateNew and marks it as new. Unlike AddNew, this method sets
    ''' IsNewObjectFlag itself on the returned object.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistories.CreateNew
        Dim Result As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
        ' IsNewObjectFlag is set before the object is returned, so any caller receives it already
        ' marked as new.
        Result.IsNewObjectFlag = True
        Return Result
    End Function

    ''' <summary>
    ''' Typed pass-through to the base Remove; it performs no checks of its own on whether the item
    ''' is present.
    ''' </summary>
    Public Sub Remove(Item As CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory) Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistories.Remove
        MyBase.Remove(Item)
    End Sub

#End Region

#Region "Interface Methods"

#End Region

#End Region

#Region "Schema"

    ''' <summary>
    ''' Builds the metadata that maps each property name to a CUS_COMM_HISTORY column, including
    ''' type, caption, limits and validation, and registers it in Schemas. Each property object is
    ''' fully configured before Schema.Add, and the schema is added to Schemas only after every
    ''' property is in place.
    ''' </summary>
    Protected Overloads Overrides Sub InitializeSchema()

        ' A fresh Schema is built on each call, so calling this method again adds another schema
        ' object rather than editing an existing one.
        Dim Schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema

        ' The schema is named after the list interface's full name, which InitializeClass must
        ' already have set.
        Schema.Name = Me._ListInterface.FullName

        Schema.ItemCaption = "Customer Comm History"

        ' TableName and DatabaseObjectType together point the schema at a table, not at another
        ' kind of database object.
        Schema.TableName = "CUS_COMM_HISTORY"
        ' UsePrimarySearchGroup is a string property, so the literal "False" is assigned rather
        ' than a Boolean value.
        Schema.UsePrimarySearchGroup = "False"
        Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' The communication history id is the only key column here (KeyPosition 1). It is
        ' auto-numbered and required, and its value range is 0 to 999999999999.
        Dim vCustomerCommHistoryId As New CALNENIX.API.Core.LongValuePropertyInfo
        With vCustomerCommHistoryId
            .Name = "CustomerCommHistoryId"
            .ColumnName = "CUS_COMM_HISTORY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.LocalProperty
            .Caption = "Communication History ID"
            .Description = "This value property displays the communication history ID."
            .IsValueType = True
            .IsAutoNumbered = True
            .IsRequired = True
            .KeyPosition = 1
            .MinValue = 0
            ' The maximum has twelve digits, which is too large for Integer, so the property uses
            ' LongValuePropertyInfo and the Long type.
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Default
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(vCustomerCommHistoryId)

        ' Master customer id, required. Its maximum length is not fixed but read from the
        ' application runtime parameters when the schema is built.
        Dim vMasterCustomerId As New CALNENIX.API.Core.StringValuePropertyInfo
        With vMasterCustomerId
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.LocalProperty
            .Caption = "Customer ID"
            .Description = "This value property displays the customer ID."
            .IsValueType = True
            .IsRequired = True
            ' CustomerIDLength is read once per schema build, so a change to the runtime parameter
            ' affects only schemas built after the change.
            .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = Enumerations.CapitalizationRuleEnum.Default
            ' Declares left padding with the character "0" and an empty prefix; the code that
            ' reads this metadata decides how and when padding is applied.
            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = Enumerations.AccessModifiers.Default
            .TypeRef = "CUSTOMER_ID"
        End With
        Schema.Add(vMasterCustomerId)

        ' Sub-customer id, required, with a default of 0 and a declared range of 0 to 999.
        ' Together with MasterCustomerId it is stored in the table, but it is not part of the key.
        Dim vSubCustomerId As New CALNENIX.API.Core.IntegerValuePropertyInfo
        With vSubCustomerId
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.LocalProperty
            .Caption = "Sub ID"
            .Description = "This value property displays the sub ID."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = Enumerations.AccessModifiers.Default
            .TypeRef = "SUB_SEQUENCE"
        End With
        Schema.Add(vSubCustomerId)

        ' The New and Old column groups from here down mirror each other: the same phone, flag,
        ' comment and country fields appear twice with the same lengths and rules under different
        ' column names.
        Dim vNewPhoneCountryCode As New CALNENIX.API.Core.StringValuePropertyInfo
        With vNewPhoneCountryCode
            .Name = "NewPhoneCountryCode"
            .ColumnName = "NEW_PHONE_COUNTRY_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.LocalProperty
            .Caption = "New Phone Country"
            .Description = "This value property displays the new phone country code."
            .IsValueType = True
            .MaxLength = 5
            ' The pattern allows digits only, and because of the * it also accepts an empty value.
            ' "044" passes while "+44" and "4-4" fail, and MaxLength 5 separately limits the
            ' number of characters.
            .ValidationExpression = "^[0-9]*$"
            .AccessModifier = Enumerations.AccessModifiers.Default
            .TypeRef = "AREA_CODE"
        End With
        Schema.Add(vNewPhoneCountryCode)

        ' The area code uses the same digits-only pattern and 5-character limit as the country
        ' code, and it shares the AREA_CODE type reference with it.
        Dim vNewPhoneAreaCode As New CALNENIX.API.Core.StringValuePropertyInfo
        With vNewPhoneAreaCode
            .Name = "NewPhoneAreaCode"
            .ColumnName = "NEW_PHONE_AREA_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.LocalProperty
            .Caption = "New Phone Area Code"
            .Description = "This value property displays the new phone area code."
            .IsValueType = True
            .MaxLength = 5
            .ValidationExpression = "^[0-9]*$"
            .AccessModifier = Enumerations.AccessModifiers.Default
            .TypeRef = "AREA_CODE"
        End With
        Schema.Add(vNewPhoneAreaCode)

        ' The phone number and extension have no validation pattern, only a 20-character limit, so
        ' any characters within that length are allowed.
        Dim vNewPhoneNumber As New CALNENIX.API.Core.StringValuePropertyInfo
        With vNewPhoneNumber
            .Name = "NewPhoneNumber"
            .ColumnName = "NEW_PHONE_NUMBER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.LocalProperty
            .Caption = "New Phone Number"
            .Description = "This value property displays the new phone number."
            .IsValueType = True
            .MaxLength = 20
            .AccessModifier = Enumerations.AccessModifiers.Default
            .TypeRef = "varchar"
        End With
        Schema.Add(vNewPhoneNumber)

        Dim vNewPhoneExtension As New CALNENIX.API.Core.StringValuePropertyInfo
        With vNewPhoneExtension
            .Name = "NewPhoneExtension"
            .ColumnName = "NEW_PHONE_EXTENSION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.LocalProperty
            .Caption = "New Phone Extension"
            .Description = "This value property displays the new phone extension."
            .IsValueType = True
            .MaxLength = 20
            .AccessModifier = Enumerations.AccessModifiers.Default
            .TypeRef = "varchar"
        End With
        Schema.Add(vNewPhoneExtension)

        ' The formatted phone value allows up to 100 characters, well over the separate number and
        ' extension fields, and it declares no pattern of its own.
        Dim vNewFormattedPhoneAddress As New CALNENIX.API.Core.StringValuePropertyInfo
        With vNewFormattedPhoneAddress
            .Name = "NewFormattedPhoneAddress"
            .ColumnName = "NEW_FORMATTED_PHONE_ADDRESS"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.LocalProperty
            .Caption = "New Formatted Phone"
            .Description = "This value property displays the new formatted phone address."
            .IsValueType = True
            .MaxLength = 100
            .ValidationExpression = ""
            .AccessModifier = Enumerations.AccessModifiers.Default
            .TypeRef = "varchar"
        End With
        Schema.Add(vNewFormattedPhoneAddress)

        ' Primary, active and publish flags are YES_NO Booleans that default to False for both the
        ' New and Old columns.
        Dim vNewPrimaryFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With vNewPrimaryFlag
            .Name = "NewPrimaryFlag"
            .ColumnName = "NEW_PRIMARY_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.LocalProperty
            .Caption = "New Primary"
            .Description = "This value property allows setting the NewPrimary flag."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = Enumerations.AccessModifiers.Default
            .TypeRef = "YES_NO"
        End With
        Schema.Add(vNewPrimaryFlag)

        Dim vNewActiveFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With vNewActiveFlag
            .Name = "NewActiveFlag"
            .ColumnName = "NEW_ACTIVE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.LocalProperty
            .Caption = "New Active"
            .Description = "This value property allows setting the NewActive flag."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = Enumerations.AccessModifiers.Default
            .TypeRef = "YES_NO"
        End With
        Schema.Add(vNewActiveFlag)

        ' Comments are limited to 80 characters in both the New and Old columns, with no pattern.
        Dim vNewComments As New CALNENIX.API.Core.StringValuePropertyInfo
        With vNewComments
            .Name = "NewComments"
            .ColumnName = "NEW_COMMENTS"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.LocalProperty
            .Caption = "New Comments"
            .Description = "This value property displays any new comments."
            .IsValueType = True
            .MaxLength = 80
            .AccessModifier = Enumerations.AccessModifiers.Default
            .TypeRef = "varchar"
        End With
        Schema.Add(vNewComments)

        Dim vNewPublishFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With vNewPublishFlag
            .Name = "NewPublishFlag"
            .ColumnName = "NEW_PUBLISH_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.LocalProperty
            .Caption = "New Publish"
            .Description = "This value property allows setting the NewPublish flag."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = Enumerations.AccessModifiers.Default
            .TypeRef = "YES_NO"
        End With
        Schema.Add(vNewPublishFlag)

        ' Country codes allow up to 5 characters with the default capitalization rule, and unlike
        ' the phone country codes they set no digits-only pattern.
        Dim vNewCountryCode As New CALNENIX.API.Core.StringValuePropertyInfo
        With vNewCountryCode
            .Name = "NewCountryCode"
            .ColumnName = "NEW_COUNTRY_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.LocalProperty
            .Caption = "New Country"
            .Description = "This value property displays the new country code."
            .IsValueType = True
            .MaxLength = 5
            .Capitalization = Enumerations.CapitalizationRuleEnum.Default
            .AccessModifier = Enumerations.AccessModifiers.Default
            .TypeRef = "COUNTRY_CODE"
        End With
        Schema.Add(vNewCountryCode)

        ' The Old phone country and area codes carry the same digits-only pattern and 5-character
        ' limit as their New counterparts, so the same inputs pass or fail.
        Dim vOldPhoneCountryCode As New CALNENIX.API.Core.StringValuePropertyInfo
        With vOldPhoneCountryCode
            .Name = "OldPhoneCountryCode"
            .ColumnName = "OLD_PHONE_COUNTRY_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.LocalProperty
            .Caption = "Old Phone Country"
            .Description = "This value property displays the old phone country code."
            .IsValueType = True
            .MaxLength = 5
            .ValidationExpression = "^[0-9]*$"
            .AccessModifier = Enumerations.AccessModifiers.Default
            .TypeRef = "AREA_CODE"
        End With
        Schema.Add(vOldPhoneCountryCode)

        Dim vOldPhoneAreaCode As New CALNENIX.API.Core.StringValuePropertyInfo
        With vOldPhoneAreaCode
            .Name = "OldPhoneAreaCode"
            .ColumnName = "OLD_PHONE_AREA_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.LocalProperty
            .Caption = "Old Phone Area Code"
            .Description = "This value property displays the old phone area code."
            .IsValueType = True
            .MaxLength = 5
            .ValidationExpression = "^[0-9]*$"
            .AccessModifier = Enumerations.AccessModifiers.Default
            .TypeRef = "AREA_CODE"
        End With
        Schema.Add(vOldPhoneAreaCode)

        Dim vOldPhoneNumber As New CALNENIX.API.Core.StringValuePropertyInfo
        With vOldPhoneNumber
            .Name = "OldPhoneNumber"
            .ColumnName = "OLD_PHONE_NUMBER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.LocalProperty
            .Caption = "Old Phone Number"
            .Description = "This value property displays the old phone number."
            .IsValueType = True
            .MaxLength = 20
            .AccessModifier = Enumerations.AccessModifiers.Default
            .TypeRef = "varchar"
        End With
        Schema.Add(vOldPhoneNumber)

        Dim vOldPhoneExtension As New CALNENIX.API.Core.StringValuePropertyInfo
        With vOldPhoneExtension
            .Name = "OldPhoneExtension"
            .ColumnName = "OLD_PHONE_EXTENSION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.LocalProperty
            .Caption = "Old Phone Extension"
            .Description = "This value property displays the old phone extension."
            .IsValueType = True
            .MaxLength = 20
            .AccessModifier = Enumerations.AccessModifiers.Default
            .TypeRef = "varchar"
        End With
        Schema.Add(vOldPhoneExtension)

        Dim vOldFormattedPhoneAddress As New CALNENIX.API.Core.StringValuePropertyInfo
        With vOldFormattedPhoneAddress
            .Name = "OldFormattedPhoneAddress"
            .ColumnName = "OLD_FORMATTED_PHONE_ADDRESS"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.LocalProperty
            .Caption = "Old Formatted Phone"
            .Description = "This value property displays the old formatted phone address."
            .IsValueType = True
            .MaxLength = 100
            .ValidationExpression = ""
            .AccessModifier = Enumerations.AccessModifiers.Default
            .TypeRef = "varchar"
        End With
        Schema.Add(vOldFormattedPhoneAddress)

        ' The Old flag columns repeat the New ones, including the False default.
        Dim vOldPrimaryFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With vOldPrimaryFlag
            .Name = "OldPrimaryFlag"
            .ColumnName = "OLD_PRIMARY_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.LocalProperty
            .Caption = "Old Primary"
            .Description = "This value property allows setting the OldPrimary flag."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = Enumerations.AccessModifiers.Default
            .TypeRef = "YES_NO"
        End With
        Schema.Add(vOldPrimaryFlag)

        Dim vOldActiveFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With vOldActiveFlag
            .Name = "OldActiveFlag"
            .ColumnName = "OLD_ACTIVE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.LocalProperty
            .Caption = "Old Active"
            .Description = "This value property allows setting the OldActive flag."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = Enumerations.AccessModifiers.Default
            .TypeRef = "YES_NO"
        End With
        Schema.Add(vOldActiveFlag)

        Dim vOldComments As New CALNENIX.API.Core.StringValuePropertyInfo
        With vOldComments
            .Name = "OldComments"
            .ColumnName = "OLD_COMMENTS"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.LocalProperty
            .Caption = "Old Comments"
            .Description = "This value property displays the old comments."
            .IsValueType = True
            .MaxLength = 80
            .AccessModifier = Enumerations.AccessModifiers.Default
            .TypeRef = "varchar"
        End With
        Schema.Add(vOldComments)

        Dim vOldPublishFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With vOldPublishFlag
            .Name = "OldPublishFlag"
            .ColumnName = "OLD_PUBLISH_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.LocalProperty
            .Caption = "Old Publish"
            .Description = "This value property allows setting the OldPublish flag."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = Enumerations.AccessModifiers.Default
            .TypeRef = "YES_NO"
        End With
        Schema.Add(vOldPublishFlag)

        Dim vOldCountryCode As New CALNENIX.API.Core.StringValuePropertyInfo
        With vOldCountryCode
            .Name = "OldCountryCode"
            .ColumnName = "OLD_COUNTRY_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.LocalProperty
            .Caption = "Old Country"
            .Description = "This value property displays the old country code."
            .IsValueType = True
            .MaxLength = 5
            .Capitalization = Enumerations.CapitalizationRuleEnum.Default
            .AccessModifier = Enumerations.AccessModifiers.Default
            .TypeRef = "COUNTRY_CODE"
        End With
        Schema.Add(vOldCountryCode)

        ' The audit user column is stored as ADDOPER. It is required and limited to 20 characters,
        ' while the matching AddedOn date declares no required rule.
        Dim vAddedBy As New CALNENIX.API.Core.StringValuePropertyInfo
        With vAddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.LocalProperty
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Default
            .AccessModifier = Enumerations.AccessModifiers.Default
            .TypeRef = "USER_ID"
        End With
        Schema.Add(vAddedBy)

        ' Date columns in this schema use DateValuePropertyInfo with the DateTime type and set no
        ' range or default.
        Dim vAddedOn As New CALNENIX.API.Core.DateValuePropertyInfo
        With vAddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.LocalProperty
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Default
            .TypeRef = "datetime"
        End With
        Schema.Add(vAddedOn)

        ' Both Do Not Call flags set no DefaultValue, unlike the other YES_NO flags above, and the
        ' New and Old versions share the same caption.
        Dim vNewDoNotCallFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With vNewDoNotCallFlag
            .Name = "NewDoNotCallFlag"
            .ColumnName = "NEW_DO_NOT_CALL_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.LocalProperty
            .Caption = "Do Not Call"
            .Description = "This value property allows for the setting of the Do Not Call flag for customer telephone numbers."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Default
            .TypeRef = "YES_NO"
        End With
        Schema.Add(vNewDoNotCallFlag)

        Dim vOldDoNotCallFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With vOldDoNotCallFlag
            .Name = "OldDoNotCallFlag"
            .ColumnName = "OLD_DO_NOT_CALL_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.LocalProperty
            .Caption = "Do Not Call"
            .Description = "This value property allows for the setting of the Do Not Call flag for customer telephone numbers."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Default
            .TypeRef = "YES_NO"
        End With
        Schema.Add(vOldDoNotCallFlag)

        ' Both Do Not Call dates are optional and share the same caption, so only the Name and
        ' ColumnName tell the New and Old versions apart.
        Dim vNewDoNotCallDate As New CALNENIX.API.Core.DateValuePropertyInfo
        With vNewDoNotCallDate
            .Name = "NewDoNotCallDate"
            .ColumnName = "NEW_DO_NOT_CALL_DATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.LocalProperty
            .Caption = "Do Not Call Date"
            .Description = "This value property allows for the setting of the Do Not Call Date, an optional setting where a customer can ask to not be solicited after or on a certain date."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Default
            .TypeRef = "datetime"
        End With
        Schema.Add(vNewDoNotCallDate)

        Dim vOldDoNotCallDate As New CALNENIX.API.Core.DateValuePropertyInfo
        With vOldDoNotCallDate
            .Name = "OldDoNotCallDate"
            .ColumnName = "OLD_DO_NOT_CALL_DATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.LocalProperty
            .Caption = "Do Not Call Date"
            .Description = "This value property allows for the setting of the Do Not Call Date, an optional setting where a customer can ask to not be solicited after or on a certain date."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Default
            .TypeRef = "datetime"
        End With
        Schema.Add(vOldDoNotCallDate)

        ' Communication type is a coded property of type AppCode rather than plain text. It is
        ' required and offered for advanced search.
        Dim vCommTypeCode As New CALNENIX.API.Core.CodePropertyInfo
        With vCommTypeCode
            .Name = "CommTypeCode"
            .ColumnName = "COMM_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Communication Type"
            .Description = "This code property displays the Communication Type code."
            .IsRequired = True
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = Enumerations.AccessModifiers.Default
            ' The two parameters pick the code list: subsystem CUS with type COMM_TYPE. The
            ' sibling code properties change only the Type value, to COMM_LOCATION and
            ' OLD_LOCATION.
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "CUS", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "COMM_TYPE", False))
        End With
        Schema.Add(vCommTypeCode)

        ' Communication location uses the COMM_LOCATION code list and is searchable, but unlike
        ' the type code it is not required.
        Dim vCommLocationCode As New CALNENIX.API.Core.CodePropertyInfo
        With vCommLocationCode
            .Name = "CommLocationCode"
            .ColumnName = "COMM_LOCATION_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Location"
            .Description = "This code property displays the Communication Location code."
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = Enumerations.AccessModifiers.Default
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "CUS", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "COMM_LOCATION", False))
        End With
        Schema.Add(vCommLocationCode)

        ' The old location code is neither required nor marked for advanced search, which makes it
        ' the least constrained of the three coded columns.
        Dim vOldLocationCode As New CALNENIX.API.Core.CodePropertyInfo
        With vOldLocationCode
            .Name = "OldLocationCode"
            .ColumnName = "OLD_LOCATION_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Old Location"
            .Description = "This code property displays the Old Location code."
            .AccessModifier = Enumerations.AccessModifiers.Default
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "CUS", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "OLD_LOCATION", False))
        End With
        Schema.Add(vOldLocationCode)

        ' The schema is registered only after all properties are added, so readers of Schemas
        ' never see a partly built schema from this method.
        Me.Schemas.Add(Schema)

    End Sub

#End Region

#Region "Support Methods"

    ''' <summary>
    ''' Shared method that returns item property descriptors without needing an instance. It prefers
    ''' a PropertyDescriptors method on the concrete item type and otherwise falls back to plain
    ''' type inspection.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim Method As System.Reflection.MethodInfo
        Dim Type As System.Type

        ' The concrete item type is resolved the same way InitializeClass resolves _ItemType, so
        ' both paths describe the same class.
        Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory))

        ' The search includes public static members inherited from base classes
        ' (FlattenHierarchy), so a PropertyDescriptors defined on an ancestor of the item type is
        ' also found. Type.GetMethod by name throws AmbiguousMatchException if more than one such
        ' overload exists.
        Method = Type.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)

        ' When the item type has no such method, standard TypeDescriptor reflection over the item
        ' type's public properties provides the descriptors.
        If Method Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(Type)
        Else
            ' The method is invoked as a static method with no arguments, and its result must be a
            ' PropertyDescriptorCollection, or DirectCast throws.
            Return DirectCast(Method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If

    End Function

#End Region

End Class
End Namespace
