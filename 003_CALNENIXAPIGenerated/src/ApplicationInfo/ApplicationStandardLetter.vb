' Wraps one standard letter record as a business object whose properties mostly read and write
' values by field name through the inherited Getter and Setter. Code-valued fields (letter type,
' view name, subsystem) are exposed both as ICode objects and as string twins that resolve text
' through the current code's List. Audit and concurrency fields are read-only here, while
' CanChangeFile and FullLocalPath live in plain fields rather than the field store. The three file
' operations only throw NotImplementedException, so working versions must come from an override.
' PropertyDescriptors supplies the bindable properties of the interface's API type in a fixed
' display order.
#Region " Imports "

Imports CALNENIX.Shared
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.ApplicationInfo

#End Region 'Imports

Namespace ApplicationInfo
    ''' <summary>
    ''' Marking the class serializable goes with the constructor that takes SerializationInfo and
    ''' StreamingContext, which rebuilds the object from serialized data.
    ''' </summary>
    <Serializable>
    <System.ComponentModel.Description("Application Standard Letter")>
    Public Class ApplicationStandardLetter
        Inherits BusinessObject
        Implements CALNENIX.API.ApplicationInfo.IApplicationStandardLetter

        '
        ' Constructor Code
        '

#Region " Constructors "

        ''' <summary>
        ''' Every constructor overload passes its arguments unchanged to BusinessObject, so how an
        ''' empty, contained, row-backed or schema-based object is set up is decided there.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal Info As Runtime.Serialization.SerializationInfo, ByVal Context As Runtime.Serialization.StreamingContext)
            MyBase.New(Info, Context)
        End Sub

#End Region 'Constructors


        '
        ' Class Specific Code
        '

#Region " Properties "

        ''' <summary>
        ''' Names ApplicationStandardLetters as the collection type for this object, which matches
        ''' the container that several constructors accept.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type Implements IBusinessObject.ContainerType
            Get
                Return GetType(ApplicationStandardLetters)
            End Get
        End Property

        Public Overridable Property LetterTypeCode() As ICode Implements IApplicationStandardLetter.LetterTypeCode
            Get
                Return CType(Getter("LetterTypeCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("LetterTypeCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Reads the same LetterTypeCode field as a String by calling Getter with a second argument
        ''' of True. The setter looks the text up through List on the code object currently held and
        ''' stores the resulting code, so LetterTypeCode must already hold a code before this setter
        ''' runs.
        ''' </summary>
        Public Property LetterTypeCodeString() As String
            Get
                Return CType(Getter("LetterTypeCode", True), String)
            End Get
            Set(ByVal Value As String)
                LetterTypeCode = LetterTypeCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property FileName() As String Implements IApplicationStandardLetter.FileName
            Get
                Return CType(Getter("FileName"), String)
            End Get
            Set(ByVal Value As String)
                Setter("FileName", Value)
            End Set
        End Property

        Public Overridable Property LetterDescription() As String Implements IApplicationStandardLetter.LetterDescription
            Get
                Return CType(Getter("LetterDescription"), String)
            End Get
            Set(ByVal Value As String)
                Setter("LetterDescription", Value)
            End Set
        End Property

        Public Overridable Property ActiveFlag() As Boolean Implements IApplicationStandardLetter.ActiveFlag
            Get
                Return CType(Getter("ActiveFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("ActiveFlag", Value)
            End Set
        End Property

        Public Overridable Property PersonalizedFlag() As Boolean Implements IApplicationStandardLetter.PersonalizedFlag
            Get
                Return CType(Getter("PersonalizedFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("PersonalizedFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setter here, so this
        ''' class can only read them.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId() As Long
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        ''' <summary>
        ''' CustomerActivities is read-only and is left out of the PropertyDescriptors ordering
        ''' list.
        ''' </summary>
        Public Overridable ReadOnly Property CustomerActivities() As ICustomerActivities Implements IApplicationStandardLetter.CustomerActivities
            Get
                Return CType(Getter("CustomerActivities"), ICustomerActivities)
            End Get
        End Property

        ''' <summary>
        ''' LetterId is not tied to the interface by an Implements clause, unlike most other stored
        ''' properties, but it still appears in the binding order.
        ''' </summary>
        Public Overridable Property LetterId() As String
            Get
                Return CType(Getter("LetterId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("LetterId", Value)
            End Set
        End Property


#End Region 'Properties

        ''' <summary>
        ''' Code to retrun whether the file can be changed
        ''' </summary>
        Friend _CanChangeFile As Boolean
        ''' <summary>
        ''' The value comes from a Friend field that nothing in this class assigns, so it stays
        ''' False unless code in the same assembly sets it.
        ''' </summary>
        Public Overridable ReadOnly Property CanChangeFile As Boolean Implements IApplicationStandardLetter.CanChangeFile
            Get
                Return _CanChangeFile
            End Get
        End Property

#Region " Properties "

        Public Overridable Property ViewName() As ICode Implements IApplicationStandardLetter.ViewName
            Get
                Return CType(Getter("ViewName"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("ViewName", Value)
            End Set
        End Property

        ''' <summary>
        ''' Works the same way as LetterTypeCodeString: it reads ViewName as a String, and the
        ''' setter resolves text through the List of the ViewName code currently held.
        ''' </summary>
        Public Property ViewNameString() As String
            Get
                Return CType(Getter("ViewName", True), String)
            End Get
            Set(ByVal Value As String)
                ViewName = ViewName.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property OrganizationUnitId() As String Implements IApplicationStandardLetter.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationId() As String Implements IApplicationStandardLetter.OrganizationId
            Get
                Return CType(Getter("OrganizationId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property Subsystem() As ICode Implements IApplicationStandardLetter.Subsystem
            Get
                Return CType(Getter("Subsystem"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("Subsystem", Value)
            End Set
        End Property

        ''' <summary>
        ''' Works the same way as the other string twins, so the Subsystem setter depends on a code
        ''' already being held.
        ''' </summary>
        Public Property SubsystemString() As String
            Get
                Return CType(Getter("Subsystem", True), String)
            End Get
            Set(ByVal Value As String)
                Subsystem = Subsystem.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property UpdateLastUsedAcsFlag() As Boolean Implements IApplicationStandardLetter.UpdateLastUsedAcsFlag
            Get
                Return CType(Getter("UpdateLastUsedAcsFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("UpdateLastUsedAcsFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' Declare the full path property for the application standard letter
        ''' </summary>
        Friend _FullLocalPath As String = String.Empty

        ''' <summary>
        ''' Kept in a field instead of going through Setter, so this path is not part of the field
        ''' store and starts as an empty string.
        ''' </summary>
        Public Overridable Property FullLocalPath As String Implements IApplicationStandardLetter.FullLocalPath
            Get
                Return _FullLocalPath
            End Get
            Set(ByVal Value As String)
                _FullLocalPath = Value
            End Set
        End Property

#End Region 'Properties

        ''' <summary>
        ''' DowloadFileForPreview, DeleteFileFromServer and UploadFileOnTheServer all throw here, so
        ''' any caller reaching this class directly gets NotImplementedException.
        ''' </summary>
        Public Overridable Function DowloadFileForPreview() As String Implements IApplicationStandardLetter.DowloadFileForPreview
            Throw New NotImplementedException(" DowloadFileForPreview is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function DeleteFileFromServer() As Boolean Implements IApplicationStandardLetter.DeleteFileFromServer
            Throw New NotImplementedException(" DeleteFileFromServer is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function UploadFileOnTheServer() As Boolean Implements IApplicationStandardLetter.UploadFileOnTheServer
            Throw New NotImplementedException(" UploadFileOnTheServer is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        '
        ' Method to return the properties for the binding control
        '
        Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

            ' A single BindableAttribute(True) is used as the filter, so only properties marked
            ' bindable are returned.
            Dim allAttributes(0) As Attribute
            allAttributes(0) = New ComponentModel.BindableAttribute(True)
            ' Properties are read from the API type that App maps to IApplicationStandardLetter,
            ' not from this class, so a type registered for the interface supplies the
            ' descriptors.
            Dim propertiesTobind As ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationStandardLetter)), allAttributes)
            ' Dim Propertylist(15) creates sixteen slots, indexes 0 to 15, and each one is filled
            ' below.
            Dim Propertylist(15) As String
            Propertylist(0) = "LetterTypeCode"
            Propertylist(1) = "FileName"
            Propertylist(2) = "LetterDescription"
            Propertylist(3) = "ActiveFlag"
            Propertylist(4) = "PersonalizedFlag"
            Propertylist(5) = "AddedBy"
            Propertylist(6) = "AddedOn"
            Propertylist(7) = "ChangedBy"
            Propertylist(8) = "ChangedOn"
            Propertylist(9) = "ConcurrencyId"
            Propertylist(10) = "LetterId"
            Propertylist(11) = "ViewName"
            Propertylist(12) = "OrganizationUnitId"
            Propertylist(13) = "OrganizationId"
            Propertylist(14) = "Subsystem"
            Propertylist(15) = "UpdateLastUsedAcsFlag"

            ' Sort puts the named properties first in the listed order, so for example
            ' LetterTypeCode comes before FileName and UpdateLastUsedAcsFlag comes last among
            ' them. Any bindable properties not named follow after them.
            Return propertiesTobind.Sort(Propertylist)

        End Function

    End Class

End Namespace
