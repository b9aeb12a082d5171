' Models a read-only fundraising view of prospects and their appeals as a typed business-object
' list plus its item class, keyed by organization, organization unit, appeal activity and
' customer. The list's InitializeClass resolves the concrete list and item types from their
' interfaces through App. InitializeSchema maps thirteen properties to columns of a database view
' and marks five of them as ordered key parts. Fill loads rows by writing those five keys into the
' inherited Filter before the base Fill runs. Each item reads its values by name through the
' inherited Getter, so the names in the schema, the properties and the descriptor list must stay
' in step.
#Region "Option Statements"

Option Explicit On
Option Strict On
Option Infer Off

#End Region

#Region "Imports Statements"

#End Region

Namespace FundRaisingInfo

    ''' <summary>
    ''' Typed wrapper over BusinessObjectCollection: each public member casts between
    ''' IFundRaisingProspectsAppealView and IBusinessObject. Callers see the item interface, while
    ''' storage and loading stay in the base class.
    ''' </summary>
    <Global.System.Serializable(), _
    System.ComponentModel.Description("A collection of Fundraising Prospects Appeal View objects"), _
    System.ComponentModel.ListBindable(True), _
    System.ComponentModel.Bindable(True)> _
    Public Class FundRaisingProspectsAppealViewList
        Inherits Global.CALNENIX.API.Core.BusinessObjectCollection
        Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealViewList

#Region "Overloaded Constructor"

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As Global.CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor for this Serializable class; the stored info and context go
        ''' straight to the base, which restores its own state.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Overrides"

        ''' <summary>
        ''' Sets the identity and type metadata the base class uses. InitializeSchema reads
        ''' _ListInterface.FullName, so it depends on this method having set that field first.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' A name already set is kept; only an empty one is replaced by the class name.
            If Me.Name.Length = 0 Then
                Me.Name = "FundRaisingProspectsAppealViewList"
            End If
            CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo
            _ListInterface = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealViewList)
            ' App.GetAPITypeForInterface maps each interface to the concrete type to use, so
            ' _ListType and _ItemType follow that mapping rather than being fixed to the classes
            ' in this file.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealView)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Shadows the base indexer so it returns the item interface. An index outside 0 to Count -
        ''' 1 gives Nothing rather than an exception: with three items, index 3 or -1 returns
        ''' Nothing, so callers must check for it.
        ''' </summary>
        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealView
            Get
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' CType to the interface throws if the stored object does not implement
                    ' IFundRaisingProspectsAppealView.
                    Return CType(MyBase.Item(nIndex), Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealView)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads the rows for one prospect on one appeal activity. Reset comes first, then each
        ''' argument is added under the property name the schema defines, and the inherited
        ''' parameterless Fill is called with that filter in place. Numeric keys are turned into
        ''' text first, so SubCustomerId 0 becomes "0" and AppealActivityId 12345 becomes "12345".
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal AppealActivityId As Long, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer)
            Filter.Reset()
            Filter.Add("MasterCustomerId", MasterCustomerId)
            Filter.Add("SubCustomerId", CStr(SubCustomerId))
            Filter.Add("AppealActivityId", CStr(AppealActivityId))
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("OrganizationId", OrganizationId)
            Fill()
        End Sub

        ''' <summary>
        ''' Returns the new item's index as Count - 1, which matches its position when the base Add
        ''' appends at the end; with three items before the call, the result is 3.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealView) As Integer
            MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
            Return Count - 1
        End Function

        Public Overloads Function AddNew() As Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealView
            ' Goes through this collection's BindingList(Of IBusinessObject) AddNew, so the item
            ' is created and added on that path and then cast back to the item interface.
            Return CType(CType(Me, System.ComponentModel.BindingList(Of CALNENIX.API.Core.IBusinessObject)).AddNew(), Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealView)
        End Function

        ''' <summary>
        ''' Sets IsNewObjectFlag on the object from BaseCreateNew before returning it. Unlike
        ''' AddNew, nothing in this method adds the object to the list.
        ''' </summary>
        Public Overloads Function CreateNew() As Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealView
            Dim obj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
            obj.IsNewObjectFlag = True
            Return CType(obj, Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealView)
        End Function

        ''' <summary>
        ''' The cast selects the base overload that takes IBusinessObject.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealView)
            MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
        End Sub

        ''' <summary>
        ''' Describes how items map to FND_PROSPECTS_APPEAL_VW: each property info ties a property
        ''' Name to a column, type, limits and key position, and that Name is what Fill's filter and
        ''' Getter use. Key positions run OrganizationId 1, OrganizationUnitId 2, AppealActivityId
        ''' 3, MasterCustomerId 4, SubCustomerId 5, the same five values Fill filters on.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            ' The schema is named after the list interface's full name, and DatabaseObjectType
            ' View marks its source as a view.
            Dim schema As Global.CALNENIX.API.Core.ISchema = _
                New Global.CALNENIX.API.Core.Schema() With _
                {.Name = _ListInterface.FullName, .ItemCaption = "Fundraising Prospects Appeal View", _
                 .TableName = "FND_PROSPECTS_APPEAL_VW", _
                 .DatabaseObjectType = Global.CALNENIX.API.Core.DatabaseObjectTypeEnum.View}

            ' Key part 4. Its maximum length comes from the runtime CustomerIDLength setting
            ' rather than a fixed number, and the schema asks for left padding with "0" and no
            ' prefix.
            Dim mMasterCustomerId As New Global.CALNENIX.API.Core.StringValuePropertyInfo() With _
                {.Name = "MasterCustomerId", .ColumnName = "MASTER_CUSTOMER_ID", _
                 .Type = GetType(String), _
                 .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Persistent, _
                 .Caption = "Master Customer Id", _
                 .Description = "This value property displays the prospect's master customer ID.", _
                 .IsValueType = True, _
                 .IsRequired = True, _
                 .KeyPosition = 4, _
                 .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength), _
                 .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.LeaveAsIs, _
                 .PaddingDirection = Global.CALNENIX.Enumerations.StringPaddingDirectionEnum.PadLeft, _
                 .PaddingCharacter = "0"c, .PaddingPrefix = "", .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite, _
                 .TypeRef = "CUSTOMER_ID"}
            schema.Add(mMasterCustomerId)

            ' Key part 5, limited to -999 through 999.
            Dim mSubCustomerId As New Global.CALNENIX.API.Core.IntegerValuePropertyInfo() With _
                {.Name = "SubCustomerId", .ColumnName = "SUB_CUSTOMER_ID", _
                 .Type = GetType(Integer), _
                 .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Persistent, _
                 .Caption = "Sub Customer Id", _
                 .Description = "This value property displays the prospect's sub customer ID.", _
                 .IsValueType = True, _
                 .IsRequired = True, _
                 .KeyPosition = 5, _
                 .MinValue = CInt(-999), _
                 .MaxValue = CInt(999), _
                 .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite, _
                 .TypeRef = "SUB_SEQUENCE"}
            schema.Add(mSubCustomerId)

            ' Optional date: it has no IsRequired, unlike the two customer IDs and Description.
            Dim mAppealDate As New Global.CALNENIX.API.Core.DateValuePropertyInfo() With _
                {.Name = "AppealDate", .ColumnName = "APPEAL_DATE", _
                 .Type = GetType(Date), _
                 .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Persistent, _
                 .Caption = "Appeal Date", _
                 .Description = "This value property displays the date of appeal.", _
                 .IsValueType = True, _
                 .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite, _
                 .TypeRef = "datetime"}
            schema.Add(mAppealDate)

            ' Each varchar-typed property here (AppealCode, Activity, Classification) uses 8000 as
            ' its MaxLength.
            Dim mAppealCode As New Global.CALNENIX.API.Core.StringValuePropertyInfo() With _
                {.Name = "AppealCode", .ColumnName = "APPEAL_CODE", _
                 .Type = GetType(String), _
                 .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Persistent, _
                 .Caption = "Appeal Code", _
                 .Description = "This value property displays the appeal code.", _
                 .IsValueType = True, _
                 .MaxLength = CInt(8000), _
                 .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite, _
                 .TypeRef = "varchar"}
            schema.Add(mAppealCode)

            Dim mActivity As New Global.CALNENIX.API.Core.StringValuePropertyInfo() With _
                {.Name = "Activity", .ColumnName = "ACTIVITY", _
                 .Type = GetType(String), _
                 .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Persistent, _
                 .Caption = "Activity", _
                 .Description = "This value property displays the activity.", _
                 .IsValueType = True, _
                 .MaxLength = CInt(8000), _
                 .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite, _
                 .TypeRef = "varchar"}
            schema.Add(mActivity)

            ' The only property outside the key marked required, capped at 50 characters.
            Dim mDescription As New Global.CALNENIX.API.Core.StringValuePropertyInfo() With _
                {.Name = "Description", .ColumnName = "DESCRIPTION", _
                 .Type = GetType(String), _
                 .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Persistent, _
                 .Caption = "Description", _
                 .Description = "This value property displays a description of the appeal.", _
                 .IsValueType = True, _
                 .IsRequired = True, _
                 .MaxLength = CInt(50), _
                 .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite, _
                 .TypeRef = "MEDIUM_DESCRIPTION"}
            schema.Add(mDescription)

            Dim mClassification As New Global.CALNENIX.API.Core.StringValuePropertyInfo() With _
                {.Name = "Classification", .ColumnName = "CLASSIFICATION", _
                 .Type = GetType(String), _
                 .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Persistent, _
                 .Caption = "Classification", _
                 .Description = "This value properyt displays the classification of the appeal.", _
                 .IsValueType = True, _
                 .MaxLength = CInt(8000), _
                 .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite, _
                 .TypeRef = "varchar"}
            schema.Add(mClassification)

            ' Campaign and Fund both allow 24 characters and use the LeaveAsIs capitalization
            ' rule.
            Dim mCampaign As New Global.CALNENIX.API.Core.StringValuePropertyInfo() With _
                {.Name = "Campaign", .ColumnName = "CAMPAIGN", _
                 .Type = GetType(String), _
                 .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Persistent, _
                 .Caption = "Campaign", _
                 .Description = "This value property displays the campaign associated with the appeal.", _
                 .IsValueType = True, _
                 .MaxLength = CInt(24), _
                 .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.LeaveAsIs, _
                 .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite, _
                 .TypeRef = "CAMPAIGN_CODE"}
            schema.Add(mCampaign)

            Dim mFund As New Global.CALNENIX.API.Core.StringValuePropertyInfo() With _
                {.Name = "Fund", .ColumnName = "FUND", _
                 .Type = GetType(String), _
                 .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Persistent, _
                 .Caption = "Fund", _
                 .Description = "This value property displays the fund associated with the appeal.", _
                 .IsValueType = True, _
                 .MaxLength = CInt(24), _
                 .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.LeaveAsIs, _
                 .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite, _
                 .TypeRef = "FUND_CODE"}
            schema.Add(mFund)

            Dim mComments As New Global.CALNENIX.API.Core.StringValuePropertyInfo() With _
                {.Name = "Comments", .ColumnName = "COMMENTS", _
                 .Type = GetType(String), _
                 .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Persistent, _
                 .Caption = "Comments", _
                 .Description = "This value property displays and additional comments.", _
                 .IsValueType = True, _
                 .MaxLength = CInt(2000), _
                 .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite, _
                 .TypeRef = "COMMENTS_LONG"}
            schema.Add(mComments)

            ' Key part 3. The range 0 to 999999999999 is beyond Integer's limit, which is why this
            ' property is a Long and Fill takes a Long.
            Dim mAppealActivityId As New Global.CALNENIX.API.Core.LongValuePropertyInfo() With _
                {.Name = "AppealActivityId", .ColumnName = "FND_APPEAL_ACTIVITY_ID", _
                 .Type = GetType(Long), _
                 .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Persistent, _
                 .Caption = "Appeal Activity ID", _
                 .Description = "This value property displays the appeal activity ID.", _
                 .IsValueType = True, _
                 .KeyPosition = 3, _
                 .MinValue = CLng(0), _
                 .MaxValue = CLng(999999999999), _
                 .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite, _
                 .TypeRef = "NUMERIC_ID"}
            schema.Add(mAppealActivityId)

            ' Key part 2. Both organization columns are limited to 8 characters and share the ORG
            ' type reference.
            Dim mOrganizationUnitId As New Global.CALNENIX.API.Core.StringValuePropertyInfo() With _
                {.Name = "OrganizationUnitId", .ColumnName = "ORG_UNIT_ID", _
                 .Type = GetType(String), _
                 .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Persistent, _
                 .Caption = "Organization Unit Id", _
                 .Description = "This value property displays the organization unit ID.", _
                 .IsValueType = True, _
                 .KeyPosition = 2, _
                 .MaxLength = CInt(8), _
                 .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.LeaveAsIs, _
                 .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite, _
                 .TypeRef = "ORG"}
            schema.Add(mOrganizationUnitId)

            ' Key part 1, the first part of the five-part key.
            Dim mOrganizationId As New Global.CALNENIX.API.Core.StringValuePropertyInfo() With _
                {.Name = "OrganizationId", .ColumnName = "ORG_ID", _
                 .Type = GetType(String), _
                 .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Persistent, _
                 .Caption = " Organization ID", _
                 .Description = "This value property displays the organization ID.", _
                 .IsValueType = True, _
                 .KeyPosition = 1, _
                 .MaxLength = CInt(8), _
                 .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.LeaveAsIs, _
                 .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadWrite, _
                 .TypeRef = "ORG"}
            schema.Add(mOrganizationId)

            ' The schema is registered only after all thirteen properties have been added to it.
            Schemas.Add(schema)

        End Sub

        ''' <summary>
        ''' Shared entry point for binding to the list's items without an instance. It finds the
        ''' concrete item type through App; if that type has a public static PropertyDescriptors
        ''' method, inherited ones included, it calls it, and otherwise it falls back to
        ''' TypeDescriptor.GetProperties on the type. When the mapping yields the item class below,
        ''' the call reaches its ordered, bindable descriptor set.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            Dim t As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealView))
            Dim mi As Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", _
                                                          Reflection.BindingFlags.Static Or _
                                                          Reflection.BindingFlags.Public Or _
                                                          Reflection.BindingFlags.FlattenHierarchy)
            If mi Is Nothing Then
                Return ComponentModel.TypeDescriptor.GetProperties(t)
            Else
                ' Invoke with no target and no arguments matches a shared, parameterless method; a
                ' PropertyDescriptors that took parameters would make Invoke throw.
                Return CType(mi.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Read-only item for one row of the view: every property reads its value by name through the
    ''' inherited Getter and converts it to the declared type.
    ''' </summary>
    <Global.System.Serializable(), _
    System.ComponentModel.Description("Fundraising Prospects Appeal View")> _
    Public Class FundRaisingProspectsAppealView
        Inherits Global.CALNENIX.API.Core.BusinessObject
        Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealView

#Region "Overloaded Constructors"

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' These constructors only pass their arguments to BusinessObject; the Container overloads
        ''' tie the item to a list, and the DataRow overload also hands over a row.
        ''' </summary>
        Public Sub New(ByVal Container As Global.CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As Global.CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As Global.CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Overrides"

        ''' <summary>
        ''' Names the list type that holds these items directly, in the Generated namespace, instead
        ''' of going through the App interface mapping the list uses.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(Global.CALNENIX.API.Generated.FundRaisingInfo.FundRaisingProspectsAppealViewList)
            End Get
        End Property

#End Region

#Region "Properties"

        ''' <summary>
        ''' The string given to Getter must match a Name in InitializeSchema; CStr then returns
        ''' whatever string Getter produces.
        ''' </summary>
        Public Overridable ReadOnly Property MasterCustomerId() As String Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealView.MasterCustomerId
            Get
                Return CStr(Getter("MasterCustomerId"))
            End Get
        End Property

        Public Overridable ReadOnly Property SubCustomerId() As Integer Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealView.SubCustomerId
            Get
                ' CInt converts the stored value, and a value it cannot convert makes the read
                ' throw.
                Return CInt(Getter("SubCustomerId"))
            End Get
        End Property

        Public Overridable ReadOnly Property AppealDate() As Date Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealView.AppealDate
            Get
                ' AppealDate is not required in the schema, so whatever Getter returns for a
                ' missing date must be convertible by CDate or the read throws.
                Return CDate(Getter("AppealDate"))
            End Get
        End Property

        Public Overridable ReadOnly Property AppealCode() As String Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealView.AppealCode
            Get
                Return CStr(Getter("AppealCode"))
            End Get
        End Property

        Public Overridable ReadOnly Property Activity() As String Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealView.Activity
            Get
                Return CStr(Getter("Activity"))
            End Get
        End Property

        Public Overridable ReadOnly Property Description() As String Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealView.Description
            Get
                Return CStr(Getter("Description"))
            End Get
        End Property

        Public Overridable ReadOnly Property Classification() As String Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealView.Classification
            Get
                Return CStr(Getter("Classification"))
            End Get
        End Property

        Public Overridable ReadOnly Property Campaign() As String Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealView.Campaign
            Get
                Return CStr(Getter("Campaign"))
            End Get
        End Property

        Public Overridable ReadOnly Property Fund() As String Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealView.Fund
            Get
                Return CStr(Getter("Fund"))
            End Get
        End Property

        Public Overridable ReadOnly Property Comments() As String Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealView.Comments
            Get
                Return CStr(Getter("Comments"))
            End Get
        End Property

        Public Overridable ReadOnly Property AppealActivityId() As Long Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealView.AppealActivityId
            Get
                ' CLng keeps the full 0 to 999999999999 range the schema allows.
                Return CLng(Getter("AppealActivityId"))
            End Get
        End Property

        Public Overridable ReadOnly Property OrganizationUnitId() As String Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealView.OrganizationUnitId
            Get
                Return CStr(Getter("OrganizationUnitId"))
            End Get
        End Property

        Public Overridable ReadOnly Property OrganizationId() As String Implements Global.CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealView.OrganizationId
            Get
                Return CStr(Getter("OrganizationId"))
            End Get
        End Property

#End Region

#Region "PropertyDescriptors"

        ''' <summary>
        ''' Returns the item's descriptors for data binding. App.TypeCache supplies only properties
        ''' carrying BindableAttribute(True) for the concrete item type, and the result is ordered
        ''' by aProps. The list's shared PropertyDescriptors reaches this method by reflection.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Same order as the properties in InitializeSchema; a property added there needs a
            ' name here to get a fixed place.
            Dim aProps As String() = New String() {"MasterCustomerId", "SubCustomerId", _
                                                   "AppealDate", "AppealCode", "Activity", "Description", _
                                                   "Classification", "Campaign", "Fund", "Comments", _
                                                   "AppealActivityId", "OrganizationUnitId", "OrganizationId"}

            Dim aAttr As Attribute() = New Attribute(0) {}
            aAttr(0) = New System.ComponentModel.BindableAttribute(True)

            Dim pds As ComponentModel.PropertyDescriptorCollection
            pds = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectsAppealView)), aAttr)
            ' PropertyDescriptorCollection.Sort places the named properties first in the given
            ' order, and any other descriptors follow in the collection's default sort.
            Return pds.Sort(aProps)
        End Function

#End Region

    End Class

End Namespace
