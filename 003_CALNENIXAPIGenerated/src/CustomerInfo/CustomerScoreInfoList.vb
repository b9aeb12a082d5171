' Defines a bindable, serializable collection of customer score records that maps to the
' CUS_SCORE_INFO table. InitializeClass stores a default name, the namespace, and the list and
' item interfaces, and resolves the concrete types for those interfaces through
' CALNENIX.Global.App. InitializeSchema then builds one Schema named after the list interface
' stored there, so it relies on that setup having run first. The schema holds a text customer
' reference pair, decimal score columns in Lifetime and FYTD pairs, add and change dates, an
' integer key, and a run of Display entries with no column. Typed members cast base items to
' ICustomerScoreInfo, and Fill(Integer) loads rows by filtering on the key property's Name.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace CustomerInfo

    ''' <summary>
    ''' A collection of Customer Score Info objects
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True), System.ComponentModel.Description("A collection of Customer Score Info objects")> _
    Public Class CustomerScoreInfoList

        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.CustomerInfo.ICustomerScoreInfoList

        ''' <summary>
        ''' Parameterless constructor that defers wholly to the base collection and supplies no
        ''' name, so InitializeClass falls back to "CustomerScoreInfoList" when the name it sees is
        ''' empty.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Scopes the collection to an organisation and organisation unit by passing both
        ''' identifiers straight to the base; no check is made here on empty or missing values.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Creates the list as a named child of another business object. A non-empty Name given
        ''' here is kept by InitializeClass, whose default replaces only a zero-length name.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor used when a serialized list is read back, as the
        ''' Serializable attribute allows. This class declares no fields of its own, so everything
        ''' it restores goes through the base constructor.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Sets up the identity the base collection works from: a default name, the namespace enum,
        ''' and the list and item interface/type pairs. The list and item types are both resolved
        ''' from their interfaces, so the interface-to-type mapping in CALNENIX.Global.App must
        ''' already hold entries for both interfaces when this runs.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Only a zero-length name is replaced. For example, an empty name becomes
            ' "CustomerScoreInfoList", while a name such as "Scores" passed through the (Name,
            ' ParentObject) constructor stays "Scores".
            If Me.Name.Length = 0 Then Me.Name = "CustomerScoreInfoList"

            'setting namespace for this business object
            CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CustomerInfo


            'setting business object list type and schema type
            _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerScoreInfoList)

            ' The concrete list type is resolved at run time from the interface, not named in this
            ' file. The mapping from interface to type is held by CALNENIX.Global.App.
            _ListType = CALNENIX.Global.App.GetAPITypeForInterface(_ListInterface)

            'setting item type and schema type
            _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerScoreInfo)
            ' The Shared PropertyDescriptors function below repeats this same lookup for
            ' ICustomerScoreInfo rather than reading _ItemType, because a Shared member has no
            ' instance field to read from.
            _ItemType = CALNENIX.Global.App.GetAPITypeForInterface(_ItemInterface)

        End Sub

        ''' <summary>
        ''' Default indexer that returns Nothing instead of throwing when the index is out of range.
        ''' With three items, indexes 0, 1 and 2 return items while -1 and 3 both return Nothing, so
        ''' callers must test the result before use.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerScoreInfo
            Get
                ' Bounds are checked against Items.Count from the base. And evaluates both
                ' comparisons, which does no harm here because neither has side effects.
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' The base indexer returns an untyped item; CType converts it to the score
                    ' interface and raises a cast error if the stored object does not implement
                    ' it.
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerScoreInfo)
                Else : Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads the rows for one CustomerScoreInfoId. The filter key is the schema property Name
        ''' "CustomerScoreInfoId", not its column name CUS_SCORE_INFO_ID, so renaming that property
        ''' in InitializeSchema means changing this string as well. Overridable so a subclass can
        ''' change how the id is applied.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal CustomerScoreInfoId As Integer)
            ' Reset runs before Add so the filter is rebuilt around this single id instead of
            ' being added to whatever an earlier call on this instance left behind.
            Filter.Reset()
            Filter.Add("CustomerScoreInfoId", CustomerScoreInfoId)
            ' The parameterless base Fill runs only after both filter steps, so it loads with the
            ' criterion just set; calling it any earlier would use the previous filter.
            Fill()
        End Sub

        ''' <summary>
        ''' Adds an item and returns its position, taken from Count after the base call rather than
        ''' from any value the base returns. Adding to a list of two gives Count 3 and returns 2;
        ''' the result is the item's index only when the base appends at the end.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerScoreInfo) As Integer
            MyBase.Add(Item)
            Return Me.Count - 1
        End Function
        ''' <summary>
        ''' Typed wrapper over the base AddNew; it only casts the result, so how the base creates
        ''' and attaches the item is unchanged.
        ''' </summary>
        Public Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerScoreInfo
            Return CType(MyBase.AddNew(), CALNENIX.API.CustomerInfo.ICustomerScoreInfo)
        End Function

        ''' <summary>
        ''' Gets a fresh item through BaseCreateNew rather than AddNew and marks it as new before
        ''' returning it typed.
        ''' </summary>
        Public Overloads Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerScoreInfo
            Dim item As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
            ' This class sets IsNewObjectFlag explicitly on this path only; the AddNew wrapper
            ' above leaves the flag to the base.
            item.IsNewObjectFlag = True
            Return CType(item, CALNENIX.API.CustomerInfo.ICustomerScoreInfo)
        End Function

        ''' <summary>
        ''' Typed Remove that forwards to the base; the interface parameter limits callers to score
        ''' items at compile time.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerScoreInfo)
            MyBase.Remove(Item)
        End Sub


        ''' <summary>
        ''' Builds the one Schema for this list: table CUS_SCORE_INFO, then one property info per
        ''' field, registered at the end. Each property is a local set up in a With block and added
        ''' in turn. Every entry here is Persistent and ReadOnly. The stored entries carry a
        ''' ColumnName and a TypeRef, while the trailing Display entries set neither.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim schema As CALNENIX.API.Core.ISchema

            ' A new Schema object is made on every call, and nothing here checks for or removes
            ' one registered earlier.
            schema = New CALNENIX.API.Core.Schema

            ' The schema is named by the full name of ICustomerScoreInfoList, namespace included,
            ' so it follows the interface and not this class; renaming or moving the interface
            ' changes this name.
            schema.Name = _ListInterface.FullName
            schema.ItemCaption = "Customer Score Detail Info"
            ' Every stored property below maps, through its ColumnName, to a column of this table.
            schema.TableName = "CUS_SCORE_INFO"
            schema.UsePrimarySearchGroup = "False"
            schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table


            ' Text customer reference whose maximum length is read at run time from
            ' ApplicationRuntimeParameters, so it follows the configured customer id length rather
            ' than a number fixed in this file.
            Dim MasterCustomerId As New CALNENIX.API.Core.StringValuePropertyInfo
            With MasterCustomerId
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Master Customer Id"
                .Description = "Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' The length is read when InitializeSchema runs, so ApplicationRuntimeParameters
                ' must be available by then.
                .MaxLength = CALNENIX.Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.Unchanged
                ' LeftPad with the character '0' puts zeros in front of a shorter value; padded
                ' out to a length of 6, for example, "123" would read "000123".
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.LeftPad
                .PaddingCharacter = "0"c
                .PaddingPrefix = String.Empty
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                ' TypeRef CUSTOMER_ID ties this column to a named type, while SubCustomerId below
                ' uses SUB_SEQUENCE. Both parts are Required.
                .TypeRef = "CUSTOMER_ID"
            End With
            schema.Add(MasterCustomerId)


            ' Second, Required part of the customer reference. Unlike MasterCustomerId, its
            ' MaxLength is a fixed 5 and no padding or capitalization rule is set.
            Dim SubCustomerId As New CALNENIX.API.Core.StringValuePropertyInfo
            With SubCustomerId
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Sub Customer Id"
                .Description = "Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 5
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "SUB_SEQUENCE"
            End With
            schema.Add(SubCustomerId)

            ' First of the decimal score columns. Like most of the per-category scores that
            ' follow, it is Required, has a DefaultValue of 0, and pairs a Decimal .NET type with
            ' the TypeRef "float".
            Dim MeetingScoreLifetime As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With MeetingScoreLifetime
                .Name = "MeetingScoreLifetime"
                .ColumnName = "Meeting_Score_Lifetime"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Meeting Score Lifetime"
                .Description = "Meeting Score Lifetime"
                .IsValueType = True
                .IsRequired = True
                ' The Integer literal 0 is given as the default; the same default is repeated in
                ' most per-category score entries below, but not in the totals or in the three
                ' social Lifetime entries.
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                ' TypeRef and Type are set independently: the .NET type is Decimal while the
                ' TypeRef text is "float", and changing one does not change the other.
                .TypeRef = "float"
            End With
            schema.Add(MeetingScoreLifetime)

            ' FYTD counterpart of MeetingScoreLifetime, with the same Required flag, default and
            ' TypeRef; only the names and column differ.
            Dim MeetingScoreFytd As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With MeetingScoreFytd
                .Name = "MeetingScoreFytd"
                .ColumnName = "Meeting_Score_FYTD"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Meeting Score Fytd"
                .Description = "Meeting Score Fytd"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(MeetingScoreFytd)

            ' The property name and the column prefix differ here (InventoryProduct... versus
            ' INV_...), so the mapping must be read from ColumnName and cannot be derived from
            ' Name.
            Dim InventoryProductScoreLifetime As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With InventoryProductScoreLifetime
                .Name = "InventoryProductScoreLifetime"
                .ColumnName = "INV_Product_Score_Lifetime"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Inventory Product Score Lifetime"
                .Description = "Inventory Product Score Lifetime"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(InventoryProductScoreLifetime)

            ' FYTD counterpart of the inventory product score; it uses the same INV_ column prefix
            ' and the same settings as its Lifetime entry.
            Dim InventoryProductScoreFytd As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With InventoryProductScoreFytd
                .Name = "InventoryProductScoreFytd"
                .ColumnName = "INV_Product_Score_FYTD"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Inventory Product Score Fytd"
                .Description = "Inventory Product Score Fytd"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(InventoryProductScoreFytd)

            ' Gift pair in the usual pattern: the Lifetime entry is added first, then the FYTD
            ' entry, each Required with a default of 0.
            Dim GiftScoreLifetime As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With GiftScoreLifetime
                .Name = "GiftScoreLifetime"
                .ColumnName = "Gift_Score_Lifetime"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Gift Score Lifetime"
                .Description = "Gift Score Lifetime"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(GiftScoreLifetime)

            ' FYTD half of the gift pair; its column name follows the Gift_Score_ prefix used by
            ' the Lifetime entry.
            Dim GiftScoreFytd As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With GiftScoreFytd
                .Name = "GiftScoreFytd"
                .ColumnName = "Gift_Score_FYTD"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Gift Score Fytd"
                .Description = "Gift Score Fytd"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(GiftScoreFytd)

            ' Pledge pair, set up exactly like the gift pair apart from names, captions and
            ' columns.
            Dim PledgeScoreLifetime As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With PledgeScoreLifetime
                .Name = "PledgeScoreLifetime"
                .ColumnName = "Pledge_Score_Lifetime"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Pledge Score Lifetime"
                .Description = "Pledge Score Lifetime"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(PledgeScoreLifetime)

            ' FYTD half of the pledge pair.
            Dim PledgeScoreFytd As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With PledgeScoreFytd
                .Name = "PledgeScoreFytd"
                .ColumnName = "Pledge_Score_FYTD"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Pledge Score Fytd"
                .Description = "Pledge Score Fytd"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(PledgeScoreFytd)

            ' Subscriptions pair; the property name and column share the plural Subscriptions
            ' spelling, which must match the database column as written.
            Dim SubscriptionsScoreLifetime As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With SubscriptionsScoreLifetime
                .Name = "SubscriptionsScoreLifetime"
                .ColumnName = "Subscriptions_Score_Lifetime"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Subscriptions Score Lifetime"
                .Description = "Subscriptions Score Lifetime"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(SubscriptionsScoreLifetime)

            ' FYTD half of the subscriptions pair.
            Dim SubscriptionsScoreFytd As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With SubscriptionsScoreFytd
                .Name = "SubscriptionsScoreFytd"
                .ColumnName = "Subscriptions_Score_FYTD"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Subscriptions Score Fytd"
                .Description = "Subscriptions Score Fytd"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(SubscriptionsScoreFytd)

            ' Exhibits pair, Required with a default of 0 like the other per-category scores.
            Dim ExhibitsScoreLifetime As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With ExhibitsScoreLifetime
                .Name = "ExhibitsScoreLifetime"
                .ColumnName = "Exhibits_Score_Lifetime"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Exhibits Score Lifetime"
                .Description = "Exhibits Score Lifetime"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(ExhibitsScoreLifetime)

            ' FYTD half of the exhibits pair.
            Dim ExhibitsScoreFytd As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With ExhibitsScoreFytd
                .Name = "ExhibitsScoreFytd"
                .ColumnName = "Exhibits_Score_FYTD"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Exhibits Score Fytd"
                .Description = "Exhibits Score Fytd"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(ExhibitsScoreFytd)

            ' Advertising pair; its column names follow the Advertising_Score_ prefix.
            Dim AdvertisingScoreLifetime As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With AdvertisingScoreLifetime
                .Name = "AdvertisingScoreLifetime"
                .ColumnName = "Advertising_Score_Lifetime"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Advertising Score Lifetime"
                .Description = "Advertising Score Lifetime"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(AdvertisingScoreLifetime)

            ' FYTD half of the advertising pair.
            Dim AdvertisingScoreFytd As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With AdvertisingScoreFytd
                .Name = "AdvertisingScoreFytd"
                .ColumnName = "Advertising_Score_FYTD"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Advertising Score Fytd"
                .Description = "Advertising Score Fytd"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(AdvertisingScoreFytd)

            ' The property Name uses a lower-case t (Othertransactions) while the column is
            ' OtherTransactions_Score_Lifetime; lookups by property name must use the spelling of
            ' Name exactly as written here.
            Dim OthertransactionsScoreLifetime As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With OthertransactionsScoreLifetime
                .Name = "OthertransactionsScoreLifetime"
                .ColumnName = "OtherTransactions_Score_Lifetime"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Othertransactions Score Lifetime"
                .Description = "Othertransactions Score Lifetime"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(OthertransactionsScoreLifetime)

            ' FYTD half of the other-transactions pair, with the same mixed casing between Name
            ' and ColumnName.
            Dim OthertransactionsScoreFytd As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With OthertransactionsScoreFytd
                .Name = "OthertransactionsScoreFytd"
                .ColumnName = "OtherTransactions_Score_FYTD"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Othertransactions Score Fytd"
                .Description = "Othertransactions Score Fytd"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(OthertransactionsScoreFytd)

            ' Sponsorships pair, in the same Lifetime-then-FYTD order as the entries above.
            Dim SponsorshipsScoreLifetime As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With SponsorshipsScoreLifetime
                .Name = "SponsorshipsScoreLifetime"
                .ColumnName = "Sponsorships_Score_Lifetime"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Sponsorships Score Lifetime"
                .Description = "Sponsorships Score Lifetime"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(SponsorshipsScoreLifetime)

            ' FYTD half of the sponsorships pair.
            Dim SponsorshipsScoreFytd As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With SponsorshipsScoreFytd
                .Name = "SponsorshipsScoreFytd"
                .ColumnName = "Sponsorships_Score_FYTD"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Sponsorships Score Fytd"
                .Description = "Sponsorships Score Fytd"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(SponsorshipsScoreFytd)

            ' Committee pair, Required with a default of 0.
            Dim CommitteeScoreLifetime As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With CommitteeScoreLifetime
                .Name = "CommitteeScoreLifetime"
                .ColumnName = "Committee_Score_Lifetime"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Committee Score Lifetime"
                .Description = "Committee Score Lifetime"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(CommitteeScoreLifetime)

            ' FYTD half of the committee pair.
            Dim CommitteeScoreFytd As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With CommitteeScoreFytd
                .Name = "CommitteeScoreFytd"
                .ColumnName = "Committee_Score_FYTD"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Committee Score Fytd"
                .Description = "Committee Score Fytd"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(CommitteeScoreFytd)

            ' Membership pair. It is separate from the MembershipDues pair added after the date
            ' entries, which maps to its own Membership_Dues_ columns.
            Dim MembershipScoreLifetime As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With MembershipScoreLifetime
                .Name = "MembershipScoreLifetime"
                .ColumnName = "Membership_Score_Lifetime"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Membership Score Lifetime"
                .Description = "Membership Score Lifetime"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(MembershipScoreLifetime)

            ' FYTD half of the membership pair.
            Dim MembershipScoreFytd As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With MembershipScoreFytd
                .Name = "MembershipScoreFytd"
                .ColumnName = "Membership_Score_FYTD"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Membership Score Fytd"
                .Description = "Membership Score Fytd"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(MembershipScoreFytd)

            ' The property name and the column prefix differ here (AbstractAuthored... versus
            ' ABS_Authored_...), so the column must be taken from ColumnName.
            Dim AbstractAuthoredScoreLifetime As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With AbstractAuthoredScoreLifetime
                .Name = "AbstractAuthoredScoreLifetime"
                .ColumnName = "ABS_Authored_Score_Lifetime"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Abstract Authored Score Lifetime"
                .Description = "Abstract Authored Score Lifetime"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(AbstractAuthoredScoreLifetime)

            ' FYTD half of the authored pair, with the same ABS_ column prefix.
            Dim AbstractAuthoredScoreFytd As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With AbstractAuthoredScoreFytd
                .Name = "AbstractAuthoredScoreFytd"
                .ColumnName = "ABS_Authored_Score_FYTD"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Abstract Authored Score Fytd"
                .Description = "Abstract Authored Score Fytd"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(AbstractAuthoredScoreFytd)

            ' Reviewed pair with the ABS_ column prefix; its name differs from the authored pair
            ' above only in the middle word, so the two are easy to swap by mistake.
            Dim AbstractReviewedScoreLifetime As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With AbstractReviewedScoreLifetime
                .Name = "AbstractReviewedScoreLifetime"
                .ColumnName = "ABS_Reviewed_Score_Lifetime"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Abstract Reviewed Score Lifetime"
                .Description = "Abstract Reviewed Score Lifetime"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(AbstractReviewedScoreLifetime)

            ' FYTD half of the reviewed pair.
            Dim AbstractReviewedScoreFytd As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With AbstractReviewedScoreFytd
                .Name = "AbstractReviewedScoreFytd"
                .ColumnName = "ABS_Reviewed_Score_FYTD"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Abstract Reviewed Score Fytd"
                .Description = "Abstract Reviewed Score Fytd"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(AbstractReviewedScoreFytd)

            ' Volunteer job assignment pair; its columns use the VOL_ prefix while the property
            ' names spell out VolunteerJobAssignment.
            Dim VolunteerJobAssignmentScoreLifetime As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With VolunteerJobAssignmentScoreLifetime
                .Name = "VolunteerJobAssignmentScoreLifetime"
                .ColumnName = "VOL_Job_Assignment_Score_Lifetime"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Volunteer Job Assignment Score Lifetime"
                .Description = "Volunteer Job Assignment Score Lifetime"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(VolunteerJobAssignmentScoreLifetime)

            ' FYTD half of the volunteer job assignment pair.
            Dim VolunteerJobAssignmentScoreFytd As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With VolunteerJobAssignmentScoreFytd
                .Name = "VolunteerJobAssignmentScoreFytd"
                .ColumnName = "VOL_Job_Assignment_Score_FYTD"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Volunteer Job Assignment Score Fytd"
                .Description = "Volunteer Job Assignment Score Fytd"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(VolunteerJobAssignmentScoreFytd)

            ' First of three award pairs sharing the AWD_ column prefix: nominee, nomination
            ' submitted and reviewed.
            Dim AwardNomineeScoreLifetime As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With AwardNomineeScoreLifetime
                .Name = "AwardNomineeScoreLifetime"
                .ColumnName = "AWD_Nominee_Score_Lifetime"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Award Nominee Score Lifetime"
                .Description = "Award Nominee Score Lifetime"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(AwardNomineeScoreLifetime)

            ' FYTD half of the award nominee pair.
            Dim AwardNomineeScoreFytd As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With AwardNomineeScoreFytd
                .Name = "AwardNomineeScoreFytd"
                .ColumnName = "AWD_Nominee_Score_FYTD"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Award Nominee Score Fytd"
                .Description = "Award Nominee Score Fytd"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(AwardNomineeScoreFytd)

            ' Award nomination submitted pair; its column names are the longest in the schema,
            ' which matters if the database limits column name length.
            Dim AwardNominationSubmittedScoreLifetime As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With AwardNominationSubmittedScoreLifetime
                .Name = "AwardNominationSubmittedScoreLifetime"
                .ColumnName = "AWD_Nomination_Submitted_Score_Lifetime"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Award Nomination Submitted Score Lifetime"
                .Description = "Award Nomination Submitted Score Lifetime"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(AwardNominationSubmittedScoreLifetime)

            ' FYTD half of the award nomination submitted pair.
            Dim AwardNominationSubmittedScoreFytd As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With AwardNominationSubmittedScoreFytd
                .Name = "AwardNominationSubmittedScoreFytd"
                .ColumnName = "AWD_Nomination_Submitted_Score_FYTD"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Award Nomination Submitted Score Fytd"
                .Description = "Award Nomination Submitted Score Fytd"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(AwardNominationSubmittedScoreFytd)

            ' Award reviewed pair, the last of the AWD_ group.
            Dim AwardReviewedScoreLifetime As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With AwardReviewedScoreLifetime
                .Name = "AwardReviewedScoreLifetime"
                .ColumnName = "AWD_Reviewed_Score_Lifetime"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Award Reviewed Score Lifetime"
                .Description = "Award Reviewed Score Lifetime"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(AwardReviewedScoreLifetime)

            ' FYTD half of the award reviewed pair.
            Dim AwardReviewedScoreFytd As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With AwardReviewedScoreFytd
                .Name = "AwardReviewedScoreFytd"
                .ColumnName = "AWD_Reviewed_Score_FYTD"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Award Reviewed Score Fytd"
                .Description = "Award Reviewed Score Fytd"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(AwardReviewedScoreFytd)

            ' Date the record was added. Its DefaultValue is computed once, when InitializeSchema
            ' runs, not each time a record is created; Date.Today already has a zero time of day,
            ' so the .Date call leaves the value unchanged.
            Dim AddedOn As New CALNENIX.API.Core.DateValuePropertyInfo
            With AddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                ' A schema built before midnight and used after it still holds the earlier date as
                ' this default, since the value is fixed here when this line runs.
                .DefaultValue = Date.Today.Date
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            schema.Add(AddedOn)

            ' Change date. Unlike AddedOn, it sets neither IsRequired nor a DefaultValue.
            Dim ChangedOn As New CALNENIX.API.Core.DateValuePropertyInfo
            With ChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            schema.Add(ChangedOn)

            ' Membership dues pair, added after the date entries; properties stay in the order
            ' they are added, and nothing here sorts them.
            Dim MembershipDuesScoreLifetime As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With MembershipDuesScoreLifetime
                .Name = "MembershipDuesScoreLifetime"
                .ColumnName = "Membership_Dues_Score_Lifetime"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Membership Dues Score Lifetime"
                .Description = "Membership Dues Score Lifetime"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(MembershipDuesScoreLifetime)

            ' FYTD half of the membership dues pair.
            Dim MembershipDuesScoreFytd As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With MembershipDuesScoreFytd
                .Name = "MembershipDuesScoreFytd"
                .ColumnName = "Membership_Dues_Score_FYTD"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Membership Dues Score Fytd"
                .Description = "Membership Dues Score Fytd"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(MembershipDuesScoreFytd)

            ' Only the FYTD entries of the three social scores are added here; their Lifetime
            ' entries come later, after the certification pair, and are set up differently.
            Dim SocialCommunityScoreFytd As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With SocialCommunityScoreFytd
                .Name = "SocialCommunityScoreFytd"
                .ColumnName = "Social_Community_Score_FYTD"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Social Community Score Fytd"
                .Description = "Social Community Score Fytd"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(SocialCommunityScoreFytd)

            ' Social community contributor FYTD score, Required with a default of 0 like the other
            ' per-category entries.
            Dim SocialCommunityContributorScoreFytd As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With SocialCommunityContributorScoreFytd
                .Name = "SocialCommunityContributorScoreFytd"
                .ColumnName = "Social_Community_Contributor_Score_FYTD"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Social Community Contributor Score Fytd"
                .Description = "Social Community Contributor Score Fytd"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(SocialCommunityContributorScoreFytd)

            ' Social influencer FYTD score, the last of the three social FYTD entries.
            Dim SocialInfluencerScoreFytd As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With SocialInfluencerScoreFytd
                .Name = "SocialInfluencerScoreFytd"
                .ColumnName = "Social_Influencer_Score_FYTD"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Social Influencer Score Fytd"
                .Description = "Social Influencer Score Fytd"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(SocialInfluencerScoreFytd)

            ' Certification pair, added after the social FYTD entries.
            Dim CertificationScoreLifetime As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With CertificationScoreLifetime
                .Name = "CertificationScoreLifetime"
                .ColumnName = "Certification_Score_Lifetime"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Certification Score Lifetime"
                .Description = "Certification Score Lifetime"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(CertificationScoreLifetime)

            ' Unlike the certification Lifetime entry above, this one leaves IsRequired unset,
            ' though it keeps the default of 0.
            Dim CertificationScoreFytd As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With CertificationScoreFytd
                .Name = "CertificationScoreFytd"
                .ColumnName = "Certification_Score_FYTD"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Certification Score Fytd"
                .Description = "Certification Score Fytd"
                .IsValueType = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(CertificationScoreFytd)

            ' The three social Lifetime entries set neither IsRequired nor a DefaultValue, and
            ' their captions repeat the property name instead of a spaced caption like the FYTD
            ' entries have.
            Dim SocialCommunityScoreLifetime As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With SocialCommunityScoreLifetime
                .Name = "SocialCommunityScoreLifetime"
                .ColumnName = "Social_Community_Score_Lifetime"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "SocialCommunityScoreLifetime"
                .Description = "This value property is used to access SocialCommunityScoreLifetime field"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(SocialCommunityScoreLifetime)

            ' Social community contributor Lifetime score, set up like the social community
            ' Lifetime entry above.
            Dim SocialCommunityContributorScoreLifetime As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With SocialCommunityContributorScoreLifetime
                .Name = "SocialCommunityContributorScoreLifetime"
                .ColumnName = "Social_Community_Contributor_Score_Lifetime"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "SocialCommunityContributorScoreLifetime"
                .Description = "This value property is used to access SocialCommunityContributorScoreLifetime field"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(SocialCommunityContributorScoreLifetime)

            ' Social influencer Lifetime score, the last of the three social Lifetime entries.
            Dim SocialInfluencerScoreLifetime As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With SocialInfluencerScoreLifetime
                .Name = "SocialInfluencerScoreLifetime"
                .ColumnName = "Social_Influencer_Score_Lifetime"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "SocialInfluencerScoreLifetime"
                .Description = "This value property is used to access SocialInfluencerScoreLifetime field"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(SocialInfluencerScoreLifetime)

            ' Total entries start here. They are Required but, unlike the per-category scores,
            ' have no DefaultValue. Nothing in this class computes them from the category scores;
            ' each maps to its own column.
            Dim TotalInvolvementLifetime As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With TotalInvolvementLifetime
                .Name = "TotalInvolvementLifetime"
                .ColumnName = "Total_Involvement_Lifetime"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Total Involvement Lifetime"
                .Description = "Total Involvement Lifetime"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(TotalInvolvementLifetime)

            ' FYTD counterpart of the total involvement entry.
            Dim TotalInvolvementFytd As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With TotalInvolvementFytd
                .Name = "TotalInvolvementFytd"
                .ColumnName = "Total_Involvement_FYTD"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Total Involvement Fytd"
                .Description = "Total Involvement Fytd"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(TotalInvolvementFytd)

            ' Total transaction pair. The FYTD entry after it writes FYTD in capitals in its Name,
            ' unlike the Fytd spelling of the per-category entries, so exact names must be used.
            Dim TotalTransactionLifetime As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With TotalTransactionLifetime
                .Name = "TotalTransactionLifetime"
                .ColumnName = "Total_Transaction_Lifetime"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Total Transaction Lifetime"
                .Description = "Total Transaction Lifetime"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(TotalTransactionLifetime)

            ' The capitalized FYTD in this Name is part of the property name and must be matched
            ' as written.
            Dim TotalTransactionFYTD As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With TotalTransactionFYTD
                .Name = "TotalTransactionFYTD"
                .ColumnName = "Total_Transaction_FYTD"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Total Transaction FYTD"
                .Description = "Total Transaction FYTD"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(TotalTransactionFYTD)

            ' Total social pair, Required with no default, like the other totals.
            Dim TotalSocialLifetime As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With TotalSocialLifetime
                .Name = "TotalSocialLifetime"
                .ColumnName = "Total_Social_Lifetime"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Total Social Lifetime"
                .Description = "Total Social Lifetime"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(TotalSocialLifetime)

            ' FYTD counterpart of the total social entry, again using the capitalized FYTD
            ' spelling.
            Dim TotalSocialFYTD As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With TotalSocialFYTD
                .Name = "TotalSocialFYTD"
                .ColumnName = "Total_Social_FYTD"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Total Social FYTD"
                .Description = "Total Social FYTD"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(TotalSocialFYTD)

            ' Total score pair, the last of the totals.
            Dim TotalScoreLifetime As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With TotalScoreLifetime
                .Name = "TotalScoreLifetime"
                .ColumnName = "Total_Score_Lifetime"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Total Score Lifetime"
                .Description = "Total Score Lifetime"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(TotalScoreLifetime)

            ' FYTD counterpart of the total score entry.
            Dim TotalScoreFYTD As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With TotalScoreFYTD
                .Name = "TotalScoreFYTD"
                .ColumnName = "Total_Score_FYTD"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Total Score FYTD"
                .Description = "Total Score FYTD"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(TotalScoreFYTD)

            ' Integer key of the table. It is the only entry in this schema with a KeyPosition,
            ' and Fill(Integer) filters on its Name "CustomerScoreInfoId".
            Dim CustomerScoreInfoId As New CALNENIX.API.Core.IntegerValuePropertyInfo
            With CustomerScoreInfoId
                .Name = "CustomerScoreInfoId"
                .ColumnName = "CUS_SCORE_INFO_ID"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Customer Score Info ID"
                .Description = ""
                .IsValueType = True
                .IsRequired = True
                ' KeyPosition 1 makes this the first, and in this schema the only, key part.
                .KeyPosition = 1
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "int"

            End With

            schema.Add(CustomerScoreInfoId)

            ' Meeting attendance pair; here the FYTD entry is added before the Lifetime entry, the
            ' reverse of the order used for the other pairs.
            Dim MeetingAttendanceScoreFytd As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With MeetingAttendanceScoreFytd
                .Name = "MeetingAttendanceScoreFytd"
                .ColumnName = "MTG_ATTENDANCE_SCORE_FYTD"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Meeting Attendance Score Fytd"
                .Description = "Meeting Attendance Score Fytd"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(MeetingAttendanceScoreFytd)

            ' Lifetime half of the meeting attendance pair, the last stored column in the schema;
            ' the Display entries follow.
            Dim MeetingAttendanceScoreLifetime As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With MeetingAttendanceScoreLifetime
                .Name = "MeetingAttendanceScoreLifetime"
                .ColumnName = "MTG_ATTENDANCE_SCORE_LIFETIME"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Meeting Attendance Score Lifetime"
                .Description = "Meeting Attendance Score Lifetime"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "float"
            End With
            schema.Add(MeetingAttendanceScoreLifetime)

            'Display properties
            Dim AbstractAuthoredScoreFytdDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            ' Each Display entry names a stored score with a Display suffix and is a Decimal, but
            ' sets no ColumnName or TypeRef and neither IsRequired nor a DefaultValue.
            With AbstractAuthoredScoreFytdDisplay
                .Name = "AbstractAuthoredScoreFytdDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "AbstractAuthoredScoreFytdDisplay"
                .Description = "This transient property is used to display whole number of AbstractAuthoredScoreFytd"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(AbstractAuthoredScoreFytdDisplay)

            ' Display counterpart of AbstractAuthoredScoreLifetime; like every Display entry, it
            ' names no column of CUS_SCORE_INFO.
            Dim AbstractAuthoredScoreLifetimeDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With AbstractAuthoredScoreLifetimeDisplay
                .Name = "AbstractAuthoredScoreLifetimeDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "AbstractAuthoredScoreLifetimeDisplay"
                .Description = "This transient property is used to display whole number AbstractAuthoredScoreLifetime"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(AbstractAuthoredScoreLifetimeDisplay)

            ' Its Caption omits the Display suffix that its Name carries, so the caption text
            ' matches the stored property's name.
            Dim AbstractReviewedScoreFytdDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With AbstractReviewedScoreFytdDisplay
                .Name = "AbstractReviewedScoreFytdDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "AbstractReviewedScoreFytd"
                .Description = "This trandient property is used to display whole number of AbstractReviewedScoreFytd"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(AbstractReviewedScoreFytdDisplay)

            ' Display counterpart of AbstractReviewedScoreLifetime; its Caption keeps the Display
            ' suffix.
            Dim AbstractReviewedScoreLifetimeDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With AbstractReviewedScoreLifetimeDisplay
                .Name = "AbstractReviewedScoreLifetimeDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "AbstractReviewedScoreLifetimeDisplay"
                .Description = "This trandient property is used to display whole number of AbstractReviewedScoreLifetime"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(AbstractReviewedScoreLifetimeDisplay)

            ' Display counterpart of AdvertisingScoreFytd, by its Name.
            Dim AdvertisingScoreFytdDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With AdvertisingScoreFytdDisplay
                .Name = "AdvertisingScoreFytdDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "AdvertisingScoreFytdDisplay"
                .Description = "This trandient property is used to display whole number of AbstractReviewedScoreFytd"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(AdvertisingScoreFytdDisplay)

            ' Display counterpart of AdvertisingScoreLifetime.
            Dim AdvertisingScoreLifetimeDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With AdvertisingScoreLifetimeDisplay
                .Name = "AdvertisingScoreLifetimeDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "AdvertisingScoreLifetimeDisplay"
                .Description = "This trandient property is used to display whole number of AdvertisingScoreLifetime"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(AdvertisingScoreLifetimeDisplay)

            ' Display entries for the award pairs follow here in alphabetical order: nomination
            ' submitted, nominee, then reviewed.
            Dim AwardNominationSubmittedScoreFytdDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With AwardNominationSubmittedScoreFytdDisplay
                .Name = "AwardNominationSubmittedScoreFytdDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "AwardNominationSubmittedScoreFytdDisplay"
                .Description = "This trandient property is used to display whole number of AwardNominationSubmittedScoreFytd"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(AwardNominationSubmittedScoreFytdDisplay)

            ' Display counterpart of AwardNominationSubmittedScoreLifetime.
            Dim AwardNominationSubmittedScoreLifetimeDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With AwardNominationSubmittedScoreLifetimeDisplay
                .Name = "AwardNominationSubmittedScoreLifetimeDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "AwardNominationSubmittedScoreLifetimeDisplay"
                .Description = "This trandient property is used to display whole number of AwardNominationSubmittedScoreLifetime"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(AwardNominationSubmittedScoreLifetimeDisplay)

            ' Display counterpart of AwardNomineeScoreFytd.
            Dim AwardNomineeScoreFytdDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With AwardNomineeScoreFytdDisplay
                .Name = "AwardNomineeScoreFytdDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "AwardNomineeScoreFytdDisplay"
                .Description = "This trandient property is used to display whole number of AwardNomineeScoreFytd"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(AwardNomineeScoreFytdDisplay)

            ' Display counterpart of AwardNomineeScoreLifetime.
            Dim AwardNomineeScoreLifetimeDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With AwardNomineeScoreLifetimeDisplay
                .Name = "AwardNomineeScoreLifetimeDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "AwardNomineeScoreLifetimeDisplay"
                .Description = "This trandient property is used to display whole number of AwardNomineeScoreLifetime"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(AwardNomineeScoreLifetimeDisplay)

            ' Display counterpart of AwardReviewedScoreFytd.
            Dim AwardReviewedScoreFytdDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With AwardReviewedScoreFytdDisplay
                .Name = "AwardReviewedScoreFytdDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "AwardReviewedScoreFytdDisplay"
                .Description = "This trandient property is used to display whole number of AwardReviewedScoreFytd"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(AwardReviewedScoreFytdDisplay)

            ' Display counterpart of AwardReviewedScoreLifetime.
            Dim AwardReviewedScoreLifetimeDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With AwardReviewedScoreLifetimeDisplay
                .Name = "AwardReviewedScoreLifetimeDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "AwardReviewedScoreLifetimeDisplay"
                .Description = "This trandient property is used to display whole number of AwardReviewedScoreLifetime"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(AwardReviewedScoreLifetimeDisplay)

            ' Display counterpart of CertificationScoreFytd; unlike that stored entry, which keeps
            ' a default of 0, it sets no default.
            Dim CertificationScoreFytdDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With CertificationScoreFytdDisplay
                .Name = "CertificationScoreFytdDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "CertificationScoreFytdDisplay"
                .Description = "This trandient property is used to display whole number of CertificationScoreFytd"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(CertificationScoreFytdDisplay)

            ' Display counterpart of CertificationScoreLifetime.
            Dim CertificationScoreLifetimeDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With CertificationScoreLifetimeDisplay
                .Name = "CertificationScoreLifetimeDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "CertificationScoreLifetimeDisplay"
                .Description = "This trandient property is used to display whole number of CertificationScoreLifetime"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(CertificationScoreLifetimeDisplay)

            ' Display counterpart of CommitteeScoreFytd.
            Dim CommitteeScoreFytdDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With CommitteeScoreFytdDisplay
                .Name = "CommitteeScoreFytdDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "CommitteeScoreFytdDisplay"
                .Description = "This trandient property is used to display whole number of CommitteeScoreFytd"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(CommitteeScoreFytdDisplay)

            ' Display counterpart of CommitteeScoreLifetime.
            Dim CommitteeScoreLifetimeDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With CommitteeScoreLifetimeDisplay
                .Name = "CommitteeScoreLifetimeDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "CommitteeScoreLifetimeDisplay"
                .Description = "This trandient property is used to display whole number of CommitteeScoreLifetime"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(CommitteeScoreLifetimeDisplay)

            ' Display counterpart of ExhibitsScoreFytd.
            Dim ExhibitsScoreFytdDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With ExhibitsScoreFytdDisplay
                .Name = "ExhibitsScoreFytdDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "ExhibitsScoreFytdDisplay"
                .Description = "This trandient property is used to display whole number of ExhibitsScoreFytd"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(ExhibitsScoreFytdDisplay)

            ' Display counterpart of ExhibitsScoreLifetime.
            Dim ExhibitsScoreLifetimeDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With ExhibitsScoreLifetimeDisplay
                .Name = "ExhibitsScoreLifetimeDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "ExhibitsScoreLifetimeDisplay"
                .Description = "This trandient property is used to display whole number of ExhibitsScoreLifetime"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(ExhibitsScoreLifetimeDisplay)

            ' Display counterpart of GiftScoreFytd.
            Dim GiftScoreFytdDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With GiftScoreFytdDisplay
                .Name = "GiftScoreFytdDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "GiftScoreFytdDisplay"
                .Description = "This trandient property is used to display whole number of GiftScoreFytd"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(GiftScoreFytdDisplay)

            ' Display counterpart of GiftScoreLifetime.
            Dim GiftScoreLifetimeDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With GiftScoreLifetimeDisplay
                .Name = "GiftScoreLifetimeDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "GiftScoreLifetimeDisplay"
                .Description = "This trandient property is used to display whole number of GiftScoreLifetime"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(GiftScoreLifetimeDisplay)

            ' Display counterpart of InventoryProductScoreFytd; Display names follow the property
            ' names, not the INV_ column names.
            Dim InventoryProductScoreFytdDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With InventoryProductScoreFytdDisplay
                .Name = "InventoryProductScoreFytdDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "InventoryProductScoreFytdDisplay"
                .Description = "This trandient property is used to display whole number of InventoryProductScoreFytd"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(InventoryProductScoreFytdDisplay)

            ' Display counterpart of InventoryProductScoreLifetime.
            Dim InventoryProductScoreLifetimeDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With InventoryProductScoreLifetimeDisplay
                .Name = "InventoryProductScoreLifetimeDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "InventoryProductScoreLifetimeDisplay"
                .Description = "This trandient property is used to display whole number of InventoryProductScoreLifetime"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(InventoryProductScoreLifetimeDisplay)

            ' Only the Lifetime meeting Display entry sits here in the alphabetical run;
            ' MeetingScoreFytdDisplay is added later, after the volunteer entries.
            Dim MeetingScoreLifetimeDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With MeetingScoreLifetimeDisplay
                .Name = "MeetingScoreLifetimeDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "MeetingScoreLifetimeDisplay"
                .Description = "This trandient property is used to display whole number of MeetingScoreLifetime"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(MeetingScoreLifetimeDisplay)

            ' Display counterpart of MembershipDuesScoreFytd.
            Dim MembershipDuesScoreFytdDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With MembershipDuesScoreFytdDisplay
                .Name = "MembershipDuesScoreFytdDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "MembershipDuesScoreFytdDisplay"
                .Description = "This trandient property is used to display whole number of MembershipDuesScoreFytd"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(MembershipDuesScoreFytdDisplay)

            ' Display counterpart of MembershipDuesScoreLifetime.
            Dim MembershipDuesScoreLifetimeDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With MembershipDuesScoreLifetimeDisplay
                .Name = "MembershipDuesScoreLifetimeDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "MembershipDuesScoreLifetimeDisplay"
                .Description = "This trandient property is used to display whole number of MembershipDuesScoreLifetime"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(MembershipDuesScoreLifetimeDisplay)

            ' Display counterpart of MembershipScoreFytd.
            Dim MembershipScoreFytdDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With MembershipScoreFytdDisplay
                .Name = "MembershipScoreFytdDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "MembershipScoreFytdDisplay"
                .Description = "This trandient property is used to display whole number of MembershipScoreFytd"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(MembershipScoreFytdDisplay)

            ' Display counterpart of MembershipScoreLifetime.
            Dim MembershipScoreLifetimeDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With MembershipScoreLifetimeDisplay
                .Name = "MembershipScoreLifetimeDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "MembershipScoreLifetimeDisplay"
                .Description = "This trandient property is used to display whole number of MembershipScoreLifetime"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(MembershipScoreLifetimeDisplay)

            ' Display counterpart of OthertransactionsScoreFytd, keeping the lower-case t of the
            ' stored property's Name.
            Dim OthertransactionsScoreFytdDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With OthertransactionsScoreFytdDisplay
                .Name = "OthertransactionsScoreFytdDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "OthertransactionsScoreFytdDisplay"
                .Description = "This trandient property is used to display whole number of OthertransactionsScoreFytd"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(OthertransactionsScoreFytdDisplay)

            ' Display counterpart of OthertransactionsScoreLifetime.
            Dim OthertransactionsScoreLifetimeDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With OthertransactionsScoreLifetimeDisplay
                .Name = "OthertransactionsScoreLifetimeDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "OthertransactionsScoreLifetimeDisplay"
                .Description = "This trandient property is used to display whole number of OthertransactionsScoreLifetime"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(OthertransactionsScoreLifetimeDisplay)

            ' Display counterpart of PledgeScoreFytd.
            Dim PledgeScoreFytdDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With PledgeScoreFytdDisplay
                .Name = "PledgeScoreFytdDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "PledgeScoreFytdDisplay"
                .Description = "This trandient property is used to display whole number of PledgeScoreFytd"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(PledgeScoreFytdDisplay)

            ' Display counterpart of PledgeScoreLifetime.
            Dim PledgeScoreLifetimeDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With PledgeScoreLifetimeDisplay
                .Name = "PledgeScoreLifetimeDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "PledgeScoreLifetimeDisplay"
                .Description = "This trandient property is used to display whole number of PledgeScoreLifetime"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(PledgeScoreLifetimeDisplay)

            ' Display entries for all three social scores follow here, in both Lifetime and FYTD
            ' forms, although their stored Lifetime entries differ from the FYTD ones in required
            ' and default settings.
            Dim SocialCommunityContributorScoreFytdDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With SocialCommunityContributorScoreFytdDisplay
                .Name = "SocialCommunityContributorScoreFytdDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "SocialCommunityContributorScoreFytdDisplay"
                .Description = "This trandient property is used to display whole number of SocialCommunityContributorScoreFytd"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(SocialCommunityContributorScoreFytdDisplay)

            ' Display counterpart of SocialCommunityContributorScoreLifetime.
            Dim SocialCommunityContributorScoreLifetimeDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With SocialCommunityContributorScoreLifetimeDisplay
                .Name = "SocialCommunityContributorScoreLifetimeDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "SocialCommunityContributorScoreLifetimeDisplay"
                .Description = "This trandient property is used to display whole number of SocialCommunityContributorScoreLifetime"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(SocialCommunityContributorScoreLifetimeDisplay)

            ' Display counterpart of SocialCommunityScoreFytd.
            Dim SocialCommunityScoreFytdDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With SocialCommunityScoreFytdDisplay
                .Name = "SocialCommunityScoreFytdDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "SocialCommunityScoreFytdDisplay"
                .Description = "This trandient property is used to display whole number of SocialCommunityScoreFytd"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(SocialCommunityScoreFytdDisplay)

            ' Display counterpart of SocialCommunityScoreLifetime.
            Dim SocialCommunityScoreLifetimeDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With SocialCommunityScoreLifetimeDisplay
                .Name = "SocialCommunityScoreLifetimeDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "SocialCommunityScoreLifetimeDisplay"
                .Description = "This trandient property is used to display whole number of SocialCommunityScoreLifetime"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(SocialCommunityScoreLifetimeDisplay)

            ' Display counterpart of SocialInfluencerScoreFytd.
            Dim SocialInfluencerScoreFytdDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With SocialInfluencerScoreFytdDisplay
                .Name = "SocialInfluencerScoreFytdDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "SocialInfluencerScoreFytdDisplay"
                .Description = "This trandient property is used to display whole number of SocialInfluencerScoreFytd"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(SocialInfluencerScoreFytdDisplay)

            ' Display counterpart of SocialInfluencerScoreLifetime.
            Dim SocialInfluencerScoreLifetimeDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With SocialInfluencerScoreLifetimeDisplay
                .Name = "SocialInfluencerScoreLifetimeDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "SocialInfluencerScoreLifetimeDisplay"
                .Description = "This trandient property is used to display whole number of SocialInfluencerScoreLifetime"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(SocialInfluencerScoreLifetimeDisplay)

            ' Display counterpart of SponsorshipsScoreFytd.
            Dim SponsorshipsScoreFytdDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With SponsorshipsScoreFytdDisplay
                .Name = "SponsorshipsScoreFytdDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "SponsorshipsScoreFytdDisplay"
                .Description = "This trandient property is used to display whole number of SponsorshipsScoreFytd"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(SponsorshipsScoreFytdDisplay)

            ' Display counterpart of SponsorshipsScoreLifetime.
            Dim SponsorshipsScoreLifetimeDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With SponsorshipsScoreLifetimeDisplay
                .Name = "SponsorshipsScoreLifetimeDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "SponsorshipsScoreLifetimeDisplay"
                .Description = "This trandient property is used to display whole number of SponsorshipsScoreLifetime"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(SponsorshipsScoreLifetimeDisplay)

            ' Display counterpart of SubscriptionsScoreFytd.
            Dim SubscriptionsScoreFytdDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With SubscriptionsScoreFytdDisplay
                .Name = "SubscriptionsScoreFytdDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "SubscriptionsScoreFytdDisplay"
                .Description = "This trandient property is used to display whole number of SubscriptionsScoreFytd"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(SubscriptionsScoreFytdDisplay)

            ' Display counterpart of SubscriptionsScoreLifetime.
            Dim SubscriptionsScoreLifetimeDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With SubscriptionsScoreLifetimeDisplay
                .Name = "SubscriptionsScoreLifetimeDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "SubscriptionsScoreLifetimeDisplay"
                .Description = "This trandient property is used to display whole number of SubscriptionsScoreLifetime"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(SubscriptionsScoreLifetimeDisplay)

            ' Display counterpart of VolunteerJobAssignmentScoreFytd.
            Dim VolunteerJobAssignmentScoreFytdDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With VolunteerJobAssignmentScoreFytdDisplay
                .Name = "VolunteerJobAssignmentScoreFytdDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "VolunteerJobAssignmentScoreFytdDisplay"
                .Description = "This trandient property is used to display whole number of VolunteerJobAssignmentScoreFytd"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(VolunteerJobAssignmentScoreFytdDisplay)

            ' Display counterpart of VolunteerJobAssignmentScoreLifetime, the last of the
            ' alphabetical run of per-category Display entries.
            Dim VolunteerJobAssignmentScoreLifetimeDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With VolunteerJobAssignmentScoreLifetimeDisplay
                .Name = "VolunteerJobAssignmentScoreLifetimeDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "VolunteerJobAssignmentScoreLifetimeDisplay"
                .Description = "This trandient property is used to display whole number of VolunteerJobAssignmentScoreLifetime"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(VolunteerJobAssignmentScoreLifetimeDisplay)

            ' Added out of alphabetical order, after the volunteer entries; its Lifetime partner
            ' MeetingScoreLifetimeDisplay sits earlier in the list.
            Dim MeetingScoreFytdDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With MeetingScoreFytdDisplay
                .Name = "MeetingScoreFytdDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "MeetingScoreFytdDisplay"
                .Description = "This trandient property is used to display whole number of MeetingScoreFytd"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(MeetingScoreFytdDisplay)

            ' Display entries for the totals follow, in the same order as the stored totals:
            ' involvement, transaction, social, score.
            Dim TotalInvolvementLifetimeDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With TotalInvolvementLifetimeDisplay
                .Name = "TotalInvolvementLifetimeDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "TotalInvolvementLifetimeDisplay"
                .Description = "This transient property is used to display the TotalInvolvementLifetime of the customer"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(TotalInvolvementLifetimeDisplay)

            ' Display counterpart of TotalInvolvementFytd; its Name uses the capitalized FYTD
            ' spelling, while the stored entry spells Fytd.
            Dim TotalInvolvementFYTDDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With TotalInvolvementFYTDDisplay
                .Name = "TotalInvolvementFYTDDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "TotalInvolvementFYTDDisplay"
                .Description = "This transient property is used to display the TotalInvolvementFYTD of the customer"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(TotalInvolvementFYTDDisplay)

            ' Display counterpart of TotalTransactionLifetime.
            Dim TotalTransactionLifetimeDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With TotalTransactionLifetimeDisplay
                .Name = "TotalTransactionLifetimeDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "TotalTransactionLifetimeDisplay"
                .Description = "This transient property is used to display the TotalTransactionLifetime of the customer"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(TotalTransactionLifetimeDisplay)

            ' Display counterpart of TotalTransactionFYTD.
            Dim TotalTransactionFYTDDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With TotalTransactionFYTDDisplay
                .Name = "TotalTransactionFYTDDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "TotalTransactionFYTDDisplay"
                .Description = "This transient property is used to display the TotalTransactionFYTD of the customer"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(TotalTransactionFYTDDisplay)

            ' Display counterpart of TotalSocialLifetime.
            Dim TotalSocialLifetimeDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With TotalSocialLifetimeDisplay
                .Name = "TotalSocialLifetimeDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "TotalSocialLifetimeDisplay"
                .Description = "This transient property is used to display the TotalSocialLifetime of the customer"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(TotalSocialLifetimeDisplay)

            ' Display counterpart of TotalSocialFYTD.
            Dim TotalSocialFYTDDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With TotalSocialFYTDDisplay
                .Name = "TotalSocialFYTDDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "TotalSocialFYTDDisplay"
                .Description = "This transient property is used to display the TotalSocialFYTD of the customer"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(TotalSocialFYTDDisplay)

            ' Display counterpart of TotalScoreLifetime.
            Dim TotalScoreLifetimeDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With TotalScoreLifetimeDisplay
                .Name = "TotalScoreLifetimeDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "TotalScoreLifetimeDisplay"
                .Description = "This transient property is used to display the TotalScoreLifetime of the customer"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(TotalScoreLifetimeDisplay)

            ' Display counterpart of TotalScoreFYTD.
            Dim TotalScoreFYTDDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With TotalScoreFYTDDisplay
                .Name = "TotalScoreFYTDDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "TotalScoreFYTDDisplay"
                .Description = "This transient property is used to display the TotalScoreFYTD of the customer"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(TotalScoreFYTDDisplay)

            ' Meeting attendance Display entries come last, matching the position of their stored
            ' pair at the end of the stored columns.
            Dim MeetingAttendanceScoreFytdDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With MeetingAttendanceScoreFytdDisplay
                .Name = "MeetingAttendanceScoreFytdDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "MeetingAttendanceScoreFytdDisplay"
                .Description = "This transient property is used to display the value of MeetingAttendanceScoreFytd"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(MeetingAttendanceScoreFytdDisplay)

            ' Display counterpart of MeetingAttendanceScoreLifetime, the final property added to
            ' the schema.
            Dim MeetingAttendanceScoreLifetimeDisplay As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With MeetingAttendanceScoreLifetimeDisplay
                .Name = "MeetingAttendanceScoreLifetimeDisplay"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "MeetingAttendanceScoreLifetimeDisplay"
                .Description = "This transient property is used to display the value of MeetingAttendanceScoreLifetime"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
            End With
            schema.Add(MeetingAttendanceScoreLifetimeDisplay)

            ' The schema becomes part of Schemas only here, after every property has been added;
            ' an exception part way through the method leaves Schemas without it.
            Schemas.Add(schema)

        End Sub

        ''' <summary>
        ''' Returns the property descriptors of the resolved item type without needing a list
        ''' instance. It looks for a public static PropertyDescriptors method on that type,
        ''' including inherited ones, and calls it. If there is none, it falls back to the standard
        ''' TypeDescriptor view of the type's properties.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Resolves the concrete item type through the same mapping InitializeClass uses for
            ' _ItemType, since a Shared member cannot read that field.
            Dim ac As Type = CALNENIX.Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerScoreInfo))
            ' FlattenHierarchy with Static lets a public static method declared on a base class of
            ' the item type be found too. GetMethod by name alone throws AmbiguousMatchException
            ' if the type has more than one public static overload with this name.
            Dim mi As System.Reflection.MethodInfo = ac.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            ' Without a matching method, TypeDescriptor.GetProperties returns the descriptors the
            ' component model builds for the type itself.
            If mi Is Nothing Then Return System.ComponentModel.TypeDescriptor.GetProperties(ac)
            ' The method is invoked as static with no arguments, so it must take no parameters,
            ' and its result is cast directly to PropertyDescriptorCollection; a result of any
            ' other type raises a cast error.
            Return DirectCast(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End Function

    End Class

End Namespace
