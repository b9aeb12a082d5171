Imports CALNENIX.Enumerations

Namespace API.Core
''' <summary>
''' DefaultValue is used only while Value is empty; once Value holds text, DefaultValue is ignored.
''' </summary>
Public Interface ISearchProperty

#Region " Public Properties "

    '********************************************************************************
    '** 
    '** PropertyName - A string that contains the business specific condition
    '**                This name is resolved by the SearchExecutioner implementing
    '**                class and treated as the TargetProperty specified inside of a 
    '**                DataBaseField.
    '** 
    '********************************************************************************
    Property PropertyName() As String

    '********************************************************************************
    '** 
    '** Caption - A translatable caption that is used as the caption of the 
    '**           SearchProperty instance whenever displayed on a form.
    '** 
    '********************************************************************************
    Property Caption() As String

    '********************************************************************************
    '** 
    '** Value - A string that represents the value for which to evaluate the 
    '**         property with. This string is always evaluated agains the 
    '**         PropertyName property.(TargetProperty property of DataBaseField)
    '** 
    '********************************************************************************
    Property Value() As String

    '********************************************************************************
    '** 
    '** DefaultValue - A string that represents the value for which to define 
    '**                the value property when no value is present.
    '**                This property value will ONLY apply when the Value property is 
    '**                Nothing ("").
    '** 
    '********************************************************************************
    Property DefaultValue() As String

    '********************************************************************************
    '** 
    '** Operator - A QueryOperatorEnum which represents the operator used 
    '**            when evaluating this SearchProperty.
    '** 
    '********************************************************************************
    Property [Operator]() As QueryOperatorEnum

    '********************************************************************************
    '** 
    '** UseInQuery - A boolean property which indicates wether or not to consider
    '**              this ISearchProperty implementing class instance as a condition
    '**              while executing a search.
    '** 
    '********************************************************************************
    Property UseInQuery() As Boolean

    '********************************************************************************
    '** 
    '** ShowInQuery - A boolean property which specifies wether or not a given 
    '**               Search Property should be visible to the user.
    '** 
    '********************************************************************************
    Property ShowInQuery() As Boolean

    '********************************************************************************
    '** 
    '** ShowInResults - A boolean property which indicates wether or not to 
    '**                 display the value of this search property in a search results
    '**                 datagrid on the screen.
    '** 
    '********************************************************************************
    Property ShowInResults() As Boolean

    '********************************************************************************
    '** 
    '** SortOrder - An integer which represents wether or not this search property
    '**             is to contribute to a sort in conjunction with other search 
    '**             properties. The sort order determines the precedence of 
    '**             all properties (from lowest order to highest order) during a
    '**             sort operatopn. The lower the order is, the closer it is to the
    '**             beginning of the list of all properties (meaning a higher 
    '**             level in the sort heirarchy). The higher the order is, the more 
    '**             it will be place at the end of the sort order (meaning a lower
    '**             level in the sort heirarchy). Default value is 0, which means 
    '**             sortorder is not used.
    '** 
    '********************************************************************************
    Property SortOrder() As Integer

    '********************************************************************************
    '** 
    '** SortDirection - The direction in which this search property is sorted.
    '** 
    '********************************************************************************
    Property SortDirection() As SortDirection

    '********************************************************************************
    '** 
    '** PropertyInfo - A reference to the property described by the PropertyName 
    '**                property. This object may be nothing if the PropertyName 
    '**                property differs from TargetProperty of the DataBaseField.
    '**                This info typically belongs to a larger schema generally 
    '**                comprising of this property contained in it. For this reason
    '**                the SearchProperty property PropertyInfo is to be generally 
    '**                considered a read only property. 
    '** 
    '********************************************************************************
    Property PropertyInfo() As IValuePropertyInfo

    '********************************************************************************
    '** 
    '** RenderAs - A SearchParameterRenderAsEnum which defines the UI object for the
    '**            search property.
    '** 
    '********************************************************************************
    Property RenderAs() As SearchParameterRenderAsEnum
    ''' <summary>
    ''' How this entry joins the one before it: AND, OR, or a group marker.
    ''' </summary>
    Property ExpressionOperator() As ExpressionOperatorEnum


#End Region

#Region " Public ReadOnly Properties "

    '**************************************************************************
    '**
    '** AutoAdded - A boolean which indicates wether or not this search 
    '**             property was added automatically due to some code in the
    '**             business layer. This was added due to the lack of functionality
    '**             in the current search context object.
    '**
    '**************************************************************************
    ReadOnly Property AutoAdded() As Boolean
    ''' <summary>
    ''' True for the markers that open or close a group rather than name a property.
    ''' </summary>
    ReadOnly Property IsGroupOperand() As Boolean

#End Region


#Region " New 4.5 "

    Property Required() As Boolean

    Property Heading() As String
    ''' <summary>
    ''' The SQL text of ExpressionOperator: AND, OR, ( or ).
    ''' </summary>
    Function GetExpressionOperatorString() As String

#End Region
End Interface
End Namespace
