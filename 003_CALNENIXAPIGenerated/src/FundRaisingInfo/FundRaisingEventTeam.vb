' Wraps one fund-raising event team record as a BusinessObject. Each data property reads and
' writes a named field through the inherited Getter and Setter, so the object keeps no copies of
' its own. The constructors only forward to the base, so a collection, a loaded DataRow, a schema
' or serialization data can create the object. Each code property offers two views of one stored
' field: an ICode object and its string form, and the string setter writes back through the object
' setter. Skipsave is the one value held in a plain field. PropertyDescriptors supplies the
' bindable properties in a fixed order for data binding.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo

''' <summary>
''' Serializable works together with the SerializationInfo constructor below, so instances can be
''' serialized and rebuilt through the base class.
''' </summary>
<Serializable(), Description("Fund Raising Event Team")> _
Public Class FundRaisingEventTeam
	Inherits BusinessObject
	Implements IFundRaisingEventTeam 

	' CONSTRUCTORS

	' Parameterless constructor for generic processing /*--{x-----}--*/
    Public Sub New()
        MyBase.New()
    End Sub

	' Single parameter constructor for generic processing /*--{x-----}--*/
    Public Sub New(Container As IBusinessObjectCollection)
        ' Passes Nothing as the row, which is the same as the two-parameter form called without a
        ' DataRow.
        MyBase.New(Container, Nothing)
    End Sub

	' Two parameter constructor for generic processing /*--{x-----}--*/
    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

	' Schema constructor for creating methods to process SQL statements outside the scope of the object. /*--{x-----}--*/
    Public Sub New(Schema As ISchema)
        MyBase.New(Schema)
    End Sub

	' Serialization constructor for NET remoting
    Public Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType As System.Type Implements IFundRaisingEventTeam.ContainerType
        Get
            ' Reports FundRaisingEventTeams as the collection type for this item. The override
            ' also implements the interface member of the same name.
            Return GetType(FundRaisingEventTeams)
        End Get
    End Property

    ' PROPERTIES

	' FundRaisingEventTeamId /*--{x-----}--*/
	Public Overridable Property FundRaisingEventTeamId() As Long Implements IFundRaisingEventTeam.FundRaisingEventTeamId
		Get
            ' The key string matches the property name and its entry in the PropertyDescriptors
            ' order list, so renaming one means renaming all three. CType narrows the Object
            ' result, and a Nothing result becomes 0.
            Return CType(Getter("FundRaisingEventTeamId"),Long)
		End Get
		Set (ByVal Value As Long)
            ' Writes under the same key the getter reads. The two strings must stay identical, or
            ' a value that was set cannot be read back.
            Setter ("FundRaisingEventTeamId", Value)
		End Set
	End Property

	' OrganizationId /*--{x-----}--*/
	Public Overridable Property OrganizationId() As String Implements IFundRaisingEventTeam.OrganizationId
		Get
            Return CType(Getter("OrganizationId"),String)
		End Get
		Set (ByVal Value As String)
            Setter ("OrganizationId", Value)
		End Set
	End Property

	' OrganizationUnitId /*--{x-----}--*/
	Public Overridable Property OrganizationUnitId() As String Implements IFundRaisingEventTeam.OrganizationUnitId
		Get
            Return CType(Getter("OrganizationUnitId"),String)
		End Get
		Set (ByVal Value As String)
            Setter ("OrganizationUnitId", Value)
		End Set
	End Property

	' TeamName /*--{x-----}--*/
	Public Overridable Property TeamName() As String Implements IFundRaisingEventTeam.TeamName
		Get
            Return CType(Getter("TeamName"),String)
		End Get
		Set (ByVal Value As String)
            Setter ("TeamName", Value)
		End Set
	End Property

#Region "Team Type Code"

	''' <summary>
	''' Team Type Code "object" (including code description/s).
	''' </summary>
	''' <value>ICode object</value>
	Public Overridable Property TeamTypeCode() As ICode Implements IFundRaisingEventTeam.TeamTypeCode
		Get
            Return CType(Getter("TeamTypeCode"),ICode)
		End Get
		Set (ByVal Value As ICode)
    		Setter ("TeamTypeCode", Value)
		End Set
	End Property

	''' <summary>
	''' Team Type Code internal value.
	''' </summary>
	''' <value>String</value>
	Public Property TeamTypeCodeString() As String Implements IFundRaisingEventTeam.TeamTypeCodeString
		Get
            ' Reads the same TeamTypeCode field as the ICode property, with the extra True
            ' argument and a String cast. Both properties therefore share one stored value rather
            ' than keeping two.
            Return CType(Getter("TeamTypeCode", True),String)
		End Get
		Set (ByVal Value As String)
            ' Looks Value up through the List of the current TeamTypeCode and assigns the
            ' resulting code object to the TeamTypeCode property. The write therefore goes through
            ' that property's Setter and does not store the raw string directly.
            TeamTypeCode = TeamTypeCode.List(Value).ToCodeObject
		End Set
	End Property

#End Region ' Team Type Code

	' ConstituentMasterCustomerId /*--{x-----}--*/
	Public Overridable Property ConstituentMasterCustomerId() As String Implements IFundRaisingEventTeam.ConstituentMasterCustomerId
		Get
            Return CType(Getter("ConstituentMasterCustomerId"),String)
		End Get
		Set (ByVal Value As String)
            Setter ("ConstituentMasterCustomerId", Value)
		End Set
	End Property

	' ConstituentSubCustomerId /*--{x-----}--*/
	Public Overridable Property ConstituentSubCustomerId() As Integer Implements IFundRaisingEventTeam.ConstituentSubCustomerId
		Get
            ' Sub customer ids are Integer while master customer ids are String. If Getter returns
            ' Nothing, CType turns it into 0.
            Return CType(Getter("ConstituentSubCustomerId"),Integer)
		End Get
		Set (ByVal Value As Integer)
            Setter ("ConstituentSubCustomerId", Value)
		End Set
	End Property

	' LinkedConstituentName /*--{x-----}--*/
	Public Overridable Property LinkedConstituentName() As String Implements IFundRaisingEventTeam.LinkedConstituentName
		Get
            Return CType(Getter("LinkedConstituentName"),String)
		End Get
		Set (ByVal Value As String)
            Setter ("LinkedConstituentName", Value)
		End Set
	End Property

	' ChapterMasterCustomerId /*--{x-----}--*/
	Public Overridable Property ChapterMasterCustomerId() As String Implements IFundRaisingEventTeam.ChapterMasterCustomerId
		Get
            Return CType(Getter("ChapterMasterCustomerId"),String)
		End Get
		Set (ByVal Value As String)
            Setter ("ChapterMasterCustomerId", Value)
		End Set
	End Property

	' ChapterSubCustomerId /*--{x-----}--*/
	Public Overridable Property ChapterSubCustomerId() As Integer Implements IFundRaisingEventTeam.ChapterSubCustomerId
		Get
            Return CType(Getter("ChapterSubCustomerId"),Integer)
		End Get
		Set (ByVal Value As Integer)
            Setter ("ChapterSubCustomerId", Value)
		End Set
	End Property

	' AddedBy /*--{x-----}--*/
	Public Overridable ReadOnly Property AddedBy() As String Implements IFundRaisingEventTeam.AddedBy
		Get
            ' Has no setter in this class, so code using this type can only read it. The same
            ' holds for the other audit fields and ConcurrencyId.
            Return CType(Getter("AddedBy"),String)
		End Get
	End Property

	' AddedOn /*--{x-----}--*/
	Public Overridable ReadOnly Property AddedOn() As Date Implements IFundRaisingEventTeam.AddedOn
		Get
            ' If Getter returns Nothing, CType to Date gives Date's default value, midnight
            ' 1/1/0001, and not an error.
            Return CType(Getter("AddedOn"), Date)
		End Get
	End Property

	' ChangedBy /*--{x-----}--*/
	Public Overridable ReadOnly Property ChangedBy() As String Implements IFundRaisingEventTeam.ChangedBy
		Get
            Return CType(Getter("ChangedBy"),String)
		End Get
	End Property

	' ChangedOn /*--{x-----}--*/
	Public Overridable ReadOnly Property ChangedOn() As Date Implements IFundRaisingEventTeam.ChangedOn
		Get
            Return CType(Getter("ChangedOn"), Date)
		End Get
	End Property

	' ConcurrencyId /*--{x-----}--*/
	Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IFundRaisingEventTeam.ConcurrencyId
		Get
            Return CType(Getter("ConcurrencyId"),Long)
		End Get
	End Property

	' One-To-One "LinkedConstituentInfo" lazy load object
	Public Overridable ReadOnly Property LinkedConstituentInfo() As ICustomer Implements IFundRaisingEventTeam.LinkedConstituentInfo
		Get
			' Unlike the scalar properties, this one has no setter and is not named in the
			' PropertyDescriptors order list. If it is bindable, Sort places it after the listed
			' names.
			Return CType(Getter("LinkedConstituentInfo"),ICustomer)
		End Get
	End Property

	' One-To-Many "EventTeamLinks" lazy load collection
	Public Overridable ReadOnly Property EventTeamLinks() As IFundRaisingEventTeamLinks Implements IFundRaisingEventTeam.EventTeamLinks
		Get
			Return CType(Getter("EventTeamLinks"),IFundRaisingEventTeamLinks)
		End Get
	End Property

	' Comments /*--{x-----}--*/
	Public Overridable Property Comments() As String Implements IFundRaisingEventTeam.Comments
		Get
            Return CType(Getter("Comments"),String)
		End Get
		Set (ByVal Value As String)
            Setter ("Comments", Value)
		End Set
	End Property

	' ActiveFlag /*--{x-----}--*/
	Public Overridable Property ActiveFlag() As Boolean Implements IFundRaisingEventTeam.ActiveFlag
		Get
            ' If Getter returns Nothing, CType turns it into False, so a missing value reads as
            ' inactive.
            Return CType(Getter("ActiveFlag"),Boolean)
		End Get
		Set (ByVal Value As Boolean)
            Setter ("ActiveFlag", Value)
		End Set
	End Property

	' One-To-Many "EventTeamForecasts" lazy load collection
	Public Overridable ReadOnly Property EventTeamForecasts() As IFundRaisingEventForecasts Implements IFundRaisingEventTeam.EventTeamForecasts
		Get
			Return CType(Getter("EventTeamForecasts"),IFundRaisingEventForecasts)
		End Get
	End Property

#Region "Team Status Code"

	''' <summary>
	''' Team Status Code "object" (including code description/s).
	''' </summary>
	''' <value>ICode object</value>
	Public Overridable Property TeamStatusCode() As ICode Implements IFundRaisingEventTeam.TeamStatusCode
		Get
            Return CType(Getter("TeamStatusCode"),ICode)
		End Get
		Set (ByVal Value As ICode)
    		Setter ("TeamStatusCode", Value)
		End Set
	End Property

	''' <summary>
	''' Team Status Code internal value.
	''' </summary>
	''' <value>String</value>
	Public Property TeamStatusCodeString() As String Implements IFundRaisingEventTeam.TeamStatusCodeString
		Get
            Return CType(Getter("TeamStatusCode", True),String)
		End Get
		Set (ByVal Value As String)
            ' Follows the same pattern as TeamTypeCodeString: the string is resolved through the
            ' current TeamStatusCode's List and stored through the TeamStatusCode property.
            TeamStatusCode = TeamStatusCode.List(Value).ToCodeObject
		End Set
	End Property

#End Region ' Team Status Code

	' TeamStatusDate /*--{x-----}--*/
    Public Overridable Property TeamStatusDate() As Date Implements IFundRaisingEventTeam.TeamStatusDate
        Get
            Return CType(Getter("TeamStatusDate"), Date)
        End Get

        Set(ByVal Value As Date)
            ' Unlike the audit dates, this date has a setter, so callers may change it directly.
            Setter("TeamStatusDate", Value)
        End Set
	End Property

    ''' <summary>
    ''' Kept in a Friend field instead of the Getter/Setter store. It is therefore not part of the
    ''' record's field data and is absent from the PropertyDescriptors list, and other types in the
    ''' same assembly can change it without going through the property.
    ''' </summary>
    Friend _Skipsave As Boolean
    Public Overridable Property Skipsave As Boolean Implements IFundRaisingEventTeam.Skipsave
        Get
            Return _Skipsave
        End Get
        Set(ByVal Value As Boolean)
            _Skipsave = Value
        End Set
    End Property

#Region "Public Methods"

    ''' <summary>
    ''' Team is linked to an event
    ''' </summary>
    ''' <returns>Boolean</returns>
    Public Overridable Function AddEventToTeam(ByVal EventID As Long) As Boolean Implements IFundRaisingEventTeam.AddEventToTeam

        ' Always throws here, so a caller gets a result only from an override of this Overridable
        ' method.
        Throw New NotImplementedException(" AddEventToTeam is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

#End Region ' Public Methods

    ' PUBLIC CLASS METHODS

    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

        ' Dim with upper bound 0 declares a one-element array, which holds the single attribute
        ' filter.
        Dim AttributeList(0) As Attribute
        ' Only display properties marked as bindable
        AttributeList(0) = New BindableAttribute(True)
        ' App maps the interface to its concrete API type, and TypeCache returns only the
        ' properties carrying Bindable(True). Sort then puts the 19 listed names first in this
        ' order; String(18) gives an upper bound of 18, so 19 elements. Any other bindable
        ' properties follow in default order. Shadows hides the base class's shared method of the
        ' same name.
        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingEventTeam)), AttributeList).Sort(New String(18) {"FundRaisingEventTeamId","OrganizationId","OrganizationUnitId","TeamName","TeamTypeCode","ConstituentMasterCustomerId","ConstituentSubCustomerId","LinkedConstituentName","ChapterMasterCustomerId","ChapterSubCustomerId","AddedBy","AddedOn","ChangedBy","ChangedOn","ConcurrencyId","Comments","ActiveFlag","TeamStatusCode","TeamStatusDate"})

    End Function


End Class

End Namespace
