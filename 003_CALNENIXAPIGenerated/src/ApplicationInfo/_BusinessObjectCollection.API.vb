' Represents one meta view record as a business object whose properties are all read and written
' by name through the base Getter and Setter, so each property is a typed wrapper around a named
' slot. ContainerType links the item to the ApplicationSfMapMetaViews collection. The view's
' columns are reached as a child collection through the same Getter. PropertyDescriptors gives
' data binding the bindable properties, with the listed fields first in a fixed order.
Imports CALNENIX.API.ApplicationInfo

Namespace ApplicationInfo

    <Serializable(), System.ComponentModel.Description("")>
    Public Class ApplicationSfMapMetaView
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaView

#Region " Constructors "
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Calls the same base constructor as the next overload, but passes Nothing as the row.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)


        End Sub


#End Region

        ''' <summary>
        ''' Returns a fixed type rather than anything read from the container, so it is the same for
        ''' every instance.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(ApplicationSfMapMetaViews)
            End Get
        End Property

#Region " Public Properties "
        Public Overridable Property Application() As String Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaView.Application
            Get
                ' Getter returns an untyped value that CType converts. If Getter yields Nothing,
                ' the result is Nothing for the string properties, False for the flag, and the
                ' zero value for the dates and ConcurrencyId.
                Return CType(Getter("Application"), String)
            End Get
            Set(ByVal Value As String)
                ' The string key is the only link between the getter, the setter and the stored
                ' field, so renaming a property means changing both strings.
                Setter("Application", Value)
            End Set
        End Property

        Public Overridable Property ModelName() As String Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaView.ModelName
            Get
                Return CType(Getter("ModelName"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ModelName", Value)
            End Set
        End Property

        Public Overridable Property Description() As String Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaView.Description
            Get
                Return CType(Getter("Description"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Description", Value)
            End Set
        End Property

        Public Overridable Property AvailableForQueryFlag() As Boolean Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaView.AvailableForQueryFlag
            Get
                Return CType(Getter("AvailableForQueryFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("AvailableForQueryFlag", Value)
            End Set
        End Property

        Public Overridable Property AddedBy() As String Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaView.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
            Set(ByVal Value As String)
                Setter("AddedBy", Value)
            End Set
        End Property

        Public Overridable Property AddedOn() As Date Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaView.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("AddedOn", Value)
            End Set
        End Property

        Public Overridable Property ChangedBy() As String Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaView.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ChangedBy", Value)
            End Set
        End Property

        Public Overridable Property ChangedOn() As Date Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaView.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("ChangedOn", Value)
            End Set
        End Property

        ''' <summary>
        ''' Typed Integer here, so CType narrows whatever value Getter returns.
        ''' </summary>
        Public Overridable Property ConcurrencyId() As Integer Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaView.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("ConcurrencyId", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property ApplicationSfMapMetaViewColumns() As CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaViewColumns Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaView.ApplicationSfMapMetaViewColumns
            Get
                ' There is no setter, so the child collection is always whatever Getter returns
                ' for this name.
                Return CType(Getter("ApplicationSfMapMetaViewColumns"), CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaViewColumns)
            End Get
        End Property
#End Region


#Region " Compact API Layout "

        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' A one-element attribute array holding Bindable(True) limits the results to bindable
            ' properties.
            Dim attributes(0) As System.Attribute
            attributes(0) = New System.ComponentModel.BindableAttribute(True)
            ' The properties are read from the concrete type mapped to the interface, not from
            ' this class, so a replacement type's properties are the ones used.
            Dim propDescriptors As System.ComponentModel.PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaView)), attributes)
            ' We need to sort the descriptors
            Dim OrderedPropDescriptors() As String = {
                "Application",
                "ModelName",
                "Description",
                "AvailableForQueryFlag",
                "AddedBy",
                "AddedOn",
                "ChangedBy",
                "ChangedOn",
                "ConcurrencyId"}

            ' Sort places the named properties first, in the listed order, and the rest after them
            ' in the default, usually alphabetical, order. ApplicationSfMapMetaViewColumns is not
            ' in the list, so it comes last if it is returned at all.
            Return propDescriptors.Sort(OrderedPropDescriptors)

        End Function
#End Region

    End Class


End Namespace
