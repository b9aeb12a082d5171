Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.Common

Namespace OrderInfo
    <Serializable()>
    Public Class OrderPreserve
        Implements IOrderPreserve, IDisposable
        ''' <summary>
        ''' Maps a property name, without a line number, to the type name given the first time it
        ''' was added. It decides both whether SetValue may create an entry and which default or
        ''' Boolean conversion GetValue uses.
        ''' </summary>
        Private _KeyTypeList As Dictionary(Of String, String)
        Private _OrderItemTypeList As New Dictionary(Of String, Object)
        Private disposedValue As Boolean = False ' To detect redundant calls

        Public Sub New()
            _KeyTypeList = New Dictionary(Of String, String)
        End Sub

        Public Function GetValue(ByVal Key As String, ByVal OrderLineNumber As Integer, ByVal IsOriginal As Boolean) As Object Implements IOrderPreserve.GetValue
            Dim _sKey As String
            _sKey = OrderLineNumber & "_" & Key
            If _OrderItemTypeList.ContainsKey(_sKey) = True Then
                ' With IsOriginal False, a stored Boolean entry is read as a string and turned
                ' into True only for Y; RestoreObject passes True to get the raw stored value
                ' back.
                If _KeyTypeList(Key) = "Boolean" AndAlso IsOriginal = False Then
                    Return GetBooleanString(CStr(_OrderItemTypeList(_sKey)))
                End If

                Return _OrderItemTypeList(_sKey)
            Else
                ' When nothing is stored for this line, a known type yields its default: 0, an
                ' empty string, DateTime.MinValue or False. An unknown key or an unlisted type
                ' name falls through to Nothing.
                If _KeyTypeList.ContainsKey(Key) = True Then
                    Select Case _KeyTypeList(Key)
                        Case "Int32"
                            Dim lReturnVal As Integer
                            Return lReturnVal
                        Case "Int64"
                            Dim lReturnVal As Long
                            Return lReturnVal
                        Case "String"
                            Dim sReturnVal As String
                            sReturnVal = String.Empty
                            Return sReturnVal
                        Case "DateTime"
                            Dim dReturnVal As DateTime
                            dReturnVal = DateTime.MinValue
                            Return dReturnVal
                        Case "Boolean"
                            Return False
                        Case "Decimal"
                            Dim dReturnVal As Decimal
                            Return dReturnVal
                    End Select
                End If
            End If
            Return Nothing
        End Function

        Public Function GetValue(ByVal Key As String, ByVal OrderLineNumber As Integer) As Object Implements IOrderPreserve.GetValue
            Return GetValue(Key, OrderLineNumber, False)
        End Function

        Public Sub SetValue(ByVal Key As String, ByVal OrderLineNumber As Integer, ByVal Value As Object) Implements IOrderPreserve.SetValue
            Dim _sKey As String
            _sKey = OrderLineNumber & "_" & Key
            ' An existing entry is replaced, or removed when the new value is DBNull, so a later
            ' GetValue returns the type default.
            If _OrderItemTypeList.ContainsKey(_sKey) Then
                If Not (IsDBNull(Value)) Then
                    _OrderItemTypeList(_sKey) = Value
                Else
                    _OrderItemTypeList.Remove(_sKey)
                End If
            Else
                ' A missing entry is only created when the property's type is already known from
                ' an earlier Add. Otherwise the value is dropped without error, and a DBNull value
                ' is not stored either.
                If _KeyTypeList.ContainsKey(Key) Then
                    AddOrderColumn(_sKey, Value)
                End If
            End If
        End Sub

        Public Sub Clear() Implements IOrderPreserve.Clear
            If _KeyTypeList IsNot Nothing Then _KeyTypeList.Clear()
            _OrderItemTypeList.Clear()
        End Sub

        ''' <summary>
        ''' Dictionary.Add throws ArgumentException if the line already holds this key, so callers
        ''' check ContainsKey first, as PreserveObject does.
        ''' </summary>
        Public Sub Add(Key As String, Value As Object, TypeString As String, OrderLine As Integer) Implements IOrderPreserve.Add
            'insert a column containing the value
            Dim _sKey As String
            _sKey = OrderLine & "_" & Key
            AddOrderColumn(_sKey, Value)
            AddKeyColumns(Key, TypeString)
        End Sub

        Public Function ContainsKey(ByVal Key As String, ByVal OrderLineNumber As Integer) As Boolean Implements IOrderPreserve.ContainsKey
            Dim _sKey As String
            _sKey = OrderLineNumber & "_" & Key
            Return _OrderItemTypeList.ContainsKey(_sKey)
        End Function

        Public Function Count() As Integer Implements IOrderPreserve.Count
            Return _OrderItemTypeList.Count
        End Function

        Public Sub PreserveObject(BusinessObject As IBusinessObject, OrderLineNumber As Integer) Implements IOrderPreserve.PreserveObject
            If OrderLineNumber = 0 Then Clear()
            Dim lColumnIndex As Int16
            Dim vpi As IValuePropertyInfo
            Dim code As String
            For lColumnIndex = 0 To BusinessObject.Schema.ValueProperties.Count - 1
                vpi = CType(BusinessObject.Schema.ValueProperties.Item(lColumnIndex), IValuePropertyInfo)
                ' Only value-type properties mapped to a column are kept.
                If vpi.IsValueType AndAlso Not vpi.ColumnName Is Nothing Then
                    If vpi.PropertyType = PropertyTypeEnum.Code Then
                        ' Code properties store their Code string and are registered with type
                        ' String.
                        code = CType(BusinessObject.GetPropertyValue(vpi.Name), Code).Code
                        If ContainsKey(vpi.Name, OrderLineNumber) = False Then
                            Add(vpi.Name, code, "String", OrderLineNumber)
                        Else
                            SetValue(vpi.Name, OrderLineNumber, code)
                        End If
                    Else
                        'insert a column containing the value
                        If ContainsKey(vpi.Name, OrderLineNumber) = False Then
                            ' Other properties store the raw source row value under the type name
                            ' of the property, such as Int32 or Decimal, which GetValue matches
                            ' against its cases.
                            Add(vpi.Name, BusinessObject.SourceRow(vpi.ColumnName), vpi.Type.Name, OrderLineNumber)
                        Else
                            SetValue(vpi.Name, OrderLineNumber, BusinessObject.SourceRow(vpi.ColumnName))
                        End If
                    End If
                End If
            Next
        End Sub

        Public Sub RestoreObject(BusinessObject As IBusinessObject, OrderLineNumber As Integer) Implements IOrderPreserve.RestoreObject
            Dim lColumnIndex As Int16
            Dim vpi As IValuePropertyInfo
            For lColumnIndex = 0 To BusinessObject.Schema.ValueProperties.Count - 1
                vpi = CType(BusinessObject.Schema.ValueProperties.Item(lColumnIndex), IValuePropertyInfo)
                If vpi.IsValueType AndAlso Not vpi.ColumnName Is Nothing Then
                    ' Properties with nothing stored for this line, including ones whose value was
                    ' DBNull when preserved, are left unchanged.
                    If ContainsKey(vpi.Name, OrderLineNumber) Then
                        If vpi.PropertyType = PropertyTypeEnum.Code Then
                            ' Code values go back through SetPropertyValue, while other values are
                            ' written straight into the source row without any Boolean conversion.
                            BusinessObject.SetPropertyValue(vpi, GetValue(vpi.Name, OrderLineNumber))
                        Else
                            BusinessObject.SourceRow(vpi.ColumnName) = GetValue(vpi.Name, OrderLineNumber, True)
                        End If
                    End If
                End If
            Next
        End Sub


        ''' <summary>
        ''' Only the exact string Y gives True; anything else, including a lowercase y or an empty
        ''' string, gives False.
        ''' </summary>
        Private Function GetBooleanString(ByVal value As String) As Boolean

            If value = "Y" Then
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' DBNull values are skipped, so a null column leaves no entry and reads back as the type
        ''' default.
        ''' </summary>
        Private Sub AddOrderColumn(ByVal columnName As String, ByVal columnValue As Object)

            If Not (IsDBNull(columnValue)) Then
                ' add the specified column to the order list.


                _OrderItemTypeList.Add(columnName, columnValue)

            End If
        End Sub

        Private Sub AddKeyColumns(ByVal columnName As String, ByVal columnType As String)
            ' The first type registered for a name is kept; later Add calls with a different type
            ' string do not change it.
            If _KeyTypeList.ContainsKey(columnName) = False Then
                _KeyTypeList.Add(columnName, columnType)
            End If
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        ''' <summary>
        ''' Clears and releases both dictionaries only on the first call, after which the object
        ''' cannot be reused.
        ''' </summary>
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Me.disposedValue = False Then
                Clear()
                _KeyTypeList = Nothing
                _OrderItemTypeList = Nothing
            End If
            Me.disposedValue = True
        End Sub

    End Class
End Namespace
