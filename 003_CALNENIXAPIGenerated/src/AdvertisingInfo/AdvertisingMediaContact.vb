Imports CALNENIX.API.Core
Imports CALNENIX.API.AdvertisingInfo
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace AdvertisingInfo
''' <summary>
''' Implements a generated business object for <see cref="AdvertisingMediaContact"/>.
''' <br/><br/>
''' </summary>
'''
<Serializable, Description("Advertising Media Contact")> _
Public Class AdvertisingMediaContact
    Inherits BusinessObject
    Implements IAdvertisingMediaContact

    ''' <summary>
    ''' Instantiates the object with default values.
    ''' </summary>
    ''' 
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Instantiates the object with default values, with container and an empty data row.
    ''' </summary>
    ''' 
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Passes Nothing as the row, so the object starts with no data row.
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Instantiates the object with default values, with container and datarow.
    ''' </summary>
    ''' 
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Instantiates the object with default values, from a schema.
    ''' </summary>
    ''' 
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Serialization constructor.
    ''' </summary>
    ''' 
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Required for the Serializable attribute to rebuild the object, and all state is restored
        ' by the base class.
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Returns the type of the container.
    ''' </summary>
    ''' 
    Public Overrides ReadOnly Property ContainerType As Type
        Get
            ' Must name the collection type that holds these objects, since a container passed to
            ' the constructors is of that kind.
            Return GetType(AdvertisingMediaContacts)
        End Get
    End Property

#Region "Businss Rule Metadata"

#Region "Methods"


#End Region

#End Region

#Region "Property Methods"


#Region "MediaContactId Property method"

    ''' <summary>
    ''' Returns or sets the value of <see cref="MediaContactId"/>.
    ''' </summary>
    ''' <value>The value to set.</value>
    ''' <returns>The value requested.</returns>
    '''
    Public Overridable Property MediaContactId() As Long Implements IAdvertisingMediaContact.MediaContactId
        Get
            ' Each field key is a plain string and is not checked when compiling, so it must match
            ' the stored field name and stay in step with the array in PropertyDescriptors.
            Return Getter("MediaContactId")
        End Get
        Set(value As long)
            Setter("MediaContactId", Value)
        End Set
    End Property
#End Region

#Region "OrganizationId Property method"

    ''' <summary>
    ''' Returns or sets the value of <see cref="OrganizationId"/>.
    ''' </summary>
    ''' <value>The value to set.</value>
    ''' <returns>The value requested.</returns>
    '''
    Public Overridable Property OrganizationId() As String Implements IAdvertisingMediaContact.OrganizationId
        Get
            Return Getter("OrganizationId")
        End Get
        Set(value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property
#End Region

#Region "OrganizationUnitId Property method"

    ''' <summary>
    ''' Returns or sets the value of <see cref="OrganizationUnitId"/>.
    ''' </summary>
    ''' <value>The value to set.</value>
    ''' <returns>The value requested.</returns>
    '''
    Public Overridable Property OrganizationUnitId() As String Implements IAdvertisingMediaContact.OrganizationUnitId
        Get
            Return Getter("OrganizationUnitId")
        End Get
        Set(value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property
#End Region

#Region "ContactTypeCode Property method"

    ''' <summary>
    ''' Returns or sets the value of <see cref="ContactTypeCode"/>.
    ''' </summary>
    ''' <value>The value to set.</value>
    ''' <returns>The value requested.</returns>
    '''
    Public Overridable Property ContactTypeCode() As ICode Implements IAdvertisingMediaContact.ContactTypeCode
        Get
            Return Getter("ContactTypeCode")
        End Get
        Set(value As ICode)
            Setter("ContactTypeCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Returns or sets the value of <see cref="ContactTypeCode"/> as string.
    ''' </summary>
    ''' <value>The value to set.</value>
    ''' <returns>The value requested.</returns>
    '''
    Public Property ContactTypeCodeString() As String
        Get
            ' Reads the same "ContactTypeCode" field as the ContactTypeCode property, asking
            ' Getter for it as a string through the True argument.
            Return Getter("ContactTypeCode", true)
        End Get
        Set(value As String)
            ' This setter looks up the value in the code list of the current ContactTypeCode
            ' object, so ContactTypeCode must already return an object before a string is
            ' assigned. The result is stored through the ContactTypeCode setter, so the string and
            ' code forms share one field.
            Me.ContactTypeCode = Me.ContactTypeCode.List(Value).ToCodeObject()
        End Set
    End Property
#End Region

#Region "ContactName Property method"

    ''' <summary>
    ''' Returns or sets the value of <see cref="ContactName"/>.
    ''' </summary>
    ''' <value>The value to set.</value>
    ''' <returns>The value requested.</returns>
    '''
    Public Overridable Property ContactName() As String Implements IAdvertisingMediaContact.ContactName
        Get
            Return Getter("ContactName")
        End Get
        Set(value As String)
            Setter("ContactName", Value)
        End Set
    End Property
#End Region

#Region "ContactTitle Property method"

    ''' <summary>
    ''' Returns or sets the value of <see cref="ContactTitle"/>.
    ''' </summary>
    ''' <value>The value to set.</value>
    ''' <returns>The value requested.</returns>
    '''
    Public Overridable Property ContactTitle() As String Implements IAdvertisingMediaContact.ContactTitle
        Get
            Return Getter("ContactTitle")
        End Get
        Set(value As String)
            Setter("ContactTitle", Value)
        End Set
    End Property
#End Region

#Region "ContactCompany Property method"

    ''' <summary>
    ''' Returns or sets the value of <see cref="ContactCompany"/>.
    ''' </summary>
    ''' <value>The value to set.</value>
    ''' <returns>The value requested.</returns>
    '''
    Public Overridable Property ContactCompany() As String Implements IAdvertisingMediaContact.ContactCompany
        Get
            Return Getter("ContactCompany")
        End Get
        Set(value As String)
            Setter("ContactCompany", Value)
        End Set
    End Property
#End Region

#Region "ContactPhone Property method"

    ''' <summary>
    ''' Returns or sets the value of <see cref="ContactPhone"/>.
    ''' </summary>
    ''' <value>The value to set.</value>
    ''' <returns>The value requested.</returns>
    '''
    Public Overridable Property ContactPhone() As String Implements IAdvertisingMediaContact.ContactPhone
        Get
            Return Getter("ContactPhone")
        End Get
        Set(value As String)
            Setter("ContactPhone", Value)
        End Set
    End Property
#End Region

#Region "ContactFax Property method"

    ''' <summary>
    ''' Returns or sets the value of <see cref="ContactFax"/>.
    ''' </summary>
    ''' <value>The value to set.</value>
    ''' <returns>The value requested.</returns>
    '''
    Public Overridable Property ContactFax() As String Implements IAdvertisingMediaContact.ContactFax
        Get
            Return Getter("ContactFax")
        End Get
        Set(value As String)
            Setter("ContactFax", Value)
        End Set
    End Property
#End Region

#Region "ContactEmailAddress Property method"

    ''' <summary>
    ''' Returns or sets the value of <see cref="ContactEmailAddress"/>.
    ''' </summary>
    ''' <value>The value to set.</value>
    ''' <returns>The value requested.</returns>
    '''
    Public Overridable Property ContactEmailAddress() As String Implements IAdvertisingMediaContact.ContactEmailAddress
        Get
            Return Getter("ContactEmailAddress")
        End Get
        Set(value As String)
            Setter("ContactEmailAddress", Value)
        End Set
    End Property
#End Region

#Region "AddedBy Property method"

    ''' <summary>
    ''' Returns the value of <see cref="AddedBy"/>.
    ''' </summary>
    ''' <returns>The value requested.</returns>
    '''
    Public Overridable ReadOnly Property AddedBy() As String Implements IAdvertisingMediaContact.AddedBy
        Get
            ' The audit fields AddedBy, AddedOn, ChangedBy and ChangedOn and the ConcurrencyId
            ' field have no setter, so they can only be read through this class.
            Return Getter("AddedBy")
        End Get
    End Property
#End Region

#Region "AddedOn Property method"

    ''' <summary>
    ''' Returns the value of <see cref="AddedOn"/>.
    ''' </summary>
    ''' <returns>The value requested.</returns>
    '''
    Public Overridable ReadOnly Property AddedOn() As Date Implements IAdvertisingMediaContact.AddedOn
        Get
            Return Getter("AddedOn")
        End Get
    End Property
#End Region

#Region "ChangedBy Property method"

    ''' <summary>
    ''' Returns the value of <see cref="ChangedBy"/>.
    ''' </summary>
    ''' <returns>The value requested.</returns>
    '''
    Public Overridable ReadOnly Property ChangedBy() As String Implements IAdvertisingMediaContact.ChangedBy
        Get
            Return Getter("ChangedBy")
        End Get
    End Property
#End Region

#Region "ChangedOn Property method"

    ''' <summary>
    ''' Returns the value of <see cref="ChangedOn"/>.
    ''' </summary>
    ''' <returns>The value requested.</returns>
    '''
    Public Overridable ReadOnly Property ChangedOn() As Date Implements IAdvertisingMediaContact.ChangedOn
        Get
            Return Getter("ChangedOn")
        End Get
    End Property
#End Region

#Region "ConcurrencyId Property method"

    ''' <summary>
    ''' Returns the value of <see cref="ConcurrencyId"/>.
    ''' </summary>
    ''' <returns>The value requested.</returns>
    '''
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IAdvertisingMediaContact.ConcurrencyId
        Get
            Return Getter("ConcurrencyId")
        End Get
    End Property
#End Region

#Region "MediaCode Property method"

    ''' <summary>
    ''' Returns or sets the value of <see cref="MediaCode"/>.
    ''' </summary>
    ''' <value>The value to set.</value>
    ''' <returns>The value requested.</returns>
    '''
    Public Overridable Property MediaCode() As String Implements IAdvertisingMediaContact.MediaCode
        Get
            Return Getter("MediaCode")
        End Get
        Set(value As String)
            Setter("MediaCode", Value)
        End Set
    End Property
#End Region


#End Region

#Region "Shared Methods"

    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim Descriptors() As Attribute
        ' The order of these names is the order passed to Sort. Each name must match a property
        ' name exactly, and a property added to the class or interface must also be added here to
        ' take its place in the list.
        Dim Properties() As String = {"MediaContactId", "OrganizationId", "OrganizationUnitId", "ContactTypeCode", "ContactName", "ContactTitle", _
                                      "ContactCompany", "ContactPhone", "ContactFax", "ContactEmailAddress", "AddedBy", "AddedOn", _
                                      "ChangedBy", "ChangedOn", "ConcurrencyId", "MediaCode"}

        ' Only properties marked Bindable(True) are returned, so a property without that attribute
        ' stays out of data-bound screens even if it is named above.
        Descriptors = {New BindableAttribute(True)}

        ' The descriptors come from the type App maps IAdvertisingMediaContact to, not from this
        ' class by name. A type registered in its place for the interface supplies the properties.
        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IAdvertisingMediaContact)), Descriptors).Sort(Properties)
    End Function
#End Region

End Class

End Namespace
