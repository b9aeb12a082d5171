' Wraps one application interface parameter master record as a serializable business object, where
' every property reads or writes a named field through the base class's Getter and Setter.
' ContainerType ties each instance to the ApplicationInterfaceParameterMasters collection type.
' InterfaceNameString offers a string view of the InterfaceName code and turns a string back into
' a code. The read-only tracking fields and the Details and IMSRoles associations can only be read
' here. PropertyDescriptors gives the bindable properties in a fixed order for data binding.
Namespace ApplicationInfo
#Region "ApplicationInterfaceParameterMaster Business Object"
<Serializable()> _
<System.ComponentModel.Description("Application Interface Parameter Master")> _
Public Class ApplicationInterfaceParameterMaster
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterMaster

#Region "Constructors"
#Region "New"
    ''' <summary>
    ''' With no explicit base call, Visual Basic implicitly calls the base class's parameterless
    ''' constructor.
    ''' </summary>
    Public Sub New()
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        ' Passes Nothing as the row, so no DataRow from the caller backs the new object.
        MyBase.New(Container, Nothing)
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
#End Region
#Region "Public Sub New (Deserialization Constructor)"
    ''' <summary>
    ''' Deserialization constructor with the standard SerializationInfo and StreamingContext
    ''' signature, which passes both straight to the base so it can restore the object's state.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region
#End Region
#Region "Metadata"
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Names the collection type this object belongs in, which is distinct from the
            ' Container instance that the constructors receive.
            Return GetType(ApplicationInterfaceParameterMasters)
        End Get
    End Property
#End Region
#Region "Properties"
#Region "Organization Unit Information"
    
    Public Overridable Property [OrganizationId] As System.String Implements CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterMaster.[OrganizationId]
        Get
            ' If Getter returns Nothing, CType to String yields Nothing rather than an empty
            ' string.
            Return CType(Getter("OrganizationId"),System.String)
        End Get
        Set(ByVal Value As System.String)
            Setter("OrganizationId", Value)
        End Set
    End Property
    
    Public Overridable Property [OrganizationUnitId] As System.String Implements CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterMaster.[OrganizationUnitId]
        Get
            Return CType(Getter("OrganizationUnitId"),System.String)
        End Get
        Set(ByVal Value As System.String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property
#End Region
#Region "Reference Properties"
    
    Public Overridable Property [InterfaceName] As CALNENIX.API.Core.ICode Implements CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterMaster.[InterfaceName]
        Get
            Return CType(Getter("InterfaceName"),CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("InterfaceName", Value)
        End Set
    End Property

    Public Property [InterfaceNameString] As String
        Get
            ' Reads the same InterfaceName field as the property above, but passes True to Getter
            ' and casts the result to String rather than ICode.
            Return CType(Getter("InterfaceName", True),String)
        End Get
        Set(ByVal Value As String)
            ' Uses the current InterfaceName code's List to look up Value and convert it to a code
            ' object, so InterfaceName must already be non-null or this line throws a
            ' NullReferenceException.
            Me.InterfaceName = Me.InterfaceName.List(Value).ToCodeObject()
        End Set
    End Property
#End Region
#Region "Details"
#Region "Tracking Data"
    
    ''' <summary>
    ''' Tracking fields have only getters here, so callers cannot set them through this class.
    ''' </summary>
    Public Overridable ReadOnly Property [AddedBy] As System.String Implements CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterMaster.[AddedBy]
        Get
            Return CType(Getter("AddedBy"),System.String)
        End Get
    End Property
    
    Public Overridable ReadOnly Property [AddedOn] As System.DateTime Implements CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterMaster.[AddedOn]
        Get
            ' If Getter returns Nothing, CType to DateTime yields the default DateTime.MinValue
            ' instead of throwing, and the same applies to ChangedOn.
            Return CType(Getter("AddedOn"),System.DateTime)
        End Get
    End Property
    
    Public Overridable ReadOnly Property [ChangedBy] As System.String Implements CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterMaster.[ChangedBy]
        Get
            Return CType(Getter("ChangedBy"),System.String)
        End Get
    End Property
    
    Public Overridable ReadOnly Property [ChangedOn] As System.DateTime Implements CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterMaster.[ChangedOn]
        Get
            Return CType(Getter("ChangedOn"),System.DateTime)
        End Get
    End Property
    
    Public Overridable ReadOnly Property [ConcurrencyId] As System.Int64 Implements CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterMaster.[ConcurrencyId]
        Get
            ' A Nothing value converts to 0 for this Int64.
            Return CType(Getter("ConcurrencyId"),System.Int64)
        End Get
    End Property
#End Region
#Region "Other"
    
    Public Overridable Property [InterfaceExt] As System.String Implements CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterMaster.[InterfaceExt]
        Get
            Return CType(Getter("InterfaceExt"),System.String)
        End Get
        Set(ByVal Value As System.String)
            Setter("InterfaceExt", Value)
        End Set
    End Property
#End Region
#End Region
#End Region
#Region "Remote Associations"
    Public Overridable ReadOnly Property [Details] As CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterDetails Implements CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterMaster.[Details]
        Get
            ' Read-only association: callers get the collection object from Getter and cannot
            ' replace it.
            Return CType(Getter("Details"),CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterDetails)
        End Get
    End Property
    Public Overridable ReadOnly Property [IMSRoles] As CALNENIX.API.ApplicationInfo.IApplicationIMSRoles Implements CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterMaster.[IMSRoles]
        Get
            Return CType(Getter("IMSRoles"),CALNENIX.API.ApplicationInfo.IApplicationIMSRoles)
        End Get
    End Property
#End Region
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Fixes the binding order; InterfaceNameString, Details and IMSRoles are not listed here.
        Dim Values() As String = { _
                    "OrganizationId", _
                    "OrganizationUnitId", _
                    "InterfaceName", _
                    "AddedBy", _
                    "AddedOn", _
                    "ChangedBy", _
                    "ChangedOn", _
                    "ConcurrencyId", _
                    "InterfaceExt"}

        ' Takes only the properties marked Bindable(True) on the concrete API type mapped from the
        ' interface. Sort(Values) then puts the listed names first in the array's order and any
        ' other returned properties after them alphabetically.
        Dim Output As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterMaster)), New Attribute() {New System.ComponentModel.BindableAttribute(True)})
        Return Output.Sort(Values)
    End Function
End Class
#End Region
End Namespace
