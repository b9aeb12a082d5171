' Defines a typed collection and its item type for award nomination reviewer records. The
' collection's InitializeSchema describes the AWD_NOMINATION_REVIEWER table, mapping each property
' name to a column with its type, limits and defaults. InitializeClass ties the list to its
' interfaces and resolves the concrete list and item types through App.GetAPITypeForInterface.
' Each item property reads and writes its value by the same name the schema gives it, through
' Getter and Setter. Fill(Long) narrows the shared Filter to one reviewer id before loading. The
' collection's PropertyDescriptors reaches the item's PropertyDescriptors by reflection.
Imports CALNENIX.API.Core
Imports CALNENIX.Shared.Utils

Namespace AwardInfo
''' <summary>
''' Typed list of reviewer items: each public member accepts or returns IAwardNominationReviewer and
''' otherwise defers to BusinessObjectCollection.
''' </summary>
<Serializable()>
<System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)>
<System.ComponentModel.Description("A collection of Award Nomination Reviewer objects")>
Public Class AwardNominationReviewers
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.AwardInfo.IAwardNominationReviewers

#Region " Class Data and Constants "
#End Region

#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Required for Serialization
    ''' </summary>
    ''' <param name="info">Serialization info for the object.</param>
    ''' <param name="context">Context for deserialization.</param>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

#Region " Object Overrides "

    ''' <summary>
    ''' Sets the identity of the list: it keeps any NAME already set, then records the namespace,
    ''' the list and item interfaces, and the concrete types App resolves for them.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Only an empty NAME is replaced, so a name set earlier is kept.
        If NAME.Length = 0 Then NAME = "AwardNominationReviewers"
        CALNENIXNamespace = Enumerations.NamespaceEnum.AwardInfo
        _ListInterface = GetType(CALNENIX.API.AwardInfo.IAwardNominationReviewers)
        ' _ListType and _ItemType come from App.GetAPITypeForInterface rather than from GetType on
        ' these classes, so whatever type App resolves for each interface is the one recorded.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.AwardInfo.IAwardNominationReviewer)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub
#End Region

#Region " Filling Functions "


    ''' <summary>
    ''' Loads by key. Filter.Reset runs first so that the single AwardNominationReviewerId condition
    ''' is the only one applied; otherwise earlier conditions would still narrow the result.
    ''' </summary>
    Public Overridable Overloads Sub Fill(AwardNominationReviewerId As Long) Implements CALNENIX.API.AwardInfo.IAwardNominationReviewers.Fill
        Filter.Reset()
        Filter.Add("AwardNominationReviewerId", AwardNominationReviewerId)
        Fill()
    End Sub
#End Region

#Region " Properties "
    ''' <summary>
    ''' Extension of the default Item property to give it the correct type.
    ''' </summary>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AwardInfo.IAwardNominationReviewer Implements CALNENIX.API.AwardInfo.IAwardNominationReviewers.Item
        Get
            ' Indexes out of range, negatives included, return Nothing instead of raising an
            ' error; for example, index 3 in a list of 3 items gives Nothing.
            If nIndex >= 0 And nIndex < Me.Items.Count Then Return MyBase.Item(nIndex)
            Return Nothing
        End Get
    End Property
#End Region

#Region " Functions "

    ''' <summary>
    ''' The returned index is Count - 1, read after the base Add, which is the last position; a list
    ''' that held 2 items returns 2.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.AwardInfo.IAwardNominationReviewer) As Integer Implements CALNENIX.API.AwardInfo.IAwardNominationReviewers.Add
        MyBase.Add(Item)
        'Return the index of the added Item
        Return Me.Count - 1
    End Function

    Public Overloads Function AddNew() As CALNENIX.API.AwardInfo.IAwardNominationReviewer Implements CALNENIX.API.AwardInfo.IAwardNominationReviewers.AddNew
        ' Delegates to the base AddNew and returns its result typed as the reviewer interface,
        ' without setting any flag here.
        Return MyBase.AddNew
    End Function

    Public Overloads Function CreateNew() As CALNENIX.API.AwardInfo.IAwardNominationReviewer Implements CALNENIX.API.AwardInfo.IAwardNominationReviewers.CreateNew
        ' BaseCreateNew builds the item, and IsNewObjectFlag is then set to True before the object
        ' is returned; AddNew above sets no such flag.
        Dim o As CALNENIX.API.Core.IBusinessObject = Me.BaseCreateNew
        o.IsNewObjectFlag = True
        Return o
    End Function

    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.AwardInfo.IAwardNominationReviewer) Implements CALNENIX.API.AwardInfo.IAwardNominationReviewers.Remove
        MyBase.Remove(Item)
    End Sub
#End Region

#Region " Schema Methods "
    ''' <summary>
    ''' Builds one Schema for the AWD_NOMINATION_REVIEWER table and adds nine property infos to it,
    ''' each pairing a property name with its column, type, caption and limits. The schema is
    ''' registered in Schemas at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim stringValueTypeInfo As CALNENIX.API.Core.StringValuePropertyInfo
        Dim dateValuePropertyInfo As CALNENIX.API.Core.DateValuePropertyInfo
        Dim longValuePropertyInfo As CALNENIX.API.Core.LongValuePropertyInfo
        Dim integerValuePropertyInfo As CALNENIX.API.Core.IntegerValuePropertyInfo
        Dim booleanValuePropertyInfo As CALNENIX.API.Core.BooleanValuePropertyInfo
        Dim stringValueTypeInfo1 As CALNENIX.API.Core.StringValuePropertyInfo
        Dim dateValuePropertyInfo1 As CALNENIX.API.Core.DateValuePropertyInfo
        Dim longValuePropertyInfo1 As CALNENIX.API.Core.LongValuePropertyInfo
        Dim longValuePropertyInfo2 As CALNENIX.API.Core.LongValuePropertyInfo
        Dim schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema()
        ' The schema is named after the full name of the list interface, which ties it to
        ' IAwardNominationReviewers.
        schema.Name = _ListInterface.FullName
        schema.ItemCaption = "Award Nomination Reviewer"
        schema.TableName = "AWD_NOMINATION_REVIEWER"
        ' CBool("False") evaluates to False, so the primary search group is not used.
        schema.UsePrimarySearchGroup = CBool("False")
        schema.DatabaseObjectType = 0
        ' AwardNomineeReviewerId and AwardNomineeNominationId are both required, read-only on
        ' update, and limited to 0 through 999999999999.
        longValuePropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo()
        With longValuePropertyInfo
            .Name = "AwardNomineeReviewerId"
            .ColumnName = "AWARD_NOMINEE_REVIEWER_ID"
            .Type = GetType(Long)
            .PropertyType = 0 ''CALNENIX.PropertyType.Standard
            .Caption = "Award Nominee Reviewer Id"
            .Description = "Award Nominee Reviewer Id"
            .IsValueType = true
            .IsRequired = true
            ' The value can be given when a row is created, but it is marked read-only for
            ' updates.
            .IsReadOnly.OnUpdate = true
            .DatabaseFillPriority = 6
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = 1
            .TypeRef = "NUMERIC_ID"
        End With
        schema.Add(longValuePropertyInfo)
        longValuePropertyInfo1 = New CALNENIX.API.Core.LongValuePropertyInfo()
        With longValuePropertyInfo1
            .Name = "AwardNomineeNominationId"
            .ColumnName = "AWARD_NOMINEE_NOMINATION_ID"
            .Type = GetType(Long)
            .PropertyType = 0 ''CALNENIX.PropertyType.Standard
            .Caption = "Award Nominee Nomination Id"
            .Description = "Award Nominee Nomination Id"
            .IsValueType = true
            .IsRequired = true
            .IsReadOnly.OnUpdate = true
            .DatabaseFillPriority = 6
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = 1
            .TypeRef = "NUMERIC_ID"
        End With
        schema.Add(longValuePropertyInfo1)
        booleanValuePropertyInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo()
        With booleanValuePropertyInfo
            .Name = "MarkedAsReadFlag"
            .ColumnName = "MARKED_AS_READ_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = 0 ''CALNENIX.PropertyType.Standard
            .Caption = "Marked As Read"
            .Description = "Marked As Read"
            .IsValueType = true
            .DatabaseFillPriority = 6
            ' New reviewer rows start unread, because the default is False.
            .DefaultValue = CObj(False)
            .AccessModifier = 1
            .TypeRef = "YES_NO"
        End With
        schema.Add(booleanValuePropertyInfo)
        stringValueTypeInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
        With stringValueTypeInfo
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = 0 ''CALNENIX.PropertyType.Standard
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = true
            .IsRequired = true
            ' AddedBy and ChangedBy (columns ADDOPER and MODOPER) each allow at most 20
            ' characters, but only AddedBy is required.
            .MaxLength = 20
            .Capitalization = 5
            .AccessModifier = 1
            .TypeRef = "USER_ID"
        End With
        schema.Add(stringValueTypeInfo)
        dateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo()
        With dateValuePropertyInfo
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = 0 ''CALNENIX.PropertyType.Standard
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = true
            .IsRequired = true
            ' Date.Today.Date is evaluated when InitializeSchema runs, so the default is the date
            ' on which the schema was built, with the time at midnight, not the date each row is
            ' saved.
            .DefaultValue = Date.Today.Date
            .AccessModifier = 1
            .TypeRef = "datetime"
        End With
        schema.Add(dateValuePropertyInfo)
        stringValueTypeInfo1 = New CALNENIX.API.Core.StringValuePropertyInfo()
        With stringValueTypeInfo1
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = 0 ''CALNENIX.PropertyType.Standard
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = true
            .MaxLength = 20
            .Capitalization = 5
            .AccessModifier = 1
            .TypeRef = "USER_ID"
        End With
        schema.Add(stringValueTypeInfo1)
        dateValuePropertyInfo1 = New CALNENIX.API.Core.DateValuePropertyInfo()
        With dateValuePropertyInfo1
            ' ChangedOn has no default and is not required, so a row can be created without it.
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = 0 ''CALNENIX.PropertyType.Standard
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = true
            .AccessModifier = 1
            .TypeRef = "datetime"
        End With
        schema.Add(dateValuePropertyInfo1)
        integerValuePropertyInfo = New CALNENIX.API.Core.IntegerValuePropertyInfo()
        With integerValuePropertyInfo
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Integer)
            .PropertyType = 0 ''CALNENIX.PropertyType.Standard
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = true
            .IsRequired = true
            ' ConcurrencyId is required and starts at 0.
            .DefaultValue = CObj(0)
            .AccessModifier = 1
            .TypeRef = "CONCURRENCY_ID"
        End With
        schema.Add(integerValuePropertyInfo)
        longValuePropertyInfo2 = New CALNENIX.API.Core.LongValuePropertyInfo()
        With longValuePropertyInfo2
            ' The table key is at KeyPosition 1; it is auto-numbered with the number generated
            ' upfront and capped at 999999999, which is tighter than the 999999999999 cap on the
            ' other two id columns. Fill(Long) filters on this name.
            .Name = "AwardNominationReviewerId"
            .ColumnName = "AWARD_NOMINATION_REVIEWER_ID"
            .Type = GetType(Long)
            .PropertyType = 0 '' CALNENIX.PropertyType.Standard
            .Caption = "Award Nomination Reviewer Id"
            .Description = ""
            .IsValueType = true
            .IsAutoNumbered = true
            .IsNumberGeneratedUpfront = true
            .IsRequired = true
            .KeyPosition = 1
            .MaxValue = 999999999
            .AccessModifier = 1
            .TypeRef = "NUMERIC_ID"
        End With
        schema.Add(longValuePropertyInfo2)
        ' Registers the single schema built above with the collection.
        Me.Schemas.Add(schema)
    End Sub

#End Region

#Region " Shared and Static "
    ''' <summary>
    ''' Looks for a public shared PropertyDescriptors on the concrete item type, inherited ones
    ''' included through FlattenHierarchy, and calls it with no instance and no arguments. If none
    ''' is found, it falls back to TypeDescriptor.GetProperties, which does not apply the
    ''' columnNames order.
    ''' </summary>
    Public Shared Overloads Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim itemType As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.AwardInfo.IAwardNominationReviewer))
        Dim mi As System.Reflection.MethodInfo = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static + System.Reflection.BindingFlags.Public + System.Reflection.BindingFlags.FlattenHierarchy)
        If mi Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
        Else
            Return mi.Invoke(Nothing, Nothing)
        End If
    End Function
#End Region

End Class

''' <summary>
''' One reviewer record. The id fields and MarkedAsReadFlag can be set, while the audit and
''' concurrency values are read-only here; every value is stored and fetched under its schema name.
''' </summary>
<Serializable()>
<System.ComponentModel.Description("Award Nomination Reviewer")>
Public Class AwardNominationReviewer
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.AwardInfo.IAwardNominationReviewer

#Region " Class Data and Constants "
#End Region

#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
    ''' <summary>
    ''' Required for Serialization
    ''' </summary>
    ''' <param name="info">Serialization info for the object.</param>
    ''' <param name="context">Context for deserialization.</param>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Object Overrides "
    ''' <summary>
    ''' Points back to AwardNominationReviewers, matching the item interface and type that the
    ''' collection records in InitializeClass.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(AwardNominationReviewers)
        End Get
    End Property
#End Region

#Region " Properties "

    ''' <summary>
    ''' This setter does no check of its own; the schema marks the field read-only on update.
    ''' </summary>
    Public Overridable Property AwardNomineeReviewerId() As Long Implements CALNENIX.API.AwardInfo.IAwardNominationReviewer.AwardNomineeReviewerId
        Get
            Return CLng(Getter("AwardNomineeReviewerId"))
        End Get
        Set(Value As Long)
            Setter("AwardNomineeReviewerId", Value)
        End Set
    End Property


    Public Overridable Property AwardNomineeNominationId() As Long Implements CALNENIX.API.AwardInfo.IAwardNominationReviewer.AwardNomineeNominationId
        Get
            Return CLng(Getter("AwardNomineeNominationId"))
        End Get
        Set(Value As Long)
            Setter("AwardNomineeNominationId", Value)
        End Set
    End Property

    ''' <summary>
    ''' True/False flag indicating whether the reviewer has marked the nomination
    ''' as read.
    ''' </summary>
    Public Overridable Property MarkedAsReadFlag() As Boolean Implements CALNENIX.API.AwardInfo.IAwardNominationReviewer.MarkedAsReadFlag
        Get
            ' CBool converts the object that Getter returns; the schema default is False.
            Return CBool(Getter("MarkedAsReadFlag"))
        End Get
        Set(Value As Boolean)
            Setter("MarkedAsReadFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setters here, although the
    ''' schema requires AddedBy, AddedOn and ConcurrencyId, so code other than these properties must
    ''' supply them.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.AwardInfo.IAwardNominationReviewer.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.AwardInfo.IAwardNominationReviewer.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.AwardInfo.IAwardNominationReviewer.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.AwardInfo.IAwardNominationReviewer.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Integer Implements CALNENIX.API.AwardInfo.IAwardNominationReviewer.ConcurrencyId
        Get
            Return CInt(Getter("ConcurrencyId"))
        End Get
    End Property

    ''' <summary>
    ''' This is the primary key, and it is the name the collection's Fill(Long) filters on.
    ''' </summary>
    Public Overridable Property AwardNominationReviewerId() As Long Implements CALNENIX.API.AwardInfo.IAwardNominationReviewer.AwardNominationReviewerId
        Get
            Return CLng(Getter("AwardNominationReviewerId"))
        End Get
        Set(Value As Long)
            Setter("AwardNominationReviewerId", Value)
        End Set
    End Property

#End Region

#Region " Shared and Static "
    Public Shared Overloads Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' The upper bound 8 gives nine entries, one for each schema property, in the same order in
        ' which InitializeSchema adds them.
        Dim columnNames(8) As String
        Dim attributeEmpty As System.Attribute() = {New System.ComponentModel.BindableAttribute(True)}
        columnNames(0) = "AwardNomineeReviewerId"
        columnNames(1) = "AwardNomineeNominationId"
        columnNames(2) = "MarkedAsReadFlag"
        columnNames(3) = "AddedBy"
        columnNames(4) = "AddedOn"
        columnNames(5) = "ChangedBy"
        columnNames(6) = "ChangedOn"
        columnNames(7) = "ConcurrencyId"
        columnNames(8) = "AwardNominationReviewerId"
        ' Fetches the bindable descriptors for the concrete item type and orders them by
        ' columnNames; the collection's PropertyDescriptors reaches this method by reflection.
        Dim Props = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AwardInfo.IAwardNominationReviewer)), attributeEmpty).Sort(columnNames)
        Return Props
    End Function
#End Region

End Class

End Namespace
