' Defines a bindable collection of audit statistics detail records and the record class itself.
' When the collection is set up, it maps its list and item interfaces to concrete API types and
' describes each column of the SUB_AUDIT_STATS_DETAIL table in a schema. The property names in
' that schema are the keys the record class passes to Getter and Setter. Fill narrows the base
' filter to one detail ID before loading. The collection's add and remove members cast between the
' item interface and IBusinessObject for the base class. Its PropertyDescriptors finds the record
' type's own shared method by reflection.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace SubscriptionInfo
''' <summary>
''' A collection of Subscription Audit Stats Detail objects
''' </summary>
<Serializable(), Description("A collection of Subscription Audit Stats Detail objects")> _
<ListBindable(True), Bindable(True)> _
Public Class SubscriptionAuditStatsDetails
    Inherits BusinessObjectCollection : Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetails

#Region "Constructors"

    ''' <summary>
    ''' The constructors only forward to BusinessObjectCollection; the (Name, ParentObject) form
    ''' supplies a name that InitializeClass then keeps.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
        ' The default name is set only when Name is empty, so a name already given through a
        ' constructor is not overwritten.
        If (Me.Name.Length = 0) Then Me.Name = "SubscriptionAuditStatsDetails"
        Me.CALNENIXNamespace = NamespaceEnum.SubscriptionInfo
        Me._ListInterface = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetails)
        ' The concrete list and item types are resolved from the interfaces through
        ' App.GetAPITypeForInterface instead of being named directly; InitializeSchema reads
        ' _ListInterface.FullName, so it depends on this assignment having run first.
        Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetail)
        Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

#End Region


#Region "Properties"

    ''' <summary>
    ''' Shadows the base indexer with a typed result and returns Nothing instead of throwing when
    ''' the index is out of range; for example, with 3 items, indexes 0 to 2 return items and index
    ''' 3 or -1 returns Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetail
        Get
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetail)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Fills the collection with the data of the Subscription Audit Stats Detail with the given ID.
    ''' </summary>
    ''' <remarks>
    ''' The method resets the filter, filters on the given ID and fills the collection.
    ''' </remarks>
    Public Overridable Overloads Sub Fill(ByVal SubAuditStatsDetailId As Long) Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetails.Fill
        ' The filter is reset first so that criteria from an earlier fill cannot further narrow
        ' the result.
        Me.Filter.Reset()
        ' The ID is added as text under the schema property name, so 42 becomes the filter value
        ' "42" on SubAuditStatsDetailId, the key column.
        Me.Filter.Add("SubAuditStatsDetailId", CStr(SubAuditStatsDetailId))
        ' The parameterless base Fill does the loading with the filter built above.
        Me.Fill()
    End Sub


    ''' <summary>
    ''' Adds an object to the collection.
    ''' </summary>
    ''' <param name="Item">The item to be added to the collection.</param>
    ''' <returns>The index of the newly added Subscription Audit Stats Detail.</returns>
    ''' <remarks>All new objects should be added to the collection through this method.
    ''' </remarks>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetail) As Integer Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetails.Add
        ' The returned index assumes the base Add appends at the end; for example, adding to an
        ' empty collection makes Count 1 and returns 0.
        MyBase.Add(CType(Item, IBusinessObject))
        Return Count - 1
    End Function

    ''' <summary>
    ''' Adds a new object to the collection.
    ''' </summary>
    Public Overloads Function AddNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetail Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetails.AddNew
        ' The base AddNew builds the item, and the cast exposes it through the item interface.
        Return CType(MyBase.AddNew(), CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetail)
    End Function

    Public Function CreateNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetail Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetails.CreateNew
        ' Unlike AddNew, this goes through BaseCreateNew and then sets IsNewObjectFlag itself
        ' before casting the result to the item interface.
        Dim newItem As IBusinessObject = MyBase.BaseCreateNew
        newItem.IsNewObjectFlag = True
        Return CType(newItem, CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetail)

    End Function

    ''' <summary>
    ''' Removes an object from the collection.
    ''' </summary>
    ''' <param name="Item">The item to be removed from the collection.</param>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetail) Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetails.Remove
        ' The item is cast back to IBusinessObject so the base collection's Remove overload is the
        ' one called.
        MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#End Region

#Region "Schema"

    ''' <summary>
    ''' Builds one Schema for the SUB_AUDIT_STATS_DETAIL table with a property-info entry per
    ''' column, each mapping a property name to a column name, type, caption and limits, and then
    ''' registers it in Schemas.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim Schema As ISchema
        Dim p3 As DateValuePropertyInfo
        Dim p4 As StringValuePropertyInfo
        Dim p10 As DateValuePropertyInfo
        Dim p11 As StringValuePropertyInfo
        Dim p12 As LongValuePropertyInfo

        Schema = New CALNENIX.API.Core.Schema
        ' The schema is named after the list interface's full name, which links it to this
        ' collection's interface.
        Schema.Name = Me._ListInterface.FullName
        Schema.ItemCaption = "Subscription Audit Stats Detail"
        Schema.TableName = "SUB_AUDIT_STATS_DETAIL"
        Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
        Dim p1 As StringValuePropertyInfo
        Dim p2 As DateValuePropertyInfo
        Dim p13 As LongValuePropertyInfo

#Region "Property Creation"
        ' SubAuditStatsDetailId is the only entry with a KeyPosition, so the key is this single
        ' column, and it is also the column that Fill filters on.
        Dim p24 As LongValuePropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo()
        With p24
            .Name = "SubAuditStatsDetailId"
            .ColumnName = "SUB_AUDIT_STATS_DETAIL_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Audit Stats Detail ID"
            .Description = "This value property displays the audit statistics detail ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 1
            ' The limits are plus and minus twelve nines, well inside the Int64 range; the same
            ' bounds are repeated on every Long entry in this schema.
            .MinValue = -999999999999
            .MaxValue = 999999999999

            ' Every entry in this schema is given AccessModifiers.Read.
            .AccessModifier = AccessModifiers.Read
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(p24)

        ' SubAuditStatsId has no IsRequired or KeyPosition, unlike the detail ID above it.
        p13 = New CALNENIX.API.Core.LongValuePropertyInfo()
        With p13
            .Name = "SubAuditStatsId"
            .ColumnName = "SUB_AUDIT_STATS_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Audit Stats ID"
            .Description = "This value property audit statistics ID."
            .IsValueType = True
            .MinValue = -999999999999
            .MaxValue = 999999999999

            .AccessModifier = AccessModifiers.Read
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(p13)

        p2 = New CALNENIX.API.Core.DateValuePropertyInfo()
        With p2
            .Name = "StatementDate"
            .ColumnName = "STATEMENT_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Statement Date"
            .Description = "This value property displays the statement date."
            .IsValueType = True
            ' StatementDate is marked required, while ChangedOn further down is not.
            .IsRequired = True

            .AccessModifier = AccessModifiers.Read
            .TypeRef = "datetime"
        End With
        Schema.Add(p2)

        p1 = New CALNENIX.API.Core.StringValuePropertyInfo()
        With p1
            .Name = "Paragraph"
            .ColumnName = "PARAGRAPH"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Paragraph"
            .Description = "This value property displays the paragraph."
            .IsValueType = True
            .IsRequired = True
            ' Paragraph is both required and limited to 5 characters.
            .MaxLength = 5

            .AccessModifier = AccessModifiers.Read
            .TypeRef = "PARAGRAPH"
        End With
        Schema.Add(p1)

        Dim p20 As StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
        With p20
            .Name = "Detail1"
            .ColumnName = "DETAIL1"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Detail 1"
            .Description = "This value property displays the first detail."
            .IsValueType = True
            ' Detail1 and Detail2 are optional strings, each limited to 50 characters.
            .MaxLength = 50

            .AccessModifier = AccessModifiers.Read
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        Schema.Add(p20)

        Dim p21 As StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
        With p21
            .Name = "Detail2"
            .ColumnName = "DETAIL2"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Detail 2"
            .Description = "This value property displays the second detail."
            .IsValueType = True
            .MaxLength = 50

            .AccessModifier = AccessModifiers.Read
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        Schema.Add(p21)

        p4 = New CALNENIX.API.Core.StringValuePropertyInfo()
        With p4
            .Name = "AddedBy"
            ' The property names differ from their columns here: AddedBy maps to ADDOPER, and
            ' AddedOn, ChangedBy and ChangedOn map to ADDDATE, MODOPER and MODDATE.
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            ' AddedBy and ChangedBy both use the ProperCase capitalization rule and a 20-character
            ' limit.
            .Capitalization = CapitalizationRuleEnum.ProperCase

            .AccessModifier = AccessModifiers.Read
            .TypeRef = "USER_ID"
        End With
        Schema.Add(p4)

        p3 = New CALNENIX.API.Core.DateValuePropertyInfo()
        With p3
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .IsRequired = True

            .AccessModifier = AccessModifiers.Read
            .TypeRef = "datetime"
        End With
        Schema.Add(p3)

        p11 = New CALNENIX.API.Core.StringValuePropertyInfo()
        With p11
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            ' ChangedBy is not marked required, while AddedBy is.
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.ProperCase

            .AccessModifier = AccessModifiers.Read
            .TypeRef = "USER_ID"
        End With
        Schema.Add(p11)

        p10 = New CALNENIX.API.Core.DateValuePropertyInfo()
        With p10
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            ' ChangedOn has no IsRequired, so only the added-on date is marked as a required audit
            ' date.
            .IsValueType = True

            .AccessModifier = AccessModifiers.Read
            .TypeRef = "datetime"
        End With
        Schema.Add(p10)

        p12 = New CALNENIX.API.Core.LongValuePropertyInfo()
        With p12
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            ' ConcurrencyId is the only entry that has a DefaultValue, which is 0.
            .DefaultValue = 0
            .MinValue = -999999999999
            .MaxValue = 999999999999

            .AccessModifier = AccessModifiers.Read
            .TypeRef = "CONCURRENCY_ID"
        End With
        Schema.Add(p12)

#End Region

        ' The schema is registered only after every property entry has been added to it.
        Me.Schemas.Add(Schema)
    End Sub

#End Region

#Region "PropertyDescriptors"

    ''' <summary>
    ''' The collection's descriptors are taken from the record type when that type has its own
    ''' shared PropertyDescriptors method.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

        'The list of properties of the document types for the collection.

        Dim APIType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetail))
        ' FlattenHierarchy together with Static and Public lets GetMethod also find a public
        ' shared PropertyDescriptors that is declared on a base class of the API type.
        Dim method As System.Reflection.MethodInfo = APIType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public)

        ' When no such method exists, the descriptors come from TypeDescriptor.GetProperties for
        ' the type.
        If method Is Nothing Then Return TypeDescriptor.GetProperties(APIType)

        ' Nothing is passed as both the target and the arguments because the method is shared and
        ' takes no parameters.
        Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)


    End Function

#End Region

End Class
''' <summary>
''' The Subscription Audit Stats Detail generated class
''' </summary>
<Serializable(), Description("Subscription Audit Stats Detail")> _
Public Class SubscriptionAuditStatsDetail : Inherits BusinessObject : Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetail


#Region "Constructors"
    ''' <summary>
    ''' As in the collection, each constructor only forwards to BusinessObject.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region
#Region "Properties"

    ''' <summary>
    ''' Names the collection class defined above as the container type for these records.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As System.Type
        Get
            Return GetType(Global.CALNENIX.API.Generated.SubscriptionInfo.SubscriptionAuditStatsDetails)
        End Get
    End Property

#Region "ISubscriptionAuditStatsDetail"

    Public Overridable Property SubAuditStatsDetailId As Long Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetail.SubAuditStatsDetailId
        Get
            ' Option Strict is on in this file, so each Getter result is converted explicitly with
            ' CLng, CDate or CStr to match the property's declared type.
            Return CLng(Getter("SubAuditStatsDetailId"))
        End Get
        Set(Value As Long)
            Me.Setter("SubAuditStatsDetailId", Value)
        End Set
    End Property
    Public Overridable Property SubAuditStatsId As Long Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetail.SubAuditStatsId
        Get
            Return CLng(Getter("SubAuditStatsId"))
        End Get
        Set(Value As Long)
            Me.Setter("SubAuditStatsId", Value)
        End Set
    End Property
    Public Overridable Property StatementDate As Date Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetail.StatementDate
        Get
            Return CDate(Getter("StatementDate"))
        End Get
        Set(Value As Date)
            Me.Setter("StatementDate", Value)
        End Set
    End Property
    Public Overridable Property Paragraph As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetail.Paragraph
        Get
            Return CStr(Getter("Paragraph"))
        End Get
        Set(Value As String)
            Me.Setter("Paragraph", Value)
        End Set
    End Property
    Public Overridable Property Detail1 As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetail.Detail1
        Get
            Return CStr(Getter("Detail1"))
        End Get
        Set(Value As String)
            Me.Setter("Detail1", Value)
        End Set
    End Property
    Public Overridable Property Detail2 As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetail.Detail2
        Get
            Return CStr(Getter("Detail2"))
        End Get
        Set(Value As String)
            Me.Setter("Detail2", Value)
        End Set
    End Property
    ''' <summary>
    ''' The audit fields and ConcurrencyId have no setters and can only be read through Getter.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetail.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property
    Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetail.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get
    End Property
    Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetail.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property
    Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetail.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetail.ConcurrencyId
        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

#End Region


#End Region


#Region "PropertyDescriptors"
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim Properties As PropertyDescriptorCollection
        Dim Attributes As Attribute()
        ' Dim s(10) gives eleven slots, indexes 0 to 10, one for each of the eleven names assigned
        ' below.
        Dim s(10) As String
        ReDim Attributes(0)

        'The list of properties of the Subscription Audit Stats Detail.

        s(0) = "SubAuditStatsDetailId"
        s(1) = "SubAuditStatsId"
        s(2) = "StatementDate"
        s(3) = "Paragraph"
        s(4) = "Detail1"
        s(5) = "Detail2"
        s(6) = "AddedBy"
        s(7) = "AddedOn"
        s(8) = "ChangedBy"
        s(9) = "ChangedOn"
        s(10) = "ConcurrencyId"

        ' A single Bindable(True) attribute is passed as the filter argument when the descriptors
        ' are requested.
        Attributes(0) = New BindableAttribute(True)
        Properties = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStatsDetail)), Attributes)
        ' Sort returns the descriptors with these eleven names first, in array order, from
        ' SubAuditStatsDetailId through ConcurrencyId; any descriptors not named follow after
        ' them.
        Return Properties.Sort(s)

    End Function
#End Region

End Class
End Namespace
