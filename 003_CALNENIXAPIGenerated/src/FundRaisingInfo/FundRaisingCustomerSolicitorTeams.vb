' Provides a typed, data-bindable collection of fundraising customer solicitor team records on top
' of the core business-object collection. InitializeClass records the list and item interfaces and
' looks up the concrete types registered for them through App. InitializeSchema then describes
' every property: its table column, key, limits, defaults, and links to customers, teams, goals,
' appeals, campaigns and funds. The list members pass each call to the base collection and cast
' results to the item interface. Fill(id) replaces the filter with a single key criterion before
' loading, and the shared PropertyDescriptors reads binding metadata from the registered item
' type.
Imports CALNENIX.API.Core

Namespace FundRaisingInfo

	''' <summary>
	''' Serializable allows binary serialization of the collection and goes with the
	''' SerializationInfo constructor below. Bindable and ListBindable offer the collection to
	''' data-binding designers as a bindable list.
	''' </summary>
	<System.Serializable()> _
	<System.ComponentModel.Description("A collection of Fundraising Customer Solicitor Team objects")> _
	<System.ComponentModel.Bindable(True)> _
	<System.ComponentModel.ListBindable(True)> _
	Public Class FundRaisingCustomerSolicitorTeams
		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams

#Region " Constructors "
		''' <summary>
		''' Creates a new instance of an uninitialized object of the <see cref="FundRaisingCustomerSolicitorTeams"/> class.
		''' </summary>
		''' <remarks>
		''' Use an uninitialized object to create a new object. An uninitialized object has defaulted values for all fields.
		''' </remarks>
		Public Sub New()
			' Forwards to the parameterless base constructor with no organization context.
			' Everything this class sets up comes later, from the InitializeClass and
			' InitializeSchema overrides.
			MyBase.New()
		End Sub

		''' <summary>
        ''' Creates a new instance of an uninitialized object of the <see cref="FundRaisingCustomerSolicitorTeams"/> class.
        ''' </summary>
        ''' <remarks>
        ''' Use an uninitialized object to create a new object.  An unitialized object has defaulted values for all fields.  
        ''' </remarks>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' Passes the organization and organization unit identifiers to the base collection
            ' unchanged. This class neither stores nor checks them itself.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

		''' <summary>
		''' Creates a new instance of an uninitialized object of the <see cref="FundRaisingCustomerSolicitorTeams"/> class as a child of the provided parent object.
		''' </summary>
		''' <param name="Name">A <see cref="System.String"/> friendly name for the object.</param>
		''' <param name="ParentObject">The reference to the parent object.</param>
		''' <remarks>
		''' Use an uninitialized object to create a new object. When creating childen collections or properties, always use the InitializeProperty.
		''' </remarks>
		Public Sub New(ByVal [Name] As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			' Passes the friendly name and the parent object to the base. InitializeClass replaces
			' Name only when it is empty, so a non-empty name given here is never overwritten by
			' the class default.
			MyBase.New([Name], ParentObject)
		End Sub

#Region " Serialization "
		''' <summary>
		''' Creates a new instance of the <see cref="FundRaisingCustomerSolicitorTeams"/> class using binary deserialization.
		''' </summary>
		''' <param name="info">SerializationInfo object containing data to create object from.</param>
		''' <param name="context">Context information regarding origin and destination of serialized object.</param>
		''' <remarks>
		''' If you override this method, you must call the base object's constructor.
		''' </remarks>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			' Deserialization constructor used by the binary formatter through the serialization
			' attribute above. The base constructor must be called so that the inherited state is
			' rebuilt from info.
			MyBase.New(info, context)
		End Sub
#End Region

#End Region

#Region " InitializeClass "
		''' <summary>
		''' Resets the values inherited from the base class.
		''' </summary>
		''' <remarks>
		''' Initializes values that are set by default to common values, enumerations, and references to other 
		''' framework objects.  Inherited classes should override this method to establish their default values.
		''' </remarks>
		Protected Overrides Sub InitializeClass()
			'set class values to their proper defaults
			If (Me.Name.Length = 0) Then
				' The default name applies only when no name was supplied. Collections built with
				' the child constructor keep the caller's name.
				Me.Name = "FundRaisingCustomerSolicitorTeams"
			End If
			' Tags the collection with the FundRaisingInfo namespace value from the shared
			' enumeration.
			Me.CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo
			' The list interface must be assigned before the next line, because that lookup reads
			' it. InitializeSchema also reads _ListInterface.FullName, so the schema name depends
			' on this assignment having run.
			Me._ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams)
			' The concrete list type is resolved through App's interface-to-type mapping rather
			' than named here, so whatever implementation App registers for the interface is used.
			Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam)
			' The item type is resolved the same way. CreateNew, AddNew and PropertyDescriptors
			' all depend on App having a registration for the item interface.
			Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
		End Sub
#End Region

#Region " List Management "

        ''' <summary>
        ''' Property override that returns the item at the provided index, cast as <see cref="CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam"/>.
        ''' <param name="nIndex">The index of the item to return.</param>
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams.Item
            Get

                ' Out-of-range indexes return Nothing instead of throwing. With three items, index
                ' 3 or index -1 yields Nothing, while 0 to 2 return items. Callers must therefore
                ' check for Nothing rather than catch an exception.
                If (nIndex >= 0 And nIndex < Me.Items.Count) Then
                    ' DirectCast succeeds only if the stored object really implements the item
                    ' interface. A foreign object in the list would raise InvalidCastException
                    ' here.
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam)
                Else : Return Nothing
                End If

            End Get
        End Property

        ''' <summary>
        ''' Fills the list with objects that match the provided criteria.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal FundRaisingCustomerSolicitorTeamId As System.Int64)
            ' Clears any criteria left from an earlier fill, so only the key below limits this
            ' load.
            Filter.Reset()
            ' The criterion name matches the Name of the key property in the schema, and the Int64
            ' value is passed as text. For example, 42 becomes "42".
            Filter.Add("FundRaisingCustomerSolicitorTeamId", CStr(FundRaisingCustomerSolicitorTeamId))

            ' The parameterless Fill performs the load using the filter just built.
            Fill()
        End Sub

        ''' <summary>
        '''  Adds <see cref = " CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam " /> to this collection, given <see cref = " CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam " /> to 
        '''  add.  Generates item valid, added, attributes, and broken rule events.
        ''' </summary>
        Public Shadows Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam) As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams.Add
            ' Any value returned by MyBase.Add is discarded. Duplicates, validation and events are
            ' left to the base Add.
            MyBase.Add(Item)

            ' Returns the last position in the list. If two items were present before the call and
            ' the base appends the new one, Count is 3 and 2 is returned.
            Return Count - 1
        End Function
        ''' <summary>
        '''  Adds a new instance of <see cref = " CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam " /> to this collection.  Generates item added event.
        ''' </summary>
        Public Shadows Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams.AddNew
            ' The base AddNew creates and inserts the item. This override only casts the result to
            ' the item interface, so an item type that does not implement it throws
            ' InvalidCastException.
            Return DirectCast(MyBase.AddNew, CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam)
        End Function

        ''' <summary>
        '''  Creates a new instance of <see cref = " CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam " />.
        ''' </summary>
        ''' <remarks>
        '''  Use BaseCreateNew() at the business logic level before adding newly created items to the collection.
        ''' </remarks>
        Public Shadows Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams.CreateNew
            ' BaseCreateNew builds the item. This method makes no Add call of its own, so callers
            ' that want the item in the list must add it themselves.
            Dim objCreatedItem As CALNENIX.API.Core.IBusinessObject = BaseCreateNew()
            ' Marks the item as new before it is returned, so callers receive it already flagged
            ' that way.
            objCreatedItem.IsNewObjectFlag = True

            Return CType(objCreatedItem, CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam)
        End Function

        ''' <summary>
        '''  Removes <see cref = " CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam " /> of this collection, given <see cref = " CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam " /> to 
        '''  remove.  Generates item removed and broken rule events.
        ''' </summary>
        Public Shadows Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams.Remove
            ' Removal, and any events that follow, are handled entirely by the base Remove. The
            ' interface parameter is passed straight through.
            MyBase.Remove(Item)
        End Sub
#End Region

#Region " Property Management "
		''' <summary>
		''' Builds one schema for the list: sixteen table-mapped properties with column names, one
		''' code property, seven related-list properties, and five value properties that have no
		''' column. It is registered only after all properties have been added. Schema.Name uses
		''' _ListInterface, so InitializeClass must have assigned it before this runs, or FullName
		''' would be read from Nothing.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim Schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
			Schema.Name = Me._ListInterface.FullName
			Schema.ItemCaption = "Fundraising Customer Solicitor Team"
			' Ties the schema to a database table rather than another kind of database object.
			Schema.TableName = "FND_CUSTOMER_SOLICITOR_TEAM"
			Schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

			' The only property in this schema given a KeyPosition, so position 1 alone identifies
			' a row. It is auto-numbered, required, and read-only on update, so it cannot be
			' changed once saved. Its range is 0 to 999999999999, which is twelve digits.
			Dim pFundRaisingCustomerSolicitorTeamId As New LongValuePropertyInfo
			With pFundRaisingCustomerSolicitorTeamId
				.Name = "FundRaisingCustomerSolicitorTeamId"
				.ColumnName = "FND_CUSTOMER_SOLICITOR_TEAM_ID"
				.Type = GetType(System.Int64)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Fundraising Customer Solicitor Team Id"
				.Description = "This value property displays the customer solicitor team's ID."
				.IsValueType = True
				.IsAutoNumbered = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 1
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = Enumerations.AccessModifiers.ReadWrite
				.TypeRef = "NUMERIC_ID"
				.IsAvailableforAdvancedSearch = True
			End With
			Schema.Add(pFundRaisingCustomerSolicitorTeamId)

			' Required, at most 8 characters, forced to uppercase, and read-only on update. The
			' TeamInfo, SolicitorGoals, AppealInfo, CampaignInfo and FundInfo links all match on
			' it.
			Dim pOrganizationId As New StringValuePropertyInfo
			With pOrganizationId
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Organization Id"
				.Description = "This value property displays the organization ID."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.MaxLength = 8
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Enumerations.AccessModifiers.ReadWrite
				.TypeRef = "ORG"
			End With
			Schema.Add(pOrganizationId)

			Dim pOrganizationUnitId As New StringValuePropertyInfo
			With pOrganizationUnitId
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Organization Unit Id"
				.Description = "This value property displays the organization unit ID."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.MaxLength = 8
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Enumerations.AccessModifiers.ReadWrite
				.TypeRef = "ORG"
			End With
			Schema.Add(pOrganizationUnitId)

			' Unlike SolicitorMasterCustomer, this one is not required. Its maximum length comes
			' from CustomerIDLength, read once when the schema is built. Left padding with '0' and
			' an empty prefix means a short value such as "123" receives leading zeros.
			Dim pMasterCustomerId As New StringValuePropertyInfo
			With pMasterCustomerId
				.Name = "MasterCustomerId"
				.ColumnName = "MASTER_CUSTOMER_ID"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Master Customer Id"
				.Description = "This value property displays the fund raising customer's customer ID."
				.IsValueType = True
				.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
				.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.PaddingDirection = Global.CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
				.PaddingCharacter = CType("0", System.Char)
				.PaddingPrefix = ""
				.AccessModifier = Enumerations.AccessModifiers.ReadWrite
				.TypeRef = "CUSTOMER_ID"
			End With
			Schema.Add(pMasterCustomerId)

			' Optional, defaults to 0, and is limited to -999 through 999. It pairs with
			' MasterCustomerId in the FundRaisingCustomer link.
			Dim pSubCustomerId As New IntegerValuePropertyInfo
			With pSubCustomerId
				.Name = "SubCustomerId"
				.ColumnName = "SUB_CUSTOMER_ID"
				.Type = GetType(System.Int32)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Sub Customer Id"
				.Description = "This value property displays the fund raising customer's subcustomer ID."
				.IsValueType = True
				.DefaultValue = 0
				.MinValue = -999
				.MaxValue = 999
				.AccessModifier = Enumerations.AccessModifiers.ReadWrite
				.TypeRef = "SUB_SEQUENCE"
			End With
			Schema.Add(pSubCustomerId)

			' Same length, casing and zero padding as MasterCustomerId, but required. It
			' identifies the solicitor and is matched to the customer's MasterCustomerId in the
			' SolicitorCustomer link.
			Dim pSolicitorMasterCustomer As New StringValuePropertyInfo
			With pSolicitorMasterCustomer
				.Name = "SolicitorMasterCustomer"
				.ColumnName = "SOLICITOR_MAST_CUST"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Solicitor Master Customer"
				.Description = "This value property displays the solicitor's customer ID."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
				.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.PaddingDirection = Global.CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
				.PaddingCharacter = CType("0", System.Char)
				.PaddingPrefix = ""
				.AccessModifier = Enumerations.AccessModifiers.ReadWrite
				.TypeRef = "CUSTOMER_ID"
			End With
			Schema.Add(pSolicitorMasterCustomer)

			' Required and defaults to 0, with the same -999 to 999 range as SubCustomerId.
			Dim pSolicitorSubCustomer As New IntegerValuePropertyInfo
			With pSolicitorSubCustomer
				.Name = "SolicitorSubCustomer"
				.ColumnName = "SOLICITOR_SUB_CUST"
				.Type = GetType(System.Int32)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Solicitor Sub Customer"
				.Description = "This value property displays the solicitor's subcustomer ID."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.MinValue = -999
				.MaxValue = 999
				.AccessModifier = Enumerations.AccessModifiers.ReadWrite
				.TypeRef = "SUB_SEQUENCE"
			End With
			Schema.Add(pSolicitorSubCustomer)

            ' Team code of up to 24 characters. Unlike Appeal, Campaign and Fund, no
            ' capitalization rule is applied, so its casing is kept as entered when it is used for
            ' the TeamInfo match.
            Dim pTeam As New StringValuePropertyInfo
            With pTeam
                .Name = "Team"
                .ColumnName = "TEAM"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Team"
                .Description = "This value property displays the team."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "TEAM_CODE"
            End With
            Schema.Add(pTeam)


            ' Required. The default is the server's date with the time removed, taken once when
            ' this schema is built rather than each time a record is created. BeginDate also forms
            ' part of the SolicitorGoals match.
            Dim pBeginDate As New DateValuePropertyInfo
			With pBeginDate
				.Name = "BeginDate"
				.ColumnName = "BEGIN_DATE"
				.Type = GetType(System.DateTime)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Begin Date"
				.Description = "This value property displays the begin date."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = App.ServerDateTime.Date
				.AccessModifier = Enumerations.AccessModifiers.ReadWrite
				.TypeRef = "datetime"
			End With
			Schema.Add(pBeginDate)

			' Optional with no default, so an open-ended assignment can leave it empty.
			Dim pEndDate As New DateValuePropertyInfo
			With pEndDate
				.Name = "EndDate"
				.ColumnName = "END_DATE"
				.Type = GetType(System.DateTime)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "End Date"
				.Description = "This value property displays the end date."
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.ReadWrite
				.TypeRef = "datetime"
			End With
			Schema.Add(pEndDate)

            ' New records default to active.
            Dim pActiveFlag As New BooleanValuePropertyInfo
            With pActiveFlag
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Active Flag"
                .Description = "This value property allows for the setting of the Active flag."
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .TypeRef = "YES_NO"
            End With
            Schema.Add(pActiveFlag)

            ' Free text of up to 2000 characters.
            Dim pComments As New StringValuePropertyInfo
			With pComments
				.Name = "Comments"
				.ColumnName = "COMMENTS"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Comments"
				.Description = "This value property displays any comments."
				.IsValueType = True
				.MaxLength = 2000
				.AccessModifier = Enumerations.AccessModifiers.ReadWrite
				.TypeRef = "COMMENTS_LONG"
			End With
			Schema.Add(pComments)

			' Required user id of up to 20 characters, stored in uppercase.
			Dim pAddedBy As New StringValuePropertyInfo
			With pAddedBy
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Added By"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadWrite
				.TypeRef = "USER_ID"
			End With
			Schema.Add(pAddedBy)

			' Defaults to the local machine's date, whereas BeginDate uses App.ServerDateTime.
			' Both defaults are evaluated once, when the schema is built, so a long-lived schema
			' keeps the date of that moment.
			Dim pAddedOn As New DateValuePropertyInfo
			With pAddedOn
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Added On"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = DateTime.Today.Date
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadWrite
				.TypeRef = "datetime"
			End With
			Schema.Add(pAddedOn)

			' Optional, unlike AddedBy, so a record that has never been modified can leave it
			' empty.
			Dim pChangedBy As New StringValuePropertyInfo
			With pChangedBy
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Changed By"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadWrite
				.TypeRef = "USER_ID"
			End With
			Schema.Add(pChangedBy)

			Dim pChangedOn As New DateValuePropertyInfo
			With pChangedOn
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Changed On"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.ReadWrite
				.TypeRef = "datetime"
			End With
			Schema.Add(pChangedOn)

			' Required, defaults to 0, and ranges symmetrically over twelve digits either side of
			' zero.
			Dim pConcurrencyId As New LongValuePropertyInfo
			With pConcurrencyId
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(System.Int64)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Concurrency Id"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = Enumerations.AccessModifiers.ReadWrite
				.TypeRef = "CONCURRENCY_ID"
			End With
			Schema.Add(pConcurrencyId)

			' Appeal, Campaign and Fund codes share the same form: up to 24 characters,
			' uppercased. Each is matched, together with organization and unit, in its matching
			' Info link below.
			Dim pAppeal As New StringValuePropertyInfo
			With pAppeal
				.Name = "Appeal"
				.ColumnName = "APPEAL"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Appeal"
				.Description = "This value property displays the solicitor team's appeal."
				.IsValueType = True
				.MaxLength = 24
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Enumerations.AccessModifiers.ReadWrite
				.TypeRef = "APPEAL_CODE"
			End With
			Schema.Add(pAppeal)

			Dim pCampaign As New StringValuePropertyInfo
			With pCampaign
				.Name = "Campaign"
				.ColumnName = "CAMPAIGN"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Campaign"
				.Description = "This value property displays the solicitor team's campaign."
				.IsValueType = True
				.MaxLength = 24
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Enumerations.AccessModifiers.ReadWrite
				.TypeRef = "CAMPAIGN_CODE"
			End With
			Schema.Add(pCampaign)

			Dim pFund As New StringValuePropertyInfo
			With pFund
				.Name = "Fund"
				.ColumnName = "FUND"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Fund"
				.Description = "This value property displays the solicitor team's fund."
				.IsValueType = True
				.MaxLength = 24
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Enumerations.AccessModifiers.ReadWrite
				.TypeRef = "FUND_CODE"
			End With
			Schema.Add(pFund)

            ' Code property whose value is an AppCode. The Subsystem "FND" and Type
            ' "SOLICITOR_ROLE" parameters choose which code list applies. It is shown with the
            ' caption "Solicitor Role" rather than its property name.
            Dim pTeamClassCode As New CodePropertyInfo
            With pTeamClassCode
                .Name = "TeamClassCode"
                .ColumnName = "TEAM_CLASS_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Solicitor Role"
                .Description = "This code property displays the Team Class code."
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
                .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
                .Parameters.Add(New CodeParameter("Type", "SOLICITOR_ROLE", False))
            End With
            Schema.Add(pTeamClassCode)

            ' Zero or one associated customer, found by matching MasterCustomerId and
            ' SubCustomerId to the same-named customer properties. The propagation flag is None
            ' here, unlike the ClearOnFill used by the goal, appeal, campaign and fund links.
            Dim pFundRaisingCustomer As New ListPropertyInfo
			With pFundRaisingCustomer
				.Name = "FundRaisingCustomer"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
				.PropertyType = Enumerations.PropertyTypeEnum.BusinessObjectCollection
				.Caption = "Fund Raising Customer"
				.Description = "This list property displays the fund raising customer."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.None))
				.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.None))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Association
				.AccessModifier = Enumerations.AccessModifiers.ReadWrite
			End With
			Schema.Add(pFundRaisingCustomer)

			' Uses the same customer collection as FundRaisingCustomer but draws its values from
			' the solicitor fields. SolicitorMasterCustomer maps to the customer's
			' MasterCustomerId and SolicitorSubCustomer to its SubCustomerId.
			Dim pSolicitorCustomer As New ListPropertyInfo
			With pSolicitorCustomer
				.Name = "SolicitorCustomer"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
				.PropertyType = Enumerations.PropertyTypeEnum.BusinessObjectCollection
				.Caption = "Solicitor Customer"
				.Description = "This list property displays the solicitor customer."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("SolicitorMasterCustomer", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.None))
				.Relationship.Add(New RelationshipPair("SolicitorSubCustomer", "SubCustomerId", True, Enumerations.ValuePropogationFlags.None))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Association
				.AccessModifier = Enumerations.AccessModifiers.ReadWrite
			End With
			Schema.Add(pSolicitorCustomer)

			' Zero or one team, found by organization, organization unit and team code. Its
			' caption is left empty.
			Dim pTeamInfo As New ListPropertyInfo
			With pTeamInfo
				.Name = "TeamInfo"
				.Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingTeam)
				.PropertyType = Enumerations.PropertyTypeEnum.BusinessObjectCollection
				.Caption = ""
				.Description = "This list property displays information about the team."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingTeams)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.None))
				.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.None))
				.Relationship.Add(New RelationshipPair("Team", "Team", True, Enumerations.ValuePropogationFlags.None))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Association
				.AccessModifier = Enumerations.AccessModifiers.ReadWrite
			End With
			Schema.Add(pTeamInfo)

			' The only OneToMany link in this schema, and the only one whose Type is the
			' collection interface rather than an item interface. MaxOccurs is 0 here instead of
			' the 1 used by the associations. Goals are matched on organization, unit, solicitor
			' customer pair and BeginDate, so changing any of these values points the link at a
			' different set of goals.
			Dim pSolicitorGoals As New ListPropertyInfo
			With pSolicitorGoals
				.Name = "SolicitorGoals"
				.Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoals)
				.PropertyType = Enumerations.PropertyTypeEnum.BusinessObjectCollection
				.Caption = "Solicitor Goals"
				.Description = "This list property displays the solicitor's goals."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoals)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.ClearOnFill))
				.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.ClearOnFill))
				.Relationship.Add(New RelationshipPair("SolicitorMasterCustomer", "SolicitorMasterCustomer", True, Enumerations.ValuePropogationFlags.ClearOnFill))
				.Relationship.Add(New RelationshipPair("SolicitorSubCustomer", "SolicitorSubCustomer", True, Enumerations.ValuePropogationFlags.ClearOnFill))
				.Relationship.Add(New RelationshipPair("BeginDate", "BeginDate", True, Enumerations.ValuePropogationFlags.ClearOnFill))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
				.AccessModifier = Enumerations.AccessModifiers.ReadWrite
			End With
			Schema.Add(pSolicitorGoals)

			' Zero or one appeal, matched on organization, unit and the Appeal code.
			Dim pAppealInfo As New ListPropertyInfo
			With pAppealInfo
				.Name = "AppealInfo"
				.Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal)
				.PropertyType = Enumerations.PropertyTypeEnum.BusinessObjectCollection
				.Caption = "Appeal Information"
				.Description = "This list property displays information about the appeal."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAppeals)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.ClearOnFill))
				.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.ClearOnFill))
				.Relationship.Add(New RelationshipPair("Appeal", "Appeal", True, Enumerations.ValuePropogationFlags.ClearOnFill))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Association
				.AccessModifier = Enumerations.AccessModifiers.ReadWrite
			End With
			Schema.Add(pAppealInfo)

			' Zero or one campaign, matched on organization, unit and the Campaign code. Its
			' description repeats the appeal wording, but the target is the campaign collection.
			Dim pCampaignInfo As New ListPropertyInfo
			With pCampaignInfo
				.Name = "CampaignInfo"
				.Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign)
				.PropertyType = Enumerations.PropertyTypeEnum.BusinessObjectCollection
				.Caption = "Campaign Information"
				.Description = "This list property displays information about the appeal."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCampaigns)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.ClearOnFill))
				.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.ClearOnFill))
				.Relationship.Add(New RelationshipPair("Campaign", "Campaign", True, Enumerations.ValuePropogationFlags.ClearOnFill))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Association
				.AccessModifier = Enumerations.AccessModifiers.ReadWrite
			End With
			Schema.Add(pCampaignInfo)

			' Zero or one fund, matched on organization, unit and the Fund code, with the same
			' ClearOnFill flag as the appeal and campaign links.
			Dim pFundInfo As New ListPropertyInfo
            With pFundInfo
                .Name = "FundInfo"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingFund)
                .PropertyType = Enumerations.PropertyTypeEnum.BusinessObjectCollection
                .Caption = "Fund Information"
                .Description = "This list property displays information about the fund."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingFunds)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.ClearOnFill))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.ClearOnFill))
                .Relationship.Add(New RelationshipPair("Fund", "Fund", True, Enumerations.ValuePropogationFlags.ClearOnFill))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Association
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            End With
            Schema.Add(pFundInfo)

            ' This and the four properties after it set no ColumnName, so the schema maps them to
            ' no table column. Whatever fills them must do so outside the table mapping.
            Dim pProspectTotalGiving As New DecimalValuePropertyInfo
            With pProspectTotalGiving
                .Name = "ProspectTotalGiving"
                .Type = GetType(System.Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Prospect Total Giving"
                .Description = "This transient property displays the prospect's total givings."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            End With
            Schema.Add(pProspectTotalGiving)

            ' Solicitor and prospect name properties share the caption "Last First Name", so only
            ' their names tell them apart in the schema.
            Dim pSolicitorLastFirstName As New StringValuePropertyInfo
            With pSolicitorLastFirstName
                .Name = "SolicitorLastFirstName"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Last First Name"
                .Description = "This transient property displays the last first name of the solicitor team member."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            End With
            Schema.Add(pSolicitorLastFirstName)

            Dim pProspectLastFirstName As New StringValuePropertyInfo
            With pProspectLastFirstName
                .Name = "ProspectLastFirstName"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Last First Name"
                .Description = "This transient property displays the prospect's last name and first name."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            End With
            Schema.Add(pProspectLastFirstName)

			' A reassigned solicitor pair of properties that mirrors the SolicitorMasterCustomer
			' and SolicitorSubCustomer types. Unlike those, it has no length, padding, range or
			' required rule.
			Dim pReassignedSolicitorMasterCustomer As New StringValuePropertyInfo
            With pReassignedSolicitorMasterCustomer
                .Name = "ReassignedSolicitorMasterCustomer"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Reassigned Solicitor Master Customer"
                .Description = "This transient property displays the reassigned solicitor master customer id."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            End With
            Schema.Add(pReassignedSolicitorMasterCustomer)

			Dim pReassignedSolicitorSubCustomer As New IntegerValuePropertyInfo
            With pReassignedSolicitorSubCustomer
                .Name = "ReassignedSolicitorSubCustomer"
                .Type = GetType(System.Int32)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Reassigned Solicitor Sub Customer"
                .Description = "This transient property displays the reassigned solicitor sub customer id."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            End With
            Schema.Add(pReassignedSolicitorSubCustomer)

			' The finished schema is registered only after all of its properties have been added.
			Me.Schemas.Add(Schema)
		End Sub

		''' <summary>
		''' Returns the property descriptors of the item type of this collection.
		''' </summary>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			' Shared, so binding code can get descriptors without a collection instance. The item
			' type is looked up through App on every call.
			Dim objMethod As System.Reflection.MethodInfo
			Dim objItemType As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam))
			' FlattenHierarchy lets a public static PropertyDescriptors declared on a base of the
			' item type be found as well.
			objMethod = objItemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
			' When the item type has no such static method, the standard TypeDescriptor reflection
			' over its public properties is used instead.
			If objMethod Is Nothing Then
				Return System.ComponentModel.TypeDescriptor.GetProperties(objItemType)
			End If
			' Invoked with no instance, as a static method, and with no arguments. The result is
			' cast back to a PropertyDescriptorCollection.
			Return CType(objMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
		End Function
#End Region

	End Class

End Namespace
