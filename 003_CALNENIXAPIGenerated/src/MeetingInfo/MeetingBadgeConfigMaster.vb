Namespace MeetingInfo
<System.Serializable()> _
<System.ComponentModel.Description("Meeting Badge Config Master")> _
Public Class MeetingBadgeConfigMaster
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.MeetingInfo.IMeetingBadgeConfigMaster



    Sub New()
        MyBase.New()
    End Sub
    Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        ' Passes Nothing as the row, so no DataRow is supplied to the base class.
        MyBase.New(Container, Nothing)
    End Sub
    Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub
    Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
    ''' <summary>
    ''' The runtime serializer looks for this exact signature when it deserializes the object;
    ''' without it, deserialization of this Serializable type fails.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Links this object to its collection type, MeetingBadgeConfigMasters.
            Return GetType(MeetingBadgeConfigMasters)
        End Get
    End Property


#Region "Auto Generated Code"

    ''' <summary>
    ''' Auto-generated getter/setter for the MeetingBadgeConfigMasterId property
    '''
    ''' Meeting Badge Config Master Id
    ''' 
    ''' Is the PrimaryKey of the table
    ''' 
    ''' This property is automatically mapped to the database, any changes to the value and the object is marked "dirty"
    '''
    ''' </summary>
    Public Overridable Property MeetingBadgeConfigMasterId() As Long _
           Implements CALNENIX.API.MeetingInfo.IMeetingBadgeConfigMaster.MeetingBadgeConfigMasterId
        Get
            ' If the field holds Nothing, CLng returns 0 rather than throwing.
            Return CLng(Getter("MeetingBadgeConfigMasterId"))
        End Get
        Set(ByVal Value As Long)
            Setter("MeetingBadgeConfigMasterId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Auto-generated getter/setter for the BadgeConfigurationCode property
    '''
    ''' Badge configuration code
    ''' 
    ''' Is a required field (cannot be empty)
    ''' This property is automatically mapped to the database, any changes to the value and the object is marked "dirty"
    '''
    ''' </summary>
    Public Overridable Property BadgeConfigurationCode() As String _
           Implements CALNENIX.API.MeetingInfo.IMeetingBadgeConfigMaster.BadgeConfigurationCode
        Get
            ' If the field holds Nothing, CStr returns Nothing rather than an empty string, so
            ' callers must allow for Nothing even though the field is required.
            Return CStr(Getter("BadgeConfigurationCode"))
        End Get
        Set(ByVal Value As String)
            Setter("BadgeConfigurationCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Auto-generated getter/setter for the BadgeDescription property
    '''
    ''' Badge Description
    ''' 
    ''' Is a required field (cannot be empty)
    ''' This property is automatically mapped to the database, any changes to the value and the object is marked "dirty"
    '''
    ''' </summary>
    Public Overridable Property BadgeDescription() As String _
           Implements CALNENIX.API.MeetingInfo.IMeetingBadgeConfigMaster.BadgeDescription
        Get
            Return CStr(Getter("BadgeDescription"))
        End Get
        Set(ByVal Value As String)
            Setter("BadgeDescription", Value)
        End Set
    End Property

    ''' <summary>
    ''' Auto-generated getter/setter for the DefaultFlag property
    '''
    ''' Default flag
    ''' 
    ''' Is a required field (cannot be empty)
    ''' This property is automatically mapped to the database, any changes to the value and the object is marked "dirty"
    '''
    ''' </summary>
    Public Overridable Property DefaultFlag() As Boolean _
           Implements CALNENIX.API.MeetingInfo.IMeetingBadgeConfigMaster.DefaultFlag
        Get
            ' If the field holds Nothing, CBool returns False, so an unset flag reads as not the
            ' default.
            Return CBool(Getter("DefaultFlag"))
        End Get
        Set(ByVal Value As Boolean)
            Setter("DefaultFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' Auto-generated getter/setter for the BadgeSizeCode property
    '''
    ''' Badge size code
    ''' 
    ''' Is a required field (cannot be empty)
    ''' This property is automatically mapped to the database, any changes to the value and the object is marked "dirty"
    '''
    ''' </summary>
    Public Overridable Property BadgeSizeCode() As CALNENIX.API.Core.ICode _
           Implements CALNENIX.API.MeetingInfo.IMeetingBadgeConfigMaster.BadgeSizeCode
        Get
            ' DirectCast passes Nothing through unchanged but throws InvalidCastException when the
            ' stored value does not implement ICode.
            Return DirectCast(Getter("BadgeSizeCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("BadgeSizeCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Auto-generated getter/setter for the BadgeSizeCode property
    '''
    ''' Badge size code
    ''' 
    ''' Is a required field (cannot be empty)
    ''' This property is automatically mapped to the database, any changes to the value and the object is marked "dirty"
    '''
    ''' </summary>
    Public Property BadgeSizeCodeString() As String
        Get
            ' Reads the same "BadgeSizeCode" field as BadgeSizeCode rather than a separate one, so
            ' the two properties always share one stored value.
            Return CStr(Getter("BadgeSizeCode", True))
        End Get
        Set(ByVal Value As String)
            ' Reads the current BadgeSizeCode to reach its code list, so BadgeSizeCode must
            ' already hold a code object; if it is Nothing, this call throws a
            ' NullReferenceException. The result is assigned through the BadgeSizeCode property,
            ' so any override of that property still runs.
            BadgeSizeCode = BadgeSizeCode.List(Value).ToCodeObject()
        End Set
    End Property

    ''' <summary>
    ''' Auto-generated getter/setter for the DisplayLogoFlag property
    '''
    ''' Display Logo flag
    ''' 
    ''' Is a required field (cannot be empty)
    ''' This property is automatically mapped to the database, any changes to the value and the object is marked "dirty"
    '''
    ''' </summary>
    Public Overridable Property DisplayLogoFlag() As Boolean _
           Implements CALNENIX.API.MeetingInfo.IMeetingBadgeConfigMaster.DisplayLogoFlag
        Get
            ' If the field holds Nothing, CBool returns False, so the logo reads as hidden.
            Return CBool(Getter("DisplayLogoFlag"))
        End Get
        Set(ByVal Value As Boolean)
            Setter("DisplayLogoFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' Auto-generated getter/setter for the DisplayRegistrantPhotoFlag property
    '''
    ''' Display registrant photo flag
    ''' 
    ''' Is a required field (cannot be empty)
    ''' This property is automatically mapped to the database, any changes to the value and the object is marked "dirty"
    '''
    ''' </summary>
    Public Overridable Property DisplayRegistrantPhotoFlag() As Boolean _
           Implements CALNENIX.API.MeetingInfo.IMeetingBadgeConfigMaster.DisplayRegistrantPhotoFlag
        Get
            Return CBool(Getter("DisplayRegistrantPhotoFlag"))
        End Get
        Set(ByVal Value As Boolean)
            Setter("DisplayRegistrantPhotoFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' Auto-generated getter/setter for the DisplayBadgeOnWebFlag property
    '''
    ''' Display badge on web flag
    ''' 
    ''' Is a required field (cannot be empty)
    ''' This property is automatically mapped to the database, any changes to the value and the object is marked "dirty"
    '''
    ''' </summary>
    Public Overridable Property DisplayBadgeOnWebFlag() As Boolean _
           Implements CALNENIX.API.MeetingInfo.IMeetingBadgeConfigMaster.DisplayBadgeOnWebFlag
        Get
            Return CBool(Getter("DisplayBadgeOnWebFlag"))
        End Get
        Set(ByVal Value As Boolean)
            Setter("DisplayBadgeOnWebFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' Auto-generated getter for the AddedBy property
    ''' 
    ''' the user who inititally created the record
    ''' 
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String _
           Implements CALNENIX.API.MeetingInfo.IMeetingBadgeConfigMaster.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    ''' <summary>
    ''' Auto-generated getter for the AddedOn property
    ''' 
    ''' the date the object was initially created
    ''' 
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn() As Date _
           Implements CALNENIX.API.MeetingInfo.IMeetingBadgeConfigMaster.AddedOn
        Get
            ' If the field holds Nothing, CDate returns Date.MinValue rather than throwing.
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    ''' <summary>
    ''' Auto-generated getter for the ChangedBy property
    ''' 
    ''' the last user that modified the record
    ''' 
    ''' </summary>
    Public Overridable ReadOnly Property ChangedBy() As String _
           Implements CALNENIX.API.MeetingInfo.IMeetingBadgeConfigMaster.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    ''' <summary>
    ''' Auto-generated getter for the ChangedOn property
    ''' 
    ''' the last date that the record was modified
    ''' 
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn() As Date _
           Implements CALNENIX.API.MeetingInfo.IMeetingBadgeConfigMaster.ChangedOn
        Get
            ' If the field holds Nothing, CDate returns Date.MinValue, so a record with no change
            ' stamp reads as the earliest date.
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    ''' <summary>
    ''' Auto-generated getter for the ConcurrencyId property
    ''' 
    ''' a lock value used to track changes by multiple-users
    ''' 
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long _
           Implements CALNENIX.API.MeetingInfo.IMeetingBadgeConfigMaster.ConcurrencyId
        Get
            ' Read-only here, so the lock value cannot be set through this object. If the field
            ' holds Nothing, CLng returns 0.
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

    ''' <summary>
    ''' Auto-generated getter for the ConfigDetails property
    '''
    ''' Config Details
    '''
    ''' Represents the relationship from the MeetingBadgeConfigMaster to the MeetingBadgeConfigDetails
    ''' </summary>
    Public Overridable ReadOnly Property ConfigDetails() As CALNENIX.API.MeetingInfo.IMeetingBadgeConfigDetails _
           Implements CALNENIX.API.MeetingInfo.IMeetingBadgeConfigMaster.ConfigDetails
        Get
            ' DirectCast throws InvalidCastException when the stored value is not an
            ' IMeetingBadgeConfigDetails; a Nothing value passes through.
            Return DirectCast(Getter("ConfigDetails"), CALNENIX.API.MeetingInfo.IMeetingBadgeConfigDetails)
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Auto-generated getter/setter for the OrganizationId property
    '''
    ''' Organization Id
    ''' 
    ''' Is a required field (cannot be empty)
    ''' This property is automatically mapped to the database, any changes to the value and the object is marked "dirty"
    '''
    ''' </summary>
    Public Overridable Property OrganizationId() As String _
        Implements CALNENIX.API.MeetingInfo.IMeetingBadgeConfigMaster.OrganizationId
        Get
            ' If the field holds Nothing, CStr returns Nothing, so a missing organisation reads as
            ' Nothing rather than an empty string.
            Return CStr(Getter("OrganizationId"))
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Auto-generated getter/setter for the OrganizationUnitId property
    '''
    ''' Organization Unit Id
    ''' 
    ''' Is a required field (cannot be empty)
    ''' This property is automatically mapped to the database, any changes to the value and the object is marked "dirty"
    '''
    ''' </summary>
    Public Overridable Property OrganizationUnitId() As String _
        Implements CALNENIX.API.MeetingInfo.IMeetingBadgeConfigMaster.OrganizationUnitId
        Get
            Return CStr(Getter("OrganizationUnitId"))
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property




    Public Overridable Function GetBadgeHTML(ByVal HTML As Boolean) As String
        ' Always throws here, so callers get badge HTML only from a type that overrides this
        ' Overridable method.
        Throw New NotImplementedException(" GetBadgeHTML is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

#Region "Auto Generated Code"

    ''' <summary>
    ''' Auto-generated getter/setter for the BadgeFormat property
    '''
    ''' Badge format
    ''' 
    ''' This property is automatically mapped to the database, any changes to the value and the object is marked "dirty"
    '''
    ''' </summary>
    Public Overridable Property BadgeFormat() As String _
           Implements CALNENIX.API.MeetingInfo.IMeetingBadgeConfigMaster.BadgeFormat
        Get
            Return CStr(Getter("BadgeFormat"))
        End Get
        Set(ByVal Value As String)
            Setter("BadgeFormat", Value)
        End Set
    End Property

#End Region


	''' <summary>
	''' Shadows hides the base class's shared PropertyDescriptors, so calls made through this type
	''' get this filtered and ordered list.
	''' </summary>
	Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		' Only properties marked Bindable(True) are returned; the others are left out of the
		' collection.
		Dim attributes() As System.Attribute = New System.Attribute(){ New System.ComponentModel.BindableAttribute(True)}
		' Properties are read from the type that App maps to the interface, not from this class
		' directly, so a type registered for IMeetingBadgeConfigMaster supplies the descriptors.
		Dim props As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.MeetingInfo.IMeetingBadgeConfigMaster)), attributes)
		' The names must match the property names exactly, because Sort places the matching
		' descriptors first in this order. Any bindable property not named here, such as a newly
		' added one, follows in alphabetical order.
		Dim names() As String = {"MeetingBadgeConfigMasterId", "BadgeConfigurationCode", "BadgeDescription", "DefaultFlag", "BadgeSizeCode", "DisplayLogoFlag", "DisplayRegistrantPhotoFlag", "DisplayBadgeOnWebFlag", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "OrganizationId", "OrganizationUnitId", "BadgeFormat" }
		Return props.Sort(names)

	End Function

End Class
End Namespace
