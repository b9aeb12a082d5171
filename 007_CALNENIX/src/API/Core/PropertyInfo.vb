' Holds the base metadata for one property of a schema: its name, type, caption, description,
' flags, and links to its schema and related lists. Most members store and return their values as
' given. Some getters derive their result instead: Caption and Description are translated on every
' read, PropertyType follows the runtime class for list, code and value properties, Encrypted
' holds only for strings, and TypeRef never returns Nothing. Both constructors create a read-only
' info object, so IsReadOnly starts non-null. Subclasses may override Schema to pass the schema
' on, as ListPropertyInfo does.
#Region "Imports"

Imports System.ComponentModel
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.Events

#End Region

Namespace API.Core

    <Serializable()> _
    Public Class PropertyInfo
        Implements IPropertyInfo

#Region "Private"
        ''' <summary>
        ''' These fields are Friend and are used directly by subclasses. For example, _Name names
        ''' the property in validation issues and _IsRequired picks the default value.
        ''' </summary>
        Friend _Name As String
        Friend _Type As System.Type
        Friend _Caption As String
        Friend _Description As String
        Friend _IsReadOnly As IPropertyReadonlyInfo
        Friend _IsRequired As Boolean
        Friend _IsSelected As Boolean
        Friend _IsValueType As Boolean
        Friend _PropertyType As CALNENIX.Enumerations.PropertyTypeEnum
        Friend _IsCustom As Boolean
        Friend _Unique As Boolean
        Friend _Encrypted As Boolean
        Friend _Schema As ISchema
        ''' <summary>
        ''' AffectedRelationships is created on first read, whereas _RelatedCodes is created
        ''' together with the instance.
        ''' </summary>
        Friend _AffectedRelationships As Collections.ArrayList
        Friend _AccessModifier As AccessModifiers
        Friend _RelatedCodes As Collections.ArrayList = New Collections.ArrayList()
        Friend _TypeRef As String
        Friend _IsAvailableforAdvancedSearch As Boolean
#End Region

#Region "Constructors"
        Public Sub New()
            ' Starts with a fresh PropertyReadonlyInfo whose flags are both off, so IsReadOnly can
            ' be read without a null check.
            _IsReadOnly = New PropertyReadonlyInfo()
        End Sub

        Public Property AccessModifier() As AccessModifiers Implements IPropertyInfo.AccessModifier
            Get
                Return _AccessModifier
            End Get
            Set(ByVal value As AccessModifiers)
                _AccessModifier = value
            End Set
        End Property

        Public Sub New(ByVal Schema As ISchema)
            ' The field is assigned directly, bypassing the Overridable Schema setter, so a
            ' subclass override of that setter does not run here.
            _Schema = Schema
            _IsReadOnly = New PropertyReadonlyInfo()
        End Sub

#End Region

        Public Property Caption() As String Implements IPropertyInfo.Caption
            Get
                ' The setter stores the untranslated text, and each read passes it through
                ' Translator.Translate, so the getter's result can differ from what was set.
                Return Translator.Translate(_Caption)
            End Get
            Set(ByVal Value As String)
                _Caption = Value
            End Set
        End Property

        Public Property Description() As String Implements IPropertyInfo.Description
            Get
                Return Translator.Translate(_Description)
            End Get
            Set(ByVal Value As String)
                _Description = Value
            End Set
        End Property

        Public Property IsReadOnly() As IPropertyReadonlyInfo Implements IPropertyInfo.IsReadOnly
            Get
                Return _IsReadOnly
            End Get
            Set(ByVal Value As IPropertyReadonlyInfo)
                _IsReadOnly = Value
            End Set
        End Property

        Public Property IsRequired() As Boolean Implements IPropertyInfo.IsRequired
            Get
                Return _IsRequired
            End Get
            Set(ByVal Value As Boolean)
                _IsRequired = Value
            End Set
        End Property

        Public Property IsSelected() As Boolean Implements IPropertyInfo.IsSelected
            Get
                Return _IsSelected
            End Get
            Set(ByVal Value As Boolean)
                _IsSelected = Value
            End Set
        End Property

        Public Property IsValueType() As Boolean Implements IPropertyInfo.IsValueType
            Get
                Return _IsValueType
            End Get
            Set(ByVal Value As Boolean)
                _IsValueType = Value
            End Set
        End Property

        Public Property PropertyType() As CALNENIX.Enumerations.PropertyTypeEnum Implements IPropertyInfo.PropertyType
            Get
                ' The kind is that of the class the schema built, whatever alias it wrote.
                If TypeOf Me Is ListPropertyInfo Then Return PropertyTypeEnum.List
                ' CodePropertyInfo inherits ValuePropertyInfo, so it must be checked first; in the
                ' other order, code properties would report Value. Only instances that are none of
                ' these classes return the stored _PropertyType.
                If TypeOf Me Is CodePropertyInfo Then Return PropertyTypeEnum.Code
                If TypeOf Me Is ValuePropertyInfo Then Return PropertyTypeEnum.Value
                Return _PropertyType
            End Get
            Set(ByVal Value As CALNENIX.Enumerations.PropertyTypeEnum)
                _PropertyType = Value
            End Set
        End Property

        Public Property Type() As System.Type Implements IPropertyInfo.Type
            Get
                Return _Type
            End Get
            Set(ByVal Value As System.Type)
                _Type = Value
            End Set
        End Property

        Public Property Name() As String Implements IPropertyInfo.Name
            Get
                Return _Name
            End Get
            Set(ByVal Value As String)
                _Name = Value
            End Set
        End Property

        Public Property IsCustom() As Boolean Implements IPropertyInfo.IsCustom
            Get
                Return _IsCustom
            End Get
            Set(ByVal Value As Boolean)
                _IsCustom = Value
            End Set
        End Property

        Public Overridable Property Schema() As ISchema Implements IPropertyInfo.Schema
            Get
                Return _Schema
            End Get
            Set(ByVal Value As ISchema)
                _Schema = Value
            End Set
        End Property

        Public ReadOnly Property AffectedRelationships() As Collections.ArrayList Implements IPropertyInfo.AffectedRelationships
            Get
                If _AffectedRelationships Is Nothing Then
                    _AffectedRelationships = New Collections.ArrayList
                End If
                Return _AffectedRelationships
            End Get
        End Property

        Public ReadOnly Property RelatedCodes() As Collections.ArrayList Implements IPropertyInfo.RelatedCodes
            Get
                ' Never Nothing, because it is created with the instance; callers add to the
                ' returned list directly.
                Return _RelatedCodes
            End Get
        End Property

        ''' <summary>
        ''' Indicates if the string data is encrypted
        ''' </summary>
        Public Property Encrypted() As Boolean Implements IPropertyInfo.Encrypted
            Get
                ' True only when the flag is set and Type is exactly String. An Integer property
                ' with the flag set reads as False, and so does a property with no Type yet.
                If Not _Encrypted OrElse Not (Type Is GetType(String)) Then Return False
                Return True
            End Get
            Set(ByVal Value As Boolean)
                _Encrypted = Value
            End Set
        End Property

        Public Property TypeRef() As String Implements IPropertyInfo.TypeRef
            Get
                ' An unset reference reads as an empty string, so callers can compare it without a
                ' null check.
                If _TypeRef Is Nothing Then Return String.Empty
                Return _TypeRef
            End Get
            Set(ByVal Value As String)
                _TypeRef = Value
            End Set
        End Property

        Public Property IsAvailableforAdvancedSearch() As Boolean Implements IPropertyInfo.IsAvailableforAdvancedSearch
            Get
                Return _IsAvailableforAdvancedSearch
            End Get
            Set(ByVal Value As Boolean)
                _IsAvailableforAdvancedSearch = Value
            End Set
        End Property

        ''' <summary>
        ''' The property info itself, for use inside a With block over a new instance.
        ''' </summary>
        Public ReadOnly Property Self() As PropertyInfo
            Get
                Return Me
            End Get
        End Property

    End Class

End Namespace
