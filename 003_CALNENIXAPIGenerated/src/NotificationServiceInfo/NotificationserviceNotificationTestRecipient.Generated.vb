' Exposes one test-recipient record as a business object. Each property reads or writes a named
' field through the inherited Getter and Setter, then converts the result with CLng, CStr, CBool,
' CInt or CDate to the type the interface declares. The organization and unit codes each have a
' code-object view and a string view over the same field, and the string setters route through the
' code-object properties. The audit and concurrency fields are read-only here. ContainerType ties
' the item to its collection class, and the shared PropertyDescriptors supplies the bindable
' properties in a fixed order for data binding.
Imports CALNENIX.API.Core

Namespace NotificationServiceInfo

    <Serializable(), System.ComponentModel.Description("Notificationservice Notification Test Recipient")> _
    Public Class NotificationserviceNotificationTestRecipient
        Inherits BusinessObject
        Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Same as the three-argument constructor, but no DataRow is supplied, so Nothing is
            ' passed for the row.
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor; the SerializationInfo and StreamingContext are passed
        ''' unchanged to the base constructor.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#Region "Business Methods"

        ''' <summary>
        ''' Names NotificationserviceNotificationTestRecipients as the collection type for items of
        ''' this class; keep the two in step if either class is renamed.
        ''' </summary>
        Public Overloads Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(NotificationserviceNotificationTestRecipients)
            End Get
        End Property

        ''' <summary>
        ''' The field name string must match the schema property name exactly, because Getter and
        ''' Setter look fields up by name; CLng converts Getter's Object result to the Int64 the
        ''' interface declares.
        ''' </summary>
        Public Overloads Overridable Property TestRecipientId() As System.Int64 Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient.TestRecipientId
            Get
                Return CLng(Getter("TestRecipientId"))
            End Get
            Set(ByVal Value As System.Int64)
                Setter("TestRecipientId", Value)
            End Set
        End Property

        Public Overloads Overridable Property OrganizationId() As Core.ICode Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient.OrganizationId
            Get
                Return DirectCast(Getter("OrganizationId"), Core.ICode)
            End Get
            Set(ByVal Value As Core.ICode)
                Setter("OrganizationId", Value)
            End Set
        End Property

        ''' <summary>
        ''' String view of the same OrganizationId field, read with True passed to Getter; no
        ''' separate field is stored, so the code view and the string view cannot drift apart.
        ''' </summary>
        Public Overloads Property OrganizationIdString() As System.String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient.OrganizationIdString
            Get
                Return CStr(Getter("OrganizationId", True))
            End Get
            Set(ByVal Value As System.String)
                ' Looks the string up in the List reached from the current OrganizationId code
                ' object and assigns the resulting code object through the OrganizationId
                ' property, so any override of that Overridable setter also runs when a string is
                ' assigned.
                OrganizationId = OrganizationId.List(Value).ToCodeObject
            End Set
        End Property

        Public Overloads Overridable Property OrganizationUnitId() As Core.ICode Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient.OrganizationUnitId
            Get
                Return DirectCast(Getter("OrganizationUnitId"), Core.ICode)
            End Get
            Set(ByVal Value As Core.ICode)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Same pattern as OrganizationIdString, applied to the OrganizationUnitId field.
        ''' </summary>
        Public Overloads Property OrganizationUnitIdString() As System.String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient.OrganizationUnitIdString
            Get
                Return CStr(Getter("OrganizationUnitId", True))
            End Get
            Set(ByVal Value As System.String)
                OrganizationUnitId = OrganizationUnitId.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' The From, To, CC, Bcc and ReplyTo fields are plain strings: Setter stores each value as
        ''' given, and the getter applies only CStr.
        ''' </summary>
        Public Overloads Overridable Property TestFrom() As System.String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient.TestFrom
            Get
                Return CStr(Getter("TestFrom"))
            End Get
            Set(ByVal Value As System.String)
                Setter("TestFrom", Value)
            End Set
        End Property

        Public Overloads Overridable Property TestTo() As System.String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient.TestTo
            Get
                Return CStr(Getter("TestTo"))
            End Get
            Set(ByVal Value As System.String)
                Setter("TestTo", Value)
            End Set
        End Property

        Public Overloads Overridable Property TestCC() As System.String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient.TestCC
            Get
                Return CStr(Getter("TestCC"))
            End Get
            Set(ByVal Value As System.String)
                Setter("TestCC", Value)
            End Set
        End Property

        Public Overloads Overridable Property TestBcc() As System.String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient.TestBcc
            Get
                Return CStr(Getter("TestBcc"))
            End Get
            Set(ByVal Value As System.String)
                Setter("TestBcc", Value)
            End Set
        End Property

        Public Overloads Overridable Property TestReplyTo() As System.String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient.TestReplyTo
            Get
                Return CStr(Getter("TestReplyTo"))
            End Get
            Set(ByVal Value As System.String)
                Setter("TestReplyTo", Value)
            End Set
        End Property

        ''' <summary>
        ''' CBool turns the stored field value into the Boolean the interface declares.
        ''' </summary>
        Public Overloads Overridable Property ActiveFlag() As System.Boolean Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient.ActiveFlag
            Get
                Return CBool(Getter("ActiveFlag"))
            End Get
            Set(ByVal Value As System.Boolean)
                Setter("ActiveFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit fields and ConcurrencyId have getters only, so code working through this class
        ''' or its interface cannot assign them.
        ''' </summary>
        Public Overloads Overridable ReadOnly Property AddedBy() As System.String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient.AddedBy
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property

        Public Overloads Overridable ReadOnly Property AddedOn() As System.DateTime Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient.AddedOn
            Get
                Return CDate(Getter("AddedOn"))
            End Get
        End Property

        Public Overloads Overridable ReadOnly Property ChangedBy() As System.String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property

        Public Overloads Overridable ReadOnly Property ChangedOn() As System.DateTime Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property

        Public Overloads Overridable ReadOnly Property ConcurrencyId() As System.Int64 Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient.ConcurrencyId
            Get
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property

        Public Overloads Overridable Property TestMobileMasterCustomerId() As System.String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient.TestMobileMasterCustomerId
            Get
                Return CStr(Getter("TestMobileMasterCustomerId"))
            End Get
            Set(ByVal Value As System.String)
                Setter("TestMobileMasterCustomerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' CInt narrows the stored value to Int32; a stored value outside the Int32 range raises an
        ''' OverflowException during the conversion.
        ''' </summary>
        Public Overloads Overridable Property TestMobileSubCustomerId() As System.Int32 Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient.TestMobileSubCustomerId
            Get
                Return CInt(Getter("TestMobileSubCustomerId"))
            End Get
            Set(ByVal Value As System.Int32)
                Setter("TestMobileSubCustomerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Returns the bindable properties of the API type that App maps to the item interface, in
        ''' display order. Shared Shadows hides any base shared member of the same name, so callers
        ''' of this type get this ordering.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' An upper bound of 15 gives 16 slots, one per interface property. A new property
            ' needs a slot and a name here, or it falls into the alphabetical tail of the sorted
            ' result.
            Dim PropertyNames(15) As String

            PropertyNames(0) = "TestRecipientId"
            PropertyNames(1) = "OrganizationId"
            PropertyNames(2) = "OrganizationUnitId"
            PropertyNames(3) = "TestFrom"
            PropertyNames(4) = "TestTo"
            PropertyNames(5) = "TestCC"
            PropertyNames(6) = "TestBcc"
            PropertyNames(7) = "TestReplyTo"
            PropertyNames(8) = "ActiveFlag"
            PropertyNames(9) = "AddedBy"
            PropertyNames(10) = "AddedOn"
            PropertyNames(11) = "ChangedBy"
            PropertyNames(12) = "ChangedOn"
            PropertyNames(13) = "ConcurrencyId"
            PropertyNames(14) = "TestMobileMasterCustomerId"
            PropertyNames(15) = "TestMobileSubCustomerId"
            ' Only properties marked BindableAttribute(True) are returned, and the lookup goes
            ' through App.TypeCache for the concrete type App registers for the interface.
            Dim Descriptors As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationTestRecipient)), New Attribute() {New System.ComponentModel.BindableAttribute(True)})
            ' PropertyDescriptorCollection.Sort with a name array puts the listed names first, in
            ' array order, then sorts any remaining descriptors by the default rule. With every
            ' name present, TestRecipientId comes first and TestMobileSubCustomerId sixteenth.
            Return Descriptors.Sort(PropertyNames)
        End Function

#End Region

    End Class

End Namespace
