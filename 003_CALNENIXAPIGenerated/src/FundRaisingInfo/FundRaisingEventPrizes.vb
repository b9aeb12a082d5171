' Provides a bindable, serializable collection of fund-raising event prize business objects built
' on the shared business-object collection base. InitializeClass names the collection and resolves
' its list and item types from interfaces through the application's interface-to-type lookup.
' InitializeSchema then reads the list interface stored there to name a schema that maps each item
' property to a column of FND_EVENT_PRIZE and declares three related-object properties, so it
' depends on InitializeClass having run first. The typed Item, Add, AddNew, CreateNew and Remove
' members shadow the base members and cast between the prize interface and the generic
' business-object interface. Fill(Long) loads through the base's filter, and PropertyDescriptors
' looks up the item type's own shared descriptor method by reflection.
Imports System.ComponentModel

Namespace FundRaisingInfo

    ''' <summary>
    ''' Serializable lets the collection take part in runtime serialization through the
    ''' deserialization constructor below, and Bindable and ListBindable expose it as a list source
    ''' to component-model data binding; the Description text is what designers show for it.
    ''' </summary>
    <System.Serializable(),
    System.ComponentModel.Bindable(True),
    System.ComponentModel.ListBindable(True),
    System.ComponentModel.Description("A collection of Fund Raising Event Prize objects")>
    Public Class FundRaisingEventPrizes
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrizes

#Region " Constructors "

        ''' <summary>
        ''' Builds an unscoped collection; all set-up is left to the base constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Scopes the collection to an organization and organization unit by passing both ids to
        ''' the base; the schema below declares OrganizationId and OrganizationUnitId as required
        ''' uppercased strings of at most 8 characters.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.new(OrgId, OrgUnitId)
        End Sub


        ''' <summary>
        ''' Creates the collection under a parent business object with a given name; because
        ''' InitializeClass applies its default only to an empty Name, a non-empty name that is
        ''' already set when it runs is kept.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.new(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor required by the Serializable pattern; the runtime supplies
        ''' the saved SerializationInfo and all restoring is left to the base.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)

        End Sub

#End Region 'Constructors

#Region "Class Initialization "

        '--<summary>
        '-- Override the base class so we can set some class level variables
        '--</summary>
        Protected Overrides Sub InitializeClass()

            ' The default name is applied only when Name has length zero, so any name already
            ' given is not overwritten.
            If Me.Name.Length = 0 Then Me.Name = "FundRaisingEventPrizes"


            ' Tags the collection with the FundRaisingInfo namespace value from the shared
            ' enumeration.
            Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo


            ' The list interface is stored before anything else because the runtime list type here
            ' and the schema name in InitializeSchema are both derived from it.
            Me._ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrizes)
            ' GetAPITypeForInterface resolves the interface to the concrete Type used at run time,
            ' so the collection works with whatever type the application returns rather than a
            ' hard-coded class.
            Me._ListType = CALNENIX.Global.App.GetAPITypeForInterface(Me._ListInterface)

            ' Get the item and collection type and interfaces. 
            Me._ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrize)
            ' The item type is resolved with the same lookup; PropertyDescriptors below repeats
            ' this lookup for the same item interface.
            Me._ItemType = CALNENIX.Global.App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub

#End Region 'Class Initialization

#Region "Collection Access and Filtering "

        '--------------------------------------------------------------------+
        ' COLLECTION ACCESS                                                     
        ' 
        Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrize Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrizes.Item
            Get
                ' Indexes outside 0 to Items.Count - 1 return Nothing instead of throwing; with 3
                ' items, indexes 0, 1 and 2 return an item while -1 or 3 return Nothing. Both
                ' comparisons are evaluated because And does not short-circuit, which is harmless
                ' here since neither has side effects.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' The base item is cast to the prize interface; CType raises
                    ' InvalidCastException if the stored object does not implement it.
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrize)
                End If
                Return Nothing
            End Get
        End Property

#End Region 'Collection Access and Filtering

#Region "Retrieval Methods "

        '--------------------------------------------------------------------+
        '-- Populate the collection from the database. 
        '-- 
        Public Overridable Overloads Sub Fill(ByVal FundRaisingEventPrizeId As Long) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrizes.Fill

            ' The shared Filter is reset before the new condition is added, so the load is driven
            ' by this call's id and not by conditions set up earlier on the same collection.
            Me.Filter.Reset()

            ' Set up the Filter Parameters
            Me.Filter.Add("FundRaisingEventPrizeId", CStr(FundRaisingEventPrizeId))

            ' No parameterless Fill is declared in this class, so this runs the inherited
            ' overload, which works from the Filter just prepared.
            Me.Fill()

            Return

        End Sub

#End Region 'Retrieval Methods

#Region "Add/Create/Remove Methods "

        '--------------------------------------------------------------------+
        ' COLLECTION HELPER METHODS
        '-- 
        Public Shadows Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrize) As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrizes.Add

            ' The item is handed to the base as the generic business-object interface; CType
            ' raises InvalidCastException if the object does not implement it.
            MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
            ' Returns Count - 1, which is the new item's position when the base appends at the
            ' end; adding to a collection of 4 items gives Count 5 and returns 4.
            Return Count - 1

        End Function

        ''' <summary>
        ''' DirectCast requires the object from the base AddNew to implement the prize interface at
        ''' run time, otherwise it raises InvalidCastException.
        ''' </summary>
        Public Shadows Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrize Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrizes.AddNew

            Return DirectCast(MyBase.AddNew, CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrize)

        End Function

        ''' <summary>
        ''' Differs from AddNew in that it starts from BaseCreateNew and flags the result as new
        ''' itself; this method makes no Add call of its own.
        ''' </summary>
        Public Shadows Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrize Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrizes.CreateNew

            Dim NewItem As CALNENIX.API.Core.IBusinessObject

            ' Held as the generic interface first so IsNewObjectFlag can be set before the cast to
            ' the prize interface.
            NewItem = MyBase.BaseCreateNew

            ' The new-object flag is set here rather than left to the caller, so every object
            ' returned by CreateNew carries it.
            NewItem.IsNewObjectFlag = True

            Return DirectCast(NewItem, CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrize)

        End Function

        '--< summary>
        '-- Remove from the collection but don't mark it as deleted
        '--</summary>
        Public Shadows Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrize) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrizes.Remove

            ' Cast to the generic business-object interface to match the base Remove, mirroring
            ' Add.
            MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))

        End Sub

#End Region 'Add/Create/Remove Methods

#Region "Schema "

        ''' <summary>
        ''' Builds a single Schema describing one prize row: value properties in column order, then
        ''' three relationship properties, and registers it in Schemas only after all of them have
        ''' been added.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim oSchema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema

            ' The schema is named after the list interface's full name, so _ListInterface must
            ' already be set by InitializeClass; if it were Nothing, reading FullName would raise
            ' NullReferenceException.
            oSchema.Name = Me._ListInterface.FullName
            oSchema.ItemCaption = "Fund Raising Event Prize"
            ' All ColumnName values below refer to columns of this table; the three list
            ' properties at the end have no ColumnName.
            oSchema.TableName = "FND_EVENT_PRIZE"                ' name of the entity being stored
            oSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

            ' FundRaisingEventPrizeId is the only property in this schema given a KeyPosition, and
            ' it is flagged auto-numbered with the number generated upfront, required, and
            ' read-only on update.
            Dim oFundRaisingEventPrizeId As New CALNENIX.API.Core.LongValuePropertyInfo
            With oFundRaisingEventPrizeId
                .Name = "FundRaisingEventPrizeId"
                .ColumnName = "FND_EVENT_PRIZE_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Prize Id"
                .Description = "Prize Id"
                .IsValueType = True
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MinValue = 0
                ' Twelve nines, well inside the Long range; FundRaisingEventDetailId uses the same
                ' bounds.
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "BIGINT"
                .IsAvailableforAdvancedSearch = True
            End With
            '-----------------------------------------------------------------------------------EVENT_PRIZE--
            oSchema.Add(oFundRaisingEventPrizeId)

            ' OrganizationId and OrganizationUnitId share the same rules: required, at most 8
            ' characters, uppercased, TypeRef "ORG".
            Dim oOrganizationId As New CALNENIX.API.Core.StringValuePropertyInfo
            With oOrganizationId
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            '-----------------------------------------------------------------------------------EVENT_PRIZE--
            oSchema.Add(oOrganizationId)

            Dim oOrganizationUnitId As New CALNENIX.API.Core.StringValuePropertyInfo
            With oOrganizationUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            '-----------------------------------------------------------------------------------EVENT_PRIZE--
            oSchema.Add(oOrganizationUnitId)

            ' Required, up to 255 characters, and one of the fields flagged for advanced search.
            Dim oPrizeDescription As New CALNENIX.API.Core.StringValuePropertyInfo
            With oPrizeDescription
                .Name = "PrizeDescription"
                .ColumnName = "PRIZE_DESCRIPTION"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Prize Description"
                .Description = "Prize Description"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 255
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "LONG_DESCRIPTION"
                .IsAvailableforAdvancedSearch = True
            End With
            '-----------------------------------------------------------------------------------EVENT_PRIZE--
            oSchema.Add(oPrizeDescription)

            ' Not marked required; DefaultValue False gives new items a defined value.
            Dim oAmountRequiredFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
            With oAmountRequiredFlag
                .Name = "AmountRequiredFlag"
                .ColumnName = "AMOUNT_REQUIRED_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Amount Required "
                .Description = "Amount Required "
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            '-----------------------------------------------------------------------------------EVENT_PRIZE--
            oSchema.Add(oAmountRequiredFlag)

            ' DefaultValue 0 together with MinValue 0 means a new prize starts at the lower bound
            ' of its allowed range.
            Dim oPrizeLevelAmount As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With oPrizeLevelAmount
                .Name = "PrizeLevelAmount"
                .ColumnName = "PRIZE_LEVEL_AMOUNT"
                .Type = GetType(Decimal)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Amount"
                .Description = "Prize Level Amount"
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = 0
                ' The D suffix makes the bound an exact Decimal literal: thirteen integer digits
                ' and two decimal places.
                .MaxValue = 9999999999999.99D
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "AMOUNT"
                .IsAvailableforAdvancedSearch = True
            End With
            '-----------------------------------------------------------------------------------EVENT_PRIZE--
            oSchema.Add(oPrizeLevelAmount)

            ' Unlike PrizeLevelAmount, no DefaultValue is set for this property.
            Dim oNotificationPercent As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With oNotificationPercent
                .Name = "NotificationPercent"
                .ColumnName = "NOTIFICATION_PCT"
                .Type = GetType(Decimal)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Notification %"
                .Description = "Notification Percent"
                .IsValueType = True
                .MinValue = 0
                ' Six integer digits and eight decimal places, again an exact Decimal literal.
                .MaxValue = 999999.99999999D
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "PERCENTAGE_LONG"
            End With
            '-----------------------------------------------------------------------------------EVENT_PRIZE--
            oSchema.Add(oNotificationPercent)

            Dim oPrizeVendorMasterCustomerId As New CALNENIX.API.Core.StringValuePropertyInfo
            With oPrizeVendorMasterCustomerId
                .Name = "PrizeVendorMasterCustomerId"
                .ColumnName = "PRIZE_VENDOR_MAST_CUST_ID"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Prize Vendor Master Customer Id"
                .Description = "Prize Vendor Master Customer Id"
                .IsValueType = True
                ' The maximum length is read from the runtime parameters when the schema is built
                ' and converted with CInt, so it follows the application's configured customer id
                ' length instead of a fixed number.
                .MaxLength = CInt(CALNENIX.Global.App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                ' Left padding with the character 0 means that, with a configured length of 8, a
                ' value such as 123 would be padded to 00000123.
                .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            '-----------------------------------------------------------------------------------EVENT_PRIZE--
            oSchema.Add(oPrizeVendorMasterCustomerId)

            ' Together with PrizeVendorMasterCustomerId this forms the pair of ids that the
            ' PrizeVendor relationship below matches against a customer; the value is limited to 0
            ' through 999.
            Dim oPrizeVendorSubCustomerId As New CALNENIX.API.Core.IntegerValuePropertyInfo
            With oPrizeVendorSubCustomerId
                .Name = "PrizeVendorSubCustomerId"
                .ColumnName = "PRIZE_VENDOR_SUB_CUST_ID"
                .Type = GetType(Integer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Prize Vendor Sub Customer Id"
                .Description = "Prize Vendor Sub Customer Id"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            '-----------------------------------------------------------------------------------EVENT_PRIZE--
            oSchema.Add(oPrizeVendorSubCustomerId)

            ' The local id matched by the EventDetail relationship below; it uses the same 0 to
            ' twelve-nines range as the prize key.
            Dim oFundRaisingEventDetailId As New CALNENIX.API.Core.LongValuePropertyInfo
            With oFundRaisingEventDetailId
                .Name = "FundRaisingEventDetailId"
                .ColumnName = "FND_EVENT_DETAIL_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Fund Raising Event Detail Id"
                .Description = "Fund Raising Event Detail Id"
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "BIGINT"
            End With
            '-----------------------------------------------------------------------------------EVENT_PRIZE--
            oSchema.Add(oFundRaisingEventDetailId)

            ' ValidToDate and ValidFromDate are declared independently; no rule in this schema
            ' ties one to the other.
            Dim oValidToDate As New CALNENIX.API.Core.DateValuePropertyInfo
            With oValidToDate
                .Name = "ValidToDate"
                .ColumnName = "VALID_TO_DATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Valid To"
                .Description = "Valid To "
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True
            End With
            '-----------------------------------------------------------------------------------EVENT_PRIZE--
            oSchema.Add(oValidToDate)

            ' Optional free text of up to 2000 characters.
            Dim oComments As New CALNENIX.API.Core.StringValuePropertyInfo
            With oComments
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Comments"
                .Description = "Comments"
                .IsValueType = True
                .MaxLength = 2000
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "COMMENTS_LONG"
            End With
            '-----------------------------------------------------------------------------------EVENT_PRIZE--
            oSchema.Add(oComments)

            ' AddedBy, AddedOn, ChangedBy and ChangedOn map to the ADDOPER, ADDDATE, MODOPER and
            ' MODDATE columns; both user columns are uppercased and limited to 20 characters.
            Dim oAddedBy As New CALNENIX.API.Core.StringValuePropertyInfo
            With oAddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            '-----------------------------------------------------------------------------------EVENT_PRIZE--
            oSchema.Add(oAddedBy)

            Dim oAddedOn As New CALNENIX.API.Core.DateValuePropertyInfo
            With oAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            '-----------------------------------------------------------------------------------EVENT_PRIZE--
            oSchema.Add(oAddedOn)

            Dim oChangedBy As New CALNENIX.API.Core.StringValuePropertyInfo
            With oChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            '-----------------------------------------------------------------------------------EVENT_PRIZE--
            oSchema.Add(oChangedBy)

            Dim oChangedOn As New CALNENIX.API.Core.DateValuePropertyInfo
            With oChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            '-----------------------------------------------------------------------------------EVENT_PRIZE--
            oSchema.Add(oChangedOn)

            ' Required, with a range symmetric around zero, from -999999999999 to 999999999999.
            Dim oConcurrencyId As New CALNENIX.API.Core.LongValuePropertyInfo
            With oConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = True
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            '-----------------------------------------------------------------------------------EVENT_PRIZE--
            oSchema.Add(oConcurrencyId)

            ' Searchable like ValidToDate; its Description is left empty, unlike the other
            ' properties.
            Dim oValidFromDate As New CALNENIX.API.Core.DateValuePropertyInfo
            With oValidFromDate
                .Name = "ValidFromDate"
                .ColumnName = "VALID_FROM_DATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Valid From"
                .Description = ""
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True
            End With
            '-----------------------------------------------------------------------------------EVENT_PRIZE--
            oSchema.Add(oValidFromDate)

            ' DefaultValue True makes new prizes active, and ActiveFlag is the only property here
            ' given a DatabaseFillPriority, set to Always.
            Dim oActiveFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo
            With oActiveFlag
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Active"
                .Description = "Active Flag"
                .IsValueType = True
                .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Always
                .DefaultValue = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            '-----------------------------------------------------------------------------------EVENT_PRIZE--
            oSchema.Add(oActiveFlag)

            ' A relationship property with no column of its own: it holds at most one customer,
            ' found by matching local ids to the customer's ids.
            Dim oPrizeVendor As New CALNENIX.API.Core.ListPropertyInfo
            With oPrizeVendor
                .Name = "PrizeVendor"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Prize Vendor"
                .Description = "Prize Vendor"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The first argument of each pair must equal the Name of a value property declared
                ' above, so renaming PrizeVendorMasterCustomerId or PrizeVendorSubCustomerId also
                ' requires changing these pairs; both pairs use the UpdateId_then_Object
                ' propagation flag.
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("PrizeVendorMasterCustomerId", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.UpdateId_then_Object))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("PrizeVendorSubCustomerId", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.UpdateId_then_Object))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentPeerChild
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            '-----------------------------------------------------------------------------------EVENT_PRIZE--
            oSchema.Add(oPrizeVendor)

            ' Links at most one event detail by matching the local FundRaisingEventDetailId to the
            ' property of the same name on the detail.
            Dim oEventDetail As New CALNENIX.API.Core.ListPropertyInfo
            With oEventDetail
                .Name = "EventDetail"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Event Detail"
                .Description = "Event Detail"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True, CALNENIX.Enumerations.ValuePropogationFlags.UpdateId_then_Object))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentPeerChild
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            '-----------------------------------------------------------------------------------EVENT_PRIZE--
            oSchema.Add(oEventDetail)

            ' Unlike the two ParentPeerChild relationships above, this one is ParentChild and
            ' joins on the prize's own key, FundRaisingEventPrizeId, to the property of the same
            ' name on the prize options.
            Dim oPrizeOptions As New CALNENIX.API.Core.ListPropertyInfo
            With oPrizeOptions
                .Name = "PrizeOptions"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrizeOptions)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Prize Options"
                .Description = "Prize Options"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrizeOptions)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("FundRaisingEventPrizeId", "FundRaisingEventPrizeId", True, CALNENIX.Enumerations.ValuePropogationFlags.UpdateId_then_Object))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentChild
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            '-----------------------------------------------------------------------------------EVENT_PRIZE--
            oSchema.Add(oPrizeOptions)

            ' The schema is added to Schemas only after every property has been attached, so
            ' nothing registered ever sees a partly built schema.
            Schemas.Add(oSchema)

        End Sub
#End Region

        ''' <summary>
        ''' Shared, so it needs no instance; it resolves the item type the same way InitializeClass
        ''' does and lets that type supply its own descriptors when it declares a suitable method.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection


            Dim objType As Type
            Dim Method As System.Reflection.MethodInfo

            ' Get a reference to the shared method using reflection.
            objType = CALNENIX.Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrize))
            ' FlattenHierarchy together with Static and Public also finds a public shared
            ' PropertyDescriptors declared on a base class of the item type.
            Method = objType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)

            ' When the item type has no such method, the standard component-model descriptors for
            ' the item type are returned instead.
            If Method Is Nothing Then
                ' return the default property descriptors
                Return System.ComponentModel.TypeDescriptor.GetProperties(objType)
            Else
                ' return properties from Custom Method
                Return CType(Method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If

        End Function

    End Class

End Namespace
