' A read-only business object for a lock box file: it exposes organization, organization unit and
' file ids plus two related holding-master collections. Each property reads its value by name
' through the inherited Getter. ContainerType ties the object to LockBoxFileListViewList. The
' shared PropertyDescriptors builds the bindable property list for the type registered against
' ILockBoxFileListView, in a fixed key order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.LockBoxInfo

Namespace LockBoxInfo
    <System.Serializable()>
    <System.ComponentModel.Description("Lock Box File List View")>
    Public Class LockBoxFileListView
        Inherits BusinessObject
        Implements ILockBoxFileListView

#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates an object owned by a collection but with no backing row; Nothing is passed to
        ''' the base as the row.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.new(Schema)
        End Sub

        ''' <summary>
        ''' Serialization constructor, which hands info and context to the base so a serialized
        ''' object can be rebuilt.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
        End Sub

#End Region

        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' Tells the base class which collection type holds these objects.
                Return GetType(LockBoxFileListViewList)
            End Get
        End Property

#Region "Statics"
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim props As System.ComponentModel.PropertyDescriptorCollection
            ' A single filter attribute, so only properties marked Bindable(True) are returned.
            Dim attrs(0) As Attribute
            Dim columns(2) As String
            columns(0) = "OrganizationId"
            columns(1) = "OrganizationUnitId"
            columns(2) = "FileId"
            attrs(0) = New System.ComponentModel.BindableAttribute(True)

            props = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ILockBoxFileListView)), attrs)

            ' Sort with a name array puts the three key columns first, in this order, and the
            ' remaining properties after them.
            Return props.Sort(columns)
        End Function
#End Region

#Region "Properties"
#Region "Declarations"

        ''' <summary>
        ''' Getter is called with the property's own name, and its result is converted implicitly to
        ''' the declared return type.
        ''' </summary>
        Public Overloads Overridable ReadOnly Property OrganizationId() As String Implements ILockBoxFileListView.OrganizationId
            Get
                Return Getter("OrganizationId")
            End Get
        End Property

        Public Overloads Overridable ReadOnly Property OrganizationUnitId() As String Implements ILockBoxFileListView.OrganizationUnitId
            Get
                Return Getter("OrganizationUnitId")
            End Get
        End Property

        Public Overloads Overridable ReadOnly Property FileId() As Long Implements ILockBoxFileListView.FileId
            Get
                Return Getter("FileId")
            End Get
        End Property

        Public Overloads Overridable ReadOnly Property LckHoldingMasters() As API.LockBoxInfo.ILockBoxHoldingMasters Implements API.LockBoxInfo.ILockBoxFileListView.LckHoldingMasters
            Get
                Return Getter("LckHoldingMasters")
            End Get
        End Property

        Public Overloads Overridable ReadOnly Property LockBoxHoldingMasterInfoViewList() As API.LockBoxInfo.ILockBoxHoldingMasterInfoViewList Implements API.LockBoxInfo.ILockBoxFileListView.LockBoxHoldingMasterInfoViewList
            Get
                Return Getter("LockBoxHoldingMasterInfoViewList")
            End Get
        End Property

#End Region
#End Region
    End Class
End Namespace
