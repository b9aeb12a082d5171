' Holds a typed, bindable collection of committee-related customer view records and describes how
' each record maps onto the database view WEB_CUS_COMMITTEE_INFO_VW. The overrides of
' InitializeClass and InitializeSchema supply the type information and the single schema of column
' mappings, key positions, lengths, ranges and code lookups. Fill sets a four-value filter using
' the same four names as the schema's key properties, then hands control to the base loader. Item,
' Add, AddNew, CreateNew and Remove wrap the untyped base members with casts to the item
' interface. The shared PropertyDescriptors reflects over the resolved item type to supply binding
' metadata.
Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.API.WebInfo
Imports CALNENIX.Enumerations

Namespace WebInfo

    ''' <summary>
    ''' A collection of Web Customer Committee Info View objects
    ''' </summary>
    <Serializable()> _
    <ComponentModel.ListBindable(True)> _
    <ComponentModel.Bindable(True)> _
    <ComponentModel.Description("A collection of Web Customer Committee Info View objects")> _
    Public Class WebCustomerCommitteeInfoViewList
        Inherits BusinessObjectCollection
        Implements IWebCustomerCommitteeInfoViewList

#Region " Constructors "

        ''' <summary>
        ''' Parameterless constructor; all setup is left to the base class and to the overridden
        ''' initialize methods below.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and organization unit identifiers straight to the base
        ''' constructor; this class stores nothing itself.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Passes a name and a parent object to the base. If the base keeps a non-empty name as
        ''' Name, InitializeClass keeps it, because it only fills in a default when Name is empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' The (SerializationInfo, StreamingContext) signature is the one .NET deserialization
        ''' looks for on Serializable types that implement ISerializable. Forwarding it lets the
        ''' base restore its own state.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Type Information "

        ''' <summary>
        ''' Sets a default Name, the namespace tag, and the list and item types. The interfaces are
        ''' fixed here, but the concrete types come from App.GetAPITypeForInterface, so whatever
        ''' type that mapping returns for each interface is what gets stored in _ListType and
        ''' _ItemType.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Only a zero-length Name is replaced with the class name; a name already set is left
            ' as it is.
            If Me.Name.Length = 0 Then
                Me.Name = "WebCustomerCommitteeInfoViewList"
            End If

            Me.CALNENIXNamespace = NamespaceEnum.WebInfo

            ' Type information for list
            _ListInterface = GetType(IWebCustomerCommitteeInfoViewList)
            ' The concrete list type is looked up from the interface rather than taken from this
            ' class, so the mapping decides which class stands behind
            ' IWebCustomerCommitteeInfoViewList.
            _ListType = App.GetAPITypeForInterface(_ListInterface)

            ' Type information for list item
            _ItemInterface = GetType(IWebCustomerCommitteeInfoView)
            ' The typed members below DirectCast base results to IWebCustomerCommitteeInfoView, so
            ' every object the base hands back must implement that interface or the cast throws
            ' InvalidCastException.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Typed, bounds-checked indexer that returns Nothing instead of throwing when the index is
        ''' out of range. For example, with three items, indexes -1 and 3 both yield Nothing, while
        ''' 2 returns the last item. Callers should test for Nothing.
        ''' </summary>
        Public ReadOnly Property Item(ByVal nIndex As Integer) As IWebCustomerCommitteeInfoView Implements IWebCustomerCommitteeInfoViewList.Item
            Get
                ' Both bounds are checked against Me.Items.Count, so negative indexes are rejected
                ' before MyBase.Item is reached.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), IWebCustomerCommitteeInfoView)
                End If

                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Loads the list for one customer and one committee customer. Filter.Reset runs first so
        ''' criteria from an earlier Fill are cleared, and repeated calls replace the filter rather
        ''' than narrow it. The integer sub-ids are turned into strings with CStr: SubCustomerId 0
        ''' becomes "0" and -1 becomes "-1". Because the method is declared Shadows, a call made
        ''' through a BusinessObjectCollection reference does not reach this overload.
        ''' </summary>
        Public Overridable Shadows Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal CommitteeMasterCustomer As String, ByVal CommitteeSubCustomer As Integer) Implements IWebCustomerCommitteeInfoViewList.Fill

            Me.Filter.Reset()
            Me.Filter.Add("MasterCustomerId", MasterCustomerId)
            Me.Filter.Add("SubCustomerId", CStr(SubCustomerId))
            Me.Filter.Add("CommitteeMasterCustomer", CommitteeMasterCustomer)
            Me.Filter.Add("CommitteeSubCustomer", CStr(CommitteeSubCustomer))
            ' The base Fill runs only after all four criteria are added. Calling it before the Add
            ' calls would run it against the freshly reset filter.
            MyBase.Fill()

        End Sub

        ''' <summary>
        ''' Adds an existing item and returns the index computed as Count - 1 after the add. For
        ''' example, adding to a list of two items gives Count 3 and returns 2. The result of the
        ''' base Add is not used.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As IWebCustomerCommitteeInfoView) As Integer
            MyBase.Add(Item)

            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Delegates to the base AddNew and only casts its result to the item interface.
        ''' </summary>
        Public Overloads Function AddNew() As IWebCustomerCommitteeInfoView Implements IWebCustomerCommitteeInfoViewList.AddNew
            Return DirectCast(MyBase.AddNew(), IWebCustomerCommitteeInfoView)
        End Function

        ''' <summary>
        ''' Obtains an instance from BaseCreateNew and marks it as new by setting IsNewObjectFlag
        ''' itself. AddNew, by contrast, leaves any such marking to the base.
        ''' </summary>
        Public Overloads Function CreateNew() As IWebCustomerCommitteeInfoView
            Dim Result As IBusinessObject
            Result = MyBase.BaseCreateNew
            ' Result must not be Nothing here; a Nothing from BaseCreateNew would throw
            ' NullReferenceException on this line.
            Result.IsNewObjectFlag = True
            Return DirectCast(Result, IWebCustomerCommitteeInfoView)
        End Function

        ''' <summary>
        ''' Typed wrapper around the base Remove; it accepts only the item interface and adds no
        ''' checks of its own.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As IWebCustomerCommitteeInfoView)
            MyBase.Remove(Item)
        End Sub

#End Region

#Region " Schema Information "

        ''' <summary>
        ''' Builds the one schema this list uses: a name, a caption, the database view, and one
        ''' property info per column. Each property info carries its column name, .NET type,
        ''' caption, requiredness and type-specific limits. Every block starts with a fresh
        ''' instance, so reusing the same variables for successive blocks never alters entries
        ''' already added.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim objSch As ISchema
            Dim objStringPropInfo As StringValuePropertyInfo
            Dim objLongPropInfo As LongValuePropertyInfo
            Dim objIntegerPropInfo As IntegerValuePropertyInfo
            Dim objBooleanPropInfo As BooleanValuePropertyInfo
            Dim objDateTimePropInfo As DateValuePropertyInfo
            Dim objCodePropInfo As CodePropertyInfo

            objSch = New Schema()
            ' The schema is keyed by the list interface's full name. This needs InitializeClass to
            ' have set _ListInterface first; while it is still Nothing, .FullName would throw.
            objSch.Name = _ListInterface.FullName
            objSch.ItemCaption = "Web Customer Committee Info View"
            objSch.TableName = "WEB_CUS_COMMITTEE_INFO_VW"
            objSch.DatabaseObjectType = DatabaseObjectTypeEnum.View


            ' Build the Property Schema
            objStringPropInfo = New StringValuePropertyInfo()

            With objStringPropInfo
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Master Customer Id"
                .Description = "Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' This is key position 1 of 4. In order, the key is MasterCustomerId,
                ' SubCustomerId, CommitteeMasterCustomer and CommitteeSubCustomer, the same four
                ' fields Fill filters on.
                .KeyPosition = 1

                ' The maximum length is not fixed. It is read from
                ' App.ApplicationRuntimeParameters.CustomerIDLength each time the schema is built
                ' and converted with CInt; CommitteeMasterCustomer below uses the same value.
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                ' Values are uppercased and left-padded with Chr(48), the digit zero, with no
                ' prefix.
                .PaddingCharacter = Chr(48)
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "CUSTOMER_ID"

            End With
            objSch.Add(objStringPropInfo)

            objIntegerPropInfo = New IntegerValuePropertyInfo()

            With objIntegerPropInfo
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Sub Customer Id"
                .Description = "Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2

                ' The allowed range is -999 to 999 inclusive, three digits either way;
                ' CommitteeSubCustomer below has the same range.
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "SUB_SEQUENCE"

            End With
            objSch.Add(objIntegerPropInfo)

            objStringPropInfo = New StringValuePropertyInfo()

            With objStringPropInfo
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True

                ' Organization and organization unit ids are limited to 8 characters and
                ' uppercased. Neither is part of the key or marked required.
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "ORG"

            End With
            objSch.Add(objStringPropInfo)

            objStringPropInfo = New StringValuePropertyInfo()

            With objStringPropInfo
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True

                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "ORG"

            End With
            objSch.Add(objStringPropInfo)

            objStringPropInfo = New StringValuePropertyInfo()

            With objStringPropInfo
                .Name = "LabelName"
                .ColumnName = "LABEL_NAME"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Label Name"
                .Description = "Label Name"
                .IsValueType = True
                .IsRequired = True

                ' The 8000-character limit is shared by LabelName, SearchName and
                ' FormattedAddress, while the phone, fax and email fields allow 100.
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "varchar"

            End With
            objSch.Add(objStringPropInfo)

            objStringPropInfo = New StringValuePropertyInfo()

            With objStringPropInfo
                .Name = "SearchName"
                .ColumnName = "SEARCH_NAME"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Search Name"
                .Description = "Search Name"
                .IsValueType = True
                .IsRequired = True

                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "varchar"

            End With
            objSch.Add(objStringPropInfo)

            objStringPropInfo = New StringValuePropertyInfo()

            With objStringPropInfo
                .Name = "PrimaryPhone"
                .ColumnName = "PRIMARY_PHONE"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Primary Phone"
                .Description = "Primary Phone"
                .IsValueType = True

                .MaxLength = 100
                .ValidationExpression = ""

                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "varchar"

            End With
            objSch.Add(objStringPropInfo)

            objStringPropInfo = New StringValuePropertyInfo()

            With objStringPropInfo
                .Name = "PrimaryFax"
                .ColumnName = "PRIMARY_FAX"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Primary Fax"
                .Description = "Primary Fax"
                .IsValueType = True

                .MaxLength = 100
                .ValidationExpression = ""

                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "varchar"

            End With
            objSch.Add(objStringPropInfo)

            objStringPropInfo = New StringValuePropertyInfo()

            With objStringPropInfo
                .Name = "PrimaryEmailAddress"
                .ColumnName = "PRIMARY_EMAIL_ADDRESS"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Primary Email Address"
                .Description = "Primary Email Address"
                .IsValueType = True

                .MaxLength = 100
                .ValidationExpression = "^.+@[\w-]+\.\w+"

                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "EMAIL_ADDRESS"

            End With
            objSch.Add(objStringPropInfo)

            objBooleanPropInfo = New BooleanValuePropertyInfo()

            With objBooleanPropInfo
                .Name = "AllowEmailFlag"
                .ColumnName = "ALLOW_EMAIL_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Allow Email Flag"
                .Description = "Allow Email Flag"
                .IsValueType = True

                ' AllowEmailFlag defaults to True, whereas PublishPrimaryEmailFlag sets no
                ' DefaultValue.
                .DefaultValue = True

                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "YES_NO"

            End With
            objSch.Add(objBooleanPropInfo)

            objBooleanPropInfo = New BooleanValuePropertyInfo()

            With objBooleanPropInfo
                .Name = "PublishPrimaryEmailFlag"
                .ColumnName = "PUBLISH_PRIMARY_EMAIL_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Publish Primary Email Flag"
                .Description = "Publish Primary Email Flag"
                .IsValueType = True

                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "YES_NO"

            End With
            objSch.Add(objBooleanPropInfo)

            objLongPropInfo = New LongValuePropertyInfo()

            With objLongPropInfo
                .Name = "CommitteeMemberId"
                .ColumnName = "COM_COMMITTEE_MEMBER_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Committee Member Id"
                .Description = "Committee Member Id"
                .IsValueType = True
                .IsRequired = True

                ' The range is -999999999999 to 999999999999, twelve digits either side, which
                ' fits well within Long.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "NUMERIC_ID"

            End With
            objSch.Add(objLongPropInfo)

            objStringPropInfo = New StringValuePropertyInfo()

            With objStringPropInfo
                .Name = "CommitteeMasterCustomer"
                .ColumnName = "COMMITTEE_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Committee Master Customer"
                .Description = "Committee Master Customer"
                .IsValueType = True
                .IsRequired = True
                ' Key positions 3 and 4 belong to the committee customer pair. It is configured
                ' like the first pair, with the runtime customer id length, uppercase and zero
                ' padding.
                .KeyPosition = 3

                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = Chr(48)
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "CUSTOMER_ID"

            End With
            objSch.Add(objStringPropInfo)

            objIntegerPropInfo = New IntegerValuePropertyInfo()

            With objIntegerPropInfo
                .Name = "CommitteeSubCustomer"
                .ColumnName = "COMMITTEE_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Committee Sub Customer"
                .Description = "Committee Sub Customer"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 4

                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "SUB_SEQUENCE"

            End With
            objSch.Add(objIntegerPropInfo)

            objDateTimePropInfo = New DateValuePropertyInfo()

            With objDateTimePropInfo
                .Name = "BeginDate"
                .ColumnName = "BEGIN_DATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Begin Date"
                .Description = "Begin Date"
                .IsValueType = True
                ' BeginDate is required, while EndDate below is not.
                .IsRequired = True

                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "datetime"

            End With
            objSch.Add(objDateTimePropInfo)

            objDateTimePropInfo = New DateValuePropertyInfo()

            With objDateTimePropInfo
                .Name = "EndDate"
                .ColumnName = "END_DATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "End Date"
                .Description = "End Date"
                .IsValueType = True

                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "datetime"

            End With
            objSch.Add(objDateTimePropInfo)

            objStringPropInfo = New StringValuePropertyInfo()

            With objStringPropInfo
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Comments"
                .Description = "Comments"
                .IsValueType = True

                ' Comments allow 2000 characters; the address lines, company name and job title
                ' allow 80; city and state allow 40; postal code allows 15.
                .MaxLength = 2000
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "COMMENTS_LONG"

            End With
            objSch.Add(objStringPropInfo)

            objStringPropInfo = New StringValuePropertyInfo()

            With objStringPropInfo
                .Name = "Address1"
                .ColumnName = "ADDRESS_1"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Address 1"
                .Description = "Address 1"
                .IsValueType = True

                .MaxLength = 80
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "ADDRESS_LINE"

            End With
            objSch.Add(objStringPropInfo)

            objStringPropInfo = New StringValuePropertyInfo()

            With objStringPropInfo
                .Name = "Address2"
                .ColumnName = "ADDRESS_2"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Address 2"
                .Description = "Address 2"
                .IsValueType = True

                .MaxLength = 80
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "ADDRESS_LINE"

            End With
            objSch.Add(objStringPropInfo)

            objStringPropInfo = New StringValuePropertyInfo()

            With objStringPropInfo
                .Name = "Address3"
                .ColumnName = "ADDRESS_3"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Address 3"
                .Description = "Address 3"
                .IsValueType = True

                .MaxLength = 80
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "ADDRESS_LINE"

            End With
            objSch.Add(objStringPropInfo)

            objStringPropInfo = New StringValuePropertyInfo()

            With objStringPropInfo
                .Name = "Address4"
                .ColumnName = "ADDRESS_4"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Address 4"
                .Description = "Address 4"
                .IsValueType = True

                .MaxLength = 80
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "ADDRESS_LINE"

            End With
            objSch.Add(objStringPropInfo)

            objStringPropInfo = New StringValuePropertyInfo()

            With objStringPropInfo
                .Name = "City"
                .ColumnName = "CITY"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "City"
                .Description = "City"
                .IsValueType = True

                .MaxLength = 40
                ' City and State are stored in title case, unlike the id fields, which are
                ' uppercased.
                .Capitalization = CapitalizationRuleEnum.Titlecase
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "ADDRESS_CITY"

            End With
            objSch.Add(objStringPropInfo)

            objStringPropInfo = New StringValuePropertyInfo()

            With objStringPropInfo
                .Name = "State"
                .ColumnName = "STATE"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "State"
                .Description = "State"
                .IsValueType = True

                .MaxLength = 40
                .Capitalization = CapitalizationRuleEnum.Titlecase
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "ADDRESS_CITY"

            End With
            objSch.Add(objStringPropInfo)

            objStringPropInfo = New StringValuePropertyInfo()

            With objStringPropInfo
                .Name = "PostalCode"
                .ColumnName = "POSTAL_CODE"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Postal Code"
                .Description = "Postal Code"
                .IsValueType = True

                .MaxLength = 15
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "POSTAL_CODE"

            End With
            objSch.Add(objStringPropInfo)

            objStringPropInfo = New StringValuePropertyInfo()

            With objStringPropInfo
                .Name = "FormattedAddress"
                .ColumnName = "FORMATTED_ADDRESS"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Formatted Address"
                .Description = "Formatted Address"
                .IsValueType = True

                .MaxLength = 8000
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "varchar"

            End With
            objSch.Add(objStringPropInfo)

            objStringPropInfo = New StringValuePropertyInfo()

            With objStringPropInfo
                .Name = "CompanyName"
                .ColumnName = "COMPANY_NAME"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Company Name"
                .Description = "Company Name"
                .IsValueType = True

                .MaxLength = 80
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "FULL_NAME"

            End With
            objSch.Add(objStringPropInfo)

            objStringPropInfo = New StringValuePropertyInfo()

            With objStringPropInfo
                .Name = "JobTitle"
                .ColumnName = "JOB_TITLE"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Job Title"
                .Description = "Job Title"
                .IsValueType = True

                .MaxLength = 80
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "ADDRESS_LINE"

            End With
            objSch.Add(objStringPropInfo)

            objCodePropInfo = New CodePropertyInfo()

            With objCodePropInfo
                .Name = "PositionCode"
                .ColumnName = "POSITION_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                ' Code properties are typed AppCode with PropertyTypeEnum.Code and are told apart
                ' by their CodeParameter lists. PositionCode and VotingStatusCode are required;
                ' PositionSubcode and ParticipationStatusCode are not.
                .Type = GetType(AppCode)
                .Caption = "Position Code"
                .Description = "Position Code"
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadWrite
                .Parameters.Add(New CodeParameter("Type", "POSITION", False))

            End With
            objSch.Add(objCodePropInfo)

            objCodePropInfo = New CodePropertyInfo()

            With objCodePropInfo
                .Name = "VotingStatusCode"
                .ColumnName = "VOTING_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Voting Status Code"
                .Description = "Voting Status Code"
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadWrite
                .Parameters.Add(New CodeParameter("Type", "VOTING_STATUS", False))

            End With
            objSch.Add(objCodePropInfo)

            objCodePropInfo = New CodePropertyInfo()

            With objCodePropInfo
                .Name = "PositionSubcode"
                .ColumnName = "POSITION_SUBCODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Position Subcode"
                .Description = "Position Subcode"
                .AccessModifier = AccessModifiers.ReadWrite
                .Parameters.Add(New CodeParameter("Type", "POSITION_SUBCODE", False))

            End With
            objSch.Add(objCodePropInfo)

            objCodePropInfo = New CodePropertyInfo()

            With objCodePropInfo
                .Name = "ParticipationStatusCode"
                .ColumnName = "PARTICIPATION_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Participation Status"
                .Description = ""
                .AccessModifier = AccessModifiers.ReadWrite
                .Parameters.Add(New CodeParameter("Type", "PARTICIPATION_CODE", False))
                ' ParticipationStatusCode is the only property here with two code parameters,
                ' adding Subsystem "COM" next to its Type.
                .Parameters.Add(New CodeParameter("Subsystem", "COM", False))

            End With
            objSch.Add(objCodePropInfo)

            ' The schema is registered only after every property is added. If any step above
            ' throws, Me.Schemas receives nothing.
            Me.Schemas.Add(objSch)

        End Sub

#End Region

#Region " Dynamic Code "

        ''' <summary>
        ''' Shared, so binding code can get item property descriptors without an instance. It
        ''' resolves the concrete item type through the same interface mapping InitializeClass uses
        ''' and looks for a public static PropertyDescriptors method on that type. It invokes that
        ''' method if found and otherwise falls back to TypeDescriptor.GetProperties on the type.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim iType As Type = App.GetAPITypeForInterface(GetType(IWebCustomerCommitteeInfoView))
            ' FlattenHierarchy makes inherited public static methods visible, so a
            ' PropertyDescriptors defined on a base class of the item type is found as well.
            Dim mi As MethodInfo = iType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)

            If mi Is Nothing Then
                ' When no such method exists, the descriptors come from the type's own public
                ' properties through TypeDescriptor.
                Return System.ComponentModel.TypeDescriptor.GetProperties(iType)
            Else
                ' The method is invoked with Nothing as target because it is static, and with no
                ' arguments. Its result is DirectCast, so it must return a
                ' PropertyDescriptorCollection.
                Return DirectCast(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If

        End Function

#End Region

    End Class
    ' WebCustomerCommitteeInfoViewList

End Namespace
