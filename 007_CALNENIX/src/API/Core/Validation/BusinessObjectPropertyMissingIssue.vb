' Reports that a business object lacks a value for one named property, as an Error-severity issue.
' Its key combines the schema name, the object's unique id and the property name, so each object
' and property pair maps to one issue key. SetValue lets a response handler supply the missing
' value. It first tries to set it through the schema's property info; if that throws, it only
' checks whether the current value already matches the offered one.
Imports System
Imports CALNENIX.Common

Namespace API.Core.Validation
    <Serializable()> _
    Public Class BusinessObjectPropertyMissingIssue
        Inherits IssueBase

        ''' <summary>
        ''' PropertyInfo and the message both look the property up by this name, so it has to be set
        ''' before Message is built.
        ''' </summary>
        Private _PropertyName As String

        Public Sub New( _
        ByVal BusinessObject As IBusinessObject, _
        ByVal PropertyName As String)

            ' Example: schema "Order", object id 42 and property "Amount" give the additional key
            ' "BusinessObjectPropertyMissingIssue:Order:42:Amount". BusinessObject must not be
            ' Nothing, because Schema is read while the base constructor arguments are built.
            MyBase.New(BusinessObject, String.Concat("BusinessObjectPropertyMissingIssue:", BusinessObject.Schema.Name, ":", IssueBase.GetBusinessObjectKey(BusinessObject), ":", PropertyName))

            Caption = "Missing Property Value"
            Severity = IssueSeverityEnum.Error
            ' The BusinessObject property casts Reference back to IBusinessObject, so assigning
            ' some other kind of object to Reference later makes that cast fail.
            Reference = BusinessObject
            ResponseRequired = False

            _PropertyName = PropertyName
            Message = String.Format("The {0} requires a value for {1}.", BusinessObject.Schema.ItemCaption, PropertyInfo.Caption)

        End Sub


        Public ReadOnly Property BusinessObject() As IBusinessObject
            Get
                Return CType(_Reference, IBusinessObject)
            End Get
        End Property

        Public ReadOnly Property PropertyName() As String
            Get
                Return _PropertyName
            End Get
        End Property

        ''' <summary>
        ''' The object's schema is treated as a property list and indexed by _PropertyName. Each
        ''' read performs a fresh lookup.
        ''' </summary>
        Public ReadOnly Property PropertyInfo() As IPropertyInfo
            Get
                Return CType(Me.BusinessObject.Schema, IPropertyInfoList)(_PropertyName)
            End Get
        End Property

        ''' <summary>
        ''' Returns True when the set succeeds. In the fallback, True means the current value
        ''' already equals Value, either directly or through its code. False means the value is
        ''' missing or could not be read.
        ''' </summary>
        Public Function SetValue(ByVal Value As Object) As Boolean
            Try
                Me.BusinessObject.SetPropertyValue(Me.PropertyInfo, Value)
                Return True
            Catch ex As Exception
                'Stand-alone case property assign
                Try
                    Dim oValue As Object = Me.BusinessObject.GetPropertyValue(PropertyName)
                    If oValue Is Nothing Then
                        Return False
                    ElseIf TypeOf oValue Is IAppCode Then
                        'Code compare
                        Return CType(oValue, IAppCode).Code = Value
                    Else
                        'Non Code compare (end of the road)
                        Return oValue = Value
                    End If
                Catch exx As Exception
                    'Does not exist or can not exist
                    Return False
                End Try
            End Try
        End Function

    End Class
End Namespace
