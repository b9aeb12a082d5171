' Defines a persona-security login-history record as a BusinessObject implementing
' IPersonaSecurityUserLoginHistory, whose fields live in base-class storage reached through Getter
' and Setter by column name. Six properties can be read and written, while the five audit and
' concurrency fields are read-only. ContainerType links the record to the
' PersonaSecurityUserLoginHistories collection. PropertyDescriptors returns the bindable
' properties of the type mapped to the interface, in a fixed column order.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.PersonaSecurityInfo

Namespace PersonaSecurityInfo
    <Serializable(),
        Description("Persona Security User Login History")>
    Public Class PersonaSecurityUserLoginHistory
        Inherits BusinessObject
        Implements IPersonaSecurityUserLoginHistory

        Public Sub New()

        End Sub
        ''' <summary>
        ''' Passing Nothing as the row builds a record inside the collection with no existing data
        ''' row behind it.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub
        ''' <summary>
        ''' Wraps an existing DataRow, so property reads and writes go through that row's values.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
        ''' <summary>
        ''' Deserialization constructor; all stored state is restored by the base class.
        ''' </summary>
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub



        ''' <summary>
        ''' Reports the collection type that owns this record, so generic base-class code can create
        ''' or check the right container.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(PersonaSecurityUserLoginHistories)
            End Get
        End Property


        Public Overridable Property PersonaSecurityUserLoginHistoryId() As Int64 Implements IPersonaSecurityUserLoginHistory.PersonaSecurityUserLoginHistoryId
            Get
                ' Each key string passed to Getter and Setter must match a column name and the
                ' matching entry in the PropertyDescriptors order list; a renamed key breaks both.
                Return CType(Getter("PersonaSecurityUserLoginHistoryId"), Int64)
            End Get
            Set
                Setter("PersonaSecurityUserLoginHistoryId", Value)
            End Set
        End Property
        Public Overridable Property UserId() As String Implements IPersonaSecurityUserLoginHistory.UserId
            Get
                Return CType(Getter("UserId"), String)
            End Get
            Set
                Setter("UserId", Value)
            End Set
        End Property
        Public Overridable Property WorkStationIpAddress() As String Implements IPersonaSecurityUserLoginHistory.WorkStationIpAddress
            Get
                Return CType(Getter("WorkStationIpAddress"), String)
            End Get
            Set
                Setter("WorkStationIpAddress", Value)
            End Set
        End Property
        Public Overridable Property LoginTimestamp() As System.DateTime Implements IPersonaSecurityUserLoginHistory.LoginTimestamp
            Get
                Return CType(Getter("LoginTimestamp"), System.DateTime)
            End Get
            Set
                Setter("LoginTimestamp", Value)
            End Set
        End Property
        Public Overridable Property LogoutTimestamp() As System.DateTime Implements IPersonaSecurityUserLoginHistory.LogoutTimestamp
            Get
                ' If Getter returns Nothing, CType gives DateTime.MinValue, so an unset logout
                ' time reads as that value rather than failing.
                Return CType(Getter("LogoutTimestamp"), System.DateTime)
            End Get
            Set
                Setter("LogoutTimestamp", Value)
            End Set
        End Property
        Public Overridable Property SuccessfulFlag() As Boolean Implements IPersonaSecurityUserLoginHistory.SuccessfulFlag
            Get
                ' If Getter returns Nothing, CType gives False, so a missing flag reads as
                ' unsuccessful.
                Return CType(Getter("SuccessfulFlag"), Boolean)
            End Get
            Set
                Setter("SuccessfulFlag", Value)
            End Set
        End Property


        ''' <summary>
        ''' The audit fields have no Setter calls here, so callers of this class cannot change them.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements IPersonaSecurityUserLoginHistory.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As DateTime Implements IPersonaSecurityUserLoginHistory.AddedOn
            Get
                Return CType(Getter("AddedOn"), DateTime)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements IPersonaSecurityUserLoginHistory.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IPersonaSecurityUserLoginHistory.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), DateTime)
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId() As Int64 Implements IPersonaSecurityUserLoginHistory.ConcurrencyId
            Get
                ' If Getter returns Nothing, CType gives 0.
                Return CType(Getter("ConcurrencyId"), Int64)
            End Get
        End Property

        ''' <summary>
        ''' Shadows hides any base member with the same name, so a call through this type gets this
        ''' interface-specific list.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim props() As System.Attribute
            ' Sets the display order of the descriptors. For example, "UserId" comes second, right
            ' after the id.
            Dim param() As String = {"PersonaSecurityUserLoginHistoryId", "UserId", "WorkStationIpAddress", "LoginTimestamp", "LogoutTimestamp", "SuccessfulFlag", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"}
            ReDim props(0)
            ' A single-element filter keeps only properties marked Bindable(True).
            props(0) = New BindableAttribute(True)
            ' Sort with a name array puts the listed properties first, in exactly that order.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IPersonaSecurityUserLoginHistory)), props).Sort(param)
        End Function

    End Class
End Namespace
