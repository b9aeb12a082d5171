' Holds a bindable, serializable list of fund raising walker transaction records read from the
' database view FND_WALKER_TRANSACTIONS_VW. InitializeClass fixes the list and item interfaces and
' resolves their concrete types through [Global].App. InitializeSchema then builds one schema from
' the list interface name, describing the view's columns, a three-part key and four related lists.
' Fill narrows the load to one registrant, order and order line by rebuilding the filter before
' the base Fill runs. The typed members wrap the untyped base collection, and PropertyDescriptors
' describes the item type for binding.
#Region "using statements"

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.OrderInfo
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Security.Permissions

#End Region

Namespace FundRaisingInfo
    ''' <summary>
    ''' ListBindable and Bindable let designers and grids treat the list as a data source;
    ''' Serializable relies on the SerializationInfo constructor below for deserialization.
    ''' </summary>
    <Serializable(), _
    ComponentModel.ListBindable(True), _
    Bindable(True), _
    Description("A collection of Fund Raising Walker Transactions View objects")> _
    Public Class FundRaisingWalkerTransactionsViewList
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsViewList

#Region "Constructors"
        ''' <summary>
        ''' Leaves all setup to BusinessObjectCollection; the overrides InitializeClass and
        ''' InitializeSchema below hold this type's own setup.
        ''' </summary>
        Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' OrgId and OrgUnitId go to the base unchanged; nothing here reads them.
        ''' </summary>
        Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub 'New
        ''' <summary>
        ''' If the base stores Name before InitializeClass runs, that name is kept, because
        ''' InitializeClass only fills in the default when Name is empty.
        ''' </summary>
        Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
        ''' <summary>
        ''' Standard ISerializable deserialization constructor; the formatter calls it, and all
        ''' state restoration happens in the base.
        ''' </summary>
        Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

#Region "Initialization"
        ''' <summary>
        ''' Sets the identity the rest of the class depends on: InitializeSchema reads
        ''' _ListInterface, and the typed members assume items implement _ItemInterface.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            With Me
                ' A name already set is kept; only an empty one is replaced by the class name.
                If .Name.Length = 0 Then
                    .Name = "FundRaisingWalkerTransactionsViewList"
                End If
                .CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo
                ._ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsViewList)
                ' _ListInterface must be assigned first, since it is the lookup key here; the
                ' concrete type comes from whatever [Global].App maps to the interface, not from
                ' this class.
                ._ListType = [Global].App.GetAPITypeForInterface(._ListInterface)
                ._ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsView)
                ' Same lookup for items, so new items are built as the registered item type rather
                ' than a fixed class.
                ._ItemType = [Global].App.GetAPITypeForInterface(._ItemInterface)
            End With
        End Sub

#End Region

#Region "Public Functions"

        ''' <summary>
        ''' An index outside 0 to Count - 1 returns Nothing instead of throwing: with 3 items,
        ''' indexes -1 and 3 both give Nothing, while 2 gives the last item. An element that does
        ''' not implement the item interface makes DirectCast throw InvalidCastException.
        ''' </summary>
        Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsView
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsView)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads the rows for one registrant's order line. The three filter names match the schema
        ''' properties that carry key positions 1 to 3, so a full key should narrow the view to that
        ''' order line's rows.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal RegistrantId As Long, ByVal OrderNumber As String, ByVal OrderLineNumber As Integer)

            ' Clearing first stops criteria left over from an earlier Fill or caller from
            ' combining with the three values below.
            Me.Filter.Reset()
            Filter.Add("RegistrantId", RegistrantId)
            Filter.Add("OrderNumber", OrderNumber)
            Filter.Add("OrderLineNumber", OrderLineNumber)
            ' The parameterless base Fill does the load using the filter just built.
            Fill()

        End Sub

        ''' <summary>
        ''' The result is computed as Count - 1 after the add, not taken from the base call, so it
        ''' is the last position: adding to a list of 4 items returns 4.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsView) As Integer
            MyBase.Add(Item)
            Return Me.Count - 1
        End Function

        Public Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsView
            ' The cast to BindingList(Of IBusinessObject) reaches the framework AddNew; calling
            ' AddNew on Me would pick this overload again and recurse. The created item must
            ' implement the item interface or DirectCast throws.
            Return DirectCast(DirectCast(Me, BindingList(Of IBusinessObject)).AddNew(), CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsView)
        End Function

        ''' <summary>
        ''' Builds an object through the base and marks it new, but this method does not add it to
        ''' the list; use Add or AddNew for that.
        ''' </summary>
        Public Overloads Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsView
            Dim NewObject As IBusinessObject = MyBase.BaseCreateNew()
            NewObject.IsNewObjectFlag = True
            ' The return converts IBusinessObject to the item interface implicitly, so the object
            ' built by BaseCreateNew has to implement it.
            Return NewObject
        End Function

        ''' <summary>
        ''' Typed wrapper; removal itself is done entirely by the base collection.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsView)
            MyBase.Remove(Item)
        End Sub

        'Create FND Credit
        Public Overridable Function CreateFndCredit() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsViewList.CreateFndCredit
            ' Always throws here; a working CreateFndCredit exists only in a type that overrides
            ' this Overridable member.
            Throw New System.NotImplementedException(" CreateFndCredit is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        'Distribute an amount equally to the teams
        Public Overridable Function DistributeEqualAmountToTeams() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsViewList.DistributeEqualAmountToTeams
            ' Always throws, like CreateFndCredit; callers need an override before
            ' DistributeEqualAmountToTeams can be used.
            Throw New System.NotImplementedException(" DistributeEqualAmountToTeams is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

#End Region

#Region "Schema"

        ''' <summary>
        ''' Builds one schema describing the view: value and code properties mapped to columns, a
        ''' composite key, and list properties reached through relationships. It is registered only
        ''' by the final Schemas.Add, so a failure part way through leaves no schema added.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim piAmountPledged, piAmountReceived As DecimalValuePropertyInfo
            Dim piComments, piCompanyMasterId As StringValuePropertyInfo
            Dim piCompanySubId As IntegerValuePropertyInfo
            Dim piDonerName As StringValuePropertyInfo
            Dim piEventDetail, piEventIndividualWalkers, piEventTeams As ListPropertyInfo
            Dim piFundRaisingEventDetailId As LongValuePropertyInfo
            Dim piOrderDate As DateValuePropertyInfo
            Dim piOrderLineNumber As IntegerValuePropertyInfo
            Dim piOrderMethodCode, piOrderNumber As StringValuePropertyInfo

            ' Schema.Name comes from _ListInterface, so InitializeClass must have run before this
            ' method.
            Dim Schema As API.Core.ISchema = New API.Core.Schema

            With Schema
                .Name = Me._ListInterface.FullName
                .ItemCaption = "Fund Raising Walker Transactions View"
                .TableName = "FND_WALKER_TRANSACTIONS_VW"
                ' Marks the source as a database view rather than a table.
                .DatabaseObjectType = DatabaseObjectTypeEnum.View
            End With

            Dim piRecordType As CodePropertyInfo
            ' The only property info created in its declaration; the others are created just
            ' before their With blocks.
            Dim piRegistrantId As New LongValuePropertyInfo
            Dim piRemainingAmount As DecimalValuePropertyInfo
            Dim piRevenueType, piTransactionType As CodePropertyInfo
            Dim piWalkerOrderDetail As ListPropertyInfo

            With piRegistrantId
                .Name = "RegistrantId"
                .ColumnName = "FND_EVENT_REGISTRANT_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Registrant Id"
                .Description = "Registrant Id"
                .IsValueType = True

                ' KeyPosition 1, 2 and 3 on RegistrantId, OrderNumber and OrderLineNumber form the
                ' composite key, the same three values Fill filters on.
                .KeyPosition = 1

                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "BIGINT"
                .IsAvailableforAdvancedSearch = True
            End With
            ' Each property takes effect only once added to the schema; properties are added in
            ' the order they are built here.
            Schema.Add(piRegistrantId)

            piOrderDate = New DateValuePropertyInfo
            With piOrderDate
                .Name = "OrderDate"
                .ColumnName = "Order_Date"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Date"
                .Description = "Date"
                .IsValueType = True

                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(piOrderDate)

            piOrderNumber = New StringValuePropertyInfo
            With piOrderNumber
                .Name = "OrderNumber"
                .ColumnName = "Order_No"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Transaction Number"
                .Description = "Transaction Number"
                .IsValueType = True

                .KeyPosition = 2

                ' Order numbers may be up to 8000 characters, with left padding using the
                ' character 0 and the prefix "1" as configured below.
                .MaxLength = 8000
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.LeftPadding
                .PaddingCharacter = "0"c
                .PaddingPrefix = "1"

                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "ORDER_NO"
            End With
            Schema.Add(piOrderNumber)

            piOrderLineNumber = New IntegerValuePropertyInfo
            With piOrderLineNumber
                .Name = "OrderLineNumber"
                .ColumnName = "Order_Line_No"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Order Line Number"
                .Description = "Order Line Number"
                .IsValueType = True

                .KeyPosition = 3

                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            Schema.Add(piOrderLineNumber)

            piAmountPledged = New DecimalValuePropertyInfo
            With piAmountPledged
                .Name = "AmountPledged"
                .ColumnName = "Amount_Pledged"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Amount Pledged"
                .Description = "Amount Pledged"
                .IsValueType = True

                ' Both amount properties default to 0.
                .DefaultValue = 0

                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "AMOUNT"
            End With
            Schema.Add(piAmountPledged)

            piAmountReceived = New DecimalValuePropertyInfo
            With piAmountReceived
                .Name = "AmountReceived"
                .ColumnName = "Amount_Received"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Amount Received"
                .Description = "Amount Received"
                .IsValueType = True

                .DefaultValue = 0

                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "AMOUNT"
            End With
            Schema.Add(piAmountReceived)

            piDonerName = New StringValuePropertyInfo
            With piDonerName
                .Name = "DonerName"
                .ColumnName = "Doner_Name"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Doner Name"
                .Description = "Doner Name"
                .IsValueType = True

                .MaxLength = 8000

                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "FULL_NAME"
                .IsAvailableforAdvancedSearch = True
            End With
            Schema.Add(piDonerName)

            piOrderMethodCode = New StringValuePropertyInfo
            With piOrderMethodCode
                .Name = "OrderMethodCode"
                .ColumnName = "METHOD_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Method Code"
                .Description = ""
                .IsValueType = True

                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(piOrderMethodCode)

            piFundRaisingEventDetailId = New LongValuePropertyInfo
            With piFundRaisingEventDetailId
                .Name = "FundRaisingEventDetailId"
                .ColumnName = "FND_EVENT_DETAIL_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Fnd Detail Id"
                .Description = "Detail Id"
                .IsValueType = True

                .MinValue = 0
                ' Detail ids are limited to 0 through 999999999999, twelve nines; that literal is
                ' too big for Integer, so it is a Long, which also matches the column's Long type.
                .MaxValue = 999999999999

                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(piFundRaisingEventDetailId)

            piCompanyMasterId = New StringValuePropertyInfo
            With piCompanyMasterId
                .Name = "CompanyMasterId"
                .ColumnName = "Company_Master_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Company Master Id"
                .Description = "Company Master Id"
                .IsValueType = True

                ' The length limit is read from the runtime parameters each time the schema is
                ' built, so it follows the configured customer id length; values are uppercased
                ' and left padded with 0 and an empty prefix.
                .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.LeftPadding
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(piCompanyMasterId)

            piCompanySubId = New IntegerValuePropertyInfo
            With piCompanySubId
                .Name = "CompanySubId"
                .ColumnName = "Company_Sub_ID"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Company Sub Id"
                .Description = "Company Sub Id"
                .IsValueType = True

                .MinValue = 0
                ' Sub ids are limited to 0 through 999.
                .MaxValue = 999

                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(piCompanySubId)

            piComments = New StringValuePropertyInfo
            With piComments
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Comments"
                .Description = "Comments"
                .IsValueType = True

                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "COMMENTS_LONG"
            End With
            Schema.Add(piComments)

            piRecordType = New CodePropertyInfo
            With piRecordType
                .Name = "RecordType"
                .ColumnName = "Record_Type"
                .IsValueType = True 'Value
                .PropertyType = Enumerations.PropertyTypeEnum.Code

                ' Code properties are typed as AppCode; the Type and Subsystem parameters select
                ' which code set applies, here CUSTOMER_TYPE in CUS.
                .Type = GetType(AppCode)
                .Caption = "Record Type"
                .Description = ""

                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "CUSTOMER_TYPE", False))
                .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
            End With
            Schema.Add(piRecordType)

            piTransactionType = New CodePropertyInfo
            With piTransactionType
                .Name = "TransactionType"
                .ColumnName = "Transaction_Type"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code


                .Type = GetType(AppCode)
                .Caption = "Transaction Type"
                .Description = "Transaction Type"
                .IsAvailableforAdvancedSearch = True

                .AccessModifier = Enumerations.AccessModifiers.Public
                ' Transaction types come from the MAP_TYPE codes of the FND subsystem, revenue
                ' types below from MAP_CATEGORY in the same subsystem.
                .Parameters.Add(New CodeParameter("Type", "MAP_TYPE", False))
                .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
            End With
            Schema.Add(piTransactionType)

            piRevenueType = New CodePropertyInfo
            With piRevenueType
                .Name = "RevenueType"
                .ColumnName = "Revenue_Type"
                .IsValueType = True 'Value
                .PropertyType = Enumerations.PropertyTypeEnum.Code

                .Type = GetType(AppCode)
                .Caption = "Revenue Type"
                .Description = "Revenue Type"
                .IsAvailableforAdvancedSearch = True

                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "MAP_CATEGORY", False))
                .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
            End With
            Schema.Add(piRevenueType)

            ' EventTeams is a child list matched on three pairs: the event detail id, plus
            ' CompanyMasterId and CompanySubId mapped to the team link's constituent customer ids.
            piEventTeams = New ListPropertyInfo
            With piEventTeams
                .Name = "EventTeams"
                .Type = GetType(IFundRaisingEventTeamLinks)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Event Teams"
                .Description = ""
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventTeamLinks)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Each pair maps a property on this record to one on the related item, flagged
                ' parentChild for value propagation.
                .Relationship.Add(New RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True, Enumerations.ValuePropogationFlags.parentChild))
                ' Names differ on each side here, so the pair lists this record's property first
                ' and the related item's second.
                .Relationship.Add(New RelationshipPair("CompanyMasterId", "ConstituentMasterCustomerId", True, Enumerations.ValuePropogationFlags.parentChild))
                .Relationship.Add(New RelationshipPair("CompanySubId", "ConstituentSubCustomerID", True, Enumerations.ValuePropogationFlags.parentChild))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Owns
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(piEventTeams)

            ' EventIndividualWalkers is matched on the event detail id alone, so it spans all
            ' registrants of that event detail rather than this registrant.
            piEventIndividualWalkers = New ListPropertyInfo
            With piEventIndividualWalkers
                .Name = "EventIndividualWalkers"
                .Type = GetType(IFundRaisingEventRegistrantsViewList)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Event Individual Walkers"
                .Description = ""
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventRegistrantsViewList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True, Enumerations.ValuePropogationFlags.parentChild))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Owns
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(piEventIndividualWalkers)

            piEventDetail = New ListPropertyInfo
            With piEventDetail
                .Name = "EventDetail"
                .Type = GetType(IFundRaisingEventDetail)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Event Details"
                .Description = "Get TheEvent Details"
                .IsValueType = False

                ' The property is typed as a single IFundRaisingEventDetail while the relationship
                ' targets the IFundRaisingEventDetails collection with MaxOccurs 1, unlike the two
                ' lists above that set MaxOccurs 0.
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingEventDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True, Enumerations.ValuePropogationFlags.parentChild))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Owns
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(piEventDetail)

            ' WalkerOrderDetail links to the order detail with the same order number and line
            ' number, two of this record's three key parts.
            piWalkerOrderDetail = New ListPropertyInfo
            With piWalkerOrderDetail
                .Name = "WalkerOrderDetail"
                .Type = GetType(IOrderDetail)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Walker Order Detail"
                .Description = "Walker Order Detail"
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(IOrderDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, Enumerations.ValuePropogationFlags.parentChild))
                .Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, Enumerations.ValuePropogationFlags.parentChild))
                ' Uses Extends where the other three relationships use Owns.
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Extends
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(piWalkerOrderDetail)

            ' RemainingAmount is the only value property given no ColumnName, so it is not mapped
            ' to a view column here.
            piRemainingAmount = New DecimalValuePropertyInfo
            With piRemainingAmount
                .Name = "RemainingAmount"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Remaining Amount"
                .Description = ""
                .IsValueType = True

                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(piRemainingAmount)

            ' Registers the finished schema with the collection.
            Schemas.Add(Schema)

        End Sub
#End Region

#Region "PropertyDescriptors"


        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Gets the Property Descriptors for the object's properties.  This is shared functionality
        ''' with the property grid and other interfaces
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            ' Shared, so no list instance is needed: the item type is resolved from the item
            ' interface through [Global].App, the same lookup InitializeClass uses.
            Dim m As System.Reflection.MethodInfo
            Dim t As System.Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsView))
            '!== If there's an overload for a derived object, this will look for 
            '!== a shared function called PropertyDescriptors.
            m = t.GetMethod("PropertyDescriptors", _
                System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or _
                System.Reflection.BindingFlags.FlattenHierarchy)
            ' With no PropertyDescriptors method on the item type, the standard TypeDescriptor
            ' properties of that type are used.
            If m Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(t)
            Else
                ' Invoked as a shared method with no arguments, so a found PropertyDescriptors
                ' must be parameterless and return a PropertyDescriptorCollection. Reflection
                ' throws AmbiguousMatchException during the lookup above if the type has more than
                ' one public shared overload with that name.
                Return (DirectCast(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection))
            End If
        End Function

#End Region

    End Class


End Namespace
