' Represents one award program record as a business object. Most of its values are kept in the
' base class field store and are read and written by name through Getter and Setter, so each
' property name must match the key it passes. A few settings (IgnoreDetailsValidation,
' FullLocalPath, ImageResizeCode) are held in ordinary fields instead. ContainerType ties the
' object to its AwardProgramMasters collection, and PropertyDescriptors gives data binding a fixed
' column order. The image resource methods throw on every call and need a subclass override to
' work.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Collections.ObjectModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.AwardInfo

Namespace AwardInfo
''' <summary>
''' The deserialization constructor below pairs with this attribute, so restoring a serialized
''' instance goes through the base class rather than plain field copying.
''' </summary>
<Serializable()> _
<Description("Award Program Master")> _
Public Class AwardProgramMaster
        Inherits BusinessObject
        Implements IAwardProgramMaster

    ''' <summary>
    ''' These three fields sit outside the Getter/Setter store. Every new instance starts with False
    ''' or an empty string, whichever constructor is used.
    ''' </summary>
    Friend _IgnoreDetailsValidation As Boolean
    Friend _FullLocalPath As String = String.Empty
    Friend _ImageResizeCode As String = String.Empty

    '*******************************************************************************
    '
    ' Constructor - Create a Instance 
    '
    '*******************************************************************************
    Public Sub New()
        MyBase.new()
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Passing Nothing for the row links the object to a collection before it has any data row.
        MyBase.new(Container, Nothing)
    End Sub
    ''' <summary>
    ''' Wraps an existing DataRow, so the stored properties read that row's columns through Getter.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.new(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As ISchema)
        MyBase.new(Schema)
    End Sub
    ''' <summary>
    ''' This is the standard .NET ISerializable constructor signature, and it hands the stored state
    ''' straight to the base class.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.new(info, context)
    End Sub

    '*******************************************************************************
    '
    ' ContainerType - Overload to provide the System.Type of the collection 
    ' for this business object.
    '
    '*******************************************************************************
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            ' Reports the collection class that holds instances of this type, so the base class
            ' can build or check the right container.
            Return GetType(AwardProgramMasters)
        End Get
    End Property

    '*******************************************************************************
    '
    ' Business Object Properties
    '
    '*******************************************************************************
    Public Overridable Property OrganizationId() As String _
            Implements IAwardProgramMaster.OrganizationId
        Get
            ' Getter returns Object, and CType narrows it to String. A Nothing value stays Nothing
            ' rather than becoming an empty string.
            Return CType(Getter("OrganizationId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property
    Public Overridable Property OrganizationUnitId() As String _
            Implements IAwardProgramMaster.OrganizationUnitId
        Get
            Return CType(Getter("OrganizationUnitId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property
    Public Overridable Property AwardProgramId() As System.Int64 _
            Implements IAwardProgramMaster.AwardProgramId
        Get
            ' For value types such as Int64, CType turns a Nothing result into 0. An unset
            ' AwardProgramId therefore reads as 0, not as an error.
            Return CType(Getter("AwardProgramId"), System.Int64)
        End Get
        Set(ByVal Value As System.Int64)
            Setter("AwardProgramId", Value)
        End Set
    End Property
    Public Overridable Property AwardsProgramName() As String _
            Implements IAwardProgramMaster.AwardsProgramName
        Get
            Return CType(Getter("AwardsProgramName"), String)
        End Get
        Set(ByVal Value As String)
            Setter("AwardsProgramName", Value)
        End Set
    End Property
    Public Overridable Property AwardProgramTypeCode() As ICode _
            Implements IAwardProgramMaster.AwardProgramTypeCode
        Get
            ' Returns the code as an ICode object. The String companion property below exposes the
            ' same stored key as text.
            Return CType(Getter("AwardProgramTypeCode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Setter("AwardProgramTypeCode", Value)
        End Set
    End Property
    Public Property AwardProgramTypeCodeString() As String
        Get
            ' Reads the same "AwardProgramTypeCode" key, but uses the two-argument Getter with
            ' True and casts to String, so it returns the text form instead of the ICode object.
            Return CType(Getter("AwardProgramTypeCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' Looks up Value in the List of the current code object and assigns the resulting code
            ' object back. This needs AwardProgramTypeCode to already return an object, because a
            ' member call on Nothing throws NullReferenceException.
            AwardProgramTypeCode = AwardProgramTypeCode.List(Value).ToCodeObject
        End Set
    End Property
    Public Overridable Property ActiveFlag() As System.Boolean _
            Implements IAwardProgramMaster.ActiveFlag
        Get
            Return CType(Getter("ActiveFlag"), System.Boolean)
        End Get
        Set(ByVal Value As System.Boolean)
            Setter("ActiveFlag", Value)
        End Set
    End Property
    Public Overridable Property WebEnabledFlag() As System.Boolean _
            Implements IAwardProgramMaster.WebEnabledFlag
        Get
            Return CType(Getter("WebEnabledFlag"), System.Boolean)
        End Get
        Set(ByVal Value As System.Boolean)
            Setter("WebEnabledFlag", Value)
        End Set
    End Property
    Public Overridable Property WebShortDescription() As String _
            Implements IAwardProgramMaster.WebShortDescription
        Get
            Return CType(Getter("WebShortDescription"), String)
        End Get
        Set(ByVal Value As String)
            Setter("WebShortDescription", Value)
        End Set
    End Property
    Public Overridable Property WebLongDescription() As String _
            Implements IAwardProgramMaster.WebLongDescription
        Get
            Return CType(Getter("WebLongDescription"), String)
        End Get
        Set(ByVal Value As String)
            Setter("WebLongDescription", Value)
        End Set
    End Property
    Public Overridable Property ResourceId() As System.Int64 _
            Implements IAwardProgramMaster.ResourceId
        Get
            Return CType(Getter("ResourceId"), System.Int64)
        End Get
        Set(ByVal Value As System.Int64)
            Setter("ResourceId", Value)
        End Set
    End Property
    Public Overridable ReadOnly Property AddedBy() As String _
            Implements IAwardProgramMaster.AddedBy
        Get
            ' AddedBy, AddedOn, ChangedBy and ChangedOn have no setter, so callers can only see
            ' whatever the stored data already holds.
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property
    Public Overridable ReadOnly Property AddedOn() As Date _
            Implements IAwardProgramMaster.AddedOn
        Get
            Return CType(Getter("AddedOn"), Date)
        End Get
    End Property
    Public Overridable ReadOnly Property ChangedBy() As String _
            Implements IAwardProgramMaster.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property
    Public Overridable ReadOnly Property ChangedOn() As Date _
            Implements IAwardProgramMaster.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), Date)
        End Get
    End Property
    Public Overridable ReadOnly Property ConcurrencyId() As System.Int64 _
            Implements IAwardProgramMaster.ConcurrencyId
        Get
            ' ConcurrencyId is read-only as well, so code outside the base class cannot change the
            ' stored value.
            Return CType(Getter("ConcurrencyId"), System.Int64)
        End Get
    End Property
    Public Overridable Property AwardsProgramCode() As String _
            Implements IAwardProgramMaster.AwardsProgramCode
        Get
            Return CType(Getter("AwardsProgramCode"), String)
        End Get
        Set(ByVal Value As String)
            Setter("AwardsProgramCode", Value)
        End Set
    End Property
    Public Overridable ReadOnly Property Details() As IAwardPrograms _
            Implements IAwardProgramMaster.Details
        Get
            ' The property is read-only, so callers cannot replace the Details reference, but they
            ' still get the collection object Getter returns.
            Return CType(Getter("Details"), IAwardPrograms)
        End Get
    End Property
    Public Overridable Property IgnoreDetailsValidation() As Boolean _
            Implements IAwardProgramMaster.IgnoreDetailsValidation
        Get
            ' This value is held in _IgnoreDetailsValidation rather than in the Getter/Setter
            ' store.
            Return _IgnoreDetailsValidation
        End Get
        Set(ByVal Value As Boolean)
            _IgnoreDetailsValidation = Value
        End Set
    End Property
    '*******************************************************************************
    '
    ' Concrete Properties
    '
    '*******************************************************************************
    Public Overridable ReadOnly Property ResourceInfo() As IApplicationResource _
            Implements IAwardProgramMaster.ResourceInfo
        Get
            ' Fetched by name through Getter like the stored fields, but with no setter.
            Return CType(Getter("ResourceInfo"), IApplicationResource)
        End Get
    End Property
    Public Overridable Property FullLocalPath() As String _
            Implements IAwardProgramMaster.FullLocalPath
        Get
            ' Backed by _FullLocalPath, which starts as String.Empty and is never set through
            ' Setter.
            Return _FullLocalPath
        End Get
        Set(ByVal Value As String)
            _FullLocalPath = Value
        End Set
    End Property
    Public Overridable Property ImageResizeCode() As String _
            Implements IAwardProgramMaster.ImageResizeCode
        Get
            ' Backed by _ImageResizeCode, which starts as String.Empty.
            Return _ImageResizeCode
        End Get
        Set(ByVal Value As String)
            _ImageResizeCode = Value
        End Set
    End Property
    ''' <summary>
    ''' Every call throws NotImplementedException. A working version must come from a class that
    ''' overrides this Overridable member.
    ''' </summary>
    Public Overridable Sub DeleteImageResource() _
            Implements IAwardProgramMaster.DeleteImageResource
        'NOTE :  DeleteImageResource is not implemeted in the generated layer. 
        '        Please use the base layer method. 
        Throw New NotImplementedException( _
            " DeleteImageResource is not implemeted in the generated layer." & _
            "  Please use the base layer method.")
    End Sub

    '*******************************************************************************
    '
    ' Concrete Methods
    '
    '*******************************************************************************
    Public Overridable Sub AddImageResource(ByVal FilePath As String) Implements API.AwardInfo.IAwardProgramMaster.AddImageResource
        'NOTE :  AddImageResource is not implemeted in the generated layer. 
        '        Please use the base layer method. 
        Throw New NotImplementedException( _
            " AddImageResource is not implemeted in the generated layer." & _
            "  Please use the base layer method.")
    End Sub
    ''' <summary>
    ''' Builds the descriptor set that data binding uses for this type, ordered to match the Props
    ''' list.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' Props(15) declares sixteen slots, indices 0 through 15, one for each name assigned
        ' below.
        Dim Props(15) As String
        ' A one-element array, because only the Bindable filter is applied.
        Dim Attrs(0) As Attribute
        Dim PDC As PropertyDescriptorCollection


        ' The order of these assignments sets the column order. OrganizationId comes first and
        ' AwardsProgramCode last.
        Props(0) = "OrganizationId"
        Props(1) = "OrganizationUnitId"
        Props(2) = "AwardProgramId"
        Props(3) = "AwardsProgramName"
        Props(4) = "AwardProgramTypeCode"
        Props(5) = "ActiveFlag"
        Props(6) = "WebEnabledFlag"
        Props(7) = "WebShortDescription"
        Props(8) = "WebLongDescription"
        Props(9) = "ResourceId"
        Props(10) = "AddedBy"
        Props(11) = "AddedOn"
        Props(12) = "ChangedBy"
        Props(13) = "ChangedOn"
        Props(14) = "ConcurrencyId"
        Props(15) = "AwardsProgramCode"

        ' BindableAttribute(True) limits the result to properties marked bindable.
        Attrs(0) = New BindableAttribute(True)
        ' Properties come from the type returned by GetAPITypeForInterface for
        ' IAwardProgramMaster, not from GetType of this class directly.
        PDC = App.TypeCache.GetProperties( _
            GetAPITypeForInterface(GetType(IAwardProgramMaster)), Attrs)

        ' PropertyDescriptorCollection.Sort(String()) returns a new collection with the named
        ' descriptors first, in array order. Any other descriptors follow, sorted by name.
        Return PDC.Sort(Props)
    End Function

End Class
End Namespace
