' Holds the registrant view items as a typed collection and describes how they map to the database
' view FND_EVENT_REGISTRANTS_VW. InitializeClass sets the list name and namespace and resolves the
' concrete list and item types from their interfaces through Global.App. InitializeSchema reads
' _ListInterface, so it relies on InitializeClass having run first; it maps each property name to
' a column and adds the WalkerTransactions child relationship. Fill by registrant id replaces the
' filter and loads through the base Fill. The typed Item, Add, AddNew, CreateNew and Remove wrap
' the base members, and PropertyDescriptors defers to the item type's own shared method when one
' exists.
#Region "Imports"

Imports CALNENIX.Enumerations.TypeCache

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.Runtime.Serialization


#End Region

Namespace FundRaisingInfo

#Region " FundRaisingEventRegistrantsViewList "

    ''' <summary>
    ''' A collection of Fund Raising Event Registrants View objects
    ''' </summary>
    <Serializable(), ComponentModel.Description("A collection of Fund Raising Event Registrants View objects"), ComponentModel.ListBindable(True), ComponentModel.Bindable(True)> _
    Public Class FundRaisingEventRegistrantsViewList
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsViewList

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

        ''' <summary>
        ''' Runs on the constructor, used for self initialization instead of using Sub New()
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub InitializeClass()

            ' Fills in a default name only when none is set, so a name already given, such as one
            ' passed to the (Name, ParentObject) constructor, is kept.
            If Me.Name.Length = 0 Then Me.Name = "FundRaisingEventRegistrantsViewList"
            Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo
            ' Must be set before InitializeSchema, which names the schema after this interface's
            ' FullName.
            Me._ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsViewList)
            ' The concrete list and item types are looked up from their interfaces at run time
            ' rather than fixed in this class.
            Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
            Me._ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsView)
            Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)

        End Sub

#Region " Implement strongly typed methods in Interface "

        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsView Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsViewList.Item
            Get
                ' Out-of-range indexes return Nothing instead of throwing. With three items,
                ' nIndex 3 or -1 both give Nothing, while 0 to 2 return the item.
                If (nIndex >= 0 And nIndex < Me.Items.Count) Then Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsView)
                Return Nothing
            End Get
        End Property

        Public Overridable Overloads Sub Fill(ByVal FundRaisingEventRegistrantId As Long) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsViewList.Fill

            ' Reset drops any earlier filter terms, so only the registrant id limits the load. The
            ' id is passed as text, so 42 becomes "42".
            Filter.Reset()
            Filter.Add("FundRaisingEventRegistrantId", CStr(FundRaisingEventRegistrantId))
            ' The parameterless base Fill does the loading with the filter just built.
            Me.Fill()

        End Sub

        Public Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsView) As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsViewList.Add
            MyBase.Add(Item)
            ' The index given is Count - 1, the last position, so a list that held two items
            ' returns 2 after the add.
            Return Me.Count - 1
        End Function

        Public Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsView Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsViewList.AddNew
            Return MyBase.AddNew
        End Function

        Public Overloads Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsView Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsViewList.CreateNew
            ' Unlike AddNew, this wrapper explicitly marks the created object as new through
            ' IsNewObjectFlag before returning it.
            Dim newItem As IBusinessObject = MyBase.BaseCreateNew
            newItem.IsNewObjectFlag = True
            Return newItem
        End Function

        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsView) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsViewList.Remove
            MyBase.Remove(Item)
        End Sub




#End Region

        ''' <summary>
        ''' Initialize schema.
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub InitializeSchema()

#Region " Initialize Schema "

            ' A fresh schema is built on each call and is registered in Schemas only after every
            ' entry has been added.
            Dim sourceSchema As ISchema = New CALNENIX.API.Core.Schema

            'Set reference to List Interface
            sourceSchema.Name = Me._ListInterface.FullName
            sourceSchema.ItemCaption = "Fund Raising Event Registrants View"


            'Set derived list properties
            sourceSchema.TableName = "FND_EVENT_REGISTRANTS_VW"
            ' Marks the source as a view rather than a table.
            sourceSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.View

            ' Despite the variable name, this entry describes MasterCustomerId.
            Dim propFunddRaisingEventDetailId As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo

            With propFunddRaisingEventDetailId
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Standard
                .Caption = "Master Customer Id"
                .Description = "Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' The length comes from runtime parameters. Values are capitalized and left-padded
                ' with '0', with no prefix.
                .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.Capitalize
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With

            sourceSchema.Add(propFunddRaisingEventDetailId)

            ' Despite the variable name, this entry describes SubCustomerId, which is required and
            ' limited to -999 through 999.
            Dim propFundRaisingEventRegistrantId As CALNENIX.API.Core.IntegerValuePropertyInfo = New CALNENIX.API.Core.IntegerValuePropertyInfo

            With propFundRaisingEventRegistrantId
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(System.Int32)
                .PropertyType = Enumerations.PropertyTypeEnum.Standard
                .Caption = "Sub Customer Id"
                .Description = "Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With

            sourceSchema.Add(propFundRaisingEventRegistrantId)

            Dim propLabelName As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo

            With propLabelName
                .Name = "LabelName"
                .ColumnName = "LABEL_NAME"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Standard
                .Caption = "Label Name"
                .Description = "Label Name"
                .IsValueType = True
                .IsRequired = True
                ' LabelName is required and capped at 8000 characters.
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With

            sourceSchema.Add(propLabelName)

            ' FundRaisingEventDetailId is not marked required, unlike the three entries above, and
            ' its range is plus or minus 999999999999.
            Dim propFunddRaisingEventDetailId2 As CALNENIX.API.Core.LongValuePropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo

            With propFunddRaisingEventDetailId2
                .Name = "FundRaisingEventDetailId"
                .ColumnName = "FND_EVENT_DETAIL_ID"
                .Type = GetType(System.Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.Standard
                .Caption = "Fund Raising Event Detail Id"
                .Description = "Fund Raising Event Detail Id"
                .IsValueType = True
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With

            sourceSchema.Add(propFunddRaisingEventDetailId2)

            Dim propEventName As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo

            ' EventName sets neither MaxLength nor IsRequired.
            With propEventName
                .Name = "EventName"
                .ColumnName = "EVENT_NAME"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Standard
                .Caption = "Event Name"
                .Description = "Event Name"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With

            sourceSchema.Add(propEventName)

            Dim propFundRaisingEventRegistrantId2 As CALNENIX.API.Core.LongValuePropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo

            With propFundRaisingEventRegistrantId2
                .Name = "FundRaisingEventRegistrantId"
                .ColumnName = "FND_EVENT_REGISTRANT_ID"
                .Type = GetType(System.Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.Standard
                .Caption = "Registrant Id"
                .Description = "Registrant Id"
                .IsValueType = True
                ' KeyPosition 1 makes the registrant id the key of each row, and Fill(id) filters
                ' on this same property.
                .KeyPosition = 1
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "BIGINT"
            End With

            sourceSchema.Add(propFundRaisingEventRegistrantId2)

            ' WalkerTransactions has no column. It is a ManyChildren list typed as the walker
            ' transactions list interface.
            Dim propWalkerTransactions As CALNENIX.API.Core.ListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo

            With propWalkerTransactions
                .Name = "WalkerTransactions"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsViewList)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ManyChildren
                .Caption = "Walker Transactions"
                .Description = "Walker Transactions"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsViewList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0

                ' Links the parent's FundRaisingEventRegistrantId to the child's RegistrantId.
                ' Values propagate from parent to child, so the children carry their registrant's
                ' id.
                .Relationship.Add(New RelationshipPair("FundRaisingEventRegistrantId", "RegistrantId", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))

                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany

                .AccessModifier = Enumerations.AccessModifiers.Public
            End With

            sourceSchema.Add(propWalkerTransactions)

            ' CreditAmount gets no ColumnName, which matches the item class keeping it in a field
            ' rather than through Getter.
            Dim propCreditAmount As CALNENIX.API.Core.DecimalValuePropertyInfo = New CALNENIX.API.Core.DecimalValuePropertyInfo

            With propCreditAmount
                .Name = "CreditAmount"
                .Type = GetType(System.Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Standard
                .Caption = "Credit Amount"
                .Description = "Credit Amount"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With

            ' Last entry added; the completed schema is then placed in Schemas.
            sourceSchema.Add(propCreditAmount)

            'Set the schema collection for this object.
            Schemas.Add(sourceSchema)

#End Region

        End Sub

        ''' Define any custom property descriptors here, or in separate partial class!
        ''' <summary>
        '''  Property Descriptors.
        ''' </summary>
        ''' <remarks></remarks>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            'Get the Interface Type for this object.
            Dim accessingType As System.Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsView))

            'Get Method overload with filtering params
            Dim mi As System.Reflection.MethodInfo = accessingType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or _
                                                                                System.Reflection.BindingFlags.Public Or _
                                                                                System.Reflection.BindingFlags.FlattenHierarchy)

            ' The lookup uses Static, Public and FlattenHierarchy, so it finds a shared
            ' PropertyDescriptors declared on the item type or its base. Without one,
            ' TypeDescriptor returns all properties, without the Bindable filter or the fixed
            ' order.
            If mi Is Nothing Then
                'Return the Property Descriptors of the Object implementing the Interface on the client.
                Return System.ComponentModel.TypeDescriptor.GetProperties(accessingType)
            Else
                ' Invoked with no target and no arguments because the method is Shared and
                ' parameterless. For the item class here, that yields its bindable properties in
                ' their fixed order.
                Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If

        End Function


    End Class

#End Region

End Namespace
