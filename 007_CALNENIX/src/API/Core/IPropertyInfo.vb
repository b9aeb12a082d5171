Imports Microsoft.VisualBasic
Imports System, System.ComponentModel
Imports CALNENIX.Enumerations

Namespace API.Core
Public Interface IPropertyInfo

    Property Name() As String
    Property Type() As Type
    Property Caption() As String
    Property Description() As String
    Property PropertyType() As PropertyTypeEnum
    Property IsValueType() As Boolean
    Property IsRequired() As Boolean
    ''' <summary>
    ''' IsReadOnly returns IPropertyReadonlyInfo, not a Boolean, so read-only is decided per insert
    ''' and update.
    ''' </summary>
    Property IsReadOnly() As IPropertyReadonlyInfo
    Property IsSelected() As Boolean
    Property IsCustom() As Boolean
    ''' <summary>
    ''' Encrypted and IsCustom are plain settable flags alongside IsRequired.
    ''' </summary>
    Property Encrypted() As Boolean
    Property Schema() As ISchema
    ''' <summary>
    ''' AffectedRelationships and RelatedCodes are read-only references, but an ArrayList stays
    ''' mutable, so callers can still add to or remove from it.
    ''' </summary>
    ReadOnly Property AffectedRelationships() As Collections.ArrayList
    Property AccessModifier() As AccessModifiers
    ReadOnly Property RelatedCodes() As Collections.ArrayList
    Property TypeRef() As String
    ''' <summary>
    ''' Get or Set a value indicating if the property is available for advanced search queries.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property IsAvailableforAdvancedSearch() As Boolean
End Interface
End Namespace
