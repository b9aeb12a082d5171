' Describes an Error issue for a property whose value is not valid. The key holds the property
' name and, in the three-argument form, the text of an owning object, which is also kept as
' Reference. PropertyInfo resolves the property through the schema of whatever Reference holds.
' Message falls back to a generated sentence while no message has been set.
Imports CALNENIX.Common

Namespace API.Core.Validation
    <Serializable()> _
    Public Class InvalidPropertyValue
        Inherits IssueBase

        Private _PropertyName As String


        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String)
            ' Reference stays Nothing in this form, so PropertyInfo returns Nothing for issues
            ' built this way.
            MyBase.New(BusinessObject, "InvalidPropertyValue:" & PropertyName, IssueSeverityEnum.Error, Nothing, False, "")
            _PropertyName = PropertyName
        End Sub

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal PropertyOwner As Object, ByVal PropertyName As String)
            ' Example: an owner whose ToString gives "Line1" with property "Qty" yields
            ' "InvalidPropertyValue:Line1Qty". PropertyOwner must not be Nothing.
            MyBase.New(BusinessObject, "InvalidPropertyValue:" & PropertyOwner.ToString & PropertyName, IssueSeverityEnum.Error, PropertyOwner, False, "")
            _PropertyName = PropertyName
        End Sub

        Public ReadOnly Property PropertyName() As String
            Get
                Return _PropertyName
            End Get
        End Property

        Public ReadOnly Property PropertyInfo() As IPropertyInfo
            Get
                ' Only a business object or a business object collection carries a schema here;
                ' any other Reference type falls through to Nothing.
                If _Reference Is Nothing = False Then
                    If TypeOf _Reference Is IBusinessObject Then
                        Return CType(CType(_Reference, IBusinessObject).Schema, IPropertyInfoList).Item(Me.PropertyName)
                    ElseIf TypeOf _Reference Is IBusinessObjectCollection Then
                        Return CType(CType(_Reference, IBusinessObjectCollection).Schema, IPropertyInfoList).Item(Me.PropertyName)
                    End If
                End If
                Return Nothing
            End Get
        End Property

        Public Overrides Property Message() As String
            Get
                ' In VB both an empty string and Nothing compare equal to "", so either gives the
                ' default text, for example "The value is not valid for Qty."
                If _Message = "" Then
                    Return String.Format("The value is not valid for {0}.", PropertyName)
                Else
                    Return _Message
                End If
            End Get
            Set(ByVal Value As String)
                _Message = Value
            End Set
        End Property

    End Class
End Namespace
