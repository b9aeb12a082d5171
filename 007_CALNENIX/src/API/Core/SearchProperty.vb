' Describes one term of a search: the property it filters on, the comparison operator and value,
' how it joins its neighbours (AND, OR, or an opening or closing group), whether it is used or
' shown in the query or the results, and how it sorts. Most members only store a value. The logic
' lies in the fallbacks: Caption falls back to the property metadata and then to the name, and Key
' falls back to PropertyName until a key is set. Every constructor funnels into the five-argument
' one, and the metadata constructor then copies the name and caption from its IValuePropertyInfo.
Imports System.Xml.Serialization
Imports CALNENIX.API.Core

Namespace API.Core

    Public Class SearchProperty
        Implements ISearchProperty
        Implements IKeyedObject

#Region "Fields"

        ''' <summary>
        ''' Also serves as the Key while _Key is empty, so changing it changes the key of a term
        ''' that has no explicit key.
        ''' </summary>
        Private _PropertyName As String

        ''' <summary>
        ''' An explicit caption. While it is empty or Nothing (VB's = treats both as equal to ""),
        ''' the Caption getter derives a caption instead.
        ''' </summary>
        Private _Caption As String
        Private _ExpressionOperator As ExpressionOperatorEnum
        Private _Operator As CALNENIX.Enumerations.QueryOperatorEnum
        Private _UseInQuery As Boolean
        Private _ShowInQuery As Boolean
        Private _ShowInResults As Boolean
        ''' <summary>
        ''' Set only by the IValuePropertyInfo constructor. SearchPropertyCollection.Add lets a new
        ''' term with the same key replace a term flagged this way.
        ''' </summary>
        Private _AutoAdded As Boolean
        Private _SortOrder As Integer
        Private _SortDirection As CALNENIX.Enumerations.SortDirection

        Private _PropertyInfo As IValuePropertyInfo

        ''' <summary>
        ''' Unset by default; the Key getter returns PropertyName while this is empty.
        ''' </summary>
        Private _Key As String
        ''' <summary>
        ''' Rendering defaults to StandardText and Required to False; the other flags start False
        ''' until a constructor or setter changes them.
        ''' </summary>
        Private _RenderAs As CALNENIX.Enumerations.SearchParameterRenderAsEnum = CALNENIX.Enumerations.SearchParameterRenderAsEnum.StandardText
        Private _Required As Boolean = False
        Private _Heading As String
        Private _Value As String
        Private _DefaultValue As String
#End Region

#Region "Constructors"

        ''' <summary>
        ''' Builds a blank term with UseInQuery False. OpenGroup and CloseGroup in the collection
        ''' build their bracket markers from this constructor.
        ''' </summary>
        Public Sub New()
            MyClass.New("", CALNENIX.Enumerations.QueryOperatorEnum.Equal, "", False, False)
        End Sub

        ''' <summary>
        ''' From here on, the shorter constructors pass UseInQuery True, ShowInResults False, the
        ''' Equal operator and an empty value unless those are given.
        ''' </summary>
        Public Sub New(PropertyName As String)
            MyClass.New(PropertyName, CALNENIX.Enumerations.QueryOperatorEnum.Equal, "", True, False)
        End Sub

        ''' <summary>
        ''' PropertyInfo must not be Nothing, because its Name is read before any check. _Caption
        ''' copies the metadata caption even when it is empty, and in that case the Caption getter
        ''' falls back to the metadata name.
        ''' </summary>
        Public Sub New(PropertyInfo As IValuePropertyInfo, Optional AutoAdded As Boolean = False)
            MyClass.New(PropertyInfo.Name, CALNENIX.Enumerations.QueryOperatorEnum.Equal, "", True, False)
            _PropertyName = PropertyInfo.Name
            _PropertyInfo = PropertyInfo
            _Caption = _PropertyInfo.Caption
            _AutoAdded = AutoAdded
        End Sub

        Public Sub New(PropertyName As String, Value As String)
            MyClass.New(PropertyName, CALNENIX.Enumerations.QueryOperatorEnum.Equal, Value, True, False)
        End Sub

        Public Sub New(PropertyName As String, [Operator] As CALNENIX.Enumerations.QueryOperatorEnum, Value As String)
            MyClass.New(PropertyName, [Operator], Value, True, False)
        End Sub

        ''' <summary>
        ''' This is the only constructor that assigns fields. Caption, Key and PropertyInfo stay
        ''' unset here, so Caption and Key both resolve to PropertyName.
        ''' </summary>
        Public Sub New(PropertyName As String, [Operator] As CALNENIX.Enumerations.QueryOperatorEnum, Value As String, UseInQuery As Boolean, ShowInResults As Boolean)
            _PropertyName = PropertyName
            _Operator = [Operator]
            _Value = Value
            _UseInQuery = UseInQuery
            _ShowInResults = ShowInResults
        End Sub

#End Region

#Region "Properties"

        Public Property Caption As String Implements ISearchProperty.Caption
            Get
                ' Fallback order is explicit caption, then metadata caption, then metadata name,
                ' then PropertyName. For example, with no caption set, a metadata caption of ""
                ' and a metadata name of "CustNo", the getter returns "CustNo".
                If _Caption = "" Then
                    If _PropertyInfo Is Nothing Then
                        Return _PropertyName
                    Else
                        If _PropertyInfo.Caption = "" Then
                            Return _PropertyInfo.Name
                        Else
                            Return _PropertyInfo.Caption
                        End If
                    End If
                Else
                    Return _Caption
                End If
            End Get
            Set(value As String)
                _Caption = value
            End Set
        End Property

        Public Property ExpressionOperator As ExpressionOperatorEnum Implements ISearchProperty.ExpressionOperator
            Get
                Return _ExpressionOperator
            End Get
            Set(value As ExpressionOperatorEnum)
                _ExpressionOperator = value
            End Set
        End Property

        Public Property Required As Boolean Implements ISearchProperty.Required
            Get
                Return _Required
            End Get
            Set(value As Boolean)
                _Required = value
            End Set
        End Property

        Public Property [Operator] As Enumerations.QueryOperatorEnum Implements ISearchProperty.Operator
            Get
                Return _Operator
            End Get
            Set(value As Enumerations.QueryOperatorEnum)
                _Operator = value
            End Set
        End Property

        Public Property PropertyName As String Implements ISearchProperty.PropertyName
            Get
                Return _PropertyName
            End Get
            Set(value As String)
                _PropertyName = value
            End Set
        End Property

        Public Property ShowInQuery As Boolean Implements ISearchProperty.ShowInQuery
            Get
                Return _ShowInQuery
            End Get
            Set(value As Boolean)
                _ShowInQuery = value
            End Set
        End Property

        Public Property ShowInResults As Boolean Implements ISearchProperty.ShowInResults
            Get
                Return _ShowInResults
            End Get
            Set(value As Boolean)
                _ShowInResults = value
            End Set
        End Property

        Public Property SortDirection As Enumerations.SortDirection Implements ISearchProperty.SortDirection
            Get
                Return _SortDirection
            End Get
            Set(value As Enumerations.SortDirection)
                _SortDirection = value
            End Set
        End Property

        Public Property SortOrder As Integer Implements ISearchProperty.SortOrder
            Get
                Return _SortOrder
            End Get
            Set(value As Integer)
                _SortOrder = value
            End Set
        End Property

        Public ReadOnly Property AutoAdded As Boolean Implements ISearchProperty.AutoAdded
            Get
                Return _AutoAdded
            End Get
        End Property

        Public Property UseInQuery As Boolean Implements ISearchProperty.UseInQuery
            Get
                Return _UseInQuery
            End Get
            Set(value As Boolean)
                _UseInQuery = value
            End Set
        End Property

        Public Property Value As String Implements ISearchProperty.Value
            Get
                Return _Value
            End Get
            Set(value As String)
                _Value = value
            End Set
        End Property

        Public Property PropertyInfo As IValuePropertyInfo Implements ISearchProperty.PropertyInfo
            Get
                Return _PropertyInfo
            End Get
            Set(value As IValuePropertyInfo)
                ' Copies the metadata caption into _Caption only when none is set, so an explicit
                ' caption survives a later change of metadata. While _Caption is empty, value must
                ' not be Nothing, because its Caption is read.
                _PropertyInfo = value
                If _Caption = "" Then
                    If _PropertyInfo.Caption = "" Then
                        _Caption = _PropertyInfo.Name
                    Else
                        _Caption = _PropertyInfo.Caption
                    End If
                End If
            End Set
        End Property

        Public Property Key As String Implements IKeyedObject.Key
            Get
                ' An empty or unset key falls back to PropertyName. SearchPropertyCollection.Add
                ' assigns a suffixed key such as "Name__1" when a property name repeats.
                If _Key = "" Then
                    Return PropertyName
                Else
                    Return _Key
                End If
            End Get
            Set(value As String)
                _Key = value
            End Set
        End Property
        Public Property DefaultValue As String Implements ISearchProperty.DefaultValue
            Get
                Return _DefaultValue
            End Get
            Set(value As String)
                _DefaultValue = value
            End Set
        End Property

        Public Property RenderAs As Enumerations.SearchParameterRenderAsEnum Implements ISearchProperty.RenderAs
            Get
                Return _RenderAs
            End Get
            Set(value As Enumerations.SearchParameterRenderAsEnum)
                _RenderAs = value
            End Set
        End Property

        Public Property Heading As String Implements ISearchProperty.Heading
            Get
                Return _Heading
            End Get
            Set(value As String)
                _Heading = value
            End Set
        End Property

        Public ReadOnly Property IsGroupOperand As Boolean Implements ISearchProperty.IsGroupOperand
            Get
                ' True for terms whose connective is a bracket. The collection's OpenGroup and
                ' CloseGroup add such terms with an empty PropertyName.
                Return (ExpressionOperator = ExpressionOperatorEnum.OpenGroup OrElse ExpressionOperator = ExpressionOperatorEnum.CloseGroup)
            End Get
        End Property

        Public Function GetExpressionOperatorString() As String Implements ISearchProperty.GetExpressionOperatorString
            ' Maps the connective to its query text. Any value other than the four listed yields
            ' "AND", the same text that And itself gives.
            Select Case ExpressionOperator
                Case ExpressionOperatorEnum.And
                    Return "AND"
                Case ExpressionOperatorEnum.Or
                    Return "OR"
                Case ExpressionOperatorEnum.OpenGroup
                    Return "("
                Case ExpressionOperatorEnum.CloseGroup
                    Return ")"
                Case Else
                    Return "AND"
            End Select
        End Function

#End Region

    End Class

End Namespace
