Option Explicit On
Option Strict On
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace ApplicationInfo

#Region " ApplicationTypes Object "

    ''' <summary>
    ''' BusinessObject that holds Application Type data.
    ''' </summary>
    <Serializable()> _
    <Description("Application Type")> _
    Public Class ApplicationType
        Inherits BusinessObject
        Implements IApplicationType

#Region " Factory Methods "

        Public Sub New()
            ' Creates a new object with no container, row or schema.
            MyBase.New()
            ' Place any startup code here to execute only when the object is created the first time
            '  or is new.
            ' Do NOT run code here that should run only when the object is fetched from the database.
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Nothing is passed as the row, so this object is created without a backing DataRow
            ' even though it belongs to a container.
            MyBase.New(Container, Nothing)
            '  or is new.
            ' Do NOT run code here that should runonly when the object is fetched from the database.
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            ' The Row passed here backs the object, so this is the path used for objects read from
            ' the database.
            MyBase.New(Container, Row)
            '  or is new.
            ' Do NOT run code here that should run only when the object is created new.
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            ' Builds the object from a schema alone, with no container or row.
            MyBase.New(Schema)
        End Sub
#End Region 'Factory Methods

#Region " De-Serialization Methods "

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' This is called when a serialized ApplicationType is read back. It passes info and
            ' context to the base unchanged.
            MyBase.New(info, context)
        End Sub
#End Region

#Region " ApplicationType-specific Members "

        ''' <summary>
        ''' Type of the containing <see cref="ApplicationTypes"/> collection
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' Names the collection type that holds these objects.
                Return GetType(ApplicationTypes)
            End Get
        End Property

        ''' <summary>
        ''' The Type for this Code
        ''' </summary>
        Overridable Property [Type]() As String Implements IApplicationType.Type
            Get
                Return CType(Getter("Type"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Type", Value)
            End Set
        End Property


        ''' <summary>
        ''' The Description for this Code
        ''' </summary>
        Overridable Property Description() As String Implements IApplicationType.Description
            Get
                Return CType(Getter("Description"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Description", Value)
            End Set
        End Property


        ''' <summary>
        ''' Indicates whether this is a system defined code
        ''' </summary>
        Overridable Property SystemFlag() As Boolean Implements IApplicationType.SystemFlag
            Get
                ' When Getter returns Nothing, CType gives False, so an unset flag reads as not
                ' system defined.
                Return CType(Getter("SystemFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("SystemFlag", Value)
            End Set
        End Property


        ''' <summary>
        ''' Indicates whether the Codes for this type are fixed and cannot be modified
        ''' </summary>
        Overridable Property FixedCodesFlag() As Boolean Implements IApplicationType.FixedCodesFlag
            Get
                ' When Getter returns Nothing, this reads as False, so codes count as editable
                ' until the flag is set.
                Return CType(Getter("FixedCodesFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("FixedCodesFlag", Value)
            End Set
        End Property


        ''' <summary>
        ''' The length to enforce for codes of this type.  If the codelength is zero, then codes of
        ''' any length are allowed;, e.g. 'default = akstates', 'naeppeer = states+dcPS'.  If the
        ''' codelength > 0, then all codes must be of this length; e.g. 'all codes = 2', 
        ''' 'all codes = 5', etc.)
        ''' If CodeLength = 0, then try not to display this Column if possible.
        ''' </summary>
        Overridable Property CodeLength() As Integer Implements IApplicationType.CodeLength
            Get
                ' When Getter returns Nothing, CType gives 0, which the summary treats as codes of
                ' any length. With CodeLength = 2, every code of this type must be exactly 2
                ' characters.
                Return CType(Getter("CodeLength"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("CodeLength", Value)
            End Set
        End Property


        ''' <summary>
        ''' The Screen Restrictions for this Code Type.
        ''' Delimited list of restriction codes (e.g. 'ST,NAEP')
        ''' </summary>
        Overridable Property ScreenRestriction() As String Implements IApplicationType.ScreenRestriction
            Get
                Return CType(Getter("ScreenRestriction"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ScreenRestriction", Value)
            End Set
        End Property


        ''' <summary>
        ''' Active Flag
        ''' </summary>
        Overridable Property ActiveFlag() As Boolean Implements IApplicationType.ActiveFlag
            Get
                ' When Getter returns Nothing, this reads as False, so a missing value reads the
                ' same as inactive.
                Return CType(Getter("ActiveFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("ActiveFlag", Value)
            End Set
        End Property


        ''' <summary>
        ''' Date that the SystemStatus was changed
        ''' </summary>
        Overridable Property StatusChangeDate() As Date Implements IApplicationType.StatusChangeDate
            Get
                ' When Getter returns Nothing, CType gives Date.MinValue, not an error.
                Return CType(Getter("StatusChangeDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("StatusChangeDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' Application Type Option1 (Caption use to label code version 1)
        ''' </summary>
        Overridable Property Option1() As String Implements IApplicationType.Option1
            Get
                Return CType(Getter("Option1"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Option1", Value)
            End Set
        End Property

        ''' <summary>
        ''' Application Type Option2 (Caption use to label code version 1)
        ''' </summary>
        Overridable Property Option2() As String Implements IApplicationType.Option2
            Get
                Return CType(Getter("Option2"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Option2", Value)
            End Set
        End Property

        ''' <summary>
        ''' Application Type Option3 (Caption use to label code version 1)
        ''' </summary>
        Overridable Property Option3() As String Implements IApplicationType.Option3
            Get
                Return CType(Getter("Option3"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Option3", Value)
            End Set
        End Property

        ''' <summary>
        ''' The CodeOption1RequiredFlag on ApplicationTypes determines if the Option1 in each Code must be set to a non-null value
        ''' </summary>
        Overridable Property CodeOption1RequiredFlag() As Boolean Implements IApplicationType.CodeOption1RequiredFlag
            Get
                ' An unset value reads as False, so Option1 on each code is then not required.
                Return CType(Getter("CodeOption1RequiredFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("CodeOption1RequiredFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' The CodeOption2RequiredFlag on ApplicationTypes determines if the Option2 in each Code must be set to a non-null value
        ''' </summary>
        Overridable Property CodeOption2RequiredFlag() As Boolean Implements IApplicationType.CodeOption2RequiredFlag
            Get
                Return CType(Getter("CodeOption2RequiredFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("CodeOption2RequiredFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' The CodeOption3RequiredFlag on ApplicationTypes determines if the Option3 in each Code must be set to a non-null value
        ''' </summary>
        Overridable Property CodeOption3RequiredFlag() As Boolean Implements IApplicationType.CodeOption3RequiredFlag
            Get
                Return CType(Getter("CodeOption3RequiredFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("CodeOption3RequiredFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' Is Option1 is co-opted to hold MinorKey value(s) ?
        ''' </summary>
        Overridable Property CodeOption1Caption() As String Implements IApplicationType.CodeOption1Caption
            Get
                Return CType(Getter("CodeOption1Caption"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CodeOption1Caption", Value)
            End Set
        End Property

        ''' <summary>
        ''' Is Option2 is co-opted to hold MinorKey value(s) ?
        ''' </summary>
        Overridable Property CodeOption2Caption() As String Implements IApplicationType.CodeOption2Caption
            Get
                Return CType(Getter("CodeOption2Caption"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CodeOption2Caption", Value)
            End Set
        End Property

        ''' <summary>
        '''  Is Option3 is co-opted to hold MinorKey value(s) ?
        ''' </summary>
        Overridable Property CodeOption3Caption() As String Implements IApplicationType.CodeOption3Caption
            Get
                Return CType(Getter("CodeOption3Caption"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CodeOption3Caption", Value)
            End Set
        End Property

        ''' <summary>
        ''' The user who initially added the row
        ''' </summary>
        Overridable ReadOnly Property AddedBy() As String Implements IApplicationType.AddedBy
            Get
                ' This is read-only in this class. There is no setter, so callers cannot assign
                ' the adding user through this property.
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property


        ''' <summary>
        ''' The date and time AddedBy added the row
        ''' </summary>
        Overridable ReadOnly Property AddedOn() As Date Implements IApplicationType.AddedOn
            Get
                ' This is read-only here. There is no setter in this class, so the audit date
                ' cannot be assigned through this property.
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property


        ''' <summary>
        ''' The user who updated the row
        ''' </summary>
        Overridable ReadOnly Property ChangedBy() As String Implements IApplicationType.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property


        ''' <summary>
        ''' The date and time ChangedBy updated the row
        ''' </summary>
        Overridable ReadOnly Property ChangedOn() As Date Implements IApplicationType.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property


        ''' <summary>
        ''' Read-only concurrency control number for this Code instance
        ''' </summary>
        Overridable ReadOnly Property ConcurrencyId() As Long Implements IApplicationType.ConcurrencyId
            Get
                ' This is read-only. When Getter returns Nothing, CType gives 0.
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property


        ''' <summary>
        ''' Child Codes within this Code Type
        ''' </summary>
        Overridable ReadOnly Property Codes() As IApplicationCodes Implements IApplicationType.Codes
            Get
                ' The child codes are reached only through Getter. There is no setter, so the
                ' collection cannot be replaced through this property.
                Return CType(Getter("Codes"), IApplicationCodes)
            End Get
        End Property


        ''' <summary>
        ''' Application Type Option4 (Caption use to label code version 1)
        ''' </summary>
        Overridable Property Option4() As String Implements IApplicationType.Option4
            Get
                Return CType(Getter("Option4"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Option4", Value)
            End Set
        End Property

        ''' <summary>
        ''' The CodeOption4RequiredFlag determines if the Option4 in each Code must be set to a non-null value
        ''' </summary>
        Overridable Property CodeOption4RequiredFlag() As Boolean Implements IApplicationType.CodeOption4RequiredFlag
            Get
                Return CType(Getter("CodeOption4RequiredFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("CodeOption4RequiredFlag", Value)
            End Set
        End Property

        ''' <summary>
        '''  Is Option4 is co-opted to hold MinorKey value(s) ?
        ''' </summary>
        Overridable Property CodeOption4Caption() As String Implements IApplicationType.CodeOption4Caption
            Get
                Return CType(Getter("CodeOption4Caption"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CodeOption4Caption", Value)
            End Set
        End Property

        ''' <summary>
        ''' Application Type Option5 (Caption use to label code version 1)
        ''' </summary>
        Overridable Property Option5() As String Implements IApplicationType.Option5
            Get
                Return CType(Getter("Option5"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Option5", Value)
            End Set
        End Property

        ''' <summary>
        ''' The CodeOption5RequiredFlag determines if the Option5 in each Code must be set to a non-null value
        ''' </summary>
        Overridable Property CodeOption5RequiredFlag() As Boolean Implements IApplicationType.CodeOption5RequiredFlag
            Get
                Return CType(Getter("CodeOption5RequiredFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("CodeOption5RequiredFlag", Value)
            End Set
        End Property

        ''' <summary>
        '''  Is Option5 is co-opted to hold MinorKey value(s) ?
        ''' </summary>
        Overridable Property CodeOption5Caption() As String Implements IApplicationType.CodeOption5Caption
            Get
                Return CType(Getter("CodeOption5Caption"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CodeOption5Caption", Value)
            End Set
        End Property

        ''' <summary>
        ''' Application Type Option6 (Caption use to label code version 1)
        ''' </summary>
        Overridable Property Option6() As String Implements IApplicationType.Option6
            Get
                Return CType(Getter("Option6"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Option6", Value)
            End Set
        End Property

        ''' <summary>
        ''' The CodeOption6RequiredFlag determines if the Option6 in each Code must be set to a non-null value
        ''' </summary>
        Overridable Property CodeOption6RequiredFlag() As Boolean Implements IApplicationType.CodeOption6RequiredFlag
            Get
                Return CType(Getter("CodeOption6RequiredFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("CodeOption6RequiredFlag", Value)
            End Set
        End Property

        ''' <summary>
        '''  Is Option6 is co-opted to hold MinorKey value(s) ?
        ''' </summary>
        Overridable Property CodeOption6Caption() As String Implements IApplicationType.CodeOption6Caption
            Get
                Return CType(Getter("CodeOption6Caption"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CodeOption6Caption", Value)
            End Set
        End Property

        ''' <summary>
        ''' Name of field in Itemsmetadata table for this column.
        ''' </summary>
        Overridable Property PrimaryCode() As String Implements IApplicationType.PrimaryCode
            Get
                Return CType(Getter("PrimaryCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("PrimaryCode", Value)
            End Set
        End Property

        ''' <summary>
        '''  Subsystem code for this type
        ''' </summary>
        Overridable Property Subsystem() As Core.ICode Implements IApplicationType.Subsystem
            Get
                ' The subsystem is held as a code object. SubsystemString gives its text form.
                Return CType(Getter("Subsystem"), Core.ICode)
            End Get
            Set(ByVal Value As Core.ICode)
                Setter("Subsystem", Value)
            End Set
        End Property
        ''' <summary>
        ''' This string view of Subsystem is not Overridable, unlike the typed properties. It is
        ''' also left out of the sorted list in PropertyDescriptors.
        ''' </summary>
        Property SubsystemString() As String Implements IApplicationType.SubsystemString
            Get
                ' This reads the same "Subsystem" field as the typed property but passes True to
                ' Getter and returns the result as a String. It calls Getter directly, so an
                ' override of the Subsystem getter does not affect this view.
                Return CType(Getter("Subsystem", True), String)
            End Get
            Set(ByVal Value As String)
                ' The string is resolved through the List of the current Subsystem value. The
                ' resulting code object is then assigned through the Subsystem property, so an
                ' override of that setter also applies here.
                Subsystem = Subsystem.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Is Images Allowed
        ''' </summary>
        Overridable Property AllowImageFlag() As Boolean Implements IApplicationType.AllowImageFlag
            Get
                Return CType(Getter("AllowImageFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("AllowImageFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' AIS Resize code, if allowing images and images need to be constrained (if image needs to be resized the resize code contains the application type and image resize value)
        ''' </summary>
        Overridable Property ImageResizeCode() As Core.ICode Implements IApplicationType.ImageResizeCode
            Get
                ' The resize code is held as a code object. ImageResizeCodeString gives its text
                ' form.
                Return CType(Getter("ImageResizeCode"), Core.ICode)
            End Get
            Set(ByVal Value As Core.ICode)
                Setter("ImageResizeCode", Value)
            End Set
        End Property
        Property ImageResizeCodeString() As String Implements IApplicationType.ImageResizeCodeString
            Get
                ' This reads the same "ImageResizeCode" field as the typed property, with True
                ' passed to Getter, so the field comes back in its String form.
                Return CType(Getter("ImageResizeCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' Works the same way as SubsystemString. The text is looked up through the List of
                ' the current ImageResizeCode value, and the code object goes through the
                ' ImageResizeCode setter.
                ImageResizeCode = ImageResizeCode.List(Value).ToCodeObject
            End Set
        End Property


#End Region 'ApplicationType-specific Members

#Region " Shared Methods "

        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Filled in below once the sort order is built.
            Dim attributes() As System.Attribute
            ' This array sets the fixed column order for grids. Each entry must match a property
            ' name exactly. A new bindable property needs an entry here to get a place in that
            ' order. Codes, SubsystemString and ImageResizeCodeString are not listed.
            Dim sorted() As String = New String() { _
                "Type", _
                "Description", _
                "SystemFlag", _
                "FixedCodesFlag", _
                "CodeLength", _
                "ScreenRestriction", _
                "ActiveFlag", _
                "StatusChangeDate", _
                "Option1", _
                "Option2", _
                "Option3", _
                "CodeOption1RequiredFlag", _
                "CodeOption2RequiredFlag", _
                "CodeOption3RequiredFlag", _
                "CodeOption1Caption", _
                "CodeOption2Caption", _
                "CodeOption3Caption", _
                "AddedBy", _
                "AddedOn", _
                "ChangedBy", _
                "ChangedOn", _
                "ConcurrencyId", _
                "Option4", _
                "CodeOption4RequiredFlag", _
                "CodeOption4Caption", _
                "Option5", _
                "CodeOption5RequiredFlag", _
                "CodeOption5Caption", _
                "Option6", _
                "CodeOption6RequiredFlag", _
                "CodeOption6Caption", _
                "PrimaryCode", _
                "Subsystem", _
                "AllowImageFlag", _
                "ImageResizeCode"}
            ' ReDim with an upper bound of 0 makes a one-element array, which holds the single
            ' Bindable filter.
            ReDim attributes(0)
            attributes(0) = New BindableAttribute(True)
            ' Descriptors are taken from the type that the application maps to IApplicationType,
            ' not from this class by name. Only properties marked Bindable(True) are kept, and
            ' they are ordered by the names in sorted.
            Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IApplicationType)), attributes).Sort(sorted)
        End Function
#End Region 'Shared Methods
    End Class

#End Region 'ApplicationTypes

End Namespace
