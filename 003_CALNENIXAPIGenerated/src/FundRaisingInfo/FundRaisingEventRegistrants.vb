' Describes fundraising event registrants as a typed, data-bindable and serializable collection
' backed by the FND_EVENT_REGISTRANT table, built on BusinessObjectCollection. InitializeClass
' names the collection, sets its namespace and records the list and item interfaces along with the
' concrete types resolved for them. InitializeSchema then builds one Schema that maps API
' properties to columns, attaches code lookups and related child lists, declares extra values that
' have no column, and finally registers the schema. InitializeSchema reads _ListInterface, so
' InitializeClass must run before it. The typed Item, Add, AddNew, CreateNew, Remove and Fill
' members narrow base members to IFundRaisingEventRegistrant, and the shared PropertyDescriptors
' reflects over the resolved item type.
#Region "Namespaces"

#Region "System Namespaces"
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Reflection
#End Region

Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo

#End Region

Namespace FundRaisingInfo

    ''' <summary>
    ''' Serializable works together with the SerializationInfo constructor below so that a
    ''' collection can be rebuilt from a serialized stream; ListBindable and Bindable from
    ''' System.ComponentModel mark it for use as a data-binding source, and Description supplies the
    ''' text that designers display.
    ''' </summary>
    <Serializable(), Description("A collection of Fund Raising Event Registrant objects")> _
    <ListBindable(True)> _
    <Bindable(True)> _
    Public Class FundRaisingEventRegistrants
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants

#Region "Constructors"

        ''' <summary>
        ''' Each constructor only passes its arguments on to BusinessObjectCollection; this class
        ''' keeps no fields of its own, and all further setup comes from the InitializeClass and
        ''' InitializeSchema overrides.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and organization unit on to the base collection; the schema
        ''' below also declares OrganizationId and OrganizationUnitId, each an uppercase string of
        ''' at most 8 characters.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Used when the collection belongs to a parent business object under a given property
        ''' name; InitializeClass replaces Name only when it is empty, so a non-empty name stays in
        ''' place.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor required by the ISerializable pattern that the Serializable
        ''' attribute relies on; it must keep exactly this signature or a serialized collection
        ''' cannot be read back.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

        ''' <summary>
        ''' Sets up the identity data that the rest of the class reads: the collection name, its
        ''' namespace, and the list and item interface/type pairs. InitializeSchema uses
        ''' _ListInterface.FullName, so if this has not run first, that call fails with a
        ''' NullReferenceException.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' Only an empty name is replaced with the default, so a caller-supplied name such as
            ' one passed to the (Name, ParentObject) constructor is kept.
            If Name.Length = 0 Then
                Name = "FundRaisingEventRegistrants"
            End If

            ' Places the collection in the FundRaisingInfo namespace of the application's
            ' NamespaceEnum, alongside the other FundRaisingInfo interfaces referenced in the
            ' schema.
            CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo

            '''' List Interface and Types
            _ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants)
            ' The concrete list type is not named here; it is obtained by passing the interface to
            ' [Global].App.GetAPITypeForInterface, so whatever type that lookup returns is the one
            ' recorded in _ListType.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            '''' Item Interface and Types
            _ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant)
            ' The item type is resolved the same way from IFundRaisingEventRegistrant;
            ' PropertyDescriptors at the end of the class performs the same lookup on its own
            ' because it is Shared and cannot read these instance fields.
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#Region "Methods"

#Region "Collection Specific"

        ''' <summary>
        ''' Shadows the untyped base indexer so that interface callers receive
        ''' IFundRaisingEventRegistrant. An index outside the list does not throw; for example, with
        ''' 3 items, indexes 0 to 2 return items while 3 or -1 return Nothing.
        ''' </summary>
        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant Implements IFundRaisingEventRegistrants.Item
            Get
                ' Uses And rather than AndAlso, so both comparisons are always evaluated; both are
                ' plain integer comparisons, so the outcome matches short-circuit evaluation.
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return MyBase.Item(nIndex)
                End If
                ' Callers must test for Nothing instead of catching an out-of-range exception,
                ' because an out-of-range index falls through to this line.
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Loads the collection with the registrant that has the given key. The criterion is the
        ''' key property FundRaisingEventRegistrantId, which the schema declares at KeyPosition 1,
        ''' so a matching row is expected to be unique.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal FundRaisingEventRegistrantId As Long)

            ' Clears criteria left over from any earlier fill so the parameterless Fill below sees
            ' only the key criterion added next.
            Filter.Reset()

            ' The criterion uses the API property name, not the column FND_EVENT_REGISTRANT_ID,
            ' which the schema maps to the property further down.
            Filter.Add("FundRaisingEventRegistrantId", FundRaisingEventRegistrantId)

            ' Runs the base fill using the filter just prepared; the order Reset, Add, Fill is
            ' what limits the load to the one key.
            Fill()

        End Sub

        ''' <summary>
        ''' Typed Add that also satisfies the interface contract of returning an index, which the
        ''' base call does not return here.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant) As Integer Implements IFundRaisingEventRegistrants.Add
            MyBase.Add(Item)
            ' Reports the last position as the new item's index: with 2 items before the call,
            ' Count becomes 3 and 2 is returned. This matches the item's real position only when
            ' the base Add appends at the end.
            Return Me.Count - 1
        End Function


        ''' <summary>
        ''' Shadows the base AddNew only to narrow its return type; the result from MyBase.AddNew is
        ''' returned unchanged, and no flag is set on it here.
        ''' </summary>
        Public Shadows Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant Implements IFundRaisingEventRegistrants.AddNew
            Return MyBase.AddNew()
        End Function

        ''' <summary>
        ''' Builds an item through BaseCreateNew and, unlike AddNew above, marks it explicitly as a
        ''' new object before handing it back.
        ''' </summary>
        Public Shadows Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant Implements IFundRaisingEventRegistrants.CreateNew
            Dim Result As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
            ' Sets the new-object flag on the returned instance so that later code can tell it
            ' apart from an item loaded by Fill; removing this line would leave the flag to
            ' whatever BaseCreateNew sets.
            Result.IsNewObjectFlag = True
            Return Result
        End Function

        ''' <summary>
        ''' Typed wrapper so interface callers can remove an IFundRaisingEventRegistrant; the
        ''' removal itself is left entirely to the base collection.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant) Implements IFundRaisingEventRegistrants.Remove
            MyBase.Remove(Item)
        End Sub


        Public Overridable Overloads Function MoveWalker(ByVal RegistrantID As Long) As Long Implements IFundRaisingEventRegistrants.MoveWalker
            Throw New NotImplementedException(" MoveWalker is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
#End Region

#End Region

        ''' <summary>
        ''' Builds the single schema for this collection, in four groups: properties mapped to
        ''' columns, code-list properties, relationship lists to other collections, and extra values
        ''' with no ColumnName. The order of the oSchema.Add calls is the order in which properties
        ''' enter the schema. The schema is added to Schemas only on the last line, so an exception
        ''' partway leaves no partial schema registered.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            ' Every property info below is added to this one object, and nothing is registered
            ' until Me.Schemas.Add at the end.
            Dim oSchema As CALNENIX.API.Core.ISchema = New Schema()

            ' The schema is keyed by the list interface's full name, which requires _ListInterface
            ' to have been set in InitializeClass beforehand.
            oSchema.Name = _ListInterface.FullName
            oSchema.ItemCaption = "Fund Raising Event Registrant"
            ' Every property below that sets a ColumnName refers to a column of this table, which
            ' is accessed as a table rather than another database object type.
            oSchema.TableName = "FND_EVENT_REGISTRANT"
            oSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

            ''''--------------------------------------------------------------
            ''''--Prpoperty: FundRaisingEventRegistrantId
            ''''--------------------------------------------------------------
            Dim oFundRaisingEventRegistrantId As New CALNENIX.API.Core.LongValuePropertyInfo
            ' Primary key of the registrant: required, at KeyPosition 1, and the only property in
            ' this schema that is both auto-numbered and read-only on update.
            With oFundRaisingEventRegistrantId

                .Name = "FundRaisingEventRegistrantId"
                .ColumnName = "FND_EVENT_REGISTRANT_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Fund Raising Event Registrant Id"
                .Description = "Fund Raising Event Registrant Id"
                .IsValueType = True
                ' The key is marked as auto-numbered and generated upfront rather than typed in by
                ' a user; the MinValue of 0 rules out negative keys.
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                ' Read-only on update only, so the key can be set while a row is new but cannot be
                ' changed on an existing row; RelationshipPairs below join on this value.
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                ' Allowed range is 0 to 999999999999; the same upper bound appears on every ranged
                ' Long property in this schema.
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "BIGINT"

            End With

            oSchema.Add(oFundRaisingEventRegistrantId)

            ''''--------------------------------------------------------------
            ''''--Prpoperty: FundRaisingEventDetailId
            ''''--------------------------------------------------------------
            Dim oFundRaisingEventDetailId As New CALNENIX.API.Core.LongValuePropertyInfo
            ' Links the registrant to an event detail row; the FundEventDetail, EventTeamLinkInfo
            ' and ProductMapList relationships below all join through this property.
            With oFundRaisingEventDetailId

                .Name = "FundRaisingEventDetailId"
                .ColumnName = "FND_EVENT_DETAIL_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Fund Raising Event Detail Id"
                .Description = "Fund Raising Event Detail Id"
                .IsValueType = True
                ' Unlike the key, this reference allows negative values, giving the symmetric
                ' range -999999999999 to 999999999999; the same range is used for
                ' FundRaisingEventTeamId and ConcurrencyId.
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "BIGINT"

            End With

            oSchema.Add(oFundRaisingEventDetailId)

            'MASTER_CUSTOMER_ID
            Dim oMasterCustomerId As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Together with SubCustomerId, this forms the customer reference that the
            ' CustomerDemographics and RegistrantCustomerInfo relationships join on.
            With oMasterCustomerId

                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Master Customer Id"
                .Description = "Master Customer Id"
                .IsValueType = True
                ' The maximum length is not fixed here; it is read from the application's runtime
                ' parameters when the schema is built, so changing that parameter changes the
                ' limit without editing this class.
                .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
                ' Values are set to be uppercased and padded on the left with the character '0';
                ' the RelationshipPairs that join on MasterCustomerId compare this stored form.
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "CUSTOMER_ID"

            End With

            oSchema.Add(oMasterCustomerId)

            ''''--------------------------------------------------------------
            ''''--Prpoperty: SubCustomerId
            ''''--------------------------------------------------------------
            Dim oSubCustomerId As New CALNENIX.API.Core.IntegerValuePropertyInfo
            ' Second half of the customer reference; it is paired with MasterCustomerId in both
            ' customer relationships below, so the two must be kept consistent.
            With oSubCustomerId

                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Sub Customer Id"
                .Description = "Sub Customer Id"
                .IsValueType = True
                ' Defaults to 0, which is also the bottom of its 0 to 999 range, so a new
                ' registrant starts at the lowest allowed sub-customer value.
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "SUB_SEQUENCE"

            End With

            oSchema.Add(oSubCustomerId)

            ''''--------------------------------------------------------------
            ''''--Prpoperty: FundRaisingEventTeamId
            ''''--------------------------------------------------------------
            Dim oFundRaisingEventTeamId As New CALNENIX.API.Core.LongValuePropertyInfo
            ' Team reference used by the FundEventWalkTeam relationship and, together with
            ' FundRaisingEventDetailId, by EventTeamLinkInfo.
            With oFundRaisingEventTeamId

                .Name = "FundRaisingEventTeamId"
                .ColumnName = "FND_EVENT_TEAM_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Fund Raising Event Team Id"
                .Description = "Fund Raising Event Team Id"
                .IsValueType = True
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "NUMERIC_ID"

            End With

            oSchema.Add(oFundRaisingEventTeamId)

            ''''--------------------------------------------------------------
            ''''--Prpoperty: TeamCaptainFlag
            ''''--------------------------------------------------------------

            Dim oTeamCaptainFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
            ' Boolean flag stored in TEAM_CAPTAIN_FLAG; its caption is worded in the first person,
            ' unlike the other flags.
            With oTeamCaptainFlag

                .Name = "TeamCaptainFlag"
                .ColumnName = "TEAM_CAPTAIN_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "I am a Team Captain"
                .Description = "Team Captain"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "YES_NO"
                ' One of only three properties in this schema opened to advanced search; the other
                ' two are RegisteredAsCode and RegistrantStatusCode.
                .IsAvailableforAdvancedSearch = True
            End With

            oSchema.Add(oTeamCaptainFlag)

            ''''--------------------------------------------------------------
            ''''--Prpoperty: Lead Walker Flag/ visible only when walk type is Team
            ''''--------------------------------------------------------------

            Dim oTeamLeadFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
            ' Team lead flag, defaulting to False like the other YES_NO flags that declare a
            ' default.
            With oTeamLeadFlag

                .Name = "TeamLeadFlag"
                .ColumnName = "TEAM_LEAD_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Team Lead"
                .Description = "Team Lead"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "YES_NO"

            End With

            oSchema.Add(oTeamLeadFlag)


            ''''-------------------------------------------------------------
            ''''-- Qualified Flag
            ''''--------------------------------------------------------------

            Dim oQualifiedFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
            ' Qualified flag; it is stored in its own column and is not derived here from any
            ' other property.
            With oQualifiedFlag

                .Name = "QualifiedFlag"
                .ColumnName = "QUALIFIED_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Qualified"
                .Description = "Qualified Flag"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "YES_NO"

            End With

            oSchema.Add(oQualifiedFlag)

            ''''--------------------------------------------------------------
            ''''-- Waiver Flag
            ''''--------------------------------------------------------------

            Dim oWaiverFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
            ' Waiver flag; the related WaiverDate below is a separate column with no default, so
            ' setting one does not set the other in this schema.
            With oWaiverFlag

                .Name = "WaiverFlag"
                .ColumnName = "WAIVER_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Waiver"
                .Description = "Waiver Flag"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "YES_NO"

            End With

            oSchema.Add(oWaiverFlag)


            ''''-------------------------------------------------------------
            ''''-- Waiver Date
            ''''--------------------------------------------------------------

            Dim oWaiverDate As New CALNENIX.API.Core.DateValuePropertyInfo
            ' Date of the waiver, stored as a datetime with no default and not required, so it may
            ' stay empty even when WaiverFlag is True.
            With oWaiverDate

                .Name = "WaiverDate"
                .ColumnName = "WAIVER_DATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Waiver Date"
                .Description = "Waiver Date"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "datetime"

            End With

            oSchema.Add(oWaiverDate)


            ''''-------------------------------------------------------------
            ''''-- ChecKedInFlag
            ''''--------------------------------------------------------------

            Dim oCheckedInFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
            ' Checked-in flag, defaulting to False; it has no link to the date properties in this
            ' schema.
            With oCheckedInFlag

                .Name = "CheckedInFlag"
                .ColumnName = "CHECKED_IN_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Checked In"
                .Description = "Checked In Flag"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "YES_NO"

            End With

            oSchema.Add(oCheckedInFlag)

            ''''--------------------------------------------------------------
            ''''--Prpoperty: BidNumber
            ''''--------------------------------------------------------------
            Dim oBidNumber As New CALNENIX.API.Core.LongValuePropertyInfo
            ' Bid number as a Long in the range 0 to 999999999999; PrimaryBidNumberFlag and
            ' BidNumberControlCode below are separate properties stored in their own columns.
            With oBidNumber

                .Name = "BidNumber"
                .ColumnName = "BID_NO"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Bid Number"
                .Description = "Bid Number"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "int"

            End With

            oSchema.Add(oBidNumber)

            ''''--------------------------------------------------------------
            ''''--Prpoperty: AddedBy
            ''''--------------------------------------------------------------
            Dim oAddOper As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Audit column for the user who added the row: required, uppercase, and limited to 20
            ' characters.
            With oAddOper

                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "USER_ID"

            End With

            oSchema.Add(oAddOper)

            ''''--------------------------------------------------------------
            ''''--Prpoperty: AddedOn
            ''''--------------------------------------------------------------
            Dim oAddDate As New CALNENIX.API.Core.DateValuePropertyInfo
            ' Audit timestamp for when the row was added; required, unlike ChangedOn below.
            With oAddDate

                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "datetime"

            End With

            oSchema.Add(oAddDate)

            ''''--------------------------------------------------------------
            ''''--Prpoperty: ChangedBy
            ''''--------------------------------------------------------------
            Dim oModOper As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Audit user for the last change; it has the same 20-character, uppercase rules as
            ' AddedBy but is not required, since a row that was never changed has no changer.
            With oModOper

                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "USER_ID"

            End With

            oSchema.Add(oModOper)

            ''''--------------------------------------------------------------
            ''''--Prpoperty: ChangedOn
            ''''--------------------------------------------------------------
            Dim oModDate As New CALNENIX.API.Core.DateValuePropertyInfo
            ' Audit timestamp for the last change; it is optional in the same way as ChangedBy.
            With oModDate

                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "datetime"

            End With

            oSchema.Add(oModDate)

            ''''--------------------------------------------------------------
            ''''--Prpoperty: ConcurrencyId
            ''''--------------------------------------------------------------
            Dim oConcurrencyId As New CALNENIX.API.Core.LongValuePropertyInfo
            ' Required concurrency value stored in CONCURRENCY_ID; it is the only required
            ' property in the schema other than the key, the two Added audit columns and
            ' RegistrantName.
            With oConcurrencyId

                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = True
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "CONCURRENCY_ID"

            End With

            oSchema.Add(oConcurrencyId)

            ''''--------------------------------------------------------------
            ''''--Prpoperty: TeamCaptainRegistrantId
            ''''--------------------------------------------------------------
            Dim oTeamCaptainRegistrantId As New CALNENIX.API.Core.LongValuePropertyInfo
            ' Points at another registrant's key; the RegistrantTeamCaptain relationship below
            ' joins this value to FundRaisingEventRegistrantId in the same collection type.
            With oTeamCaptainRegistrantId

                .Name = "TeamCaptainRegistrantId"
                .ColumnName = "TEAM_CAPTAIN_REGISTRANT_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Team Captain Registrant Id"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "NUMERIC_ID"

            End With

            oSchema.Add(oTeamCaptainRegistrantId)

            ''''--------------------------------------------------------------
            ''''--Prpoperty: GoalAmount
            ''''--------------------------------------------------------------
            Dim oGoalAmount As New CALNENIX.API.Core.DecimalValuePropertyInfo
            ' Goal amount as a Decimal defaulting to 0; GoalPercentage further down is a separate
            ' value with no column.
            With oGoalAmount

                .Name = "GoalAmount"
                .ColumnName = "GOAL_AMOUNT"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Goal Amount"
                .Description = ""
                .IsValueType = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "AMOUNT"

            End With

            oSchema.Add(oGoalAmount)


            ''''--------------------------------------------------------------
            ''''-- Registration Date
            ''''--------------------------------------------------------------

            Dim oRegistrationDate As New CALNENIX.API.Core.DateValuePropertyInfo
            ' Date of registration; its default is taken from the server clock rather than the
            ' local machine.
            With oRegistrationDate

                .Name = "RegistrationDate"
                .ColumnName = "REGISTRATION_DATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Registration Date"
                .Description = "Registration Date"
                .IsValueType = True
                ' The default is read once, when InitializeSchema runs, and stored in the property
                ' info; with .Date the time part is dropped, so a schema built at 14:30 holds that
                ' day's date at midnight.
                .DefaultValue = [Global].App.ServerDateTime.Date
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "datetime"

            End With

            oSchema.Add(oRegistrationDate)

            ''''--------------------------------------------------------------
            ''''--Prpoperty: TransferToRegistrantID
            ''''--------------------------------------------------------------
            Dim oTransferToRegistrantID As New CALNENIX.API.Core.LongValuePropertyInfo
            ' Another registrant-key reference with no range limits, unlike the key it points at.
            With oTransferToRegistrantID

                .Name = "TransferToRegistrantID"
                .ColumnName = "TRANSFER_TO_REGISTRANT_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Transfer To Registrant Id"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "NUMERIC_ID"

            End With

            oSchema.Add(oTransferToRegistrantID)

            ''''-------------------------------------------------------------
            ''''-- Company Matching Gift
            '''' --------------------------------------------------------------
            Dim oCompanyMatchingGiftFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
            ' Boolean flag stored in COMPANY_HAS_MATCHING_GIFT_FLAG, so its property name and
            ' column name differ by more than casing.
            With oCompanyMatchingGiftFlag

                .Name = "CompanyMatchingGiftFlag"
                .ColumnName = "COMPANY_HAS_MATCHING_GIFT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Company Matching Gift"
                .Description = "Company Matching Gift"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "YES_NO"
            End With

            oSchema.Add(oCompanyMatchingGiftFlag)

            ''''-------------------------------------------------------------
            ''''-- Company Sponsorship Interest
            ''''--------------------------------------------------------------
            Dim oCompanySponsorshipInterestFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
            ' Company sponsorship interest flag, defaulting to False.
            With oCompanySponsorshipInterestFlag

                .Name = "CompanySponsorshipInterestFlag"
                .ColumnName = "COMPANY_SPONSORSHIP_INTEREST_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Company Sponsorship Interest"
                .Description = "Company Sponsorship Interest"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "YES_NO"
            End With

            oSchema.Add(oCompanySponsorshipInterestFlag)

            ''''------------------------------------------------------------
            'DISPLAY_NAME_CONSENT_FLAG
            ''''-------------------------------------------------------------
            Dim DisplayNameConsentFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
            ' The three display flags that follow each default to False; they are declared through
            ' variables without the o prefix used elsewhere, but are added to the schema in the
            ' same way.
            With DisplayNameConsentFlag
                .Name = "DisplayNameConsentFlag"
                .ColumnName = "DISPLAY_NAME_CONSENT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Display Name Consent"
                .Description = "Display Name Consent"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(DisplayNameConsentFlag)

            ''''------------------------------------------------------------
            'DISPLAY_DONATIONS_ONLINE_FLAG
            ''''-------------------------------------------------------------
            Dim DisplayDonationsOnlineFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
            With DisplayDonationsOnlineFlag
                .Name = "DisplayDonationsOnlineFlag"
                .ColumnName = "DISPLAY_DONATIONS_ONLINE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Display Donations Online "
                .Description = "Display Donations Online "
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(DisplayDonationsOnlineFlag)

            ''''------------------------------------------------------------
            'DISPLAY_DONATION_AMOUNTS_FLAG
            ''''-------------------------------------------------------------
            Dim DisplayDonationAmountsFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
            With DisplayDonationAmountsFlag
                .Name = "DisplayDonationAmountsFlag"
                .ColumnName = "DISPLAY_DONATION_AMOUNTS_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Display Donation Amounts"
                .Description = "Display Donation Amounts"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(DisplayDonationAmountsFlag)


            ''''----------------------------------------------------
            ''PRIMARY_BID_NO_FLAG
            ''''----------------------------------------------------
            Dim oPrimaryBidNumber As New CALNENIX.API.Core.BooleanValuePropertyInfo
            ' Marks whether BidNumber is the primary bid number; it is a flag only and holds no
            ' number itself.
            With oPrimaryBidNumber

                .Name = "PrimaryBidNumberFlag"
                .ColumnName = "PRIMARY_BID_NO_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Primary Bid Number"
                .Description = "Primary Bid Number Flag"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "YES_NO"


            End With

            oSchema.Add(oPrimaryBidNumber)

            ''''-------------------------------------------------------------
            '' AVAILABLE_TO_WEB_FLAG
            ''''--------------------------------------------------------------

            Dim oAvailableToWebFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
            ' Available-to-web flag, defaulting to False.
            With oAvailableToWebFlag

                .Name = "AvailableToWebFlag"
                .ColumnName = "AVAILABLE_TO_WEB_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Available To Web"
                .Description = "Available To Web Flag"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "YES_NO"


            End With

            oSchema.Add(oAvailableToWebFlag)

            ''''------------------------------------------------------------
            'HEAD_OF_HOUSEHOLD_FLAG
            ''''-------------------------------------------------------------
            Dim HeadOfHouseholdFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
            ' Unlike every other YES_NO flag in this schema, it sets no DefaultValue, so a new
            ' row's value is left to the property info's own default.
            With HeadOfHouseholdFlag
                .Name = "HeadOfHouseholdFlag"
                .ColumnName = "HEAD_OF_HOUSEHOLD_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Head Of Household"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(HeadOfHouseholdFlag)

            'REGISTRANT_URL
            Dim oRegistrantURL As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Registrant URL limited to 150 characters; no capitalization rule is applied, so its
            ' casing is kept.
            With oRegistrantURL

                .Name = "RegistrantURL"
                .ColumnName = "REGISTRANT_URL"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Registrant URL"
                .Description = "Registrant URL"
                .IsValueType = True
                .MaxLength = 150
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "URL"

            End With

            oSchema.Add(oRegistrantURL)

            'REGISTRANT_NAME
            Dim oRegistrantName As New CALNENIX.API.Core.StringValuePropertyInfo
            ' The only required free-text field apart from AddedBy, limited to 80 characters.
            With oRegistrantName

                .Name = "RegistrantName"
                .ColumnName = "REGISTRANT_NAME"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Registrant Name"
                .Description = "Registrant Name"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 80
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "varchar"

            End With

            oSchema.Add(oRegistrantName)

            ''''--------------------------------------------------------------
            '' ORG_ID
            ''''--------------------------------------------------------------
            Dim oOrganizationId As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Organization code: uppercase, at most 8 characters; it shares the ORG type reference
            ' with OrganizationUnitId.
            With oOrganizationId

                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Organization"
                .Description = "Organization"
                .IsValueType = True
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "ORG"
            End With

            oSchema.Add(oOrganizationId)

            ''''--------------------------------------------------------------
            '' ORG_UNIT_ID
            ''''--------------------------------------------------------------
            Dim oOrganizationUnitId As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Organization unit code with the same length and capitalization rules as
            ' OrganizationId.
            With oOrganizationUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Organization Unit"
                .Description = "Organization Unit"
                .IsValueType = True
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "ORG"
            End With
            oSchema.Add(oOrganizationUnitId)

            ''''------------------------------------------------------------
            'REGISTERED_AS_FORMAL
            ''''------------------------------------------------------------
            Dim oRegisteredAsFormal As New CALNENIX.API.Core.StringValuePropertyInfo

            ' Free-text field of up to 255 characters, separate from the RegisteredAsCode lookup
            ' below.
            With oRegisteredAsFormal
                .Name = "RegisteredAsFormal"
                .ColumnName = "REGISTERED_AS_FORMAL"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Registered As Formal"
                .Description = "Registered As Formal"
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "LONG_DESCRIPTION"
            End With

            oSchema.Add(oRegisteredAsFormal)


            ''''------------------------------------------------------------
            'REGISTERED_AS_INFORMAL
            ''''------------------------------------------------------------
            Dim oRegisteredAsInformal As New CALNENIX.API.Core.StringValuePropertyInfo

            ' Informal counterpart of RegisteredAsFormal, with the same 255-character limit.
            With oRegisteredAsInformal
                .Name = "RegisteredAsInformal"
                .ColumnName = "REGISTERED_AS_INFORMAL"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Registered As Informal"
                .Description = "Registered As Informal"
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = Enumerations.AccessModifiers.Full
                .TypeRef = "LONG_DESCRIPTION"
            End With

            oSchema.Add(oRegisteredAsInformal)


            ' ''''------------------------------------------------------------
            ' ''REGISTERED AS  'PARTICIPATION_STATUS [Formal or Informal]
            ''''------------------------------------------------------------
            Dim oRegisteredAsCode As New CALNENIX.API.Core.CodePropertyInfo
            ' Code property whose values come from the PARTICIPATION_STATUS list of the FND
            ' subsystem; it is typed as AppCode rather than String.
            With oRegisteredAsCode
                .Name = "RegisteredAsCode"
                .ColumnName = "REGISTERED_AS_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Registered As"
                .Description = "Registered  As"
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.Full
                ' The two CodeParameters choose which code list backs the property; changing
                ' either string points the property at another list.
                .Parameters.Add(New CodeParameter("SUBSYSTEM", "FND", False))
                .Parameters.Add(New CodeParameter("TYPE", "PARTICIPATION_STATUS", False))
            End With

            oSchema.Add(oRegisteredAsCode)

            ' ''''------------------------------------------------------------
            ' ''SHIRT SIZE FOR WALKER
            ''''------------------------------------------------------------
            Dim oShirtSizeCode As New CALNENIX.API.Core.CodePropertyInfo
            ' Shirt size code taken from the SHIRT_SIZE list of the FND subsystem; its caption is
            ' "Type".
            With oShirtSizeCode
                .Name = "ShirtSizeCode"
                .ColumnName = "SHIRT_SIZE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Type"
                .Description = "Shirt Size Code"
                .AccessModifier = Enumerations.AccessModifiers.Full
                .Parameters.Add(New CodeParameter("Type", "SHIRT_SIZE", False))
                .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
            End With

            oSchema.Add(oShirtSizeCode)

            ''''------------------------------------------------------------
            'RegistrantStatus 'REGISTRANT_STATUS ['Active','Not Active ', 'NO APP ']
            ''''------------------------------------------------------------
            Dim oRegisteredStatusCode As New CALNENIX.API.Core.CodePropertyInfo
            ' Registrant status code taken from the REGISTRANT_STATUS list of the FND subsystem;
            ' it is one of the three advanced-search properties.
            With oRegisteredStatusCode
                .Name = "RegistrantStatusCode"
                .ColumnName = "REGISTRANT_STATUS_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Status"
                .Description = ""
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.Full
                .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
                .Parameters.Add(New CodeParameter("Type", "REGISTRANT_STATUS", False))
            End With

            oSchema.Add(oRegisteredStatusCode)

            ''''------------------------------------------------------------
            'BID_NUMBER_CONTROL_CODE
            ''''------------------------------------------------------------
            Dim oBidNumberControlCode As New CALNENIX.API.Core.CodePropertyInfo
            ' Bid number control code taken from the BID_NUMBER_CONTROL list of the FND subsystem.
            With oBidNumberControlCode
                .Name = "BidNumberControlCode"
                .ColumnName = "BID_NUMBER_CONTROL_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Bid Number Control"
                .Description = "Bid Number Control"
                .AccessModifier = Enumerations.AccessModifiers.Full
                .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
                .Parameters.Add(New CodeParameter("Type", "BID_NUMBER_CONTROL", False))
            End With

            oSchema.Add(oBidNumberControlCode)

            ''''------------------------------------------------------------------------------
            '''' Child
            ''''------------------------------------------------------------------------------

            Dim oCustomerDemographics As New CALNENIX.API.Core.ListPropertyInfo
            ' Child list of customer demographics, joined on the two-part customer reference
            ' rather than on the registrant key.
            With oCustomerDemographics

                .Name = "CustomerDemographics"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerDemographics)
                .PropertyType = Enumerations.PropertyTypeEnum.ChildList
                .Caption = "Customer Demographics"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerDemographics)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Each RelationshipPair matches a property on this registrant with a property on
                ' the target; both customer-key halves must match for a row to belong.
                .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.Both))
                .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.Both))
                ' Declared as Containment, unlike the Reference relationships used for team,
                ' customer and event-detail lookups.
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Containment
                .AccessModifier = Enumerations.AccessModifiers.Full

            End With

            oSchema.Add(oCustomerDemographics)

            '------------------------------
            '' Walk Team Details
            ''----------------------------
            Dim oFundEventWalkTeam As New CALNENIX.API.Core.ListPropertyInfo
            ' Team of the registrant; MaxOccurs 1 allows at most one team object for each
            ' registrant.
            With oFundEventWalkTeam

                .Name = "FundEventWalkTeam"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeam)
                .PropertyType = Enumerations.PropertyTypeEnum.ChildList
                .Caption = "Fund Event Walk Team"
                .Description = "Fund Event Walk Team"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeams)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Joins on FundRaisingEventTeamId alone, so changing that value points the
                ' registrant at a different team.
                .Relationship.Add(New RelationshipPair("FundRaisingEventTeamId", "FundRaisingEventTeamId", True, Enumerations.ValuePropogationFlags.Both))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
                .AccessModifier = Enumerations.AccessModifiers.Full

            End With

            oSchema.Add(oFundEventWalkTeam)

            ''''-----------------------------------------------------------------------------------------------------
            ''''--- Walker  customer demograhic info
            ''''-----------------------------------------------------------------------------------------------------

            Dim oRegistrantCustomerInfo As New CALNENIX.API.Core.ListPropertyInfo
            ' The registrant's own customer record, with at most one allowed; it uses the same
            ' two-part key as CustomerDemographics but is a Reference, not Containment.
            With oRegistrantCustomerInfo

                .Name = "RegistrantCustomerInfo"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = Enumerations.PropertyTypeEnum.ChildList
                .Caption = "Registrant Customer Info"
                .Description = "Registrant Customer Info"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.Both))
                .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.Both))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
                .AccessModifier = Enumerations.AccessModifiers.Full

            End With

            oSchema.Add(oRegistrantCustomerInfo)

            ''''------------------------------------------------------------------------------
            ''''--- Prize Awards Collection For Walkers
            ''''
            ''''------------------------------------------------------------------------------
            Dim oFundraisingEventPrizeAwards As New CALNENIX.API.Core.ListPropertyInfo
            ' Prize awards held for the registrant, joined on the registrant key and declared as
            ' Containment.
            With oFundraisingEventPrizeAwards

                .Name = "PrizeAwards"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrizeAwards)
                .PropertyType = Enumerations.PropertyTypeEnum.ChildList
                .Caption = "Prize Awards"
                .Description = "Prize Awards"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrizeAwards)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("FundRaisingEventRegistrantId", "FundRaisingEventRegistrantId", True, Enumerations.ValuePropogationFlags.Both))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Containment
                .AccessModifier = Enumerations.AccessModifiers.Full

            End With

            oSchema.Add(oFundraisingEventPrizeAwards)

            ''''------------------------------------------------------------------------------
            ''''--- Team Captain for Team Walker
            ''''
            ''''------------------------------------------------------------------------------
            Dim oFundraisingRegistrantcaptain As New CALNENIX.API.Core.ListPropertyInfo
            ' Self-referencing relationship: the target is the same IFundRaisingEventRegistrants
            ' collection type, so the captain is itself a registrant.
            With oFundraisingRegistrantcaptain

                .Name = "RegistrantTeamCaptain"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant)
                .PropertyType = Enumerations.PropertyTypeEnum.ChildList
                .Caption = "Registrant Team Captain"
                .Description = "Registrant Team Captain"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Maps this row's TeamCaptainRegistrantId to the captain's
                ' FundRaisingEventRegistrantId; for example, a value of 42 selects the registrant
                ' whose key is 42.
                .Relationship.Add(New RelationshipPair("TeamCaptainRegistrantId", "FundRaisingEventRegistrantId", True, Enumerations.ValuePropogationFlags.Both))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
                .AccessModifier = Enumerations.AccessModifiers.Full

            End With

            oSchema.Add(oFundraisingRegistrantcaptain)

            '''''----------------------------------------------------------------------------
            ''''' Fund Event Detail Info
            '''''-----------------------------------------------------------------------
            Dim oFundEventDetail As New CALNENIX.API.Core.ListPropertyInfo
            ' Event detail the registrant belongs to, with at most one allowed, joined on
            ' FundRaisingEventDetailId.
            With oFundEventDetail

                .Name = "FundEventDetail"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail)
                .PropertyType = Enumerations.PropertyTypeEnum.ChildList
                .Caption = "Fund Event Detail"
                .Description = "Fund Event Detail"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True, Enumerations.ValuePropogationFlags.Both))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
                .AccessModifier = Enumerations.AccessModifiers.Full

            End With

            oSchema.Add(oFundEventDetail)

            ''''----------------------------------------------------------------------------
            ''''' Registrant Team Info displayed in Registrant Details
            ''''-----------------------------------------------------------------------
            Dim EventTeamLinkInfo As New CALNENIX.API.Core.ListPropertyInfo
            ' Team link for the registrant's event and team; both pairs must match, so a
            ' registrant with a team but a different event detail finds no link.
            With EventTeamLinkInfo

                .Name = "EventTeamLinkInfo"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLink)
                .PropertyType = Enumerations.PropertyTypeEnum.ChildList
                .Caption = "Event Team Link Info"
                .Description = "Even team Link Info"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinks)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Pairs are listed as event detail first, then team, and both properties keep the
                ' same name on each side.
                .Relationship.Add(New RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True, Enumerations.ValuePropogationFlags.Both))
                .Relationship.Add(New RelationshipPair("FundRaisingEventTeamId", "FundRaisingEventTeamId", True, Enumerations.ValuePropogationFlags.Both))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
                .AccessModifier = Enumerations.AccessModifiers.Full

            End With

            oSchema.Add(EventTeamLinkInfo)

            Dim oFundRaisingWalkerTransactions As New CALNENIX.API.Core.ListPropertyInfo
            ' Walker transactions from a view list; the target names its key RegistrantId, not
            ' FundRaisingEventRegistrantId.
            With oFundRaisingWalkerTransactions

                .Name = "WalkerTransactions"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsViewList)
                .PropertyType = Enumerations.PropertyTypeEnum.ChildList
                .Caption = "Walker Transactions"
                .Description = "Walker  Transactions"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsViewList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' The property names differ across the join: this side's
                ' FundRaisingEventRegistrantId is compared with the target's RegistrantId.
                .Relationship.Add(New RelationshipPair("FundRaisingEventRegistrantId", "RegistrantId", True, Enumerations.ValuePropogationFlags.Both))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
                .AccessModifier = Enumerations.AccessModifiers.Full

            End With

            oSchema.Add(oFundRaisingWalkerTransactions)

            '''''----------------------------------------------------------------------------
            ''''' Product Map List
            '''''-----------------------------------------------------------------------
            Dim oEventProductMapList As New CALNENIX.API.Core.ListPropertyInfo
            ' Product maps for the registrant's event detail, so registrants that share a
            ' FundRaisingEventDetailId relate to the same maps.
            With oEventProductMapList

                .Name = "ProductMapList"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMaps)
                .PropertyType = Enumerations.PropertyTypeEnum.ChildList
                .Caption = "Product Map List"
                .Description = "Product Map List"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMaps)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True, Enumerations.ValuePropogationFlags.Both))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
                .AccessModifier = Enumerations.AccessModifiers.Full

            End With

            oSchema.Add(oEventProductMapList)

            '''''----------------------------------------------------------------------------
            ''''' Fund Event Walk Relationship
            '''''-----------------------------------------------------------------------
            Dim oFundEventRealtionship As New CALNENIX.API.Core.ListPropertyInfo
            ' Event relationships from a view list, joined by registrant key to the target's
            ' RegistrantId just like WalkerTransactions.
            With oFundEventRealtionship

                .Name = "FundEventRelationships"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRelationshipViewList)
                .PropertyType = Enumerations.PropertyTypeEnum.ChildList
                .Caption = "Fund Event Relationships"
                .Description = "Fund Event Relationships"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRelationshipViewList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("FundRaisingEventRegistrantId", "RegistrantId", True, Enumerations.ValuePropogationFlags.Both))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Reference
                .AccessModifier = Enumerations.AccessModifiers.Full

            End With

            oSchema.Add(oFundEventRealtionship)

            '''''----------------------------------------------------------------------------
            ''''' Fund Event Details
            '''''-----------------------------------------------------------------------

            Dim oFundRaisingEventRegistrantDetails As New CALNENIX.API.Core.ListPropertyInfo

            ' Registrant detail rows, declared as Containment and joined on the registrant key;
            ' its Type and target interface are the same collection interface.
            With oFundRaisingEventRegistrantDetails
                .Name = "FundRaisingEventRegistrantDetails"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantDetails)
                .PropertyType = Enumerations.PropertyTypeEnum.ChildList
                .Caption = "FundRaising Event Registrant Details"
                .Description = "FundRaising Event Registrant Details"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("FundRaisingEventRegistrantId", "FundRaisingEventRegistrantId", True, Enumerations.ValuePropogationFlags.Both))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Containment
                .AccessModifier = Enumerations.AccessModifiers.Full
            End With

            oSchema.Add(oFundRaisingEventRegistrantDetails)

            ''''-----------------------------------------------------------------------------
            '''''----IS WALKER USED FOR TRANSFER WALKER BW/T POPUP-----------
            '''''----------------------------------------------------------------------------

            Dim oIsTeamWalker As New CALNENIX.API.Core.BooleanValuePropertyInfo
            ' From here on, the properties set no ColumnName, so none of them names a column of
            ' FND_EVENT_REGISTRANT.
            With oIsTeamWalker

                .Name = "IsTeamWalker"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "IsTeamWalker"
                .Description = "IsTeamWalker"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full

            End With

            oSchema.Add(oIsTeamWalker)

            ' ''''------------------------------------------------------------
            'CITY  Walker Demographic Info 
            ''''------------------------------------------------------------

            Dim oCity As New CALNENIX.API.Core.StringValuePropertyInfo
            ' City, State, PostalCode, Address1 and Address2 are plain strings with no length
            ' limit or capitalization rule, unlike the column-backed strings above.
            With oCity

                .Name = "City"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "City"
                .Description = "City"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full
            End With

            oSchema.Add(oCity)

            ''''------------------------------------------------------------
            'State Walker Demographic Info 
            ''''------------------------------------------------------------

            Dim oState As New CALNENIX.API.Core.StringValuePropertyInfo
            With oState

                .Name = "State"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "State"
                .Description = "State"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full
            End With

            oSchema.Add(oState)

            ''''------------------------------------------------------------
            ''POSTAL CODE  Walker Demographic Info 
            ''''------------------------------------------------------------

            Dim oPostalCode As New CALNENIX.API.Core.StringValuePropertyInfo
            With oPostalCode

                .Name = "PostalCode"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Postal Code"
                .Description = "Postal Code"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full
            End With

            oSchema.Add(oPostalCode)


            ''''------------------------------------------------------------
            'ADDRESS1  Walker Demographic Info 
            ''''------------------------------------------------------------

            Dim oAddress1 As New CALNENIX.API.Core.StringValuePropertyInfo
            With oAddress1

                .Name = "Address1"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Address1"
                .Description = "Address1"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full
            End With

            oSchema.Add(oAddress1)

            ''''------------------------------------------------------------
            'ADDRESS2  Walker Demographic Info 
            ''''------------------------------------------------------------

            Dim oAddress2 As New CALNENIX.API.Core.StringValuePropertyInfo
            With oAddress2

                .Name = "Address2"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Address2"
                .Description = "Address2"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full
            End With

            oSchema.Add(oAddress2)

            ''''------------------------------------------------------------
            'Individual Walker        
            ''''------------------------------------------------------------

            Dim oIndividualWalker As New CALNENIX.API.Core.BooleanValuePropertyInfo
            ' Individual walker flag with no column and no default.
            With oIndividualWalker

                .Name = "IndividualWalker"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Individual Walker"
                .Description = "Individual Walker"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full
            End With

            oSchema.Add(oIndividualWalker)

            ''''------------------------------------------------------------
            'Company Name
            ''''------------------------------------------------------------

            Dim oCompanyName As New CALNENIX.API.Core.StringValuePropertyInfo
            ' CompanyName, TeamCaptainName and PrimaryEmployerName are free strings with no column
            ' or limits.
            With oCompanyName

                .Name = "CompanyName"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Company Name"
                .Description = "Company Name"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full
            End With

            oSchema.Add(oCompanyName)

            ''''------------------------------------------------------------
            'TeamCaptainName
            ''''------------------------------------------------------------

            Dim oTeamCaptainName As New CALNENIX.API.Core.StringValuePropertyInfo
            With oTeamCaptainName

                .Name = "TeamCaptainName"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Team Captain Name"
                .Description = "Team Captain Name"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full
            End With

            oSchema.Add(oTeamCaptainName)

            ''''------------------------------------------------------------
            'PrimaryEmployerName
            ''''------------------------------------------------------------

            Dim oPrimaryEmployerName As New CALNENIX.API.Core.StringValuePropertyInfo
            With oPrimaryEmployerName

                .Name = "PrimaryEmployerName"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Primary Employer Name"
                .Description = "Primary Employer Name"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full
            End With

            oSchema.Add(oPrimaryEmployerName)

            ''''------------------------------------------------------------
            'EVENT_NAME
            ''''------------------------------------------------------------

            Dim oEventName As New CALNENIX.API.Core.StringValuePropertyInfo
            ' Event name, held in the schema without a column.
            With oEventName

                .Name = "EventName"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Event Name"
                .Description = "Event Name"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full
            End With

            oSchema.Add(oEventName)

            ' Holds a whole ICodeList object rather than a single value, declared through
            ' ObjectValuePropertyInfo.
            Dim oAddressTypeCodeList As New CALNENIX.API.Core.ObjectValuePropertyInfo
            With oAddressTypeCodeList
                'Name of the Property
                .Name = "AddressTypeCodeList"
                ' Interface type of the Codes
                .Type = GetType(CALNENIX.API.Core.ICodeList)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                'Caption
                .Caption = "Address Type Code"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full
            End With

            oSchema.Add(oAddressTypeCodeList)

            'ADDRESS
            Dim oAddressTypeCode As New CALNENIX.API.Core.StringValuePropertyInfo

            ' Single address type code kept as a plain String, separate from the list object
            ' above.
            With oAddressTypeCode
                .Name = "AddressTypeCode"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "AddressTypeCode"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full
            End With

            oSchema.Add(oAddressTypeCode)

            ''''------------------------------------------------------------
            'Is Active
            ''''------------------------------------------------------------

            Dim oIsActive As New CALNENIX.API.Core.BooleanValuePropertyInfo
            ' Active flag with no column and no default; it is independent of
            ' RegistrantStatusCode.
            With oIsActive

                .Name = "IsActive"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Active"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full

            End With

            oSchema.Add(oIsActive)

            ''''------------------------------------------------------------
            'Move Team
            ''''------------------------------------------------------------

            Dim oMoveTeamId As New CALNENIX.API.Core.LongValuePropertyInfo
            ' The Move-prefixed properties from here through MoveCaptainID are values without
            ' columns; this one is a team id with no range limits.
            With oMoveTeamId

                .Name = "MoveTeamId"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Move Team Id"
                .Description = "Move Team Id"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full

            End With

            oSchema.Add(oMoveTeamId)

            ''''------------------------------------------------------------
            'IsAmountDistributedByTeam       
            ''''------------------------------------------------------------

            Dim oIsAmountDistributedByTeam As New CALNENIX.API.Core.BooleanValuePropertyInfo
            With oIsAmountDistributedByTeam

                .Name = "IsAmountDistributedByTeam"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "IsAmountDistributedByTeam"
                .Description = "Returns Whethere Amount is Distributed By Team or not"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full

            End With

            oSchema.Add(oIsAmountDistributedByTeam)

            'CREDIT_AMOUNT
            Dim oCreditAmount As New CALNENIX.API.Core.DecimalValuePropertyInfo
            ' Credit amount as a Decimal with no default.
            With oCreditAmount

                .Name = "CreditAmount"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Credit Amount"
                .Description = "Credit Amount"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full
            End With
            oSchema.Add(oCreditAmount)

            'MoveFndEventDetailID
            Dim oFndEventDetailID As New CALNENIX.API.Core.LongValuePropertyInfo
            With oFndEventDetailID

                .Name = "MoveFndEventDetailID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Move Fnd Event Detail Id"
                .Description = "Move Fnd Event Detail Id"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full
            End With

            oSchema.Add(oFndEventDetailID)

            'MoveRegisteredAsList
            Dim oRegisteredAsList As New CALNENIX.API.Core.ObjectValuePropertyInfo
            ' Another ICodeList holder, with empty caption and description.
            With oRegisteredAsList
                .Name = "MoveRegisteredAsList"
                .Type = GetType(CALNENIX.API.Core.ICodeList)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = ""
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full


            End With

            oSchema.Add(oRegisteredAsList)


            'MoveRegisteredAs
            Dim oMoveRegisteredAs As New CALNENIX.API.Core.StringValuePropertyInfo
            With oMoveRegisteredAs

                .Name = "MoveRegisteredAs"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "RegisteredAs"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full
            End With
            oSchema.Add(oMoveRegisteredAs)

            'MoveTeamCaptainFlag
            Dim oMoveTeamCaptainFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
            ' Second team-captain flag, separate from the column-backed TeamCaptainFlag, with no
            ' default.
            With oMoveTeamCaptainFlag

                .Name = "MoveTeamCaptainFlag"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "I am A Team Captain"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full
            End With
            oSchema.Add(oMoveTeamCaptainFlag)

            ''''------------------------------------------------------------
            'MoveTeamNumOfWalkers         
            ''''------------------------------------------------------------
            Dim oMoveTeamNumOfWalkers As New CALNENIX.API.Core.LongValuePropertyInfo
            ' Walker count held as a Long with no range limits.
            With oMoveTeamNumOfWalkers

                .Name = "MoveTeamNumOfWalkers"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Num Of Walkers"
                .Description = "Num Of Walkers"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full

            End With

            oSchema.Add(oMoveTeamNumOfWalkers)
            ''''------------------------------------------------------------
            'MoveTeamNumOfCaptains          
            ''''------------------------------------------------------------

            Dim oMoveTeamNumOfCaptains As New CALNENIX.API.Core.LongValuePropertyInfo
            With oMoveTeamNumOfCaptains

                .Name = "MoveTeamNumOfCaptains"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Num Of Captains"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full

            End With

            oSchema.Add(oMoveTeamNumOfCaptains)

            'MoveTeamCaptainList 
            Dim oMoveTeamcaptainList As New CALNENIX.API.Core.ObjectValuePropertyInfo
            ' Holds a whole IFundRaisingEventRegistrants collection as a single value, so one
            ' registrant can carry a list of other registrants.
            With oMoveTeamcaptainList

                .Name = "MoveTeamCaptainList"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "CaptainList"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full
            End With
            oSchema.Add(oMoveTeamcaptainList)

            'LeadName
            Dim oLeadName As New CALNENIX.API.Core.StringValuePropertyInfo
            With oLeadName

                .Name = "LeadName"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Lead Name"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full
            End With
            oSchema.Add(oLeadName)


            ' MoveWalkerGoalAmount
            Dim oMoveWalkerGoalAmount As New CALNENIX.API.Core.ObjectValuePropertyInfo
            ' Declared through ObjectValuePropertyInfo although its Type is Decimal, unlike
            ' GoalAmount which uses DecimalValuePropertyInfo.
            With oMoveWalkerGoalAmount
                .Name = "MoveWalkerGoalAmount"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Goal Amount"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full
            End With
            oSchema.Add(oMoveWalkerGoalAmount)


            ' MoveCaptainID
            Dim MoveCaptainID As New CALNENIX.API.Core.LongValuePropertyInfo
            With MoveCaptainID
                .Name = "MoveCaptainID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = ""
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full
            End With
            oSchema.Add(MoveCaptainID)

            ' Selection flag with no column that defaults to False, so a new item starts
            ' unselected.
            Dim SelectRegistrant As New CALNENIX.API.Core.BooleanValuePropertyInfo
            With SelectRegistrant
                .Name = "SelectRegistrant"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Select"
                .Description = "Select"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full
                .DefaultValue = False
            End With
            oSchema.Add(SelectRegistrant)

            'This property is used for getting all Prize on registrants collection for Web
            Dim oQualifiedPrizeDetails As New CALNENIX.API.Core.ObjectValuePropertyInfo()
            ' Holds an IFundRaisingEventPrizes collection as one value; NonQualifiedPrizeDetails
            ' below has the same type and description.
            With oQualifiedPrizeDetails
                .Name = "QualifiedPrizeDetails"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrizes)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "QualifiedPrizeDetails"
                .Description = "This property is used for getting all Prize on registrants collection for Web"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full
            End With

            oSchema.Add(oQualifiedPrizeDetails)

            'This property is used for getting all Prize on registrants collection for Web
            Dim oNonQualifiedPrizeDetails As New CALNENIX.API.Core.ObjectValuePropertyInfo()
            With oNonQualifiedPrizeDetails
                .Name = "NonQualifiedPrizeDetails"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrizes)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "NonQualifiedPrizeDetails"
                .Description = "This property is used for getting all Prize on registrants collection for Web"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full
            End With

            oSchema.Add(oNonQualifiedPrizeDetails)

            'Amount Received 
            Dim oAmountReceived As New CALNENIX.API.Core.DecimalValuePropertyInfo
            ' The amount properties that follow have no column; their values come from outside
            ' this schema and none of them is computed here.
            With oAmountReceived

                .Name = "AmountReceived"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Amount Received"
                .Description = "Amount Received"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full

            End With

            oSchema.Add(oAmountReceived)
            '----------------------------------------------------------------------------------------------------------------------

            'Matching Gifts Received
            Dim TotalCalc As New CALNENIX.API.Core.DecimalValuePropertyInfo
            ' The variable is named TotalCalc, but the property it adds is MatchingGiftsReceived.
            With TotalCalc
                .Name = "MatchingGiftsReceived"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Matching Gifts Received"
                .Description = "Matching Gifts Received"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full
            End With
            oSchema.Add(TotalCalc)

            'TotalReceived 
            Dim oTotalReceived As New CALNENIX.API.Core.DecimalValuePropertyInfo
            ' Total received as a Decimal with no default; no formula connects it to
            ' AmountReceived or MatchingGiftsReceived in this schema.
            With oTotalReceived

                .Name = "TotalReceived"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Total Received"
                .Description = "Total Received"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full

            End With

            oSchema.Add(oTotalReceived)

            'Money Outstanding 
            Dim oMoneyOutStanding As New CALNENIX.API.Core.DecimalValuePropertyInfo
            ' Outstanding money with no default; MatchingGiftsOutstanding below is declared the
            ' same way.
            With oMoneyOutStanding

                .Name = "MoneyOutStanding"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Money OutStanding"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full

            End With

            oSchema.Add(oMoneyOutStanding)

            'Matching Gift Outstanding'
            Dim oMatchingGiftsOutstanding As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With oMatchingGiftsOutstanding

                .Name = "MatchingGiftsOutstanding"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Matching Gifts Outstanding"
                .Description = "Matching Gifts Outstanding"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full

            End With

            oSchema.Add(oMatchingGiftsOutstanding)

            'Registrant Captain Name 
            Dim oRegistrantCaptainName As New CALNENIX.API.Core.StringValuePropertyInfo
            With oRegistrantCaptainName

                .Name = "RegistrantCaptainName"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Captain Name"
                .Description = "Registrant Captain Name"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full

            End With

            oSchema.Add(oRegistrantCaptainName)
            ''''------------------------------------------------------------
            'GoalPercentage
            ''''------------------------------------------------------------
            Dim oGoalPercentage As New CALNENIX.API.Core.DecimalValuePropertyInfo
            ' Goal percentage as a Decimal with no column and no default.
            With oGoalPercentage

                .Name = "GoalPercentage"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Gaol Vs Actual"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full

            End With

            oSchema.Add(oGoalPercentage)

            ' Unlike the other amount values without columns, it sets a DefaultValue of 0.
            Dim oNetReceivable As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With oNetReceivable

                .Name = "NetReceivable"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Net Receivable"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full
                .DefaultValue = 0
            End With

            oSchema.Add(oNetReceivable)

            ' Prize option code list held as an ICodeList object.
            Dim oFndPrizeOptionList As New CALNENIX.API.Core.ObjectValuePropertyInfo
            With oFndPrizeOptionList
                'Name of the Property
                .Name = "FndPrizeOptionList"
                ' Interface type of the Codes
                .Type = GetType(CALNENIX.API.Core.ICodeList)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                'Caption
                .Caption = "Prize Option List"
                .Description = "Prize Option List"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full
            End With

            oSchema.Add(oFndPrizeOptionList)

            ' Offline donation total shown under the caption "Other Donations".
            Dim oTotalOfflineDonationsRec As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With oTotalOfflineDonationsRec

                .Name = "TotalOfflineDonationsRec"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Other Donations"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Full

            End With

            oSchema.Add(oTotalOfflineDonationsRec)
            ' Registers the completed schema; every property added above takes part only because
            ' it went into oSchema before this line.
            Me.Schemas.Add(oSchema)

        End Sub
        ''' <summary>
        ''' Shared helper that returns binding descriptors for the item type. It resolves the type
        ''' again through GetAPITypeForInterface, because a Shared method cannot read the _ItemType
        ''' field.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim oType As System.Type
            Dim oMethodInfo As System.Reflection.MethodInfo

            oType = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrant))

            ' Looks for a public static PropertyDescriptors method on the resolved type;
            ' FlattenHierarchy also finds one declared on a base class.
            oMethodInfo = oType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)

            ' When no such method exists, the standard TypeDescriptor property list of the type is
            ' returned; otherwise the static method is invoked with no target and no arguments,
            ' and its result is cast to PropertyDescriptorCollection.
            If oMethodInfo Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
            Else
                ' Call the class-specific PropertyDescriptors method.
                Return DirectCast(oMethodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If

        End Function
    End Class

End Namespace
