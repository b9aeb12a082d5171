Imports CALNENIX.API.Core
Imports CALNENIX.API.AbstractInfo

Namespace AbstractInfo
  ''' <summary>
  ''' One row of the file type control table. Every Getter and Setter key must equal a property name
  ''' in the collection's schema.
  ''' </summary>
  <Serializable()> _
  <System.ComponentModel.Description("Abstract Call Submission Type File Type Control")> _
  Public Class AbstractCallSubmissionTypeFileTypeControl
    Inherits BusinessObject
    Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControl

#Region "Constructors"

    Public Sub New()

      MyBase.New()

    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)

      ' No DataRow is supplied, so this item starts without backing row data.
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

#Region "Public Properties Needed"

    Public Overrides ReadOnly Property ContainerType() As Type

      Get

        ' Names the collection type that holds these items.
        Return GetType(AbstractCallSubmissionTypeFileTypeControls)

      End Get

    End Property

#End Region

#Region "Properties"

    ''' <summary>
    ''' Gets/Sets the Abstract Call Submission Type File Type Control Id value for this Abstract Call Submission Type File Type Control object
    ''' </summary>
    Public Overridable Property AbstractCallSubmissionTypeFileTypeControlId() As Long Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControl.AbstractCallSubmissionTypeFileTypeControlId
      Get
        ' Schema key "AbstractCallSubmissionTypeFileTypeControlId". Renaming it in the schema
        ' without changing it here breaks this property.
        Return CType(Getter("AbstractCallSubmissionTypeFileTypeControlId"), Long)

      End Get
      Set(ByVal Value As Long)

        Setter("AbstractCallSubmissionTypeFileTypeControlId", Value)

      End Set
    End Property

    ''' <summary>
    ''' Gets/Sets the Organization Id value for this Abstract Call Submission Type File Type Control object
    ''' </summary>
    Public Overridable Property OrganizationId() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControl.OrganizationId
      Get
        Return CType(Getter("OrganizationId"), String)

      End Get
      Set(ByVal Value As String)

        Setter("OrganizationId", Value)

      End Set
    End Property

    ''' <summary>
    ''' Gets/Sets the Organization Unit Id value for this Abstract Call Submission Type File Type Control object
    ''' </summary>
    Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControl.OrganizationUnitId
      Get
        Return CType(Getter("OrganizationUnitId"), String)

      End Get
      Set(ByVal Value As String)

        Setter("OrganizationUnitId", Value)

      End Set
    End Property

    ''' <summary>
    ''' Gets/Sets the Abstract Call Code value for this Abstract Call Submission Type File Type Control object
    ''' </summary>
    Public Overridable Property AbstractCallCode() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControl.AbstractCallCode
      Get
        Return CType(Getter("AbstractCallCode"), String)

      End Get
      Set(ByVal Value As String)

        Setter("AbstractCallCode", Value)

      End Set
    End Property

    ''' <summary>
    ''' Gets/Sets the Submission Type Code value for this Abstract Call Submission Type File Type Control object
    ''' </summary>
    Public Overridable Property SubmissionTypeCode() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControl.SubmissionTypeCode
      Get
        Return CType(Getter("SubmissionTypeCode"), String)

      End Get
      Set(ByVal Value As String)

        Setter("SubmissionTypeCode", Value)

      End Set
    End Property

    Public Overridable Property FileTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControl.FileTypeCode
      Get

        Return CType(Getter("FileTypeCode"), CALNENIX.API.Core.ICode)

      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)

        Setter("FileTypeCode", Value)

      End Set
    End Property

    Public Property FileTypeCodeString() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControl.FileTypeCodeString
      Get

        ' The True argument asks Getter for the code's string form instead of the ICode object.
        Return CType(Getter("FileTypeCode", True), String)

      End Get
      Set(ByVal Value As String)

        ' Looks the value up in the current code's List, so FileTypeCode must already return an
        ' object before this setter is used.
        FileTypeCode = FileTypeCode.List.Item(Value).ToCodeObject()

      End Set
    End Property

    ''' <summary>
    ''' Gets the Added On value for this Abstract Call Submission Type File Type Control object
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControl.AddedOn
      Get
        ' Audit values are exposed only as getters, so callers cannot set them through this class.
        Return CType(Getter("AddedOn"), Date)

      End Get

    End Property

    ''' <summary>
    ''' Gets the Added By value for this Abstract Call Submission Type File Type Control object
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControl.AddedBy
      Get
        Return CType(Getter("AddedBy"), String)

      End Get

    End Property

    ''' <summary>
    ''' Gets the Changed On value for this Abstract Call Submission Type File Type Control object
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControl.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), Date)

      End Get

    End Property

    ''' <summary>
    ''' Gets the Changed By value for this Abstract Call Submission Type File Type Control object
    ''' </summary>
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControl.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)

      End Get

    End Property

    ''' <summary>
    ''' Gets the Concurrency Id value for this Abstract Call Submission Type File Type Control object
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeFileTypeControl.ConcurrencyId
      Get
        Return CType(Getter("ConcurrencyId"), Long)

      End Get

    End Property

#End Region

    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      ' New String(10) creates 11 slots, numbered 0 to 10, one for each name below. Adding a
      ' property means raising the bound.
      Dim PropertyDescriptorNames As String() = New String(10) {}
      Dim Attributes(0) As Attribute

      PropertyDescriptorNames(0) = "AbstractCallSubmissionTypeFileTypeControlId"
      PropertyDescriptorNames(1) = "OrganizationId"
      PropertyDescriptorNames(2) = "OrganizationUnitId"
      PropertyDescriptorNames(3) = "AbstractCallCode"
      PropertyDescriptorNames(4) = "SubmissionTypeCode"
      PropertyDescriptorNames(5) = "FileTypeCode"
      PropertyDescriptorNames(6) = "AddedOn"
      PropertyDescriptorNames(7) = "AddedBy"
      PropertyDescriptorNames(8) = "ChangedOn"
      PropertyDescriptorNames(9) = "ChangedBy"
      PropertyDescriptorNames(10) = "ConcurrencyId"

      ' Only properties carrying BindableAttribute(True) are returned.
      Attributes(0) = New System.ComponentModel.BindableAttribute(True)
      Dim Retval As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IAbstractCallSubmissionTypeFileTypeControl)), Attributes)

      ' Orders the descriptors as listed in PropertyDescriptorNames.
      Return Retval.Sort(PropertyDescriptorNames)

    End Function

  End Class

End Namespace
