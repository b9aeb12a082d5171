' Wraps one group-membership record as a business object whose stored values live in the
' BusinessObject base and are reached by property name through Getter and Setter. The group, user,
' organization and organization unit IDs can be read and written; the added, changed and
' concurrency values and the GroupInfo and UserInfo links are only read here. UserName, GroupName
' and IsObjectStateAdded bypass that store and come from Friend fields that other code in the
' assembly fills in.
Option Explicit On
Option Infer Off
Option Strict On

Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations
Imports CALNENIX.API.PersonaSecurityInfo

Namespace PersonaSecurityInfo
    ''' <summary>
    ''' Persona Security Group Member
    ''' </summary>
    <Serializable(),
    Description("Persona Security Group Member")>
    Public Class PersonaSecurityGroupMember
        Inherits BusinessObject
        Implements IPersonaSecurityGroupMember

#Region "Constructors"

        ''' <summary>
        ''' Default constructor.
        ''' </summary>
        ''' <remarks>The schema is not soft-loaded in the default constructor.</remarks>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Constructs a PersonaSecurityGroupMember object.
        ''' </summary>
        ''' <remarks>The schema is not soft-loaded in this constructor.</remarks>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            ' Passes the owning collection and a DataRow straight to the base constructor; this
            ' class does nothing with the row itself.
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Constructs a PersonaSecurityGroupMember object initialized with a Schema object.
        ''' </summary>
        ''' <remarks>The schema is not soft-loaded in this constructor.</remarks>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Matches the (SerializationInfo, StreamingContext) constructor shape used by .NET
            ' custom serialization and leaves all restoring of state to the base class.
            MyBase.New(info, context)
        End Sub
#End Region

#Region "Business Methods"

        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                ' Names PersonaSecurityGroupMembers as the collection for these objects, which
                ' keeps them apart from the read-only view rows held by
                ' PersonaSecurityGroupMemberViewList.
                Return GetType(PersonaSecurityGroupMembers)
            End Get
        End Property

        ''' <summary>
        ''' U_GROUP_MEMBERS.group_id
        ''' </summary>
        Public Overridable Property GroupId() As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMember.GroupId
            Get
                ' The string key, not the property's own name, selects the stored value, so it
                ' must stay in step with the schema's property name; the cast to String is all
                ' this class does with the result.
                Return CType(Getter("GroupId"), String)
            End Get

            Set(ByVal Value As String)
                Setter("GroupId", Value)
            End Set
        End Property

        ''' <summary>
        ''' U_GROUP_MEMBERS.user_id
        ''' </summary>
        Public Overridable Property UserId() As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMember.UserId
            Get
                Return CType(Getter("UserId"), String)
            End Get

            Set(ByVal Value As String)
                Setter("UserId", Value)
            End Set
        End Property

        ''' <summary>
        ''' U_GROUP_MEMBERS.org_id
        ''' </summary>
        Public Overridable Property OrganizationId() As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMember.OrganizationId
            Get
                Return CType(Getter("OrganizationId"), String)
            End Get

            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        ''' <summary>
        ''' U_GROUP_MEMBERS.org_unit_id
        ''' </summary>
        Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMember.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get

            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        ''' <summary>
        ''' U_GROUP_MEMBERS.added_by
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String
            Get
                ' No Set accessor exists, so callers cannot change AddedBy through this type; the
                ' same holds for the other read-only values below.
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        ''' <summary>
        ''' U_GROUP_MEMBERS.added_on
        ''' </summary>
        Public Overridable ReadOnly Property AddedOn() As Date
            Get
                ' Because Date is a value type, CType turns a Nothing result into Date's default
                ' value rather than Nothing; ChangedOn behaves the same, and ConcurrencyId would
                ' give 0.
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        ''' <summary>
        ''' U_GROUP_MEMBERS.changed_by
        ''' </summary>
        Public Overridable ReadOnly Property ChangedBy() As String
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        ''' <summary>
        ''' U_GROUP_MEMBERS.changed_on
        ''' </summary>
        Public Overridable ReadOnly Property ChangedOn() As Date
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        ''' <summary>
        ''' U_GROUP_MEMBERS.concurrency_id
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        Public Overridable ReadOnly Property GroupInfo() As IPersonaSecurityGroup
            Get
                ' The related group comes back through Getter under the key GroupInfo; with Option
                ' Strict On this CType throws if the stored value does not implement the
                ' interface.
                Return CType(Getter("GroupInfo"), IPersonaSecurityGroup)
            End Get
        End Property

        Public Overridable ReadOnly Property UserInfo() As IPersonaSecurityUser
            Get
                Return CType(Getter("UserInfo"), IPersonaSecurityUser)
            End Get
        End Property

        Public Overridable ReadOnly Property UserName As String Implements IPersonaSecurityGroupMember.UserName
            Get
                ' Read from a Friend field rather than Getter, so the value is not among the
                ' stored row values and stays an empty string until assembly code assigns
                ' _UserName.
                Return Me._UserName
            End Get
        End Property

        Public Overridable ReadOnly Property GroupName As String Implements IPersonaSecurityGroupMember.GroupName
            Get
                Return Me._GroupName
            End Get
        End Property

        Public Overridable ReadOnly Property IsObjectStateAdded As Boolean Implements IPersonaSecurityGroupMember.IsObjectStateAdded
            Get
                ' Returns False unless assembly code has set _IsObjectStateAdded, since a Boolean
                ' field starts as False.
                Return Me._IsObjectStateAdded
            End Get
        End Property

        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Takes the type mapped to IPersonaSecurityGroupMember and keeps only properties
            ' marked Bindable(True). The sort puts the nine listed names first, in this order, and
            ' any other bindable properties follow in default name order.
            PropertyDescriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IPersonaSecurityGroupMember)), New Attribute() {New System.ComponentModel.BindableAttribute(True)}).Sort(New String() {
            "GroupId",
            "UserId",
            "OrganizationId",
            "OrganizationUnitId",
            "AddedBy",
            "AddedOn",
            "ChangedBy",
            "ChangedOn",
            "ConcurrencyId"})
        End Function

#End Region

#Region "Extended Properties"

        ''' <summary>
        ''' These three fields sit outside the Getter/Setter store; Friend access lets other code in
        ''' the same assembly fill them after the object is built.
        ''' </summary>
        Friend _UserName As String = String.Empty
        Friend _GroupName As String = String.Empty
        Friend _IsObjectStateAdded As Boolean

#End Region
    End Class
End Namespace
