' Defines FundRaisingCustomers, a typed collection of IFundRaisingCustomer items built on
' BusinessObjectCollection, together with the schema that maps each item to the FND_CUSTOMER
' table. InitializeClass fills the shared fields _ListInterface, _ListType, _ItemInterface and
' _ItemType. InitializeSchema then reads _ListInterface to name a schema of data, code and list
' properties, and adds that schema to Schemas. The typed wrappers convert between
' IFundRaisingCustomer and the base IBusinessObject, and the Fill overload turns four key values
' into filter entries before calling the base Fill. The shared PropertyDescriptors function
' reaches the item class through the same interface lookup that InitializeClass uses, and Option
' Strict On is why every such conversion is written as an explicit CType.
Option Strict On
Option Explicit On
Option Infer Off
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo

    ''' <summary>
    ''' A collection of FundRaisingCustomer objects.
    ''' </summary>
    <Serializable(), ComponentModel.Bindable(True), ComponentModel.ListBindable(True), ComponentModel.Description("A collection of FundRaisingCustomer objects.")> _
    Public Class FundRaisingCustomers
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomers

#Region " Constructors "

        ''' <summary>
        ''' Each constructor only forwards its arguments to BusinessObjectCollection and sets
        ''' nothing itself. The collection's name, namespace and list and item types are set in
        ''' InitializeClass, and its property schema in InitializeSchema.
        ''' </summary>
        Public Sub New()
            MyBase.New()

        End Sub

        ''' <summary>
        ''' OrgId and OrgUnitId reach the base unchanged, with no check here for Nothing or empty
        ''' text. They are separate from the organization values that the Fill overload below adds
        ''' to the filter, which it takes as its own arguments.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Both arguments are passed to the base without a check. InitializeClass replaces Name
        ''' only when it is empty, so a non-empty name that reaches Name by this path is kept rather
        ''' than becoming "FundRaisingCustomers".
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' The serialization data passes unchanged to the base constructor.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)

        End Sub

#End Region

#Region "Private Variables "

#End Region

#Region " Public Interface "
        ''' <summary>
        ''' Sets up the collection's identity rather than its data: the default name, the namespace
        ''' tag, and the interface and class for both the list and its items. PropertyDescriptors
        ''' repeats the item-interface lookup itself, so it does not depend on this method having
        ''' run.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Only an empty name is replaced, so a name set before this point is kept.
            If Me.Name.Length = 0 Then
                ' The default text is the class name itself, so an unnamed FundRaisingCustomers
                ' collection is identified by its own type name.
                Name = "FundRaisingCustomers"
            End If
            ' This is set unconditionally, unlike Name, so any earlier namespace value is replaced
            ' by FundRaisingInfo, the namespace this class is declared in.
            CALNENIXNamespace = NamespaceEnum.FundRaisingInfo

            ' The list and item classes are resolved from their interfaces through
            ' App.GetAPITypeForInterface, not named directly. As a result, _ListType and _ItemType
            ' are whatever classes are registered for those interfaces.
            _ListInterface = GetType(IFundRaisingCustomers)
            ' This lookup reads _ListInterface from the line above, so the two assignments must
            ' stay in this order. Swapped, the call would receive the field's previous value,
            ' which is Nothing if the field was never set.
            _ListType = App.GetAPITypeForInterface(_ListInterface)

            ' The item pair follows the same pattern as the list pair: the interface is stored
            ' first because the next line reads it back from the field.
            _ItemInterface = GetType(IFundRaisingCustomer)
            ' PropertyDescriptors asks the same function about the same interface, so both places
            ' resolve IFundRaisingCustomer through one lookup.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' For numeric indexing, returns the indexed item
        ''' </summary>
        Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingCustomer
            Get
                ' Any index outside 0 to Count - 1 returns Nothing instead of throwing, and that
                ' includes negative values. With three items, Item(3) and Item(-1) both return
                ' Nothing.
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' Shadows hides the base Item rather than overriding it. Code that holds this
                    ' collection through a base-class reference therefore calls the base Item and
                    ' does not get this range check. CType throws InvalidCastException for a
                    ' stored element that does not implement IFundRaisingCustomer.
                    Return CType(MyBase.Item(nIndex), IFundRaisingCustomer)
                Else
                    ' Callers have to test the result for Nothing. An out-of-range index would
                    ' look the same as a stored element that is itself Nothing.
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' The four arguments feed the same fields that the schema marks as key positions 1 to 4:
        ''' OrganizationId, OrganizationUnitId, MasterCustomerId and SubCustomerId.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer)
            ' The filter is reset before the keys are added, so criteria left from an earlier fill
            ' on this collection are not combined with these.
            Filter.Reset()
            ' The keys are the same strings as the Name values set in InitializeSchema, so
            ' renaming a schema property leaves the matching key here pointing at a name the
            ' schema no longer has. The values go in as received. For example, a MasterCustomerId
            ' of "123" is not padded to "000123" or upper-cased by this method, even though the
            ' schema declares both rules.
            Filter.Add("MasterCustomerId", MasterCustomerId)
            ' Filter values are strings, so the sub ID is passed as text. For example, 0 becomes
            ' "0" and 12 becomes "12".
            Filter.Add("SubCustomerId", CStr(SubCustomerId))
            ' Filter entries are added in the order master ID, sub ID, organization, unit. That
            ' order differs both from this overload's parameter order and from the schema key
            ' positions.
            Filter.Add("OrganizationId", OrganizationId)
            ' Every key is added even when its value is Nothing or empty, because this method
            ' skips no blank argument. What a blank filter value does is left to Filter.
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            ' Loading happens only after all four filter values are in place.
            Fill()
        End Sub

        ''' <summary>
        ''' The item goes to the base as IBusinessObject, so it must implement that interface as
        ''' well as IFundRaisingCustomer, or the cast fails.
        ''' </summary>
        Public Function Add(ByVal Item As IFundRaisingCustomer) As Integer
            ' Any value returned by the base Add is not used, and the index is worked out from
            ' Count after the add. If Item is Nothing, CType yields Nothing, and that is what the
            ' base Add receives.
            MyBase.Add(CType(Item, IBusinessObject))
            ' The result is Count - 1 after the add. For example, with two items before the call,
            ' the result is 2.
            Return MyBase.Count - 1
        End Function


        ''' <summary>
        ''' This Shadows the base AddNew, so only callers that see the collection as
        ''' FundRaisingCustomers get the typed result. A base-class reference still returns the
        ''' untyped object.
        ''' </summary>
        Public Shadows Function AddNew() As IFundRaisingCustomer
            ' A Nothing result from the base passes through CType as Nothing. An object that does
            ' not implement IFundRaisingCustomer throws InvalidCastException.
            Return CType(MyBase.AddNew, IFundRaisingCustomer)
        End Function


        ''' <summary>
        ''' Unlike AddNew, this path sets IsNewObjectFlag itself on the object returned by
        ''' BaseCreateNew.
        ''' </summary>
        Public Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer
            ' The new object is held as IBusinessObject because IsNewObjectFlag is reached through
            ' that interface, and the cast to the typed interface waits until the flag is set. If
            ' BaseCreateNew returned Nothing, the next line would raise NullReferenceException.
            Dim FundRaisingCustomer As CALNENIX.API.Core.IBusinessObject = Me.BaseCreateNew
            ' The flag is set before the return, so a caller never receives an object from this
            ' method that is not yet marked new.
            FundRaisingCustomer.IsNewObjectFlag = True
            ' CType throws InvalidCastException if the created object does not also implement
            ' IFundRaisingCustomer. The class behind BaseCreateNew therefore has to implement both
            ' interfaces.
            Return CType(FundRaisingCustomer, CALNENIX.API.FundRaisingInfo.IFundRaisingCustomer)
        End Function


        ''' <summary>
        ''' The item is cast to IBusinessObject before it reaches the base Remove.
        ''' </summary>
        Public Shadows Sub Remove(ByVal Item As IFundRaisingCustomer)
            ' This Shadows the base Remove, so the typed version runs only through a
            ' FundRaisingCustomers reference. A Nothing item reaches the base as Nothing. An item
            ' that does not implement IBusinessObject throws InvalidCastException before the base
            ' is called.
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub


#End Region

#Region " Schema "


        ''' <summary>
        ''' Builds one schema for the item type and registers it: the table-level details first,
        ''' then the properties in a fixed order, with Schemas.Add as the last step. The entries
        ''' come in four kinds: data properties backed by FND_CUSTOMER columns, code properties
        ''' looked up by subsystem and type, list properties linked by key pairs, and data
        ''' properties with no column.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            ' Declared as ISchema but filled through a CType to Core.IPropertyInfoList in the With
            ' block. Core.Schema therefore has to implement both interfaces, or that cast throws
            ' InvalidCastException before any property is added.
            Dim Schema As Core.ISchema

            ' The schema's name comes from _ListInterface.FullName, so this relies on
            ' InitializeClass having already set _ListInterface. If InitializeSchema ran first,
            ' the name could not be read from the field.
            Schema = New Core.Schema() _
                With { _
                .Name = Me._ListInterface.FullName, _
                .ItemCaption = "FundRaising Customer", _
                .TableName = "FND_CUSTOMER", _
                .DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table _
                }

            ' The order in which properties are added here is the order in which they appear in
            ' the schema's property list.
            With CType(Schema, Core.IPropertyInfoList)
                ' The two key IDs are built in named variables instead of object initializers
                ' because they set IsReadOnly.OnUpdate, a member of a member, which a Visual Basic
                ' With { } initializer cannot assign. The code and list properties below use the
                ' same form for their Parameters.Add and Relationship.Add method calls.
                Dim masterCustomerIdInfo As New Core.StringValuePropertyInfo()
                With masterCustomerIdInfo
                    ' This Name is the text used as a filter key in Fill and as the first argument
                    ' of most relationship pairs further down, so it has to stay in step with
                    ' them.
                    .Name = "MasterCustomerId"
                    ' Property names and column names differ in form throughout this schema, as
                    ' here with MasterCustomerId and MASTER_CUSTOMER_ID, so one cannot be used in
                    ' place of the other.
                    .ColumnName = "MASTER_CUSTOMER_ID"
                    .Type = GetType(String)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    ' The caption shown to users is "Bill-To ID", not the property name. Caption
                    ' and Description are display text, kept separate from Name.
                    .Caption = "Bill-To ID"
                    .Description = "This value property displays the bill-to customer ID."
                    ' IsValueType is True on every scalar, code and object entry in this schema
                    ' and False on every list entry.
                    .IsValueType = True
                    ' Four entries are marked required: MasterCustomerId, SubCustomerId,
                    ' FundRaisingMatchingPercent and AddedBy.
                    .IsRequired = True
                    ' Both customer key parts are required and read-only on update, so they can be
                    ' set on a new record but not changed on an existing one.
                    .IsReadOnly.OnUpdate = True
                    ' MasterCustomerId is key position 3. The full key is OrganizationId (1),
                    ' OrganizationUnitId (2), MasterCustomerId (3) and SubCustomerId (4).
                    .KeyPosition = 3
                    ' The length limit is not fixed. It follows the CustomerIDLength runtime
                    ' parameter, so it can differ from one installation to another.
                    .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                    ' OrganizationId, OrganizationUnitId, AddedBy and ChangedBy declare the same
                    ' upper-case rule. No other string property in the schema declares one.
                    .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                    ' IDs are upper-cased and padded on the left with '0' and no prefix. For
                    ' example, "123" padded to six characters becomes "000123".
                    .PaddingDirection = StringPaddingDirectionEnum.Left
                    ' The padding character is a Char literal, written "0"c. Under Option Strict
                    ' On, a plain "0" string would not convert to Char implicitly.
                    .PaddingCharacter = "0"c
                    .PaddingPrefix = String.Empty
                    ' Every entry in this schema uses PublicScope.
                    .AccessModifier = AccessModifiers.PublicScope
                    ' TypeRef names are shared between entries rather than unique: FULL_NAME
                    ' appears on four name fields, AMOUNT on three money fields, YES_NO on three
                    ' flag columns, datetime on five dates and USER_ID on both operator fields.
                    .TypeRef = "CUSTOMER_ID"
                End With
                ' MasterCustomerId is added first but has KeyPosition 3, so the place of an entry
                ' in the key is set by KeyPosition and not by the order in which entries are
                ' added.
                .Add(masterCustomerIdInfo)

                ' Typed as Integer to match the Integer parameter of Fill, which converts it to
                ' text for the filter.
                Dim subCustomerIdInfo As New Core.IntegerValuePropertyInfo()
                With subCustomerIdInfo
                    .Name = "SubCustomerId"
                    ' The same name, SubCustomerId, is the child-side field in most relationship
                    ' pairs below. The exceptions are the employer view, which uses
                    ' EmployerSubCustomerId, and the matching gift order view, which uses
                    ' BillSubCustomerId.
                    .ColumnName = "SUB_CUSTOMER_ID"
                    .Type = GetType(Integer)
                    .PropertyType = PropertyTypeEnum.DataProperty
                    .Caption = "Sub ID"
                    .Description = "This value property displays the bill-to subcustomer ID."
                    .IsValueType = True
                    .IsRequired = True
                    .IsReadOnly.OnUpdate = True
                    .KeyPosition = 4
                    ' The sub ID is limited to 0 through 999, so at most three digits.
                    .MinValue = 0
                    .MaxValue = 999
                    .AccessModifier = AccessModifiers.PublicScope
                    ' This TypeRef differs from the CUSTOMER_ID TypeRef on the master ID, so the
                    ' two halves of the customer key do not share a type reference.
                    .TypeRef = "SUB_SEQUENCE"
                End With
                .Add(subCustomerIdInfo)

                ' No date property in this schema sets a default or a range, and none is required,
                ' AddedOn included.
                .Add(New Core.DateValuePropertyInfo() _
                    With { _
                        .Name = "IncomeUpdateDate", _
                        .ColumnName = "INCOME_UPDATE_DATE", _
                        .Type = GetType(Date), _
                        .PropertyType = PropertyTypeEnum.DataProperty, _
                        .Caption = "Income Updated", _
                        .Description = "This value property displays the 'Income Update' date.", _
                        .IsValueType = True, _
                        .AccessModifier = AccessModifiers.PublicScope, _
                        .TypeRef = "datetime" _
                    })

                ' The upper bound is a Decimal literal, marked by the D suffix, so it is held
                ' exactly: 13 digits before the point and two after, or 9,999,999,999,999.99 at
                ' most. The two matching limits further down use the same bound.
                .Add(New Core.DecimalValuePropertyInfo() _
                  With { _
                      .Name = "YearlyGivingEstimate", _
                      .ColumnName = "YEARLY_GIVING_ESTIMATE", _
                      .Type = GetType(Decimal), _
                      .PropertyType = PropertyTypeEnum.DataProperty, _
                      .Caption = "Annual Giving Estimate", _
                      .Description = "This value property displays the yearly giving estimate.", _
                      .IsValueType = True, _
                      .DefaultValue = 0, _
                      .MinValue = 0, _
                      .MaxValue = 9999999999999.99D, _
                      .AccessModifier = AccessModifiers.PublicScope, _
                      .TypeRef = "AMOUNT", _
                      .IsAvailableforAdvancedSearch = True _
                  })

                ' Each name field allows 80 characters, so a value of 81 characters exceeds
                ' MaxLength.
                .Add(New Core.StringValuePropertyInfo() _
                  With { _
                      .Name = "AcknowledgementName", _
                      .ColumnName = "ACKNOWLEDGEMENT_NAME", _
                      .Type = GetType(String), _
                      .PropertyType = PropertyTypeEnum.DataProperty, _
                      .Caption = "Acknowledgement", _
                      .Description = "This value property displays the name of the person receiving acknowledgement.", _
                      .IsValueType = True, _
                      .MaxLength = 80, _
                      .AccessModifier = AccessModifiers.PublicScope, _
                      .TypeRef = "FULL_NAME" _
                  })

                ' Declared like AcknowledgementName, with the same 80-character limit and
                ' FULL_NAME TypeRef. The account manager is held as a plain name string, and no
                ' list property in this schema links it to another record.
                .Add(New Core.StringValuePropertyInfo() _
                  With { _
                      .Name = "AccountManager", _
                      .ColumnName = "ACCOUNT_MANAGER", _
                      .Type = GetType(String), _
                      .PropertyType = PropertyTypeEnum.DataProperty, _
                      .Caption = "Account Manager", _
                      .Description = "This value property displays the account manager.", _
                      .IsValueType = True, _
                      .MaxLength = 80, _
                      .AccessModifier = AccessModifiers.PublicScope, _
                      .TypeRef = "FULL_NAME" _
                  })

                ' SpouseName has the same shape as the two name fields above. The spouse details
                ' are plain columns on this table, not a relationship.
                .Add(New Core.StringValuePropertyInfo() _
                  With { _
                      .Name = "SpouseName", _
                      .ColumnName = "SPOUSE_NAME", _
                      .Type = GetType(String), _
                      .PropertyType = PropertyTypeEnum.DataProperty, _
                      .Caption = "Spouse Name", _
                      .Description = "This value property displays the spouse name.", _
                      .IsValueType = True, _
                      .MaxLength = 80, _
                      .AccessModifier = AccessModifiers.PublicScope, _
                      .TypeRef = "FULL_NAME" _
                  })

                ' Pairs with SpouseName, and both are optional.
                .Add(New Core.DateValuePropertyInfo() _
                 With { _
                     .Name = "SpouseBirthday", _
                     .ColumnName = "SPOUSE_BIRTHDAY", _
                     .Type = GetType(Date), _
                     .PropertyType = PropertyTypeEnum.DataProperty, _
                     .Caption = "Spouse Birthday", _
                     .Description = "This value property displays the spouse's birthday.", _
                     .IsValueType = True, _
                     .AccessModifier = AccessModifiers.PublicScope, _
                     .TypeRef = "datetime" _
                 })

                ' All children's names share one 80-character field. For example, three names of
                ' 30 characters each take 90 characters before any separators and would not fit.
                .Add(New Core.StringValuePropertyInfo() _
                  With { _
                      .Name = "ChildrenNames", _
                      .ColumnName = "CHILDREN_NAMES", _
                      .Type = GetType(String), _
                      .PropertyType = PropertyTypeEnum.DataProperty, _
                      .Caption = "Children Names", _
                      .Description = "This value property displays the donor's children's names.", _
                      .IsValueType = True, _
                      .MaxLength = 80, _
                      .AccessModifier = AccessModifiers.PublicScope, _
                      .TypeRef = "FULL_NAME" _
                  })


                ' Comments allow up to 2000 characters, while the name fields above allow 80.
                .Add(New Core.StringValuePropertyInfo() _
                  With { _
                      .Name = "Comments", _
                      .ColumnName = "COMMENTS", _
                      .Type = GetType(String), _
                      .PropertyType = PropertyTypeEnum.DataProperty, _
                      .Caption = "Comments", _
                      .Description = "This value property displays any comments.", _
                      .IsValueType = True, _
                      .MaxLength = 2000, _
                      .AccessModifier = AccessModifiers.PublicScope, _
                      .TypeRef = "COMMENTS_LONG" _
                  })

                ' The three flag columns, FoundationFlag, FundRaisingMatchingFlag and
                ' AnonymousFlag, each default to False and are each available for advanced search.
                .Add(New Core.BooleanValuePropertyInfo() _
                     With { _
                         .Name = "FoundationFlag", _
                         .ColumnName = "FOUNDATION_FLAG", _
                         .Type = GetType(Boolean), _
                         .PropertyType = PropertyTypeEnum.DataProperty, _
                         .Caption = "Foundation", _
                         .Description = "This value property allows for the setting of the Foundation flag.", _
                         .IsValueType = True, _
                         .DefaultValue = False, _
                         .AccessModifier = AccessModifiers.PublicScope, _
                         .TypeRef = "YES_NO", _
                         .IsAvailableforAdvancedSearch = True _
                     })

                ' The property name spells out FundRaising while the column uses the FND_ prefix,
                ' so ColumnName cannot be derived from Name here. The same holds for the other
                ' matching fields.
                .Add(New Core.BooleanValuePropertyInfo() _
                    With { _
                        .Name = "FundRaisingMatchingFlag", _
                        .ColumnName = "FND_MATCHING_FLAG", _
                        .Type = GetType(Boolean), _
                        .PropertyType = PropertyTypeEnum.DataProperty, _
                        .Caption = "Match Fund", _
                        .Description = "This value property allows for the setting of the Fundraising Matching flag.", _
                        .IsValueType = True, _
                        .DefaultValue = False, _
                        .AccessModifier = AccessModifiers.PublicScope, _
                        .TypeRef = "YES_NO", _
                        .IsAvailableforAdvancedSearch = True _
                    })

                ' The percent runs from 0 to 100, not from 0 to 1. It is required but defaults to
                ' 0, so a new record meets the requirement without a value being entered.
                .Add(New Core.DecimalValuePropertyInfo() _
                   With { _
                       .Name = "FundRaisingMatchingPercent", _
                       .ColumnName = "FND_MATCHING_PERCENT", _
                       .Type = GetType(Decimal), _
                       .PropertyType = PropertyTypeEnum.DataProperty, _
                       .Caption = "Matching Percent", _
                       .Description = "This value property displays the fundraising matching percent.", _
                       .IsValueType = True, _
                       .IsRequired = True, _
                       .DefaultValue = 0, _
                       .MinValue = 0, _
                       .MaxValue = 100, _
                       .AccessModifier = AccessModifiers.PublicScope, _
                       .TypeRef = "PERCENTAGE" _
                   })

                ' Unlike FundRaisingMatchingPercent just above, this limit is not required. It has
                ' the same default of 0 and lower bound of 0, and the money upper bound used by
                ' YearlyGivingEstimate.
                .Add(New Core.DecimalValuePropertyInfo() _
                    With { _
                        .Name = "FundRaisingMatchingLimit", _
                        .ColumnName = "FND_MATCHING_LIMIT", _
                        .Type = GetType(Decimal), _
                        .PropertyType = PropertyTypeEnum.DataProperty, _
                        .Caption = "Matching Limit", _
                        .Description = "This value property displays the fundraising matching limit.", _
                        .IsValueType = True, _
                        .DefaultValue = 0, _
                        .MinValue = 0, _
                        .MaxValue = 9999999999999.99D, _
                        .AccessModifier = AccessModifiers.PublicScope, _
                        .TypeRef = "AMOUNT" _
                    })


                ' AddedBy is required, while ChangedBy is not. Both are upper-cased and limited to
                ' 20 characters.
                .Add(New Core.StringValuePropertyInfo() _
                  With { _
                      .Name = "AddedBy", _
                      .ColumnName = "ADDOPER", _
                      .Type = GetType(String), _
                      .PropertyType = PropertyTypeEnum.DataProperty, _
                      .Caption = "Added by", _
                      .Description = "This value property displays the name of the person who added the record.", _
                      .IsValueType = True, _
                      .IsRequired = True, _
                      .MaxLength = 20, _
                      .Capitalization = CapitalizationRuleEnum.UpperCase, _
                      .AccessModifier = AccessModifiers.PublicScope, _
                      .TypeRef = "USER_ID" _
                  })

                ' AddedOn is not required even though AddedBy is, so by these declarations a
                ' record can carry an adding operator and no add date.
                .Add(New Core.DateValuePropertyInfo() _
                    With { _
                        .Name = "AddedOn", _
                        .ColumnName = "ADDDATE", _
                        .Type = GetType(Date), _
                        .PropertyType = PropertyTypeEnum.DataProperty, _
                        .Caption = "Added on", _
                        .Description = "This value property displays the date the record was added.", _
                        .IsValueType = True, _
                        .AccessModifier = AccessModifiers.PublicScope, _
                        .TypeRef = "datetime" _
                    })

                ' Column MODOPER pairs with MODDATE below, as ADDOPER pairs with ADDDATE for the
                ' add fields.
                .Add(New Core.StringValuePropertyInfo() _
                  With { _
                      .Name = "ChangedBy", _
                      .ColumnName = "MODOPER", _
                      .Type = GetType(String), _
                      .PropertyType = PropertyTypeEnum.DataProperty, _
                      .Caption = "Modified by", _
                      .Description = "This value property displays the name of the person who last modified the record.", _
                      .IsValueType = True, _
                      .MaxLength = 20, _
                      .Capitalization = CapitalizationRuleEnum.UpperCase, _
                      .AccessModifier = AccessModifiers.PublicScope, _
                      .TypeRef = "USER_ID" _
                  })

                .Add(New Core.DateValuePropertyInfo() _
                    With { _
                        .Name = "ChangedOn", _
                        .ColumnName = "MODDATE", _
                        .Type = GetType(Date), _
                        .PropertyType = PropertyTypeEnum.DataProperty, _
                        .Caption = "Modified on", _
                        .Description = "This value property displays the date the record was last modified.", _
                        .IsValueType = True, _
                        .AccessModifier = AccessModifiers.PublicScope, _
                        .TypeRef = "datetime" _
                    })

                ' ConcurrencyId ranges from 0 to 999999999999, which is at most 12 digits.
                .Add(New Core.LongValuePropertyInfo() _
                    With { _
                        .Name = "ConcurrencyId", _
                        .ColumnName = "CONCURRENCY_ID", _
                        .Type = GetType(Long), _
                        .PropertyType = PropertyTypeEnum.DataProperty, _
                        .Caption = "Concurrency ID", _
                        .Description = "This value property displays the concurrency ID.", _
                        .IsValueType = True, _
                        .MinValue = 0, _
                        .MaxValue = 999999999999, _
                        .AccessModifier = AccessModifiers.PublicScope, _
                        .TypeRef = "CONCURRENCY_ID" _
                    })

                ' ConcurrencyId, just above, uses LongValuePropertyInfo because its upper bound of
                ' 999,999,999,999 is larger than the Integer maximum of 2,147,483,647. This yearly
                ' limit is added after it, apart from the other matching fields, and so also comes
                ' after it in the property list.
                .Add(New Core.DecimalValuePropertyInfo() _
                  With { _
                      .Name = "FundRaisingYearlyMatchingLimit", _
                      .ColumnName = "FND_YEARLY_MATCHING_LIMIT", _
                      .Type = GetType(Decimal), _
                      .PropertyType = PropertyTypeEnum.DataProperty, _
                      .Caption = "Annual Matching Limit", _
                      .Description = "This value property displays the fundraising yearly matching limit.", _
                      .IsValueType = True, _
                      .DefaultValue = 0, _
                      .MinValue = 0, _
                      .MaxValue = 9999999999999.99D, _
                      .AccessModifier = AccessModifiers.PublicScope, _
                      .TypeRef = "AMOUNT" _
                  })

                ' AnonymousFlag is the last flag column, and like FoundationFlag its TypeRef is
                ' YES_NO.
                .Add(New Core.BooleanValuePropertyInfo() _
                With { _
                    .Name = "AnonymousFlag", _
                    .ColumnName = "ANONYMOUS_FLAG", _
                    .Type = GetType(Boolean), _
                    .PropertyType = PropertyTypeEnum.DataProperty, _
                    .Caption = "Anonymous", _
                    .Description = "This value property displays the value of anonymous flag", _
                    .IsValueType = True, _
                    .DefaultValue = False, _
                    .AccessModifier = AccessModifiers.PublicScope, _
                    .TypeRef = "YES_NO", _
                    .IsAvailableforAdvancedSearch = True _
                })

                ' The organization and unit IDs are key positions 1 and 2. Each is upper-cased and
                ' limited to 8 characters.
                .Add(New Core.StringValuePropertyInfo() _
                    With { _
                        .Name = "OrganizationId", _
                        .ColumnName = "ORG_ID", _
                        .Type = GetType(String), _
                        .PropertyType = PropertyTypeEnum.DataProperty, _
                        .Caption = "Organization Id", _
                        .Description = "This value property displays the Organization Id", _
                        .IsValueType = True, _
                        .KeyPosition = 1, _
                        .MaxLength = 8, _
                        .Capitalization = CapitalizationRuleEnum.UpperCase, _
                        .AccessModifier = AccessModifiers.PublicScope, _
                        .TypeRef = "ORG" _
                    })

                ' Key positions 1 and 2 are declared on the organization fields. Unlike the
                ' customer key parts, neither organization field is marked required or read-only
                ' on update.
                .Add(New Core.StringValuePropertyInfo() _
                    With { _
                        .Name = "OrganizationUnitId", _
                        .ColumnName = "ORG_UNIT_ID", _
                        .Type = GetType(String), _
                        .PropertyType = PropertyTypeEnum.DataProperty, _
                        .Caption = "Organization Unit Id", _
                        .Description = "This value property displays the Organization Unit Id", _
                        .IsValueType = True, _
                        .KeyPosition = 2, _
                        .MaxLength = 8, _
                        .Capitalization = CapitalizationRuleEnum.UpperCase, _
                        .AccessModifier = AccessModifiers.PublicScope, _
                        .TypeRef = "ORG" _
                    })

                ' ExternalWealthDate is the only date property open to advanced search. It pairs
                ' with ExternalWealthCode among the code properties below.
                .Add(New Core.DateValuePropertyInfo() _
                   With { _
                       .Name = "ExternalWealthDate", _
                       .ColumnName = "EXTERNAL_WEALTH_DATE", _
                       .Type = GetType(Date), _
                       .PropertyType = PropertyTypeEnum.DataProperty, _
                       .Caption = "External Wealth Date", _
                       .Description = "This is the value property for External Wealth Date", _
                       .IsValueType = True, _
                       .AccessModifier = AccessModifiers.PublicScope, _
                       .TypeRef = "datetime", _
                       .IsAvailableforAdvancedSearch = True _
                   })

                ' Each code property is looked up with Subsystem "FND" and its own Type value. In
                ' this case, that value is INCOME_LEVEL.
                Dim incomeRangeCodeInfo As New Core.CodePropertyInfo()
                ' Code properties are built as named variables because Parameters.Add is a method
                ' call, which an object initializer cannot make.
                With incomeRangeCodeInfo
                    .Name = "IncomeRangeCode"
                    .ColumnName = "INCOME_RANGE_CODE"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.CodeProperty
                    ' The property type is AppCode, not String, even though the value is stored in
                    ' a single column. The same holds for the other five code properties.
                    .Type = GetType(CALNENIX.API.Core.AppCode)
                    .Caption = "Income Range"
                    .Description = "This code property displays the Income Range code."
                    .AccessModifier = AccessModifiers.PublicScope
                    ' Every code property passes Subsystem "FND" and the same third argument,
                    ' False. Only the Type value changes from one code property to the next.
                    .Parameters.Add(New Core.CodeParameter("Subsystem", "FND", False))
                    .Parameters.Add(New Core.CodeParameter("Type", "INCOME_LEVEL", False))
                End With
                .Add(incomeRangeCodeInfo)

                ' Like IncomeRangeCode, this code is not marked for advanced search. The four code
                ' properties that follow are.
                Dim incomeSourceCodeInfo As New Core.CodePropertyInfo()
                With incomeSourceCodeInfo
                    .Name = "IncomeSourceCode"
                    .ColumnName = "INCOME_SOURCE_CODE"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.CodeProperty
                    .Type = GetType(CALNENIX.API.Core.AppCode)
                    .Caption = "Income Source"
                    .Description = "This code property displays the Income Source code."
                    .AccessModifier = AccessModifiers.PublicScope
                    .Parameters.Add(New Core.CodeParameter("Subsystem", "FND", False))
                    .Parameters.Add(New Core.CodeParameter("Type", "INCOME_SOURCE", False))
                End With
                .Add(incomeSourceCodeInfo)

                ' DonorClassCode starts the group of four code properties that are available for
                ' advanced search.
                Dim donorClassCodeInfo As New Core.CodePropertyInfo()
                With donorClassCodeInfo
                    .Name = "DonorClassCode"
                    .ColumnName = "DONOR_CLASS_CODE"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.CodeProperty
                    .Type = GetType(CALNENIX.API.Core.AppCode)
                    .Caption = "Donor Class"
                    .Description = "This code property displays the Donor Class code."
                    .IsAvailableforAdvancedSearch = True
                    .AccessModifier = AccessModifiers.PublicScope
                    .Parameters.Add(New Core.CodeParameter("Subsystem", "FND", False))
                    .Parameters.Add(New Core.CodeParameter("Type", "DONOR_CLASS", False))
                End With
                .Add(donorClassCodeInfo)

                ' Giving status and giving class are two separate codes, each looked up with its
                ' own Type: DONOR_GIVING_STATUS and DONOR_GIVING_CLASS.
                Dim donorGivingStatusCodeInfo As New Core.CodePropertyInfo()
                With donorGivingStatusCodeInfo
                    .Name = "DonorGivingStatusCode"
                    .ColumnName = "DONOR_GIVING_STATUS_CODE"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.CodeProperty
                    .Type = GetType(CALNENIX.API.Core.AppCode)
                    .Caption = "Donor Giving Status"
                    .Description = "This code property displays the Donor Giving Status."
                    .IsAvailableforAdvancedSearch = True
                    .AccessModifier = AccessModifiers.PublicScope
                    .Parameters.Add(New Core.CodeParameter("Subsystem", "FND", False))
                    .Parameters.Add(New Core.CodeParameter("Type", "DONOR_GIVING_STATUS", False))
                End With
                .Add(donorGivingStatusCodeInfo)

                Dim donorGivingClassCodeInfo As New Core.CodePropertyInfo()
                With donorGivingClassCodeInfo
                    .Name = "DonorGivingClassCode"
                    .ColumnName = "DONOR_GIVING_CLASS_CODE"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.CodeProperty
                    .Type = GetType(CALNENIX.API.Core.AppCode)
                    .Caption = "Donor Giving Class"
                    .Description = "This code property displays the value of Donor Giving Class."
                    .IsAvailableforAdvancedSearch = True
                    .AccessModifier = AccessModifiers.PublicScope
                    .Parameters.Add(New Core.CodeParameter("Subsystem", "FND", False))
                    .Parameters.Add(New Core.CodeParameter("Type", "DONOR_GIVING_CLASS", False))
                End With
                .Add(donorGivingClassCodeInfo)

                ' ExternalWealthCode is the last code property. Together with ExternalWealthDate
                ' above, it keeps the external wealth details in two columns.
                Dim externalWealthCodeInfo As New Core.CodePropertyInfo()
                With externalWealthCodeInfo
                    .Name = "ExternalWealthCode"
                    .ColumnName = "EXTERNAL_WEALTH_CODE"
                    .IsValueType = True
                    .PropertyType = PropertyTypeEnum.CodeProperty
                    .Type = GetType(CALNENIX.API.Core.AppCode)
                    .Caption = "External Wealth"
                    .Description = "This code property displays the value of External Wealth Code"
                    .IsAvailableforAdvancedSearch = True
                    .AccessModifier = AccessModifiers.PublicScope
                    .Parameters.Add(New Core.CodeParameter("Subsystem", "FND", False))
                    .Parameters.Add(New Core.CodeParameter("Type", "EXTERNAL_WEALTH", False))
                End With
                .Add(externalWealthCodeInfo)

                ' This is the only link whose pairs use ValuePropogationFlags.None. Key values are
                ' matched against the customer but not pushed to it, unlike the child lists below,
                ' which use PropogateToChild.
                Dim customerInfoList As New Core.ListPropertyInfo()
                ' CustomerInfo is the only list whose Type, ICustomer, differs from its
                ' TargetCollectionInterface, ICustomers. Every other list uses the same interface
                ' for both.
                With customerInfoList
                    .Name = "CustomerInfo"
                    .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = ""
                    .Description = "This list property displays information about the customer."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                    ' MinOccurs 0 allows the customer record to be absent, so together with
                    ' MaxOccurs 1 this link allows zero or one match.
                    .Relationship.MinOccurs = 0
                    ' MaxOccurs is 1 here, so at most one customer record matches this donor's
                    ' master and sub IDs.
                    .Relationship.MaxOccurs = 1
                    ' In each pair, the first argument names a property on this side and the
                    ' second a property on the target. Here both sides use MasterCustomerId.
                    .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.None))
                    .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.None))
                    ' Declared OneToOne, as are several lists below that keep MaxOccurs at 0.
                    .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                    .AccessModifier = AccessModifiers.PublicScope
                End With
                .Add(customerInfoList)

                ' From here on, every list sets MaxOccurs to 0. Only CustomerInfo above sets a
                ' maximum of 1.
                Dim appealActivityDetailInfoList As New Core.ListPropertyInfo()
                With appealActivityDetailInfoList
                    .Name = "AppealActivityDetailInfo"
                    .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerActivities)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "AppealActivityDetailInfo"
                    .Description = "This list property displays information about the Appeal Activity."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerActivities)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    ' The target interface comes from CustomerInfo, not FundRaisingInfo. The link
                    ' uses the same two customer-ID pairs as most of the lists below.
                    .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.ZeroOrMore
                    .AccessModifier = AccessModifiers.PublicScope
                End With
                .Add(appealActivityDetailInfoList)

                ' For this and several other lists, Caption repeats the Name, and Description
                ' carries the readable text.
                Dim prospectsAppealViewList As New Core.ListPropertyInfo()
                With prospectsAppealViewList
                    .Name = "FundRaisingProspectsAppealViewList"
                    .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealViewList)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "FundRaisingProspectsAppealViewList"
                    .Description = "This list property displays the appeals linked to this prospect."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealViewList)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.ZeroOrMore
                    .AccessModifier = AccessModifiers.PublicScope
                End With
                .Add(prospectsAppealViewList)

                ' This donor's IDs are matched against EmployerMasterCustomerId and
                ' EmployerSubCustomerId, not against the target's own customer IDs. The rows
                ' returned are therefore those that name this customer as the employer.
                Dim customerEmployeeViewList As New Core.ListPropertyInfo()
                ' Declared OneToOne, unlike the ZeroOrMore lists around it. Its pairs use
                ' PropogateToChild with the Employer fields as the child side, so they run from
                ' this customer's IDs to EmployerMasterCustomerId and EmployerSubCustomerId.
                With customerEmployeeViewList
                    .Name = "CustomerEmployeeViewList"
                    .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerEmployeeSearchByCompanyViewList)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "CustomerEmployeeViewList"
                    .Description = "This list property lists the employer of customer."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerEmployeeSearchByCompanyViewList)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "EmployerMasterCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "EmployerSubCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                    .AccessModifier = AccessModifiers.PublicScope
                End With
                .Add(customerEmployeeViewList)

                ' Credits are linked by the two customer IDs only, with no organization pair.
                Dim creditsInfoList As New Core.ListPropertyInfo()
                With creditsInfoList
                    .Name = "FundRaisingCreditsInfo"
                    .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCredits)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "FundRaisingCreditsInfo"
                    .Description = "This list property displays information about the fundraising credits."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCredits)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.ZeroOrMore
                    .AccessModifier = AccessModifiers.PublicScope
                End With
                .Add(creditsInfoList)

                ' Recognitions, goals and solicitors are matched on all four key fields. Lists
                ' linked only by MasterCustomerId and SubCustomerId ignore the organization and
                ' unit.
                Dim recognitionsList As New Core.ListPropertyInfo()
                ' Pairs are added organization first, then unit, master and sub, which is the same
                ' order as the key positions.
                With recognitionsList
                    .Name = "FundRaisingCustomerRecognitions"
                    .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognitions)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "FundRaisingCustomerRecognitions"
                    .Description = "This list property displays any recognitions awarded to the fundraising customer."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognitions)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.ZeroOrMore
                    .AccessModifier = AccessModifiers.PublicScope
                End With
                .Add(recognitionsList)

                Dim goalsList As New Core.ListPropertyInfo()
                ' Goals use the same four-pair link as recognitions, added in the same order.
                With goalsList
                    .Name = "Goals"
                    .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerGoals)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "Goals"
                    .Description = "This list property displays the custome's goals."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerGoals)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.ZeroOrMore
                    .AccessModifier = AccessModifiers.PublicScope
                End With
                .Add(goalsList)

                Dim solicitorsList As New Core.ListPropertyInfo()
                ' Solicitors, a list typed as IFundRaisingCustomerSolicitorTeams, is a separate
                ' entry from the FundRaisingSolicitor object property declared near the end of the
                ' schema.
                With solicitorsList
                    .Name = "Solicitors"
                    .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "Solicitors"
                    .Description = "This list property displays the solicitors linked to this customer."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeams)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.ZeroOrMore
                    .AccessModifier = AccessModifiers.PublicScope
                End With
                .Add(solicitorsList)

                ' FundRaisingProspectMovesPlans and MovePlans target the same collection
                ' interface. This one matches on all four key fields and is OneToOne, while
                ' MovePlans matches on the two customer IDs and is ZeroOrMore.
                Dim prospectMovesPlansList As New Core.ListPropertyInfo()
                ' Here the pairs are added master, sub, organization, unit. That order differs
                ' from recognitions, goals and solicitors, although the set of fields matched is
                ' the same.
                With prospectMovesPlansList
                    .Name = "FundRaisingProspectMovesPlans"
                    .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlans)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "Prospect Moves Plans"
                    .Description = ""
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlans)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                    .AccessModifier = AccessModifiers.PublicScope
                End With
                .Add(prospectMovesPlansList)

                Dim movePlansList As New Core.ListPropertyInfo()
                ' HasPendingMovesPlan, near the end of the schema, is a separate Boolean with no
                ' column, and no pair ties it to either moves plan list.
                With movePlansList
                    .Name = "MovePlans"
                    .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlans)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "Move Plans"
                    .Description = ""
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlans)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.ZeroOrMore
                    .AccessModifier = AccessModifiers.PublicScope
                End With
                .Add(movePlansList)

                ' FundRaisingCapabilityScores and CapabilityScores target the same collection
                ' interface and use the same four pairs. This one is declared OneToOne, while
                ' CapabilityScores is ZeroOrMore.
                Dim fundRaisingCapabilityScoresList As New Core.ListPropertyInfo()
                ' CurrentCapabilityScore, near the end of the schema, holds a single score object
                ' apart from both score lists.
                With fundRaisingCapabilityScoresList
                    .Name = "FundRaisingCapabilityScores"
                    .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScores)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "FundRaising Capability Scores"
                    .Description = "This list property displays any capability score to the fundraising customer."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScores)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    ' On the child side, the organization names are spelled OrganizationID and
                    ' OrganizationUnitID, as they are given in this pair.
                    .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationID", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitID", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                    .AccessModifier = AccessModifiers.PublicScope
                End With
                .Add(fundRaisingCapabilityScoresList)

                Dim fundingInterestsList As New Core.ListPropertyInfo()
                ' Interests and disinterests are two lists with separate interfaces but the same
                ' two-ID link.
                With fundingInterestsList
                    .Name = "FundingInterests"
                    .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingInterests)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "Funding Interests"
                    .Description = "Displays the list of funding interests codes of a fund raising customer"
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingInterests)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.ZeroOrMore
                    .AccessModifier = AccessModifiers.PublicScope
                End With
                .Add(fundingInterestsList)

                Dim fundingDisinterestsList As New Core.ListPropertyInfo()
                With fundingDisinterestsList
                    .Name = "FundingDisinterests"
                    .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterests)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "Fundins Disinterests"
                    .Description = "Displays the list of funding Disinterst codes of a fund raising customer"
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerFundingDisinterests)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.ZeroOrMore
                    .AccessModifier = AccessModifiers.PublicScope
                End With
                .Add(fundingDisinterestsList)

                Dim capabilityScoresList As New Core.ListPropertyInfo()
                ' This list has the same four fields and child-side spellings as
                ' FundRaisingCapabilityScores, but here the customer pairs are added before the
                ' organization pairs.
                With capabilityScoresList
                    .Name = "CapabilityScores"
                    .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScores)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "CapabilityScores"
                    .Description = ""
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScores)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationID", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitID", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.ZeroOrMore
                    .AccessModifier = AccessModifiers.PublicScope
                End With
                .Add(capabilityScoresList)

                ' The matching gift orders link through BillMasterCustomerId and
                ' BillSubCustomerId. They are the orders billed to this customer.
                Dim matchingGiftOrderViewList As New Core.ListPropertyInfo()
                With matchingGiftOrderViewList
                    .Name = "FundRaisingMatchingGiftOrderViewList"
                    .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingMatchingGiftOrderViewList)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "FundRaisingMatchingGiftOrderViewList"
                    .Description = "This list property displays the Matching Gift orders for the provider."
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingMatchingGiftOrderViewList)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "BillMasterCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "BillSubCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.ZeroOrMore
                    .AccessModifier = AccessModifiers.PublicScope
                End With
                .Add(matchingGiftOrderViewList)

                Dim salutationsList As New Core.ListPropertyInfo()
                ' Salutations come from CustomerInfo and are matched by the customer IDs alone,
                ' like the customer comments list that ends the lists.
                With salutationsList
                    .Name = "Salutations"
                    .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerSalutations)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "Salutations"
                    .Description = ""
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerSalutations)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.ZeroOrMore
                    .AccessModifier = AccessModifiers.PublicScope
                End With
                .Add(salutationsList)

                Dim plannedGivingsList As New Core.ListPropertyInfo()
                ' PlannedGivings, Proposals and MatchingGiftPlans below are each declared
                ' OneToOne, with the two-ID link and MaxOccurs 0.
                With plannedGivingsList
                    .Name = "FundRaisingPlannedGivings"
                    .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGivings)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "FundRaisingPlannedGivings"
                    .Description = ""
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingPlannedGivings)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                    .AccessModifier = AccessModifiers.PublicScope
                End With
                .Add(plannedGivingsList)

                Dim proposalsList As New Core.ListPropertyInfo()
                With proposalsList
                    .Name = "FundRaisingProposals"
                    .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProposals)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "FundRaisingProposals"
                    .Description = ""
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProposals)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                    .AccessModifier = AccessModifiers.PublicScope
                End With
                .Add(proposalsList)

                Dim matchingGiftPlansList As New Core.ListPropertyInfo()
                ' Matching gift plans come from the CustomerInfo interfaces and link through the
                ' customer IDs. The matching gift orders above come from FundRaisingInfo and link
                ' through the Bill fields instead.
                With matchingGiftPlansList
                    .Name = "CustomerFundRaisingMatchingGiftPlans"
                    .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerFundRaisingMatchingGiftPlans)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "CustomerFundRaisingMatchingGiftPlans"
                    .Description = ""
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerFundRaisingMatchingGiftPlans)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                    .AccessModifier = AccessModifiers.PublicScope
                End With
                .Add(matchingGiftPlansList)

                Dim customerCommentsList As New Core.ListPropertyInfo()
                ' Its Caption, "Comments", is the same as the caption of the Comments data
                ' property, so the caption alone does not tell the two entries apart. Only their
                ' Names differ.
                With customerCommentsList
                    .Name = "CustomerComments"
                    .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerComments)
                    .PropertyType = PropertyTypeEnum.ListProperty
                    .Caption = "Comments"
                    .Description = ""
                    .IsValueType = False
                    .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerComments)
                    .Relationship.MinOccurs = 0
                    .Relationship.MaxOccurs = 0
                    .Relationship.Add(New Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.Add(New Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.PropogateToChild))
                    .Relationship.RelationshipType = RelationshipTypeEnum.ZeroOrMore
                    .AccessModifier = AccessModifiers.PublicScope
                End With
                .Add(customerCommentsList)

                ' From here on, the entries set no ColumnName, so no FND_CUSTOMER column backs
                ' them.
                .Add(New Core.StringValuePropertyInfo() _
                        With { _
                            .Name = "SolicitorMasterCustomerId", _
                            .Type = GetType(String), _
                            .PropertyType = PropertyTypeEnum.DataProperty, _
                            .Caption = "Solicitor Master Customer Id", _
                            .Description = "", _
                            .IsValueType = True, _
                            .AccessModifier = AccessModifiers.PublicScope _
                       })



                ' This sub ID uses ObjectValuePropertyInfo, so no 0 to 999 range is set for it,
                ' unlike SubCustomerId.
                .Add(New Core.ObjectValuePropertyInfo() _
                        With { _
                            .Name = "SolicitorSubCustomerId", _
                            .Type = GetType(Integer), _
                            .PropertyType = PropertyTypeEnum.DataProperty, _
                            .Caption = "Solicitor Sub CustomerId", _
                            .Description = "", _
                            .IsValueType = True, _
                            .AccessModifier = AccessModifiers.PublicScope _
                       })

                ' InterestAreas holds an ICustomerDemographics object, not text, yet like the
                ' other object entries it is declared with IsValueType True.
                .Add(New Core.ObjectValuePropertyInfo() _
                 With { _
                     .Name = "InterestAreas", _
                     .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerDemographics), _
                     .PropertyType = PropertyTypeEnum.DataProperty, _
                     .Caption = "Interest Areas", _
                     .Description = "", _
                     .IsValueType = True, _
                     .AccessModifier = AccessModifiers.PublicScope _
                 })

                ' Typed as IFundRaisingSolicitor, not the solicitor team interface used by the
                ' Solicitors list.
                .Add(New Core.ObjectValuePropertyInfo() _
                   With { _
                       .Name = "FundRaisingSolicitor", _
                       .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitor), _
                       .PropertyType = PropertyTypeEnum.DataProperty, _
                       .Caption = "Fund Raising Solicitor", _
                       .Description = "This transient property displays the solicitors", _
                       .IsValueType = True, _
                       .AccessModifier = AccessModifiers.PublicScope _
                   })
                ' The credit totals default to 0 and have no minimum or maximum, so negative
                ' totals are not excluded by the schema.
                .Add(New Core.DecimalValuePropertyInfo() _
     With { _
         .Name = "TotalSoftCredits", _
         .Type = GetType(Decimal), _
         .PropertyType = PropertyTypeEnum.DataProperty, _
         .Caption = "Total Soft Credits", _
         .Description = "", _
         .IsValueType = True, _
         .AccessModifier = AccessModifiers.PublicScope, _
         .DefaultValue = 0 _
     })

                ' TotalHardCredits mirrors TotalSoftCredits: it is a Decimal with a default of 0,
                ' no range and no column.
                .Add(New Core.DecimalValuePropertyInfo() _
    With { _
        .Name = "TotalHardCredits", _
        .Type = GetType(Decimal), _
        .PropertyType = PropertyTypeEnum.DataProperty, _
        .Caption = "Total Hard Credits", _
        .Description = "", _
        .IsValueType = True, _
        .AccessModifier = AccessModifiers.PublicScope, _
        .DefaultValue = 0 _
    })


                ' A single score object, separate from the two capability score lists, and nothing
                ' in this schema links it to them.
                .Add(New Core.ObjectValuePropertyInfo() _
                     With { _
                         .Name = "CurrentCapabilityScore", _
                         .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScore), _
                         .PropertyType = PropertyTypeEnum.DataProperty, _
                         .Caption = "CurrentCapabilityScore", _
                         .Description = "", _
                         .IsValueType = True, _
                         .AccessModifier = AccessModifiers.PublicScope _
                     })


                ' Without another value, HasPendingMovesPlan starts as False and RelationshipCount
                ' starts as 0.
                .Add(New Core.BooleanValuePropertyInfo() _
                    With { _
                        .Name = "HasPendingMovesPlan", _
                        .Type = GetType(Boolean), _
                        .PropertyType = PropertyTypeEnum.DataProperty, _
                        .Caption = "Has Pending Moves Plan", _
                        .Description = "", _
                        .IsValueType = True, _
                        .DefaultValue = False, _
                        .AccessModifier = AccessModifiers.PublicScope _
                    })

                ' An Integer with a default of 0 and no range, so the schema does not exclude a
                ' negative count.
                .Add(New Core.IntegerValuePropertyInfo() _
                    With { _
                        .Name = "RelationshipCount", _
                        .Type = GetType(Integer), _
                        .PropertyType = PropertyTypeEnum.DataProperty, _
                        .Caption = "Relationship Count", _
                        .Description = "", _
                        .IsValueType = True, _
                        .DefaultValue = 0, _
                        .AccessModifier = AccessModifiers.PublicScope _
                    })

                ' Typed as String rather than Boolean, so callers read this value as text.
                .Add(New Core.StringValuePropertyInfo() _
                    With { _
                        .Name = "DisplayConstituentImage", _
                        .Type = GetType(String), _
                        .PropertyType = PropertyTypeEnum.DataProperty, _
                       .Caption = "Display Constituent Image", _
                        .Description = "This transient property will return if images need to be displayed for constituent in header control.", _
                        .IsValueType = True, _
                        .AccessModifier = AccessModifiers.PublicScope _
                    })

                ' A path string with no MaxLength, unlike the column-backed strings.
                .Add(New Core.StringValuePropertyInfo() _
                      With { _
                          .Name = "HeaderResourcesPath", _
                          .Type = GetType(String), _
                          .PropertyType = PropertyTypeEnum.DataProperty, _
                          .Caption = "Header Resources Path", _
                          .Description = "This transient property will return the path where resources like image icons and CSS files are stored for Header control. This property will be used in Header Template.", _
                          .IsValueType = True, _
                          .AccessModifier = AccessModifiers.PublicScope _
                      })

                ' This has the same shape as HeaderResourcesPath: a String with no length limit
                ' and no column.
                .Add(New Core.StringValuePropertyInfo() _
                    With { _
                        .Name = "ApplicationImagesURL", _
                        .Type = GetType(String), _
                        .PropertyType = PropertyTypeEnum.DataProperty, _
                        .Caption = "Application Images URL", _
                        .Description = "This transiant property returns the ApplicationImagesURL path from Application parameter setup", _
                        .IsValueType = True, _
                        .AccessModifier = AccessModifiers.PublicScope _
                    })

                ' Added last, so this entry is last in the property list when the schema is
                ' registered.
                .Add(New Core.ObjectValuePropertyInfo() _
                      With { _
                          .Name = "CustomerHeaderHelper", _
                          .Type = GetType(CALNENIX.API.Core.ICustomerHeaderHelper), _
                          .PropertyType = PropertyTypeEnum.DataProperty, _
                          .Caption = "Customer Header Helper", _
                          .Description = "", _
                          .IsValueType = True, _
                          .AccessModifier = AccessModifiers.PublicScope _
                      })

            End With

            ' The schema is registered only after every property has been added to it.
            Schemas.Add(Schema)
        End Sub

        ''' <summary>
        ''' Returns the property descriptors of the concrete class registered for
        ''' IFundRaisingCustomer, not of this collection type.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Holds the concrete class found for IFundRaisingCustomer. Nothing is cached, so each
            ' call repeats the lookup.
            Dim classType As Type
            Dim methodInfo As System.Reflection.MethodInfo

            ' If GetAPITypeForInterface returns Nothing, the GetMethod call that follows raises
            ' NullReferenceException.
            classType = App.GetAPITypeForInterface(GetType(IFundRaisingCustomer))
            ' The lookup accepts a public static method named PropertyDescriptors, including one
            ' inherited from a base class through FlattenHierarchy. If more than one public static
            ' overload with this name is visible, GetMethod throws AmbiguousMatchException.
            methodInfo = classType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public _
                    Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)

            ' When the concrete class has no such method, the descriptors come from TypeDescriptor
            ' instead.
            If methodInfo Is Nothing Then
                ' TypeDescriptor.GetProperties(Type) describes the properties of the class itself,
                ' as found by the standard component model.
                Return System.ComponentModel.TypeDescriptor.GetProperties(classType)
            Else
                ' Invoke passes no arguments, so the method found must take no parameters. Its
                ' result is cast to PropertyDescriptorCollection, and any other return type fails
                ' here.
                Return CType(methodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

#End Region

    End Class

End Namespace
