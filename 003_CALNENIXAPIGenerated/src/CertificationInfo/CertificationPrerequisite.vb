' Holds one certification prerequisite record as a serializable business object whose values are
' read and written by name through the base class's Getter and Setter. Each constructor passes its
' container, DataRow, schema or serialization data straight to the base, and ContainerType names
' CertificationPrerequisites as the collection this object belongs in. CertificationCodeString
' gives a string view of the CertificationCode field and resolves a new string through the current
' code's list. The shared PropertyDescriptors function publishes the bindable interface properties
' in a fixed display order.
Imports CALNENIX.API.Core


Namespace CertificationInfo

    <Serializable()> _
    <ComponentModel.Description("Certification Prerequisite")> _
    Public Class CertificationPrerequisite
        Inherits BusinessObject
        Implements CALNENIX.API.CertificationInfo.ICertificationPrerequisite

        ''' <summary>
        ''' Returned as is by PrerequisiteRequirementList and not held in the base's named storage
        ''' like the other values; Friend access lets other code in the same assembly assign it.
        ''' </summary>
        Friend _PrerequisiteRequirementList As ICodeList

#Region "Constructors"
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Same as the two-argument form, but with Nothing given for the DataRow.
            MyBase.New(Container, Nothing) ' This populates the base
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row) ' This populates the base

        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema) ' This populates the schema for the object
        End Sub

        ''' <summary>
        ''' Deserialization constructor: hands the serialized data to the base so the object can be
        ''' rebuilt after serialization.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

        ''' <summary>
        ''' Tells the base which collection type owns this object, so it must change if the item is
        ''' moved to another collection class.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(CertificationPrerequisites)
            End Get
        End Property

        ''' <summary>
        ''' The organization for the application.
        ''' </summary>
        Public Overridable Property [OrganizationId]() As String Implements CALNENIX.API.CertificationInfo.ICertificationPrerequisite.OrganizationId
            Get
                Return Getter(Of String)("OrganizationId")
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        ''' <summary>
        ''' The organization unit for the application.
        ''' </summary>
        Public Overridable Property [OrganizationUnitId]() As String Implements CALNENIX.API.CertificationInfo.ICertificationPrerequisite.OrganizationUnitId
            Get
                Return Getter(Of String)("OrganizationUnitId")
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        ''' <summary>
        ''' The code for the certification.
        ''' </summary>
        Public Overridable Property [CertificationCode]() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CertificationInfo.ICertificationPrerequisite.CertificationCode
            Get
                Return Getter(Of CALNENIX.API.Core.ICode)("CertificationCode")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("CertificationCode", Value)
            End Set
        End Property
        ''' <summary>
        ''' String view over the same CertificationCode field that the typed property uses, so a
        ''' change through either property shows up in the other.
        ''' </summary>
        Public Property CertificationCodeString() As String Implements CALNENIX.API.CertificationInfo.ICertificationPrerequisite.CertificationCodeString
            Get
                ' The extra True argument, which no other getter here passes, is how this property
                ' reads the CertificationCode field as a String instead of as an ICode.
                Return Getter(Of String)("CertificationCode", True)
            End Get
            Set(ByVal Value As String)
                ' The current CertificationCode must already be set, because its List is used to
                ' look up the new string and ToCodeObject turns the match into the stored code; if
                ' the field is Nothing, the member access throws a NullReferenceException.
                Me.CertificationCode = Me.CertificationCode.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' The number of months from the last prerequisite from which the certification ceases to be valid.
        ''' </summary>
        Public Overridable Property [MonthsBetweenLastPrerequisite]() As Integer Implements CALNENIX.API.CertificationInfo.ICertificationPrerequisite.MonthsBetweenLastPrerequisite
            Get
                Return Getter(Of Integer)("MonthsBetweenLastPrerequisite")
            End Get
            Set(ByVal Value As Integer)
                Setter("MonthsBetweenLastPrerequisite", Value)
            End Set
        End Property

        ''' <summary>
        ''' The number of months post renewal, from which the certification will cease to be valid.
        ''' </summary>
        Public Overridable Property [MonthsFromLastPrerequisite]() As Integer Implements CALNENIX.API.CertificationInfo.ICertificationPrerequisite.MonthsFromLastPrerequisite
            Get
                Return Getter(Of Integer)("MonthsFromLastPrerequisite")
            End Get
            Set(ByVal Value As Integer)
                Setter("MonthsFromLastPrerequisite", Value)
            End Set
        End Property

        ''' <summary>
        ''' The user who created the record.
        ''' </summary>
        Public Overridable ReadOnly Property [AddedBy]() As String Implements CALNENIX.API.CertificationInfo.ICertificationPrerequisite.AddedBy
            Get
                Return Getter(Of String)("AddedBy")
            End Get
        End Property

        ''' <summary>
        ''' The time stamp representing when the record was created.
        ''' </summary>
        Public Overridable ReadOnly Property [AddedOn]() As Date Implements CALNENIX.API.CertificationInfo.ICertificationPrerequisite.AddedOn
            Get
                Return Getter(Of Date)("AddedOn")
            End Get
        End Property

        ''' <summary>
        ''' The user who last made changes on the object.
        ''' </summary>
        Public Overridable ReadOnly Property [ChangedBy]() As String Implements CALNENIX.API.CertificationInfo.ICertificationPrerequisite.ChangedBy
            Get
                Return Getter(Of String)("ChangedBy")
            End Get
        End Property

        ''' <summary>
        ''' The time stamp representing when the record was last changed.
        ''' </summary>
        Public Overridable ReadOnly Property [ChangedOn]() As Date Implements CALNENIX.API.CertificationInfo.ICertificationPrerequisite.ChangedOn
            Get
                Return Getter(Of Date)("ChangedOn")
            End Get
        End Property

        ''' <summary>
        ''' The server-maintained row version used for optimistic concurrency resolution.
        ''' </summary>
        Public Overridable ReadOnly Property [ConcurrencyId]() As Long Implements CALNENIX.API.CertificationInfo.ICertificationPrerequisite.ConcurrencyId
            Get
                Return Getter(Of Long)("ConcurrencyId")
            End Get
        End Property

        ''' <summary>
        ''' Not part of the ordered list in PropertyDescriptors.
        ''' </summary>
        Public Overridable ReadOnly Property PrerequisiteRequirementList() As ICodeList Implements CALNENIX.API.CertificationInfo.ICertificationPrerequisite.PrerequisiteRequirementList
            Get
                Return Me._PrerequisiteRequirementList
            End Get
        End Property

        Public Overridable Property [PrerequisiteRequirementId]() As String Implements CALNENIX.API.CertificationInfo.ICertificationPrerequisite.PrerequisiteRequirementId
            Get
                Return Getter(Of String)("PrerequisiteRequirementId")
            End Get
            Set(ByVal Value As String)
                Setter("PrerequisiteRequirementId", Value)
            End Set
        End Property

        Public Overridable Property [RequirementId]() As String Implements CALNENIX.API.CertificationInfo.ICertificationPrerequisite.RequirementId
            Get
                Return Getter(Of String)("RequirementId")
            End Get
            Set(ByVal Value As String)
                Setter("RequirementId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Read-only here; the value is whatever the base holds under the name "CertificationInfo",
        ''' and this name is also left out of PropertyDescriptors' ordered list.
        ''' </summary>
        Public Overridable ReadOnly Property CertificationInfo() As CALNENIX.API.CertificationInfo.ICertification Implements CALNENIX.API.CertificationInfo.ICertificationPrerequisite.CertificationInfo
            Get
                Return Getter(Of CALNENIX.API.CertificationInfo.ICertification)("CertificationInfo")
            End Get
        End Property

        ''' <summary>
        ''' Shadows the base's shared PropertyDescriptors, so the result depends on the static type
        ''' the call goes through. CertificationCodeString, PrerequisiteRequirementList and
        ''' CertificationInfo are not named in the order list.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

            ' VB array bounds are upper indices, so order(11) holds 12 names (0 to 11) and att(0)
            ' holds a single attribute.
            Dim order(11) As String
            Dim att(0) As Attribute

            order(0) = "OrganizationId"
            order(1) = "OrganizationUnitId"
            order(2) = "CertificationCode"
            order(3) = "MonthsBetweenLastPrerequisite"
            order(4) = "MonthsFromLastPrerequisite"
            order(5) = "AddedBy"
            order(6) = "AddedOn"
            order(7) = "ChangedBy"
            order(8) = "ChangedOn"
            order(9) = "ConcurrencyId"
            order(10) = "PrerequisiteRequirementId"
            order(11) = "RequirementId"

            ' Only properties marked Bindable(True) are asked for, so this one attribute is the
            ' whole filter.
            att(0) = New ComponentModel.BindableAttribute(True)

            ' Descriptors are read for the type App maps the ICertificationPrerequisite interface
            ' to, not for this class, and are then sorted by the 12 names above. A property added
            ' to the interface needs its name added here, and the array bound must grow with it.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.CertificationInfo.ICertificationPrerequisite)), att).Sort(order)

        End Function

    End Class

End Namespace
