' Exposes one row of a group-membership view as a business object whose values are all read-only,
' each fetched by property name through the base class's Getter and cast to its declared type.
' Unlike the editable member type, it adds GroupName, Selection and ActiveFlag and has no setters
' or Friend fields. ContainerType ties it to PersonaSecurityGroupMemberViewList, whose schema
' declares the property names these getters use, and PropertyDescriptors gives the bindable
' properties in a fixed order.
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
    ''' Persona Security Group Member View
    ''' </summary>
    <Serializable(),
    Description("Persona Security Group Member View")>
    Public Class PersonaSecurityGroupMemberView
        Inherits BusinessObject
        Implements IPersonaSecurityGroupMemberView

#Region "Constructors"

        ''' <summary>
        ''' Default constructor.
        ''' </summary>
        ''' <remarks>The schema is not soft-loaded in the default constructor.</remarks>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Constructs a PersonaSecurityGroupMemberView object.
        ''' </summary>
        ''' <remarks>The schema is not soft-loaded in this constructor.</remarks>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            ' Hands the owning list and a DataRow to the base constructor; this class adds nothing
            ' on top.
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Constructs a PersonaSecurityGroupMemberView object initialized with a Schema object.
        ''' </summary>
        ''' <remarks>The schema is not soft-loaded in this constructor.</remarks>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

#Region "Business Methods"

        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                ' Points at the list type whose InitializeSchema declares UserId, GroupId and the
                ' other names used as keys by the getters below.
                Return GetType(PersonaSecurityGroupMemberViewList)
            End Get
        End Property

        ''' <summary>
        ''' PSM_GROUP_MEMBER_VW.user_id
        ''' </summary>
        Public Overridable ReadOnly Property UserId() As String
            Get
                ' The key must match the Name set for this property in the list's
                ' InitializeSchema, because that schema entry is what carries the column name
                ' user_id.
                Return CType(Getter("UserId"), String)
            End Get
        End Property

        ''' <summary>
        ''' PSM_GROUP_MEMBER_VW.org_id
        ''' </summary>
        Public Overridable ReadOnly Property OrganizationId() As String
            Get
                Return CType(Getter("OrganizationId"), String)
            End Get
        End Property

        ''' <summary>
        ''' PSM_GROUP_MEMBER_VW.org_unit_id
        ''' </summary>
        Public Overridable ReadOnly Property OrganizationUnitId() As String
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
        End Property

        ''' <summary>
        ''' PSM_GROUP_MEMBER_VW.group_id
        ''' </summary>
        Public Overridable ReadOnly Property GroupId() As String
            Get
                Return CType(Getter("GroupId"), String)
            End Get
        End Property

        ''' <summary>
        ''' PSM_GROUP_MEMBER_VW.group_name
        ''' </summary>
        Public Overridable ReadOnly Property GroupName() As String
            Get
                Return CType(Getter("GroupName"), String)
            End Get
        End Property

        ''' <summary>
        ''' PSM_GROUP_MEMBER_VW.selection
        ''' </summary>
        Public Overridable ReadOnly Property Selection() As String
            Get
                Return CType(Getter("Selection"), String)
            End Get
        End Property

        ''' <summary>
        ''' PSM_GROUP_MEMBER_VW.ACTIVE_FLAG
        ''' </summary>
        Public Overridable ReadOnly Property ActiveFlag() As Boolean
            Get
                ' The value is cast straight to Boolean; if Getter yields Nothing, CType gives
                ' False.
                Return CType(Getter("ActiveFlag"), Boolean)
            End Get
        End Property

        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Same pattern as the member type: bindable properties of the mapped type, with these
            ' seven names first in the order the list's schema declares them, then any others by
            ' name.
            PropertyDescriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IPersonaSecurityGroupMemberView)), New Attribute() {New System.ComponentModel.BindableAttribute(True)}).Sort(New String() {
            "UserId",
            "OrganizationId",
            "OrganizationUnitId",
            "GroupId",
            "GroupName",
            "Selection",
            "ActiveFlag"})
        End Function

#End Region

    End Class
End Namespace
