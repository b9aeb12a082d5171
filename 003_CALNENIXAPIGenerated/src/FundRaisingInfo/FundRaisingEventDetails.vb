' Declares a bindable, serializable list of fund raising event detail items whose shape is
' described by metadata rather than by fields. InitializeClass sets the list name and resolves the
' concrete list and item types from their interfaces through [Global].App. InitializeSchema then
' describes one item: the stored columns of FND_EVENT_DETAIL, coded lookups, links to related
' lists and values with no column. Because InitializeSchema names its schema from _ListInterface,
' it relies on InitializeClass having set that field. The typed members cast to and from
' IFundRaisingEventDetail around the untyped base collection, Fill(id) narrows the shared Filter
' before the base load, and the shared PropertyDescriptors describes a single item for binding.
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX

Namespace FundRaisingInfo

    ''' <summary>
    ''' A typed, bindable collection of fund raising event details backed by FND_EVENT_DETAIL. The
    ''' schema built below declares its columns, code lookups, child lists and unbound values.
    ''' </summary>
    <Serializable(),
        System.ComponentModel.Bindable(True),
         System.ComponentModel.ListBindable(True),
        System.ComponentModel.Description("A collection of Fund Raising Event Detail objects")> _
        Public Class FundRaisingEventDetails
        Inherits Core.BusinessObjectCollection
        Implements IFundRaisingEventDetails

#Region " New "
        ''' <summary>
        ''' This constructor sets nothing itself. In this class, the list's name, interfaces and
        ''' schema are set only by the overridden InitializeClass and InitializeSchema, and the
        ''' other constructors also hand their arguments straight to the base class.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' The organization and organization unit ids pass straight to the base class.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        ''' <summary>
        ''' Creates the list as a named member of a parent business object. If the name given here
        ''' ends up in Me.Name, InitializeClass keeps it and replaces only an empty name with
        ''' FundRaisingEventDetails.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
        ''' <summary>
        ''' Deserialization constructor; it passes the serialized state straight to the base class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

#Region " Initialize "
        ''' <summary>
        ''' Sets the name, namespace, list and item interfaces, and their resolved types. The type
        ''' lookups depend on the interfaces being assigned first.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Name
            If (Me.Name.Length = 0) Then Me.Name = "FundRaisingEventDetails"

            ' CALNENIX Namespace
            CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo

            ' List Interface
            Me._ListInterface = GetType(IFundRaisingEventDetails)

            ' List API Type
            Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)

            ' Item Interface
            Me._ItemInterface = GetType(IFundRaisingEventDetail)

            ' Item Type
            Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)

        End Sub
#End Region

#Region " Public Properties "
        ''' <summary>
        ''' Default makes this the indexer, so list(2) and list.Item(2) both reach it. The bounds
        ''' come from the base Items collection. DirectCast requires the stored element to implement
        ''' IFundRaisingEventDetail, and an element that does not raises InvalidCastException
        ''' instead of returning Nothing.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingEventDetail Implements IFundRaisingEventDetails.Item
            Get
                ' Any index below zero, or at or past Items.Count, returns Nothing instead of
                ' raising an exception. Callers that walk the list by index must check for
                ' Nothing. For a list of 3 items, indexes 0 to 2 return items, while -1 and 3
                ' return Nothing. And does not short-circuit, so both comparisons always run;
                ' neither has side effects.
                Return If(nIndex >= 0 And nIndex < Items.Count, DirectCast(MyBase.Item(nIndex), IFundRaisingEventDetail), Nothing)
            End Get
        End Property
#End Region

#Region " Public Methods "
        ''' <summary>
        ''' Overridable lets a subclass change how a single id is loaded, and Overloads keeps the
        ''' base Fill overloads visible, including the parameterless one this method ends with. The
        ''' filter key is the property name FundRaisingEventDetailId, not the column name
        ''' FND_EVENT_DETAIL_ID, so renaming that schema property also means changing the string
        ''' passed to Filter.Add.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal FundRaisingEventDetailId As Long) Implements IFundRaisingEventDetails.Fill
            ' Reset clears any earlier filter conditions, so the fill is driven by the id alone.
            ' The filter is not reset afterwards and still holds this condition.
            Filter.Reset()
            ' The id goes in as its decimal string, so 1042 becomes "1042".
            Filter.Add("FundRaisingEventDetailId", CStr(FundRaisingEventDetailId))
            ' The parameterless Fill is not declared in this class, so it resolves to the base
            ' class or to an override in a subclass. It runs while the filter holds only the
            ' single id condition added above.
            Fill()
        End Sub

        ''' <summary>
        ''' Returns a position worked out from Count after the add, not a value taken from the base
        ''' Add. The result is the new item's index only if the base Add appends at the end. For an
        ''' empty list the result is 0, and if the base Add leaves the list unchanged the result
        ''' points at the previous last item.
        ''' </summary>
        Public Function Add(ByVal Item As IFundRaisingEventDetail) As Integer Implements IFundRaisingEventDetails.Add
            ' Any value the base Add returns is not used.
            MyBase.Add(Item)
            ' After the add, Count - 1 is the last index. Adding to a list of 4 items returns 4.
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Shadows hides the base AddNew only when called through this class or the interface. A
        ''' call through a BusinessObjectCollection reference runs the base method and returns the
        ''' untyped object.
        ''' </summary>
        Public Shadows Function AddNew() As IFundRaisingEventDetail Implements IFundRaisingEventDetails.AddNew
            ' CType converts the untyped base result. Nothing passes through as Nothing, and an
            ' object that does not implement IFundRaisingEventDetail raises InvalidCastException.
            Return CType(MyBase.AddNew(), IFundRaisingEventDetail)
        End Function

        ''' <summary>
        ''' Returns the typed new object. This method does not add the object to the list itself;
        ''' whether BaseCreateNew does so is decided in the base class.
        ''' </summary>
        Public Function CreateNew() As IFundRaisingEventDetail Implements IFundRaisingEventDetails.CreateNew
            ' Unlike AddNew, this goes through BaseCreateNew and marks the object as new before
            ' returning it.
            Dim NewObject As Core.IBusinessObject = MyBase.BaseCreateNew()
            ' Setting the flag is the only step that separates CreateNew from a bare BaseCreateNew
            ' call. If BaseCreateNew returns Nothing, this assignment raises
            ' NullReferenceException before the cast below runs.
            NewObject.IsNewObjectFlag = True
            ' CType to the item interface raises InvalidCastException if the created object does
            ' not implement IFundRaisingEventDetail.
            Return CType(NewObject, IFundRaisingEventDetail)
        End Function

        ''' <summary>
        ''' As with AddNew, Shadows means a call through a base-typed reference reaches the base
        ''' Remove instead.
        ''' </summary>
        Public Shadows Sub Remove(ByVal Item As IFundRaisingEventDetail) Implements IFundRaisingEventDetails.Remove
            ' The item goes to the base Remove unchanged, so the base class decides what happens
            ' when the item is Nothing or not in the list.
            MyBase.Remove(Item)
        End Sub

#End Region

#Region " Initialize Schema "
        ''' <summary>
        ''' Builds the single schema for this list. Each property info is created, configured and
        ''' added in turn, and the finished schema is registered at the end.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            ' Each local holds one property definition and is used only in its own With block.
            ' Declaring a local does nothing by itself. A property enters the schema only through
            ' the Schema.Add call after its block, so a new property needs a declaration, a block
            ' and an Add.
            Dim _FundRaisingEventDetailId As Core.LongValuePropertyInfo
            Dim _FundRaisingEventMasterId As Core.LongValuePropertyInfo
            Dim _EventName As Core.StringValuePropertyInfo
            Dim _EventStatusDate As Core.DateValuePropertyInfo
            Dim _SortOrder As Core.IntegerValuePropertyInfo
            Dim _EventDescription As Core.StringValuePropertyInfo
            Dim _AlternateDescription As Core.StringValuePropertyInfo
            Dim _LocationMasterCustomerId As Core.StringValuePropertyInfo
            Dim _LocationSubCustomerId As Core.IntegerValuePropertyInfo
            Dim _StartDate As Core.DateValuePropertyInfo
            Dim _EndDate As Core.DateValuePropertyInfo
            Dim _ProjectNumber As Core.StringValuePropertyInfo
            Dim _RegistrantCapacity As Core.IntegerValuePropertyInfo
            Dim _RequiresRegistrationFlag As Core.BooleanValuePropertyInfo
            Dim _RegistrationCutoffDate As Core.DateValuePropertyInfo
            Dim _CheckInDate As Core.DateValuePropertyInfo
            Dim _City As Core.StringValuePropertyInfo
            Dim _Venue As Core.StringValuePropertyInfo
            Dim _State As Core.StringValuePropertyInfo
            Dim _Distance As Core.DecimalValuePropertyInfo
            Dim _Comments As Core.StringValuePropertyInfo
            Dim _AddedBy As Core.StringValuePropertyInfo
            Dim _AddedOn As Core.DateValuePropertyInfo
            Dim _ChangedBy As Core.StringValuePropertyInfo
            Dim _ChangedOn As Core.DateValuePropertyInfo
            Dim _ConcurrencyId As Core.LongValuePropertyInfo
            Dim _AuctionTypes As Core.StringValuePropertyInfo
            Dim _TBDFlag As Core.BooleanValuePropertyInfo
            Dim _VolunteersEventFlag As Core.BooleanValuePropertyInfo
            Dim _ActiveFlag As Core.BooleanValuePropertyInfo
            Dim _LocationName As Core.StringValuePropertyInfo
            Dim _RequiredEventFlag As Core.BooleanValuePropertyInfo
            Dim _ChairMasterCustomerId As Core.StringValuePropertyInfo
            Dim _ChairSubCustomerId As Core.IntegerValuePropertyInfo
            Dim _TaxableFlag As Core.BooleanValuePropertyInfo
            Dim _SpecialTaxableFlag As Core.BooleanValuePropertyInfo
            Dim _PreviousFundRaisingEventMasterId As Core.LongValuePropertyInfo
            Dim _PreviousFundRaisingEventDetailId As Core.LongValuePropertyInfo
            Dim _CapacityTotal As Core.LongValuePropertyInfo
            Dim _CapacityOther As Core.LongValuePropertyInfo
            Dim _NationalFlag As Core.BooleanValuePropertyInfo
            ' Every coded field is a CodePropertyInfo. Its value type, Core.AppCode,
            ' Core.CountryCode or Core.AppSubcode, is chosen field by field in the blocks below.
            Dim _EventTypeCode As Core.CodePropertyInfo
            Dim _EventStatusCode As Core.CodePropertyInfo
            Dim _EventSeasonCode As Core.CodePropertyInfo
            Dim _AppealCode As Core.CodePropertyInfo
            Dim _CountryCode As Core.CodePropertyInfo
            Dim _FiscalYearCode As Core.CodePropertyInfo
            Dim _EventTypeSubcode As Core.CodePropertyInfo
            ' Each related list and each single-object link is a ListPropertyInfo, and the
            ' MaxOccurs set in each block tells them apart. There are 25 of these, declared from
            ' here through _EventProducts.
            Dim _EventCommittees As Core.ListPropertyInfo
            Dim _EventBudgets As Core.ListPropertyInfo
            Dim _AuctionItemDefaults As Core.ListPropertyInfo
            Dim _DefaultAuctionItemDefault As Core.ListPropertyInfo
            Dim _ProductMaps As Core.ListPropertyInfo
            Dim _LocationCustomer As Core.ListPropertyInfo
            Dim _EventRelatedCustomers As Core.ListPropertyInfo
            Dim _RelatedCustomerView As Core.ListPropertyInfo
            Dim _CityInfo As Core.ListPropertyInfo
            Dim _EventRegistrants As Core.ListPropertyInfo
            Dim _EventProgressReports As Core.ListPropertyInfo
            Dim _EventMaster As Core.ListPropertyInfo
            Dim _FundEventTeamLinks As Core.ListPropertyInfo
            Dim _EventForecasts As Core.ListPropertyInfo
            Dim _EventTeamCaptains As Core.ListPropertyInfo
            Dim _Tasks As Core.ListPropertyInfo
            Dim _Procurements As Core.ListPropertyInfo
            Dim _EventCompanyForecasts As Core.ListPropertyInfo
            Dim _FundRaisingEventCompanyForecastList As Core.ListPropertyInfo
            Dim _FundEventPrizeDetails As Core.ListPropertyInfo
            Dim _EventInviteListDetail As Core.ListPropertyInfo
            Dim _InvitedWalkers As Core.ListPropertyInfo
            Dim _RSVPWalkers As Core.ListPropertyInfo
            Dim _Attendees As Core.ListPropertyInfo
            Dim _EventProducts As Core.ListPropertyInfo
            Dim _GtdBidPercent As Core.DecimalValuePropertyInfo
            Dim _MinBidPercent As Core.DecimalValuePropertyInfo
            Dim _BidLines As Core.IntegerValuePropertyInfo
            Dim _TaxCategory1Code As Core.StringValuePropertyInfo
            Dim _TaxCategory2Code As Core.StringValuePropertyInfo
            Dim _StartTime As Core.StringValuePropertyInfo
            Dim _CheckInTime As Core.StringValuePropertyInfo
            Dim _PostalCode As Core.StringValuePropertyInfo
            ' ObjectValuePropertyInfo is used for values held as whole objects. These are the four
            ' ICodeList code lists, the three event product collections and the ArrayList in
            ' NullifyCommitteeIdInTask.
            Dim _Tax1CategoryCodeList As Core.ObjectValuePropertyInfo
            Dim _Tax2CategoryCodeList As Core.ObjectValuePropertyInfo
            Dim _NumofRegistrants As Core.LongValuePropertyInfo
            Dim _EventCodeCodeList As Core.ObjectValuePropertyInfo
            Dim _DistancMeasure As Core.StringValuePropertyInfo
            Dim _AssoicatedMapCategoryCodeList As Core.ObjectValuePropertyInfo
            Dim _IndividualForecastId As Core.LongValuePropertyInfo
            Dim _PreviousWalkId As Core.LongValuePropertyInfo
            Dim _TextboxTypeEventProducts As Core.ObjectValuePropertyInfo
            Dim _CheckboxTypeEventProducts As Core.ObjectValuePropertyInfo
            Dim _OtherEventProducts As Core.ObjectValuePropertyInfo
            Dim _NullifyCommitteeIdInTask As Core.ObjectValuePropertyInfo

            ' A new schema object is built on each call. Nothing in this method looks up, reuses
            ' or clears an earlier entry in Schemas.
            Dim Schema As Core.ISchema = New Core.Schema
            ' The schema is named after the list interface, so _ListInterface must already be set.
            ' If it is Nothing, FullName throws NullReferenceException.
            Schema.Name = Me._ListInterface.FullName
            ' ItemCaption names one item in the singular, while Name above is the full name of the
            ' list interface.
            Schema.ItemCaption = "Fund Raising Event Detail"
            ' Every property below that has a ColumnName maps to a column of this table.
            ' Properties without a ColumnName are not tied to any column.
            Schema.TableName = "FND_EVENT_DETAIL"
            ' The value is given as the text "True" rather than as a Boolean.
            Schema.UsePrimarySearchGroup = "True"
            ' Marks the schema's source as a table object, which fits the TableName set above.
            Schema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

#Region " Property Initializers "

            ' Fund Raising Event Detail Id
            _FundRaisingEventDetailId = New Core.LongValuePropertyInfo
            With _FundRaisingEventDetailId
                .Name = "FundRaisingEventDetailId"
                .ColumnName = "FND_EVENT_DETAIL_ID"
                ' Long is far wider than the range set below. Long reaches 9223372036854775807,
                ' about 9.2 × 10^18, while twelve nines is just under 10^12.
                .Type = GetType(Long)
                ' PropertyType sorts every entry here into one of three kinds: Value for columns
                ' and unbound values, Code for the seven coded fields, and List for the 25 links.
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                ' Caption and Description are separate texts. For the key both read Event Id,
                ' though the property is named FundRaisingEventDetailId.
                .Caption = "Event Id"
                .Description = "Event Id"
                ' IsValueType is True on every column, coded field and unbound value in this
                ' schema and False only on the List links.
                .IsValueType = True
                ' The key is auto-numbered, generated up front and read-only on update, so it
                ' cannot change once the row exists. Every child list below joins on this id.
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                ' No other property in this schema sets KeyPosition, so the key has this one part.
                .KeyPosition = 1
                .MinValue = 0
                ' Range is 0 to 999999999999 (twelve nines). The previous-event ids further down
                ' allow up to sixteen nines.
                .MaxValue = 999999999999
                ' PublicAccess is set on every property in this schema except CityInfo, which is
                ' Private.
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                ' The master id and both previous-event ids use the same BIGINT TypeRef, even
                ' though their MaxValue settings differ.
                .TypeRef = "BIGINT"
            End With
            ' Every RelationshipPair below whose first name is FundRaisingEventDetailId refers to
            ' this property.
            Schema.Add(_FundRaisingEventDetailId)

            ' Fund Raising Event Master Id
            _FundRaisingEventMasterId = New Core.LongValuePropertyInfo
            With _FundRaisingEventMasterId
                .Name = "FundRaisingEventMasterId"
                .ColumnName = "FND_EVENT_MASTER_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Fund Raising Event Master Id"
                .Description = "Fund Raising Event Master Id"
                .IsValueType = True
                ' Required. EventMaster and FundRaisingEventCompanyForecastList join on this id.
                .IsRequired = True
                ' 0 lies inside the range, so the range check alone does not turn away a master id
                ' of 0.
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "BIGINT"
                ' Advanced search is also turned on for LocationMasterCustomerId, LocationName and
                ' the event type, status, season and fiscal year codes. It is not turned on for
                ' the detail id.
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(_FundRaisingEventMasterId)

            ' EventName
            _EventName = New Core.StringValuePropertyInfo
            With _EventName
                .Name = "EventName"
                .ColumnName = "EVENT_NAME"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Event Name"
                .Description = "Name"
                .IsValueType = True
                ' Required, so a new item must be given a name before it meets the required rule.
                .IsRequired = True
                ' Capped at 50 characters, as are Venue and LocationName.
                .MaxLength = 50
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            Schema.Add(_EventName)

            ' EventStatusDate
            _EventStatusDate = New Core.DateValuePropertyInfo
            With _EventStatusDate
                .Name = "EventStatusDate"
                .ColumnName = "EVENT_STATUS_DATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Event Status Date"
                .Description = "Fund Raising Event Status Date"
                .IsValueType = True
                ' Required, as AddedOn is. The other date properties in this schema are optional.
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "datetime"
            End With
            Schema.Add(_EventStatusDate)

            ' SortOrder
            _SortOrder = New Core.IntegerValuePropertyInfo
            With _SortOrder
                .Name = "SortOrder"
                .ColumnName = "SORT_ORDER"
                ' Integer holds the range below with room to spare. A sort order of 1000 falls
                ' outside MaxValue and -1000 outside MinValue, long before Integer itself would
                ' overflow.
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Sort Order"
                .Description = "Sort Order"
                .IsValueType = True
                ' Required with no DefaultValue, so each new item needs its SortOrder set.
                .IsRequired = True
                ' Must lie between -999 and 999 inclusive, so negative sort positions are allowed.
                .MinValue = -999
                .MaxValue = +999
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "SORT_ORDER"
            End With
            Schema.Add(_SortOrder)

            ' EventDescription
            _EventDescription = New Core.StringValuePropertyInfo
            With _EventDescription
                .Name = "EventDescription"
                .ColumnName = "EVENT_DESCRIPTION"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Event Description"
                .Description = "Description"
                .IsValueType = True
                ' Up to 255 characters, with the same cap and the same LONG_DESCRIPTION TypeRef as
                ' AlternateDescription.
                .MaxLength = 255
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "LONG_DESCRIPTION"
            End With
            Schema.Add(_EventDescription)

            ' AlternateDescription
            _AlternateDescription = New Core.StringValuePropertyInfo
            With _AlternateDescription
                .Name = "AlternateDescription"
                .ColumnName = "ALTERNATE_DESCRIPTION"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Alternate Description"
                .Description = "Alternate Description"
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "LONG_DESCRIPTION"
            End With
            Schema.Add(_AlternateDescription)

            ' LocationMasterCustomerId
            _LocationMasterCustomerId = New Core.StringValuePropertyInfo
            With _LocationMasterCustomerId
                .Name = "LocationMasterCustomerId"
                .ColumnName = "LOCATION_MAST_CUST_ID"
                ' Held as a String rather than a number. LocationCustomer below pairs it with the
                ' customer's MasterCustomerId.
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Location Master Customer Id"
                .Description = "Location Master Customer Id"
                .IsValueType = True
                ' The maximum length comes from the runtime parameter CustomerIDLength, so it can
                ' differ between installations. ChairMasterCustomerId uses the same rule.
                .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
                ' Values are upper-cased and padded with '0' in direction D_Right with no prefix.
                ' ChairMasterCustomerId uses the same settings, since both hold customer ids.
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.D_Right
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "CUSTOMER_ID"
                ' Turned on for advanced search. ChairMasterCustomerId otherwise has the same
                ' settings but is not.
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(_LocationMasterCustomerId)

            ' LocationSubCustomerId
            _LocationSubCustomerId = New Core.IntegerValuePropertyInfo
            With _LocationSubCustomerId
                .Name = "LocationSubCustomerId"
                .ColumnName = "LOCATION_SUB_CUST_ID"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Location Sub Customer Id"
                .Description = "Location Sub Customer Id"
                .IsValueType = True
                ' Required with a default of 0, while the master id is optional, so an event with
                ' no location master id still holds 0 here. Range is 0 to 999.
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                ' SUB_SEQUENCE is the TypeRef of both sub customer ids in this schema.
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(_LocationSubCustomerId)

            ' StartDate
            _StartDate = New Core.DateValuePropertyInfo
            With _StartDate
                .Name = "StartDate"
                .ColumnName = "START_DATE"
                ' Optional with no default, so a new item can have no start date. TBDFlag, stored
                ' in TBD_START_DATE_FLAG, is a separate Boolean.
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Start Date"
                .Description = "Start Date"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "datetime"
            End With
            Schema.Add(_StartDate)

            ' EndDate
            _EndDate = New Core.DateValuePropertyInfo
            With _EndDate
                .Name = "EndDate"
                .ColumnName = "END_DATE"
                ' This schema sets no ordering rule between EndDate and StartDate, and neither of
                ' them is required.
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "End Date"
                .Description = "End Date"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "datetime"
            End With
            Schema.Add(_EndDate)

            ' Project Number
            _ProjectNumber = New Core.StringValuePropertyInfo
            With _ProjectNumber
                .Name = "ProjectNumber"
                .ColumnName = "PROJECT_NUMBER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Financial Code"
                .Description = "Project Number"
                .IsValueType = True
                ' Capped at 4 characters, although this TypeRef is shared with fields capped at
                ' 50. The caption shows it as Financial Code.
                .MaxLength = 4
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            Schema.Add(_ProjectNumber)

            ' RegistrantCapacity
            _RegistrantCapacity = New Core.IntegerValuePropertyInfo
            With _RegistrantCapacity
                .Name = "RegistrantCapacity"
                .ColumnName = "REGISTRANT_CAPACITY"
                ' Integer with the int TypeRef, while the two Long capacity fields use numeric.
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Registrant Capacity"
                .Description = "Registrant Capacity"
                .IsValueType = True
                .MinValue = 0
                ' An Integer from 0 to 9999. This is narrower than CapacityTotal and
                ' CapacityOther, which are Long with far larger limits.
                .MaxValue = 9999
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "int"
            End With
            Schema.Add(_RegistrantCapacity)

            ' RequiresRegistrationFlag
            _RequiresRegistrationFlag = New Core.BooleanValuePropertyInfo
            With _RequiresRegistrationFlag
                .Name = "RequiresRegistrationFlag"
                .ColumnName = "REQUIRES_REGISTRATION_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Requires Registration Flag"
                .Description = "Requires Registration Flag"
                .IsValueType = True
                ' Defaults to False, so a new item does not require registration until the flag is
                ' set. Nothing in this schema ties RegistrationCutoffDate to this flag.
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                ' Every Boolean property in this schema uses this YES_NO TypeRef; there are eight
                ' of them.
                .TypeRef = "YES_NO"
            End With
            Schema.Add(_RequiresRegistrationFlag)

            ' RegistrationCutoffDate
            _RegistrationCutoffDate = New Core.DateValuePropertyInfo
            With _RegistrationCutoffDate
                .Name = "RegistrationCutoffDate"
                .ColumnName = "REGISTRATION_CUTOFF_DATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Registration Cutoff Date"
                .Description = "Registration Cutoff Date"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "datetime"
            End With
            Schema.Add(_RegistrationCutoffDate)

            ' CheckInDate
            _CheckInDate = New Core.DateValuePropertyInfo
            With _CheckInDate
                .Name = "CheckInDate"
                .ColumnName = "CHECK_IN_DATE"
                ' Stored as a Date. CheckInTime, further down, is a separate String with no
                ' column.
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Check In Date"
                .Description = "Check In Date"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "datetime"
            End With
            Schema.Add(_CheckInDate)

            ' City
            _City = New Core.StringValuePropertyInfo
            With _City
                .Name = "City"
                .ColumnName = "CITY"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "City"
                .Description = "City"
                .IsValueType = True
                ' Up to 40 characters, the same cap as State, so a 41-character city name is over
                ' MaxLength.
                .MaxLength = 40
                ' Stored title-cased. CityInfo joins on this text, so a change in case or spelling
                ' changes which postal code rows match.
                .Capitalization = Enumerations.CapitalizationRuleEnum.TitleCase
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "ADDRESS_CITY"
            End With
            Schema.Add(_City)

            ' Venue
            _Venue = New Core.StringValuePropertyInfo
            With _Venue
                .Name = "Venue"
                .ColumnName = "VENUE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Venue"
                .Description = "Venue"
                .IsValueType = True
                .MaxLength = 50
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            Schema.Add(_Venue)

            ' State
            _State = New Core.StringValuePropertyInfo
            With _State
                .Name = "State"
                .ColumnName = "STATE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "State"
                .Description = "State"
                .IsValueType = True
                .MaxLength = 40
                ' Stored upper-cased, up to 40 characters.
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "STATE_CODE"
            End With
            Schema.Add(_State)

            ' Distance
            _Distance = New Core.DecimalValuePropertyInfo
            With _Distance
                .Name = "Distance"
                .ColumnName = "DISTANCE"
                ' Decimal holds about 28 significant digits. The sixteen-nines limit below is
                ' therefore exact and still leaves room for fractional distances.
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Distance"
                .Description = "Distance"
                .IsValueType = True
                ' DefaultValue and MinValue are both 0, so a new item starts at the lowest
                ' distance the range allows.
                .DefaultValue = 0
                .MinValue = 0
                ' A Decimal from 0 to 9999999999999999 (sixteen nines), defaulting to 0.
                .MaxValue = 9999999999999999D
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "numeric"
            End With
            Schema.Add(_Distance)

            ' Comments
            _Comments = New Core.StringValuePropertyInfo
            With _Comments
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Comments"
                .Description = "Comments"
                .IsValueType = True
                ' Up to 2000 characters, the largest fixed cap here. AuctionTypes has the same
                ' cap, but the two use different TypeRefs, COMMENTS_LONG and varchar.
                .MaxLength = 2000
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "COMMENTS_LONG"
            End With
            Schema.Add(_Comments)

            ' AddedBy
            _AddedBy = New Core.StringValuePropertyInfo
            With _AddedBy
                .Name = "AddedBy"
                ' The audit columns are ADDOPER, ADDDATE, MODOPER and MODDATE, not the property
                ' names. Anything working with the table directly must use the column names.
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                ' AddedBy and AddedOn are required, while ChangedBy and ChangedOn are not, so a
                ' row can be saved with the changed fields empty.
                .IsRequired = True
                ' Up to 20 characters, upper-cased, with the USER_ID TypeRef. ChangedBy has the
                ' same settings, so both audit user names follow one format.
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "USER_ID"
            End With
            Schema.Add(_AddedBy)

            ' AddedOn
            _AddedOn = New Core.DateValuePropertyInfo
            With _AddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "datetime"
            End With
            Schema.Add(_AddedOn)

            ' ChangedBy
            _ChangedBy = New Core.StringValuePropertyInfo
            With _ChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "USER_ID"
            End With
            Schema.Add(_ChangedBy)

            ' ChangedOn
            _ChangedOn = New Core.DateValuePropertyInfo
            With _ChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "datetime"
            End With
            Schema.Add(_ChangedOn)

            ' ConcurrencyId
            _ConcurrencyId = New Core.LongValuePropertyInfo
            With _ConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                ' Unlike the detail id, this Long is neither auto-numbered nor read-only in the
                ' schema, so the item can carry any value within its range.
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                ' Required, with a range of -999999999999 to +999999999999, so negative values are
                ' allowed.
                .IsRequired = True
                .MinValue = -999999999999
                .MaxValue = +999999999999
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(_ConcurrencyId)

            ' AuctionTypes
            _AuctionTypes = New Core.StringValuePropertyInfo
            With _AuctionTypes
                .Name = "AuctionTypes"
                .ColumnName = "AUCTION_TYPES"
                ' The auction types are held as one String of up to 2000 characters. This schema
                ' declares no list or code lookup for them.
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Auction Types"
                .Description = "Auction Types"
                .IsValueType = True
                .MaxLength = 2000
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "varchar"
            End With
            Schema.Add(_AuctionTypes)

            ' TBDFlag
            _TBDFlag = New Core.BooleanValuePropertyInfo
            With _TBDFlag
                .Name = "TBDFlag"
                ' The property TBDFlag maps to the column TBD_START_DATE_FLAG; the names differ.
                .ColumnName = "TBD_START_DATE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "TBD"
                .Description = ""
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "YES_NO"
            End With
            Schema.Add(_TBDFlag)

            ' VolunteersEventFlag
            _VolunteersEventFlag = New Core.BooleanValuePropertyInfo
            With _VolunteersEventFlag
                .Name = "VolunteersEventFlag"
                .ColumnName = "VOLUNTEERS_EVENT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Volunteers Event"
                .Description = "Volunteers Event Flag"
                .IsValueType = True
                ' Defaults to False. No link or value in this schema depends on this flag.
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "YES_NO"
            End With
            Schema.Add(_VolunteersEventFlag)

            ' ActiveFlag
            _ActiveFlag = New Core.BooleanValuePropertyInfo
            With _ActiveFlag
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Active"
                .Description = "Active Flag"
                .IsValueType = True
                ' The only flag here that defaults to True, so new events start active. The other
                ' flags default to False.
                .DefaultValue = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "YES_NO"
            End With
            Schema.Add(_ActiveFlag)

            ' LocationName
            _LocationName = New Core.StringValuePropertyInfo
            With _LocationName
                .Name = "LocationName"
                .ColumnName = "LOCATION_NAME"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Location Name"
                .Description = "Location Name"
                .IsValueType = True
                .MaxLength = 50
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "MEDIUM_DESCRIPTION"
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(_LocationName)

            ' RequiredEventFlag
            _RequiredEventFlag = New Core.BooleanValuePropertyInfo
            With _RequiredEventFlag
                .Name = "RequiredEventFlag"
                ' This stored flag defaults to False. It does not make any other property in this
                ' schema required.
                .ColumnName = "REQUIRED_EVENT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Required Event"
                .Description = "Required Event Flag"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "YES_NO"
            End With
            Schema.Add(_RequiredEventFlag)

            ' ChairMasterCustomerId
            _ChairMasterCustomerId = New Core.StringValuePropertyInfo
            With _ChairMasterCustomerId
                .Name = "ChairMasterCustomerId"
                .ColumnName = "CHAIR_MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Chair Master Customer Id"
                .Description = "Chair Master Customer Id"
                .IsValueType = True
                .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.D_Right
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "CUSTOMER_ID"
            End With
            ' No relationship in this schema joins on the chair id pair. The location pair, by
            ' contrast, is used by LocationCustomer.
            Schema.Add(_ChairMasterCustomerId)

            ' ChairSubCustomerId
            _ChairSubCustomerId = New Core.IntegerValuePropertyInfo
            With _ChairSubCustomerId
                .Name = "ChairSubCustomerId"
                .ColumnName = "CHAIR_SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Chair Sub Customer Id"
                .Description = "Chair Sub Customer Id"
                .IsValueType = True
                ' Required with a default of 0 and a range of 0 to 999, matching
                ' LocationSubCustomerId, while the chair master id is optional.
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(_ChairSubCustomerId)

            ' TaxableFlag
            _TaxableFlag = New Core.BooleanValuePropertyInfo
            With _TaxableFlag
                .Name = "TaxableFlag"
                .ColumnName = "TAXABLE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Taxable"
                .Description = "Taxable"
                .IsValueType = True
                ' TaxableFlag and SpecialTaxableFlag are independent Booleans, both False by
                ' default. Nothing here ties either one to TaxCategory1Code or TaxCategory2Code.
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "YES_NO"
            End With
            Schema.Add(_TaxableFlag)

            ' SpecialTaxableFlag
            _SpecialTaxableFlag = New Core.BooleanValuePropertyInfo
            With _SpecialTaxableFlag
                .Name = "SpecialTaxableFlag"
                .ColumnName = "SPECIAL_TAXABLE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Special Taxable"
                .Description = "Special Taxable"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "YES_NO"
            End With
            Schema.Add(_SpecialTaxableFlag)


            ' PreviousFundRaisingEventMasterId
            _PreviousFundRaisingEventMasterId = New Core.LongValuePropertyInfo
            ' No relationship in this schema joins on this id or on
            ' PreviousFundRaisingEventDetailId. Both are plain, optional stored values here.
            With _PreviousFundRaisingEventMasterId
                .Name = "PreviousFundRaisingEventMasterId"
                .ColumnName = "PREVIOUS_FND_EVENT_MASTER_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Previous FundRaising Event Master Id"
                .Description = "Previous FundRaising Event Master Id"
                .IsValueType = True
                .MinValue = 0
                ' Range is 0 to 9999999999999999 (sixteen nines), wider than the twelve allowed
                ' for the current event ids.
                .MaxValue = 9999999999999999
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "BIGINT"
            End With
            Schema.Add(_PreviousFundRaisingEventMasterId)


            ' PreviousFundRaisingEventDetailId
            _PreviousFundRaisingEventDetailId = New Core.LongValuePropertyInfo
            With _PreviousFundRaisingEventDetailId
                .Name = "PreviousFundRaisingEventDetailId"
                ' The column name is the key column name with a PREVIOUS_ prefix. Like the
                ' previous master id, it has no default.
                .ColumnName = "PREVIOUS_FND_EVENT_DETAIL_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Previous FundRaising Event Detail Id"
                .Description = "Previous FundRaising Event Detail Id"
                .IsValueType = True
                .MinValue = 0
                ' Sixteen nines is just under 10^16, still well inside Long's limit of about 9.2 ×
                ' 10^18.
                .MaxValue = 9999999999999999
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "BIGINT"
            End With
            Schema.Add(_PreviousFundRaisingEventDetailId)


            ' CapacityTotal
            _CapacityTotal = New Core.LongValuePropertyInfo
            With _CapacityTotal
                .Name = "CapacityTotal"
                .ColumnName = "CAPACITY_TOTAL"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = ""
                .Description = ""
                .IsValueType = True
                .MinValue = 0
                ' Range is 0 to 99999999999999 (fourteen nines), two digits fewer than
                ' CapacityOther. Caption and description are empty.
                .MaxValue = 99999999999999
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                ' The numeric TypeRef is used here with a Long, while Distance uses numeric with a
                ' Decimal.
                .TypeRef = "numeric"
            End With
            Schema.Add(_CapacityTotal)

            ' CapacityOther
            _CapacityOther = New Core.LongValuePropertyInfo
            With _CapacityOther
                .Name = "CapacityOther"
                .ColumnName = "CAPACITY_OTHER"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Capacity Other"
                .Description = "Capacity Other"
                .IsValueType = True
                .MinValue = 0
                ' Sixteen nines, the same limit as the two previous-event ids.
                .MaxValue = 9999999999999999
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "numeric"
            End With
            Schema.Add(_CapacityOther)

            ' NationalFlag
            _NationalFlag = New Core.BooleanValuePropertyInfo
            With _NationalFlag
                .Name = "NationalFlag"
                .ColumnName = "NATIONAL_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "National"
                .Description = "National Flag"
                .IsValueType = True
                ' Marked read-only on both insert and update, so this object does not accept a
                ' value for it on either save path. New objects start with the default False.
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .TypeRef = "YES_NO"
            End With
            Schema.Add(_NationalFlag)


            ' EventTypeCode
            _EventTypeCode = New Core.CodePropertyInfo
            With _EventTypeCode
                .Name = "EventTypeCode"
                .ColumnName = "EVENT_TYPE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                ' Core.AppCode is the value type of every coded field here except CountryCode and
                ' EventTypeSubcode.
                .Type = GetType(Core.AppCode)
                .Caption = "Event Code"
                .Description = "Fund Raising Event Code"
                ' Required, together with EventStatusCode and EventTypeSubcode. EventSeasonCode,
                ' AppealCode, FiscalYearCode and CountryCode are optional.
                .IsRequired = True
                ' Offered in advanced search. EventTypeSubcode, whose lookup depends on this code,
                ' is not.
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                ' Type and Subsystem select the code list. The other FND code fields use the same
                ' Subsystem with their own Type.
                .Parameters.Add(New Core.CodeParameter("Type", "EVENT_TYPE"))
                .Parameters.Add(New Core.CodeParameter("Subsystem", "FND"))
            End With
            Schema.Add(_EventTypeCode)


            ' EventStatusCode
            _EventStatusCode = New Core.CodePropertyInfo
            With _EventStatusCode
                .Name = "EventStatusCode"
                .ColumnName = "EVENT_STATUS_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(Core.AppCode)
                .Caption = "Event Status "
                .Description = "Fund Raising Event Status Code"
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .Parameters.Add(New Core.CodeParameter("Type", "EVENT_STATUS"))
                .Parameters.Add(New Core.CodeParameter("Subsystem", "FND"))
            End With
            Schema.Add(_EventStatusCode)


            ' EventSeasonCode
            _EventSeasonCode = New Core.CodePropertyInfo
            With _EventSeasonCode
                .Name = "EventSeasonCode"
                .ColumnName = "EVENT_SEASON_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(Core.AppCode)
                .Caption = "Event Season"
                .Description = "Event Season Code"
                ' Optional, unlike the type and status codes, yet still offered in advanced
                ' search.
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .Parameters.Add(New Core.CodeParameter("Type", "EVENT_SEASON"))
                .Parameters.Add(New Core.CodeParameter("Subsystem", "FND"))
            End With
            Schema.Add(_EventSeasonCode)


            ' AppealCode
            _AppealCode = New Core.CodePropertyInfo
            With _AppealCode
                .Name = "AppealCode"
                .ColumnName = "APPEAL_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(Core.AppCode)
                .Caption = "Appeal Code"
                .Description = "Appeal Code"
                ' Not turned on for advanced search, unlike the type, status, season and fiscal
                ' year codes.
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .Parameters.Add(New Core.CodeParameter("Type", "EVENT_APPEAL"))
                .Parameters.Add(New Core.CodeParameter("Subsystem", "FND"))
            End With
            Schema.Add(_AppealCode)

            ' CountryCode
            _CountryCode = New Core.CodePropertyInfo
            With _CountryCode
                .Name = "CountryCode"
                .ColumnName = "COUNTRY_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                ' Uses Core.CountryCode with no code parameters, unlike the other code fields
                ' here.
                .Type = GetType(Core.CountryCode)
                .Caption = "Country"
                .Description = ""
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_CountryCode)


            ' FiscalYearCode
            _FiscalYearCode = New Core.CodePropertyInfo
            With _FiscalYearCode
                .Name = "FiscalYearCode"
                .ColumnName = "FISCAL_YEAR_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(Core.AppCode)
                .Caption = "Fiscal Year"
                .Description = ""
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                ' FND_FISCAL_YEAR is the only Type value here that repeats the FND prefix of the
                ' Subsystem.
                .Parameters.Add(New Core.CodeParameter("Type", "FND_FISCAL_YEAR"))
                .Parameters.Add(New Core.CodeParameter("Subsystem", "FND"))
            End With
            Schema.Add(_FiscalYearCode)

            ' EventTypeSubcode
            _EventTypeSubcode = New Core.CodePropertyInfo
            With _EventTypeSubcode
                .Name = "EventTypeSubcode"
                .ColumnName = "EVENT_TYPE_SUBCODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                ' The only Core.AppSubcode field in this schema.
                .Type = GetType(Core.AppSubcode)
                .Caption = "Sub Event Type"
                .Description = ""
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
                .Parameters.Add(New Core.CodeParameter("Type", "EVENT_TYPE"))
                .Parameters.Add(New Core.CodeParameter("Subsystem", "FND"))
                ' The third parameter names the EVENT_TYPE_CODE column, which ties the subcode
                ' lookup to the event type held in EventTypeCode. Both fields are required, so a
                ' saved event needs a type and a subcode listed under that type. If you change how
                ' the type code is stored, check this parameter as well.
                .Parameters.Add(New Core.CodeParameter("CODE", "EVENT_TYPE_CODE", True))
            End With
            Schema.Add(_EventTypeSubcode)

            ' EventCommittees
            _EventCommittees = New Core.ListPropertyInfo
            With _EventCommittees
                .Name = "EventCommittees"
                ' For the many-valued links, Type and the target collection interface are the same
                ' collection interface.
                .Type = GetType(IFundRaisingEventCommittees)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "EventCommittees"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventCommittees)
                ' The many-valued links in this schema all use MinOccurs 0 and MaxOccurs 0. The
                ' single-object links use MaxOccurs 1.
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' This object's FundRaisingEventDetailId is matched to the child's property of the
                ' same name. Changing the key name here without changing it in the child breaks
                ' the link.
                .Relationship.Add(New Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True))
                ' ForeignObjects is the relationship type of most links here. The five that use
                ' ForeignInterface are LocationCustomer, CityInfo, EventMaster, EventTeamCaptains
                ' and EventProducts.
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ForeignObjects
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_EventCommittees)

            ' Event Budgets
            _EventBudgets = New Core.ListPropertyInfo
            With _EventBudgets
                .Name = "EventBudgets"
                .Type = GetType(IFundRaisingEventBudgets)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Event Budgets"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventBudgets)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' This is the only link here that passes propagation flags: the event detail id is
                ' pushed into the budget rows on insert and again on update. Every other link
                ' passes only the key pair and the True flag.
                .Relationship.Add(New Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True, Enumerations.ValuePropogationFlags.OnInsert Or Enumerations.ValuePropogationFlags.OnUpdate))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ForeignObjects
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_EventBudgets)

            ' Auction Item Defaults
            _AuctionItemDefaults = New Core.ListPropertyInfo
            With _AuctionItemDefaults
                .Name = "AuctionItemDefaults"
                ' The many-valued list of auction item defaults. DefaultAuctionItemDefault below
                ' reads a view list instead and is marked as a single-object link.
                .Type = GetType(IFundRaisingAuctionItemDefaults)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Auction Item Defaults"
                .Description = "Auction Item Defaults"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingAuctionItemDefaults)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ForeignObjects
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_AuctionItemDefaults)


            ' DefaultAuctionItemDefault
            _DefaultAuctionItemDefault = New Core.ListPropertyInfo
            With _DefaultAuctionItemDefault
                .Name = "DefaultAuctionItemDefault"
                ' For the single-object links (this one, LocationCustomer and EventMaster), Type
                ' is the item interface, the target is the collection interface, and MaxOccurs is
                ' 1.
                .Type = GetType(IFundRaisingDefaultAuctionItemDefaultView)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Fund Raising Default Auction Item Defults List"
                .Description = "Fund Raising Default Auction Item Defults List"
                .IsValueType = False
                ' The view list is searched with the same detail id key, and MaxOccurs 1 below
                ' marks the link as single-object.
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingDefaultAuctionItemDefaultViewList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ForeignObjects
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_DefaultAuctionItemDefault)


            ' ProductMaps
            _ProductMaps = New Core.ListPropertyInfo
            With _ProductMaps
                .Name = "ProductMaps"
                ' ProductMaps and EventProducts are separate links. They target different
                ' interfaces but share the detail id key.
                .Type = GetType(IFundRaisingEventProductMaps)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = ""
                .Description = "Product Maps"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventProductMaps)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ForeignObjects
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_ProductMaps)

            ' LocationCustomer
            _LocationCustomer = New Core.ListPropertyInfo
            With _LocationCustomer
                .Name = "LocationCustomer"
                ' The Type is the single customer interface from the customer info namespace, and
                ' the target below is its collection. This link reaches outside the fund raising
                ' namespace.
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Location Customer"
                .Description = "Location Customer"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Both parts of the customer key must match: master id to MasterCustomerId and sub
                ' id to SubCustomerId. The first name in each pair is this object's property; the
                ' second belongs to the target.
                .Relationship.Add(New Core.RelationshipPair("LocationMasterCustomerId", "MasterCustomerId", True))
                .Relationship.Add(New Core.RelationshipPair("LocationSubCustomerId", "SubCustomerId", True))

                ' ForeignInterface, as with CityInfo, the other link whose target lies outside the
                ' fund raising namespace.
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ForeignInterface
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_LocationCustomer)

            'EventRelatedCustomers
            _EventRelatedCustomers = New Core.ListPropertyInfo
            With _EventRelatedCustomers
                .Name = "EventRelatedCustomers"
                ' EventRelatedCustomers and RelatedCustomerView both key on the detail id. This
                ' one targets the related customer collection, and the other targets a view list
                ' interface.
                .Type = GetType(IFundRaisingEventRelatedCustomers)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Related Customers"
                .Description = "Related Customers"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventRelatedCustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ForeignObjects
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_EventRelatedCustomers)

            ' RelatedCustomerView
            _RelatedCustomerView = New Core.ListPropertyInfo
            With _RelatedCustomerView
                .Name = "RelatedCustomerView"
                .Type = GetType(IFundRaisingEventRelatedCustomerViewList)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Related Customer View"
                .Description = "Related Constituent View"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventRelatedCustomerViewList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ForeignObjects
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_RelatedCustomerView)

            ' City Info
            _CityInfo = New Core.ListPropertyInfo
            With _CityInfo
                .Name = "CityInfo"
                ' Type and target are both the postal code collection interface, the same pattern
                ' as the many-valued links.
                .Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationPostalCodes)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "City Information"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationPostalCodes)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("City", "City", True))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ForeignInterface
                ' Private access, unlike every other link here. The join is on the City text alone
                ' and MaxOccurs is 0, so every postal code row with the same city string matches.
                .AccessModifier = Enumerations.AccessModifiers.Private
            End With
            Schema.Add(_CityInfo)

            ' EventRegistrants
            _EventRegistrants = New Core.ListPropertyInfo
            With _EventRegistrants
                .Name = "EventRegistrants"
                .Type = GetType(IFundRaisingEventRegistrants)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "EventRegistrants"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventRegistrants)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ForeignObjects
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_EventRegistrants)

            ' EventProgressReports
            _EventProgressReports = New Core.ListPropertyInfo
            With _EventProgressReports
                .Name = "EventProgressReports"
                ' Progress reports are found by the detail id with ForeignObjects, with no upper
                ' bound on how many.
                .Type = GetType(IFundRaisingEventProgressReports)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "EventProgressReports"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventProgressReports)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ForeignObjects
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_EventProgressReports)


            ' EventMaster
            _EventMaster = New Core.ListPropertyInfo
            With _EventMaster
                .Name = "EventMaster"
                ' Type is the single master interface, and the target is the master collection.
                ' MinOccurs 0 still lets the lookup find no master, for example when no master row
                ' has the id held here.
                .Type = GetType(IFundRaisingEventMaster)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Event Master"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' This is the only link keyed on the master id alone; the event's required master
                ' id selects at most one master.
                .Relationship.Add(New Core.RelationshipPair("FundRaisingEventMasterId", "FundRaisingEventMasterId", True))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ForeignInterface
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_EventMaster)

            ' FundEventTeamLinks
            _FundEventTeamLinks = New Core.ListPropertyInfo
            With _FundEventTeamLinks
                .Name = "FundEventTeamLinks"
                .Type = GetType(IFundRaisingEventTeamLinks)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Event Team Link"
                .Description = "Event Team Link"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventTeamLinks)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ForeignObjects
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_FundEventTeamLinks)

            ' EventForecasts
            _EventForecasts = New Core.ListPropertyInfo
            With _EventForecasts
                .Name = "EventForecasts"
                ' FundRaisingEventCompanyForecastList is the only forecast link that also matches
                ' on the master id. This one matches on the detail id alone.
                .Type = GetType(IFundRaisingEventForecasts)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Event Forecasts"
                .Description = "Event Forecasts"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventForecasts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ForeignObjects
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_EventForecasts)

            ' EventTeamCaptains
            _EventTeamCaptains = New Core.ListPropertyInfo
            With _EventTeamCaptains
                .Name = "EventTeamCaptains"
                ' This link has the same type, target collection and key as EventRegistrants. It
                ' differs only in name, captions and its ForeignInterface relationship type.
                ' Nothing in this schema narrows it to captains.
                .Type = GetType(IFundRaisingEventRegistrants)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Event Team Captains"
                .Description = "Event Team Captains"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventRegistrants)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True))
                ' ForeignInterface here, while EventRegistrants uses ForeignObjects for the same
                ' target.
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ForeignInterface
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_EventTeamCaptains)

            ' Tasks
            _Tasks = New Core.ListPropertyInfo
            With _Tasks
                .Name = "Tasks"
                ' Tasks and Procurements are the only links here that set no Caption or
                ' Description.
                .Type = GetType(IFundRaisingEventTasks)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventTasks)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ForeignObjects
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_Tasks)

            ' Procurements
            _Procurements = New Core.ListPropertyInfo
            With _Procurements
                .Name = "Procurements"
                .Type = GetType(IFundRaisingProcurements)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingProcurements)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ForeignObjects
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_Procurements)

            ' EventCompanyForecasts
            _EventCompanyForecasts = New Core.ListPropertyInfo
            With _EventCompanyForecasts
                .Name = "EventCompanyForecasts"
                ' This link has the same type, target and key as EventForecasts. Only the name and
                ' captions differ.
                .Type = GetType(IFundRaisingEventForecasts)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Event Company Forecasts"
                .Description = "Event Company Forecasts"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventForecasts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ForeignObjects
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_EventCompanyForecasts)


            ' FundRaisingEventCompanyForecastList
            _FundRaisingEventCompanyForecastList = New Core.ListPropertyInfo
            With _FundRaisingEventCompanyForecastList
                .Name = "FundRaisingEventCompanyForecastList"
                .Type = GetType(IFundRaisingEventCompanyForecastViewList)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "FundRaisingEventCompanyForecastList"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventCompanyForecastViewList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True))
                ' The second pair also matches on the master id and has no third argument, unlike
                ' the first pair. Rows must agree on both ids to belong to this event.
                .Relationship.Add(New Core.RelationshipPair("FundRaisingEventMasterId", "FundRaisingEventMasterId"))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ForeignObjects
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_FundRaisingEventCompanyForecastList)

            ' FundEventPrizeDetails
            _FundEventPrizeDetails = New Core.ListPropertyInfo
            With _FundEventPrizeDetails
                .Name = "FundEventPrizeDetails"
                ' Callers reach this list by the name FundEventPrizeDetails, while the collection
                ' behind it is IFundRaisingEventPrizes.
                .Type = GetType(IFundRaisingEventPrizes)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Fund Event Prize Details"
                .Description = "Fund Event Prize Details"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventPrizes)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ForeignObjects
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_FundEventPrizeDetails)


            ' EventInviteListDetail
            _EventInviteListDetail = New Core.ListPropertyInfo
            With _EventInviteListDetail
                .Name = "EventInviteListDetail"
                ' The name is singular, but MaxOccurs 0 makes this a many-valued list of invite
                ' list details.
                .Type = GetType(IFundRaisingEventInviteListDetails)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Event Invite List Detail"
                .Description = "Event Invite List Detail"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventInviteListDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ForeignObjects
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With

            Schema.Add(_EventInviteListDetail)

            ' Invited Walkers
            _InvitedWalkers = New Core.ListPropertyInfo
            With _InvitedWalkers
                .Name = "InvitedWalkers"
                ' InvitedWalkers, RSVPWalkers and Attendees all use IFundRaisingEventInvitations
                ' with the same key. Nothing in this schema tells them apart beyond their names
                ' and captions.
                .Type = GetType(IFundRaisingEventInvitations)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Invited Walkers"
                .Description = "Invited Walkers"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventInvitations)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ForeignObjects
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_InvitedWalkers)


            ' RSVP Walkers
            _RSVPWalkers = New Core.ListPropertyInfo
            With _RSVPWalkers
                .Name = "RSVPWalkers"
                .Type = GetType(IFundRaisingEventInvitations)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "RSVP Walkers"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventInvitations)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ForeignObjects
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_RSVPWalkers)

            ' Attendees
            _Attendees = New Core.ListPropertyInfo
            With _Attendees
                .Name = "Attendees"
                .Type = GetType(IFundRaisingEventInvitations)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Attendees"
                .Description = "Attendees"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventInvitations)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ForeignObjects
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_Attendees)


            ' EventProducts
            _EventProducts = New Core.ListPropertyInfo
            With _EventProducts
                .Name = "EventProducts"
                .Type = GetType(IFundRaisingEventProducts)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Event Products"
                .Description = "Event Products"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventProducts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True))
                ' ForeignInterface, unlike most of the child lists here, which use ForeignObjects.
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ForeignInterface
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_EventProducts)

            ' GtdBidPercent
            _GtdBidPercent = New Core.DecimalValuePropertyInfo
            With _GtdBidPercent
                ' GtdBidPercent and the properties after it have no ColumnName, so they are not
                ' tied to a column of FND_EVENT_DETAIL. None of them declares a range or a length.
                .Name = "GtdBidPercent"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Guranteed Bid Percent"
                .Description = "Guaranteed Bid Percent"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_GtdBidPercent)


            ' MinBidPercent
            _MinBidPercent = New Core.DecimalValuePropertyInfo
            With _MinBidPercent
                .Name = "MinBidPercent"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Minimum Bid Percent"
                .Description = "Minimum Bid Percent"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_MinBidPercent)

            ' BidLines
            _BidLines = New Core.IntegerValuePropertyInfo
            With _BidLines
                .Name = "BidLines"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Bid Lines"
                .Description = "Bid Lines"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_BidLines)


            ' TaxCategory1Code
            _TaxCategory1Code = New Core.StringValuePropertyInfo
            With _TaxCategory1Code
                .Name = "TaxCategory1Code"
                ' A String code kept apart from Tax1CategoryCodeList below, which holds a whole
                ' ICodeList object rather than one code. TaxCategory2Code and Tax2CategoryCodeList
                ' are split the same way.
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Tax Category1 Code"
                .Description = "Tax Category1 Code"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_TaxCategory1Code)

            ' TaxCategory2Code
            _TaxCategory2Code = New Core.StringValuePropertyInfo
            With _TaxCategory2Code
                .Name = "TaxCategory2Code"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Tax Category2 Code"
                .Description = "Tax Category2 Code"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_TaxCategory2Code)

            ' StartTime
            _StartTime = New Core.StringValuePropertyInfo
            With _StartTime
                .Name = "StartTime"
                ' A String, not a Date, so no date type applies to it. StartDate above is the
                ' stored Date.
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Start Time"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_StartTime)

            ' CheckInTime
            _CheckInTime = New Core.StringValuePropertyInfo
            With _CheckInTime
                .Name = "CheckInTime"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Check In TIme"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_CheckInTime)

            ' PostalCode
            _PostalCode = New Core.StringValuePropertyInfo
            With _PostalCode
                .Name = "PostalCode"
                ' City is the stored field that CityInfo joins on. This PostalCode String takes no
                ' part in that join.
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Postal Code"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_PostalCode)

            ' Tax1CategoryCodeList
            _Tax1CategoryCodeList = New Core.ObjectValuePropertyInfo
            With _Tax1CategoryCodeList
                .Name = "Tax1CategoryCodeList"
                ' A code list held as an object value. It carries no code parameters and no
                ' column.
                .Type = GetType(Core.ICodeList)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Tax1 Category Code List"
                .Description = "Tax1 Category Code List"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_Tax1CategoryCodeList)

            ' Tax2CategoryCodeList
            _Tax2CategoryCodeList = New Core.ObjectValuePropertyInfo
            With _Tax2CategoryCodeList
                .Name = "Tax2CategoryCodeList"
                .Type = GetType(Core.ICodeList)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Tax2 Category Code List"
                .Description = "Tax2 Category Code List"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_Tax2CategoryCodeList)

            ' NumofRegistrants
            _NumofRegistrants = New Core.LongValuePropertyInfo
            With _NumofRegistrants
                .Name = "NumofRegistrants"
                ' A Long value. Nothing in this schema derives it from EventRegistrants or from
                ' any other list.
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "No. of Walkers"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_NumofRegistrants)


            ' EventCodeCodeList
            _EventCodeCodeList = New Core.ObjectValuePropertyInfo
            With _EventCodeCodeList
                .Name = "EventCodeCodeList"
                ' An ICodeList object with no code parameters. EventTypeCode, by contrast, picks
                ' its list through its Type and Subsystem parameters.
                .Type = GetType(Core.ICodeList)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Event Code Code"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_EventCodeCodeList)

            ' DistancMeasure
            _DistancMeasure = New Core.StringValuePropertyInfo
            With _DistancMeasure
                .Name = "DistancMeasure"
                ' Distance itself is the stored Decimal. This String is a separate value beside
                ' it.
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "DistancMeasure"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_DistancMeasure)


            ' AssoicatedMapCategoryCodeList
            _AssoicatedMapCategoryCodeList = New Core.ObjectValuePropertyInfo
            With _AssoicatedMapCategoryCodeList
                .Name = "AssoicatedMapCategoryCodeList"
                ' Another ICodeList held as a whole object, like the tax and event code lists.
                .Type = GetType(Core.ICodeList)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Assoicated Category Code List"
                .Description = "AssoicatedMapCategoryCodeList"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_AssoicatedMapCategoryCodeList)

            ' IndividualForecastId
            _IndividualForecastId = New Core.LongValuePropertyInfo
            With _IndividualForecastId
                .Name = "IndividualForecastId"
                ' A Long with no relationship, although EventForecasts above links forecasts by
                ' the detail id.
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Individual Forecast Id"
                .Description = ""
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_IndividualForecastId)

            ' PreviousWalkId
            _PreviousWalkId = New Core.LongValuePropertyInfo
            With _PreviousWalkId
                .Name = "PreviousWalkId"
                ' Separate from the stored PreviousFundRaisingEventDetailId and
                ' PreviousFundRaisingEventMasterId, and no relationship uses it.
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Previous Walk Id"
                .Description = "Previous Walk Id"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_PreviousWalkId)


            ' TextboxTypeEventProducts
            _TextboxTypeEventProducts = New Core.ObjectValuePropertyInfo
            With _TextboxTypeEventProducts
                .Name = "TextboxTypeEventProducts"
                ' This is typed as an event product collection but declared as a value property
                ' with no relationship, unlike EventProducts. CheckboxTypeEventProducts and
                ' OtherEventProducts follow the same pattern.
                .Type = GetType(IFundRaisingEventProducts)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Textbox Type Event Products"
                .Description = "Textbox Type Event Products"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_TextboxTypeEventProducts)

            ' CheckboxTypeEventProducts
            _CheckboxTypeEventProducts = New Core.ObjectValuePropertyInfo
            With _CheckboxTypeEventProducts
                .Name = "CheckboxTypeEventProducts"
                .Type = GetType(IFundRaisingEventProducts)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Checkbox Type Event Products"
                .Description = "Checkbox Type Event Products"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_CheckboxTypeEventProducts)


            ' OtherEventProducts
            _OtherEventProducts = New Core.ObjectValuePropertyInfo
            With _OtherEventProducts
                .Name = "OtherEventProducts"
                .Type = GetType(IFundRaisingEventProducts)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Other Event Products"
                .Description = "Other Event Products"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_OtherEventProducts)

            ' NullifyCommitteeIdInTask
            _NullifyCommitteeIdInTask = New Core.ObjectValuePropertyInfo
            With _NullifyCommitteeIdInTask
                .Name = "NullifyCommitteeIdInTask"
                ' An ArrayList held as a plain value. It has no relationship and no column.
                .Type = GetType(ArrayList)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Nullify Committee Id In Task"
                .Description = "Nullify Committee Id In Task"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PublicAccess
            End With
            Schema.Add(_NullifyCommitteeIdInTask)


#End Region

            ' The schema is registered only after every property has been added to it.
            Schemas.Add(Schema)

        End Sub
#End Region

#Region " Property Descriptors "
        ''' <summary>
        ''' Shared, so it can be called on the class without a list instance. On each call the item
        ''' type is resolved and searched by reflection, and nothing is cached between calls. If
        ''' GetAPITypeForInterface returns Nothing, the GetMethod call below raises
        ''' NullReferenceException.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' The descriptors belong to the item type resolved for IFundRaisingEventDetail, not to
            ' this collection, so they describe a single event detail.
            Dim TypeForThisClass As Type = [Global].App.GetAPITypeForInterface(GetType(IFundRaisingEventDetail))
            ' FlattenHierarchy combined with Static and Public also finds a public shared
            ' PropertyDescriptors declared on a base class of the item type. GetMethod by name
            ' alone throws AmbiguousMatchException if more than one overload with that name is
            ' visible.
            Dim DynamicPropertyDescriptorsMethod As System.Reflection.MethodInfo = TypeForThisClass.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public)
            ' If the item type exposes no shared PropertyDescriptors, the descriptors come from
            ' the type's own members through TypeDescriptor.
            If DynamicPropertyDescriptorsMethod Is Nothing Then
                ' TypeDescriptor.GetProperties(Type) builds the descriptors from the concrete
                ' type's own metadata, not from the schema built above.
                Return System.ComponentModel.TypeDescriptor.GetProperties(TypeForThisClass)
            Else
                ' The method is invoked with no target and no arguments, so the method found must
                ' be shared and take no parameters, or Invoke throws. Its result must be a
                ' PropertyDescriptorCollection, or the CType conversion fails.
                Return CType(DynamicPropertyDescriptorsMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function
#End Region


    End Class


End Namespace
