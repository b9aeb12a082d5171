' Models a persona security record as a bindable business object. Its scalar fields, code lookups
' and child collections are read and written by name through the inherited Getter and Setter,
' except for the two ordered menu lists, which have their own fields. Each code-valued field
' (OrganizationId, OrganizationUnitId, HomePageType, HomePage) pairs an ICode property with a
' String companion. The companion reads the field in text form and sets it by looking the text up
' through the current code's List. The administrative actions are declared to satisfy
' IPersonaSecurityPersona but throw at once, so callers depend on a derived class overriding them,
' while the shared PropertyDescriptors method gives presenters the bindable properties in a fixed
' order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.Collections.Generic
Imports CALNENIX.API.PersonaSecurityInfo

Namespace PersonaSecurityInfo

''' <summary>
''' Serializable works together with the serialization constructor below, so instances can be
''' written out and rebuilt by the runtime.
''' </summary>
<System.Serializable(), System.ComponentModel.Description("Persona Security Persona")> _
Public Class PersonaSecurityPersona
	Inherits BusinessObject
    Implements IPersonaSecurityPersona

    ''' <summary>
    ''' Backing list for OrderedAllPersonaMenus; being Friend, it can be filled by other code in the
    ''' same assembly, and nothing in this class assigns it, so it stays Nothing until that happens.
    ''' </summary>
    Friend _OrderedAllPersonaMenus As List(Of ibusinessobject)
    ''' <summary>
    ''' Backing list for OrderedAllPersonaMenusBase, with the same Friend access and the same
    ''' Nothing starting value as the list above.
    ''' </summary>
    Friend _OrderedAllPersonaMenusBase As List(Of ibusinessobject)


	' Base constructor
	Sub New()
		' Passes nothing to the base constructor, so no container, row or schema is supplied at
		' creation.
		MyBase.New()
	End Sub

	#Region "Constructors and Custom New(s) Section"
	' Preferred constructor (IBusinessObjectCollection)
	Sub New(ByVal Container As IBusinessObjectCollection)
		' Passes Nothing as the row, so the object is tied only to its owning collection and
		' starts without a source DataRow.
		MyBase.New(Container, Nothing)
	End Sub

	' Preferred constructor (IBusinessObjectCollection, ByVal DataRow)
	Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
		' Pairs the owning collection with the DataRow the object is built from; both go to the
		' base constructor unchanged.
		MyBase.New(Container, Row)
	End Sub

	' Preferred constructor (ISchema)
	Public Sub New(ByVal Schema As ISchema)
		' Builds the object against a schema alone, with no container or row.
		MyBase.New(Schema)
	End Sub

    ' Serialization Constructor
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Called when the runtime deserializes the object; the SerializationInfo and
        ' StreamingContext go straight to the base, with no extra state added here.
        MyBase.New(info, context)
    End Sub


    #End Region
	'******************************************************************************************************************************
	'* ContainerType property Generated from custom template PROP-Container.vbt
	'******************************************************************************************************************************
	Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Names the collection class that holds objects of this type, so code holding a single
            ' persona can find out which container type it belongs to.
            ContainerType = GetType(PersonaSecurityPersonas)
		End Get
	End Property

	'*********************************************************************************
	'* PersonaDescription Property Generated from PROP.vbt
	'*********************************************************************************
	<System.ComponentModel.Bindable(True)> _
	Overridable Property PersonaDescription() As String Implements IPersonaSecurityPersona.PersonaDescription
		Get
            ' Field names passed to Getter and Setter are plain strings, so they must match the
            ' stored field names exactly; a misspelling is not caught at compile time.
            PersonaDescription = CType(Me.Getter("PersonaDescription"), String)
		End Get
		Set (ByVal Value As String)
			Me.Setter("PersonaDescription", Value)
		End Set
	End Property

	'*********************************************************************************
	'* ActiveFlag Property Generated from PROP.vbt
	'*********************************************************************************
	<System.ComponentModel.Bindable(True)> _
	Overridable Property ActiveFlag() As Boolean Implements IPersonaSecurityPersona.ActiveFlag
		Get
            ' If the Getter returns Nothing, CType yields False, so an unset flag reads as
            ' inactive rather than failing.
            ActiveFlag = CType(Me.Getter("ActiveFlag"), Boolean)
		End Get
		Set (ByVal Value As Boolean)
			Me.Setter("ActiveFlag", Value)
		End Set
	End Property

	'*********************************************************************************
	'* AddedBy Property Generated from PROP.vbt
	'*********************************************************************************
	<System.ComponentModel.Bindable(True)> _
	Overridable ReadOnly Property AddedBy() As String Implements IPersonaSecurityPersona.AddedBy
		Get
            ' The audit fields from here to ConcurrencyId have no setter in this class, so callers
            ' cannot change them through this type.
            AddedBy = CType(Me.Getter("AddedBy"), String)
		End Get
	End Property

	'*********************************************************************************
	'* AddedOn Property Generated from PROP.vbt
	'*********************************************************************************
	<System.ComponentModel.Bindable(True)> _
	Overridable ReadOnly Property AddedOn() As Date Implements IPersonaSecurityPersona.AddedOn
		Get
            ' A Nothing from the Getter converts to the default Date value rather than raising, so
            ' an unset timestamp cannot be told apart from that default here.
            AddedOn = CType(Me.Getter("AddedOn"), Date)
		End Get
	End Property

	'*********************************************************************************
	'* ChangedBy Property Generated from PROP.vbt
	'*********************************************************************************
	<System.ComponentModel.Bindable(True)> _
	Overridable ReadOnly Property ChangedBy() As String Implements IPersonaSecurityPersona.ChangedBy
		Get
            ChangedBy = CType(Me.Getter("ChangedBy"), String)
		End Get
	End Property

	'*********************************************************************************
	'* ChangedOn Property Generated from PROP.vbt
	'*********************************************************************************
	<System.ComponentModel.Bindable(True)> _
	Overridable ReadOnly Property ChangedOn() As Date Implements IPersonaSecurityPersona.ChangedOn
		Get
            ChangedOn = CType(Me.Getter("ChangedOn"), Date)
		End Get
	End Property

	'*********************************************************************************
	'* ConcurrencyId Property Generated from PROP.vbt
	'*********************************************************************************
	<System.ComponentModel.Bindable(True)> _
	Overridable ReadOnly Property ConcurrencyId() As Long Implements IPersonaSecurityPersona.ConcurrencyId
		Get
            ' Read as Long; a Nothing from the Getter converts to 0, so a record with no stored
            ' value reports zero.
            ConcurrencyId = CType(Me.Getter("ConcurrencyId"), Long)
		End Get
	End Property

	'*********************************************************************************
	'* PersonaCode Property Generated from PROP.vbt
	'*********************************************************************************
	<System.ComponentModel.Bindable(True)> _
	Overridable Property PersonaCode() As String Implements IPersonaSecurityPersona.PersonaCode
		Get
            PersonaCode = CType(Me.Getter("PersonaCode"), String)
		End Get
		Set (ByVal Value As String)
			' Writes by name through Setter like the other editable scalars; no check on format or
			' uniqueness happens in this class.
			Me.Setter("PersonaCode", Value)
		End Set
	End Property

	'*********************************************************************************
	'* Members Collection Generated from PROP-ColObj.vbt
	'*********************************************************************************
	<System.ComponentModel.Bindable(True)> _
	Overridable ReadOnly Property Members() As IPersonaSecurityPersonaMembers Implements IPersonaSecurityPersona.Members
		Get
            ' The child collection is fetched from the Getter and cast to its interface; Nothing
            ' passes through the cast, while an object of another type makes CType throw
            ' InvalidCastException.
            Return CType(Me.Getter("Members"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMembers)
		End Get
	End Property


	'*********************************************************************************
	'* AllUsers Collection Generated from PROP-ColObj.vbt
	'*********************************************************************************
	<System.ComponentModel.Bindable(True)> _
	Overridable ReadOnly Property AllUsers() As IPersonaSecurityOrganizationMembers Implements IPersonaSecurityPersona.AllUsers
		Get
            ' Typed as organization members even though it hangs off a persona; the cast follows
            ' the declared interface, not the property name.
            Return CType(Me.Getter("AllUsers"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOrganizationMembers)
		End Get
	End Property


	'*********************************************************************************
	'* OrganizationId parent Property Generated from PROP-ParentColObj.vbt
	'*********************************************************************************
    <System.ComponentModel.Bindable(True)> _
    Overridable Property OrganizationId() As CALNENIX.API.Core.ICode Implements IPersonaSecurityPersona.OrganizationId
        Get
            ' Returns the code object itself; OrganizationIdString below gives the text form of
            ' the same field.
            Return CType(Me.Getter("OrganizationId"), CALNENIX.API.Core.ICode)
		End Get
		Set (ByVal Value As CALNENIX.API.Core.ICode)
			Me.Setter("OrganizationId", Value)
		End Set
	End Property

	Property OrganizationIdString() As String
		Get
            ' Reads the same field with the extra True argument and casts the result to String,
            ' giving bound controls a text form of the code.
            Return CType(Me.Getter("OrganizationId", True), String)
		End Get
		Set (ByVal Value As String)
            ' Resolves the text through the List of the code currently held, then converts the
            ' match to a code object. This needs OrganizationId to be non-Nothing first, or the
            ' member access raises NullReferenceException.
            Me.OrganizationId = Me.OrganizationId.List(Value).ToCodeObject
		End Set
	End Property

	'*********************************************************************************
	'* OrganizationUnitId parent Property Generated from PROP-ParentColObj.vbt
	'*********************************************************************************
    <System.ComponentModel.Bindable(True)> _
    Overridable Property OrganizationUnitId() As CALNENIX.API.Core.ICode Implements IPersonaSecurityPersona.OrganizationUnitId
        Get
            Return CType(Me.Getter("OrganizationUnitId"), CALNENIX.API.Core.ICode)
		End Get
		Set (ByVal Value As CALNENIX.API.Core.ICode)
			Me.Setter("OrganizationUnitId", Value)
		End Set
	End Property

	Property OrganizationUnitIdString() As String
		Get
            ' Text form of OrganizationUnitId, read with the extra True argument in the same way
            ' as OrganizationIdString.
            Return CType(Me.Getter("OrganizationUnitId", True), String)
		End Get
		Set (ByVal Value As String)
            ' Like OrganizationIdString, this needs a current OrganizationUnitId object, because
            ' the lookup list is reached through it.
            Me.OrganizationUnitId = Me.OrganizationUnitId.List(Value).ToCodeObject
		End Set
	End Property

	'*********************************************************************************
	'* AllPersonaMenus Collection Generated from PROP-ColObj.vbt
	'*********************************************************************************
	<System.ComponentModel.Bindable(True)> _
	Overridable ReadOnly Property AllPersonaMenus() As IPersonaSecurityPersonaMenus Implements IPersonaSecurityPersona.AllPersonaMenus
		Get
            ' Returned as IPersonaSecurityPersonaMenus, the same interface that MemberMenus uses,
            ' so callers can handle both collections alike.
            Return CType(Me.Getter("AllPersonaMenus"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenus)
		End Get
	End Property


	'*********************************************************************************
	'* MemberMenus Collection Generated from PROP-ColObj.vbt
	'*********************************************************************************
	<System.ComponentModel.Bindable(True)> _
	Overridable ReadOnly Property MemberMenus() As IPersonaSecurityPersonaMenus Implements IPersonaSecurityPersona.MemberMenus
		Get
            ' Same interface as AllPersonaMenus but read from its own field name, so the two
            ' collections are stored separately.
            Return CType(Me.Getter("MemberMenus"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenus)
		End Get
	End Property


	'*********************************************************************************
	'* MemberUserViewOnly Collection Generated from PROP-ColObj.vbt
	'*********************************************************************************
	<System.ComponentModel.Bindable(True)> _
	Overridable ReadOnly Property MemberUserViewOnly() As IPersonaSecurityPersonaMemberViewList Implements IPersonaSecurityPersona.MemberUserViewOnly
		Get
            ' Read-only view list of members, cast from the Getter result like the other child
            ' collections.
            Return CType(Me.Getter("MemberUserViewOnly"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberViewList)
		End Get
	End Property


	'*********************************************************************************
	'* AllPersonaMenusBase Collection Generated from PROP-ColObj.vbt
	'*********************************************************************************
	<System.ComponentModel.Bindable(True)> _
	Overridable ReadOnly Property AllPersonaMenusBase() As IPersonaSecurityPersonaMenuBases Implements IPersonaSecurityPersona.AllPersonaMenusBase
		Get
            ' Base-level menu collection, typed with the MenuBases interface rather than the Menus
            ' interface used by AllPersonaMenus.
            Return CType(Me.Getter("AllPersonaMenusBase"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMenuBases)
		End Get
	End Property


	'*********************************************************************************
	'* OrderedAllPersonaMenus Collection Generated from PROP-ColObj.vbt
	'*********************************************************************************
	<System.ComponentModel.Bindable(True)> _
	Overridable ReadOnly Property OrderedAllPersonaMenus() As List(Of ibusinessobject) Implements IPersonaSecurityPersona.OrderedAllPersonaMenus
		Get
			' Returns the backing list itself, not a copy, so any change a caller makes is seen by
			' every other reader.
			Return _OrderedAllPersonaMenus
		End Get
	End Property


	'*********************************************************************************
	'* OrderedAllPersonaMenusBase Collection Generated from PROP-ColObj.vbt
	'*********************************************************************************
	<System.ComponentModel.Bindable(True)> _
	Overridable ReadOnly Property OrderedAllPersonaMenusBase() As List(Of ibusinessobject) Implements IPersonaSecurityPersona.OrderedAllPersonaMenusBase
		Get
			' Also hands out the shared backing list directly; it is Nothing until code in this
			' assembly assigns _OrderedAllPersonaMenusBase.
			Return _OrderedAllPersonaMenusBase
		End Get
	End Property


	'*********************************************************************************
	'* DashboardURL Property Generated from PROP.vbt
	'*********************************************************************************
	<System.ComponentModel.Bindable(True)> _
	Overridable Property DashboardURL() As String Implements IPersonaSecurityPersona.DashboardURL
		Get
            DashboardURL = CType(Me.Getter("DashboardURL"), String)
		End Get
		Set (ByVal Value As String)
			' Stored as given; no URL format check is made in this class.
			Me.Setter("DashboardURL", Value)
		End Set
	End Property

	'*********************************************************************************
	'* SuppressTaskFlag Property Generated from PROP.vbt
	'*********************************************************************************
	<System.ComponentModel.Bindable(True)> _
	Overridable Property SuppressTaskFlag() As Boolean Implements IPersonaSecurityPersona.SuppressTaskFlag
		Get
            ' As with ActiveFlag, a Nothing from the Getter reads as False.
            SuppressTaskFlag = CType(Me.Getter("SuppressTaskFlag"), Boolean)
		End Get
		Set (ByVal Value As Boolean)
			Me.Setter("SuppressTaskFlag", Value)
		End Set
	End Property

	'*********************************************************************************
	'* BusinessIntelligenceDashboardReports Collection Generated from PROP-ColObj.vbt
	'*********************************************************************************
	<System.ComponentModel.Bindable(True)> _
	Overridable ReadOnly Property BusinessIntelligenceDashboardReports() As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDashboardReports Implements IPersonaSecurityPersona.BusinessIntelligenceDashboardReports
		Get
            ' The collection type comes from the BusinessIntelligenceSystemInfo namespace, so this
            ' is the one child collection here that is not a persona-security type.
            Return CType(Me.Getter("BusinessIntelligenceDashboardReports"), CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDashboardReports)
		End Get
	End Property


	'*********************************************************************************
	'* RelatedSecurityGroup parent Property Generated from PROP-ParentColObj.vbt
	'*********************************************************************************
	<System.ComponentModel.Bindable(True)> _
	Overridable ReadOnly Property RelatedSecurityGroup() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup Implements IPersonaSecurityPersona.RelatedSecurityGroup
		Get
            ' Parent group is read-only here; it can only change through the base storage, not
            ' through this property.
            Return CType(Me.Getter("RelatedSecurityGroup"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroup)
		End Get
	End Property


	'*********************************************************************************
	'* UseSimpleCusCentral Property Generated from PROP.vbt
	'*********************************************************************************
	<System.ComponentModel.Bindable(True)> _
	Overridable Property UseSimpleCusCentral() As Boolean Implements IPersonaSecurityPersona.UseSimpleCusCentral
		Get
            ' An unset value reads as False through CType, the same as the other Boolean flags.
            UseSimpleCusCentral = CType(Me.Getter("UseSimpleCusCentral"), Boolean)
		End Get
		Set (ByVal Value As Boolean)
			Me.Setter("UseSimpleCusCentral", Value)
		End Set
	End Property

	'*********************************************************************************
	'* HomePageType parent Property Generated from PROP-ParentColObj.vbt
	'*********************************************************************************
    <System.ComponentModel.Bindable(True)> _
    Overridable Property HomePageType() As CALNENIX.API.Core.ICode Implements IPersonaSecurityPersona.HomePageType
        Get
            ' Code object for the home page type; HomePageTypeString below gives its text form.
            Return CType(Me.Getter("HomePageType"), CALNENIX.API.Core.ICode)
		End Get
		Set (ByVal Value As CALNENIX.API.Core.ICode)
			Me.Setter("HomePageType", Value)
		End Set
	End Property

	Property HomePageTypeString() As String
		Get
            ' Text form, read with the extra True argument and cast to String.
            Return CType(Me.Getter("HomePageType", True), String)
		End Get
		Set (ByVal Value As String)
            ' Looks the text up through the current HomePageType's List, so HomePageType must
            ' already hold a code object or the call raises NullReferenceException.
            Me.HomePageType = Me.HomePageType.List(Value).ToCodeObject
		End Set
	End Property

	'*********************************************************************************
	'* HomePage parent Property Generated from PROP-ParentColObj.vbt
	'*********************************************************************************
    <System.ComponentModel.Bindable(True)> _
    Overridable Property HomePage() As CALNENIX.API.Core.ICode Implements IPersonaSecurityPersona.HomePage
        Get
            ' Code object for the home page, with the same code-and-string pairing as
            ' HomePageType.
            Return CType(Me.Getter("HomePage"), CALNENIX.API.Core.ICode)
		End Get
		Set (ByVal Value As CALNENIX.API.Core.ICode)
			Me.Setter("HomePage", Value)
		End Set
	End Property

	Property HomePageString() As String
		Get
            ' Text form of HomePage, read with the extra True argument.
            Return CType(Me.Getter("HomePage", True), String)
		End Get
		Set (ByVal Value As String)
            ' Needs a current HomePage object, because the lookup list is reached through it.
            Me.HomePage = Me.HomePage.List(Value).ToCodeObject
		End Set
	End Property

	' Call the Administrative SP (RunAdminStoredProc)
	Public Overridable Sub AssignUser(ByVal UserId As String) Implements IPersonaSecurityPersona.AssignUser
		' Every call throws here; working behaviour must come from an override in a derived class,
		' which Overridable allows.
		Throw New NotImplementedException(" AssignUser is not implemeted in the generated layer.  Please use the base layer method.")
	End Sub

	' Call the Administrative SP (RunAdminStoredProc)
	Public Overridable Sub UnAssignUser(ByVal UserId As String) Implements IPersonaSecurityPersona.UnAssignUser
		' Throws on every call unless a derived class overrides it.
		Throw New NotImplementedException(" UnAssignUser is not implemeted in the generated layer.  Please use the base layer method.")
	End Sub

	' Call the Administrative SP (RunAdminStoredProc)
	Public Overridable Sub UnAssignUserAll() Implements IPersonaSecurityPersona.UnAssignUserAll
		' Takes no user id and throws on every call unless overridden.
		Throw New NotImplementedException(" UnAssignUserAll is not implemeted in the generated layer.  Please use the base layer method.")
	End Sub

	' Call the Administrative SP (RunAdminStoredProc)
	Public Overridable Sub AssignUserAll() Implements IPersonaSecurityPersona.AssignUserAll
		' Throws on every call unless overridden.
		Throw New NotImplementedException(" AssignUserAll is not implemeted in the generated layer.  Please use the base layer method.")
	End Sub

	' Call the Administrative SP (RunAdminStoredProc)
	Public Overridable Sub FillPersonaMenu(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal PersonaCode As String) Implements IPersonaSecurityPersona.FillPersonaMenu
		' The three arguments are never read, because the Throw runs first.
		Throw New NotImplementedException(" FillPersonaMenu is not implemeted in the generated layer.  Please use the base layer method.")
	End Sub

	' Call the Administrative SP (RunAdminStoredProc)
    Public Overridable Function AssignMenus(ByVal MenuId As Long, ByVal SourceMenuId As Long) As Long Implements IPersonaSecurityPersona.AssignMenus
        ' Declared to return a Long but never reaches a Return, because the Throw runs first.
        Throw New NotImplementedException(" AssignMenus is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

	' Call the Administrative SP (RunAdminStoredProc)
	Public Overridable Sub DeleteMenus(ByVal MenuId As Long) Implements IPersonaSecurityPersona.DeleteMenus
		' Throws on every call unless overridden.
		Throw New NotImplementedException(" DeleteMenus is not implemeted in the generated layer.  Please use the base layer method.")
	End Sub

	' Call the FillPersonaMenuBase SP
	Public Overridable Sub FillPersonaMenuBase(ByVal PersonaCode As String) Implements IPersonaSecurityPersona.FillPersonaMenuBase
		' Takes only the persona code, unlike FillPersonaMenu, and throws unless overridden.
		Throw New NotImplementedException(" FillPersonaMenuBase is not implemeted in the generated layer.  Please use the base layer method.")
	End Sub

	' Call the Administrative SP (RunAdminStoredProc)
	Public Overridable Function AssignMenusBase(ByVal MenuId As Long, ByVal SourceMenuId As Long) As Long Implements IPersonaSecurityPersona.AssignMenusBase
		' Same shape as AssignMenus, with both Long arguments ignored, and throws before any
		' result exists.
		Throw New NotImplementedException(" AssignMenusBase is not implemeted in the generated layer.  Please use the base layer method.")
	End Function

	' Call the Administrative SP (RunAdminStoredProc)
	Public Overridable Function ResetMenubarToBaseConfiguration() As Boolean Implements IPersonaSecurityPersona.ResetMenubarToBaseConfiguration
		' No Boolean is ever produced here, because the method throws at once.
		Throw New NotImplementedException(" ResetMenubarToBaseConfiguration is not implemeted in the generated layer.  Please use the base layer method.")
	End Function

	' Call the Administrative SP (GetAPIProgramNames)
	Public Overridable Function GetApplicationNames() As ArrayList Implements IPersonaSecurityPersona.GetApplicationNames
		' Declared to return an ArrayList, but callers get the exception instead unless a derived
		' class overrides it.
		Throw New NotImplementedException(" GetApplicationNames is not implemeted in the generated layer.  Please use the base layer method.")
	End Function

	' Call the Administrative SP (GetAPIOtherCommandNames)
	Public Overridable Function GetOtherCommandNames() As ArrayList Implements IPersonaSecurityPersona.GetOtherCommandNames
		' Throws on every call unless overridden.
		Throw New NotImplementedException(" GetOtherCommandNames is not implemeted in the generated layer.  Please use the base layer method.")
	End Function


    ' Generated for Presenters that bind to collections of this object
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' VB arrays are declared by upper bound, so (14) gives fifteen slots, one per name set
        ' below; adding a property means raising this bound, or the new index is out of range.
        Dim CollectionToSort(14) As String
        ' One-element filter array, so only properties carrying BindableAttribute(True) are
        ' requested from the type cache.
        Dim Att(0) As Attribute
        Att(0) = New System.ComponentModel.BindableAttribute(True)
        ' The order of these assignments is the order in which presenters receive the properties.
        CollectionToSort(0) = "PersonaDescription"
        CollectionToSort(1) = "ActiveFlag"
        CollectionToSort(2) = "AddedBy"
        CollectionToSort(3) = "AddedOn"
        CollectionToSort(4) = "ChangedBy"
        CollectionToSort(5) = "ChangedOn"
        CollectionToSort(6) = "ConcurrencyId"
        CollectionToSort(7) = "PersonaCode"
        ' Only the code-object forms of the lookup fields are listed; the String companion
        ' properties have no Bindable attribute and do not appear.
        CollectionToSort(8) = "OrganizationId"
        CollectionToSort(9) = "OrganizationUnitId"
        CollectionToSort(10) = "DashboardURL"
        CollectionToSort(11) = "SuppressTaskFlag"
        CollectionToSort(12) = "UseSimpleCusCentral"
        CollectionToSort(13) = "HomePageType"
        CollectionToSort(14) = "HomePage"

        Dim propCollection As System.ComponentModel.PropertyDescriptorCollection
        ' Finds the concrete API type for the interface, then asks the type cache for its
        ' properties that match Att.
        propCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IPersonaSecurityPersona)), Att)
        ' Sorting with a name array puts these fifteen first in array order and the remaining
        ' properties after them sorted by name; a name that matches no property is skipped.
        Return propCollection.Sort(CollectionToSort)
    End Function


End Class

End Namespace
