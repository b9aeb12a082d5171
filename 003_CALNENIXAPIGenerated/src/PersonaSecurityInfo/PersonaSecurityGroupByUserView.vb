' Presents one row of a per-user group listing as a read-only business object. Each property reads
' a named value through the inherited Getter and converts it to its declared type with CType, so
' nothing here changes the row. The constructors only forward to BusinessObject, which holds the
' container, row and schema state that the getters read from. ContainerType links each row to
' PersonaSecurityGroupByUserViewList. The shared PropertyDescriptors supplies the bindable
' properties in a fixed column order.
Imports CALNENIX.API.PersonaSecurityInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Shared.CALNENIXAttributes
Imports System.ComponentModel
Imports System.Reflection

Imports CALNENIX.API.Core

Imports CALNENIX.API.Interfaces


Namespace PersonaSecurityInfo

    ''' <summary>
    ''' Every property is Overridable and ReadOnly, so a subclass may change how a value is read,
    ''' but no caller can assign one through this type.
    ''' </summary>
    <Serializable(), Description("Persona Security Group By User View")> _
    Public Class PersonaSecurityGroupByUserView
        Inherits BusinessObject
        Implements IPersonaSecurityGroupByUserView
        ''' <summary>
        ''' The parameterless form leaves all setup to BusinessObject and supplies no container or
        ''' row.
        ''' </summary>
        Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Binds the object to its owning collection and passes Nothing as the row, unlike the
        ''' overload below, which hands over an existing DataRow.
        ''' </summary>
        Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Wraps an already loaded DataRow together with its owning collection; both go to the base
        ''' unchanged.
        ''' </summary>
        Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from a schema alone, with no container or row.
        ''' </summary>
        Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
        ''' <summary>
        ''' This is the deserialization constructor signature; forwarding it keeps restoring the
        ''' object's state inside BusinessObject.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                          ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Container type
        ''' </summary>
        ''' <value>Type of the list that contains this object</value>
        ''' <returns>Type of the list that contains this object</returns>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                ' Points at the list type rather than this item type, so code that asks an item
                ' for its container gets PersonaSecurityGroupByUserViewList.
                Return GetType(PersonaSecurityGroupByUserViewList)
            End Get
        End Property
        Public Overridable ReadOnly Property UserId() As String _
                   Implements API.PersonaSecurityInfo.IPersonaSecurityGroupByUserView.UserId
            Get
                ' Getter is keyed by the property name as a string, so renaming a property without
                ' changing the matching key breaks the lookup; a Nothing from Getter comes back as
                ' Nothing for String properties.
                Return CType(Getter("UserId"), String)
            End Get
        End Property
        Public Overridable ReadOnly Property GroupId() As String _
                   Implements API.PersonaSecurityInfo.IPersonaSecurityGroupByUserView.GroupId
            Get
                Return CType(Getter("GroupId"), String)
            End Get
        End Property
        Public Overridable ReadOnly Property GroupName() As String _
                   Implements API.PersonaSecurityInfo.IPersonaSecurityGroupByUserView.GroupName
            Get
                Return CType(Getter("GroupName"), String)
            End Get
        End Property
        Public Overridable ReadOnly Property GroupDescription() As String _
                   Implements API.PersonaSecurityInfo.IPersonaSecurityGroupByUserView.GroupDescription
            Get
                Return CType(Getter("GroupDescription"), String)
            End Get
        End Property
        Public Overridable ReadOnly Property ActiveFlag() As System.Boolean _
                   Implements API.PersonaSecurityInfo.IPersonaSecurityGroupByUserView.ActiveFlag
            Get
                ' Flag properties convert with CType to Boolean, so a Nothing from Getter reads as
                ' False; a value that CType cannot convert raises InvalidCastException.
                Return CType(Getter("ActiveFlag"), System.Boolean)
            End Get
        End Property
        Public Overridable ReadOnly Property UseApplicationDesignerFlag() As System.Boolean _
                   Implements API.PersonaSecurityInfo.IPersonaSecurityGroupByUserView.UseApplicationDesignerFlag
            Get
                Return CType(Getter("UseApplicationDesignerFlag"), System.Boolean)
            End Get
        End Property
        Public Overridable ReadOnly Property UseDbDesignerFlag() As System.Boolean _
                   Implements API.PersonaSecurityInfo.IPersonaSecurityGroupByUserView.UseDbDesignerFlag
            Get
                Return CType(Getter("UseDbDesignerFlag"), System.Boolean)
            End Get
        End Property
        Public Overridable ReadOnly Property UseToolbarDesignerFlag() As System.Boolean _
                   Implements API.PersonaSecurityInfo.IPersonaSecurityGroupByUserView.UseToolbarDesignerFlag
            Get
                Return CType(Getter("UseToolbarDesignerFlag"), System.Boolean)
            End Get
        End Property
        Public Overridable ReadOnly Property PublishScreensFlag() As System.Boolean _
                   Implements API.PersonaSecurityInfo.IPersonaSecurityGroupByUserView.PublishScreensFlag
            Get
                Return CType(Getter("PublishScreensFlag"), System.Boolean)
            End Get
        End Property
        Public Overridable ReadOnly Property AddedBy() As String _
                   Implements API.PersonaSecurityInfo.IPersonaSecurityGroupByUserView.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property
        Public Overridable ReadOnly Property AddedOn() As System.DateTime _
                   Implements API.PersonaSecurityInfo.IPersonaSecurityGroupByUserView.AddedOn
            Get
                ' If Getter returns Nothing, CType to DateTime yields DateTime.MinValue rather
                ' than failing.
                Return CType(Getter("AddedOn"), System.DateTime)
            End Get
        End Property
        Public Overridable ReadOnly Property ChangedBy() As String _
                   Implements API.PersonaSecurityInfo.IPersonaSecurityGroupByUserView.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property
        Public Overridable ReadOnly Property ChangedOn() As System.DateTime _
                   Implements API.PersonaSecurityInfo.IPersonaSecurityGroupByUserView.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), System.DateTime)
            End Get
        End Property
        Public Overridable ReadOnly Property ConcurrencyId() As Long _
                   Implements API.PersonaSecurityInfo.IPersonaSecurityGroupByUserView.ConcurrencyId
            Get
                ' If Getter returns Nothing, CType to Long gives 0.
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property
        Public Overridable ReadOnly Property OrganizationId() As String _
                   Implements API.PersonaSecurityInfo.IPersonaSecurityGroupByUserView.OrganizationId
            Get
                Return CType(Getter("OrganizationId"), String)
            End Get
        End Property
        Public Overridable ReadOnly Property OrganizationUnitId() As String _
                   Implements API.PersonaSecurityInfo.IPersonaSecurityGroupByUserView.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
        End Property
        Public Overridable ReadOnly Property UseDebugToolsFlag() As System.Boolean _
                   Implements API.PersonaSecurityInfo.IPersonaSecurityGroupByUserView.UseDebugToolsFlag
            Get
                Return CType(Getter("UseDebugToolsFlag"), System.Boolean)
            End Get
        End Property
        Public Overridable ReadOnly Property UseStyleDesignerFlag() As System.Boolean _
                   Implements API.PersonaSecurityInfo.IPersonaSecurityGroupByUserView.UseStyleDesignerFlag
            Get
                Return CType(Getter("UseStyleDesignerFlag"), System.Boolean)
            End Get
        End Property
        Public Overridable ReadOnly Property UseWebDesignerFlag() As System.Boolean _
                   Implements API.PersonaSecurityInfo.IPersonaSecurityGroupByUserView.UseWebDesignerFlag
            Get
                Return CType(Getter("UseWebDesignerFlag"), System.Boolean)
            End Get
        End Property
        ''' <summary>
        ''' Shadows hides any PropertyDescriptors on BusinessObject, so this list is used when the
        ''' method is called through this type or found by name through reflection.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            ' VB array bounds are inclusive, so (18) gives 19 slots, indices 0 to 18, one for each
            ' name assigned below; adding a property means raising this bound as well.
            Dim orderList(18) As String
            Dim arrValues(0) As Attribute
            orderList(0) = "UserId"
            orderList(1) = "GroupId"
            orderList(2) = "GroupName"
            orderList(3) = "GroupDescription"
            orderList(4) = "ActiveFlag"
            orderList(5) = "UseApplicationDesignerFlag"
            orderList(6) = "UseDbDesignerFlag"
            orderList(7) = "UseToolbarDesignerFlag"
            orderList(8) = "PublishScreensFlag"
            orderList(9) = "AddedBy"
            orderList(10) = "AddedOn"
            orderList(11) = "ChangedBy"
            orderList(12) = "ChangedOn"
            orderList(13) = "ConcurrencyId"
            orderList(14) = "OrganizationId"
            orderList(15) = "OrganizationUnitId"
            orderList(16) = "UseDebugToolsFlag"
            orderList(17) = "UseStyleDesignerFlag"
            orderList(18) = "UseWebDesignerFlag"
            ' The attribute array has a single element, Bindable(True), and it is passed to
            ' TypeCache.GetProperties as its attribute argument.
            arrValues(0) = New System.ComponentModel.BindableAttribute(True)
            ' Resolves the concrete API type for the interface, fetches its descriptors with the
            ' attribute array, and then sorts them. PropertyDescriptorCollection.Sort puts the
            ' names in orderList first, in that order, followed by any other descriptors in the
            ' default order. For example, UserId comes first, and UseWebDesignerFlag is last among
            ' the named ones.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IPersonaSecurityGroupByUserView)), arrValues).Sort(orderList)
        End Function
    End Class
End Namespace
