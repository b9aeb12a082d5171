Namespace API.Core
''' <summary>
''' A search runs in this order: set Parameters and any AdditionalSQLFilter, call Search, then read
''' Results. Results is Nothing before the first Search, and Reset clears fetched data so the same
''' object can run again.
''' </summary>
Public Interface ISearchObject

#Region " Events "

    '********************************************************************************
    '** 
    '** QueryLimitWarning - This event is raised after a search is executed,
    '**                     and the number of rows retrieved exceed the limit
    '**                     set by WarningLimit (if any). If there is no limit,
    '**                     this event will not be fired.
    '** 
    '********************************************************************************
    Event QueryLimitWarning(ByVal sender As Object, ByVal e As QueryLimitWarningEventArgs)

    '********************************************************************************
    '** 
    '** QueryLimitError - This event is raised when attempting to execute
    '**                   a search that will return enough rows to exceed
    '**                   the limit set by ErrorLimit. If there is no limit
    '**                   set for this search object, the event will not be raised
    '**                   unless executing this search runs out of memory.
    '** 
    '********************************************************************************
    Event QueryLimitError(ByVal sender As Object, ByVal e As QueryLimitErrorEventArgs)

#End Region

#Region " Public Properties "

    '********************************************************************************
    '** 
    '** Target - Close coupling between the search object and BusinessObjects.
    '**          This is accomplished through the use of the IBusinessObjectCollection
    '**          interface which is implemented by the AbstractBusinessObjectCollection
    '**          and therefore indirectly implemented by all BusinessObjectCollections.
    '**          When a search is executed, the resulting rows are encapsulated
    '**          in the BusinessObjects which are contained in this Tagret property.
    '**          This means there are two sets of data: the raw search results (table),
    '**          and a collection of BusinessObjects. The raw table results can be
    '**          viewed/retrieved via the Results property, while the Target is filled
    '**          according to two settings: (CloseCouplingTarget: the IBusinessObjectType
    '**          reference which the target contains, and SupportRootSearch: wether or
    '**          not the BusinessObjectType represents the root (lowest most level) 
    '**          in the business objects heirarchy).
    '** 
    '********************************************************************************
    Property Target() As IBusinessObjectCollection

    '********************************************************************************
    '** 
    '** Parameters - A collection of input/output (in/out outputs may be in the
    '**              future) parameters used to define the search construct 
    '**              within the ISearchObject implementing class instance.
    '** 
    '********************************************************************************
    ReadOnly Property Parameters() As ISearchPropertyCollection

    '********************************************************************************
    '** 
    '** Results - This represents the actual datatable results of a search
    '**           execution. Prior to execution, this property will be nothing.
    '**           The raw search results stored in this table are encapsulated
    '**           within a collection of BusinessObjects if BuildCloseCouplingTarget
    '**           is true. Otherwise, the RawResults table will remain intact
    '**           and Target will contain nothing.
    '** 
    '********************************************************************************
    ReadOnly Property Results() As System.Data.DataView

    '********************************************************************************
    '** 
    '** IgnoreContext - A Boolean property which describes wether or not to 
    '**                 consider security profiles during the execution
    '**                 of a given search.
    '** 
    '********************************************************************************
    Property IgnoreContext() As Boolean

    '********************************************************************************
    '** 
    '** EnforceLimits - This property is used to determine wether or not to 
    '**                 enforce limits on all searches if it has one.
    '**                 limits can be set explicitly through the Limit property 
    '** 
    '********************************************************************************
    Property EnforceLimits() As Boolean

    '********************************************************************************
    '** 
    '** WarningLimit - An integer which represents the total number of rows
    '**                which may be returned from any given search execution
    '**                before raising the QueryLimitWarning event.
    '** 
    '********************************************************************************
    Property WarningLimit() As Integer

    '********************************************************************************
    '** 
    '** ErrorLimit - An integer which represents the maxium number of rows
    '**              which may be returned by a search before raising the 
    '**              QueryLimitError event or cancelling the search execution.
    '** 
    '********************************************************************************
    Property ErrorLimit() As Integer

    '********************************************************************************
    '** 
    '** SelectAllColumns - A boolean flag that determines wether 
    '**                    or not to retrieve all columns in the target table.
    '**                    that form the object's entire schema template. 
    '**                    This aduomatically brings back all additional values 
    '**                    not explicitly specified as parameters.
    '** 
    '********************************************************************************
    Property SelectAllColumns() As Boolean

    '********************************************************************************
    '** 
    '** AdditionalSQLFilter - A string that represents additional SQL filters
    '**                      which will be proded to a search execution
    '**                      by the calling program. The string only represents 
    '**                      the conditional section of the where statement. 
    '**                      This is usefull only if the Operator property of the
    '**                      Search Properties has the QueryOperatorEnum.DirectSQL
    '**                      value. Please note that the string supplied
    '**                      will be preceded by WHERE within the SQL Statement
    '**                      and also isolated by parenthesis.
    '** 
    '********************************************************************************
    Property AdditionalSQLFilter() As String

#End Region

#Region " Public Methods "

    '********************************************************************************
    '** 
    '** Search - Executes the search, and fills the RawTable with the
    '**          resulting rows. This method returns an integer that will 
    '**          return the total number of rows retrieved.
    '** 
    '********************************************************************************
    Function Search() As Integer

    '********************************************************************************
    '** 
    '** GetObjectKey - This function returns the object key of the specified
    '**                row within the Results table.
    '** 
    '********************************************************************************
    Function GetObjectKey(ByVal RowIndex As Integer) As IObjectKey

    '********************************************************************************
    '** 
    '** GetObjectKey - This function returns the object key of the specified
    '**                row within the Results table.
    '** 
    '********************************************************************************
    Function GetObjectKey(ByVal row As Data.DataRow) As IObjectKey

    '********************************************************************************
    '** 
    '** Reset - This method is used to clear out any data which may have been 
    '**         fetched as a result of a recent search operation performed by 
    '**         the search executioner.
    '** 
    '********************************************************************************
    Sub Reset()

    '********************************************************************************
    '** 
    '** FillTarget - Fills the target collection with business objects
    '**              if BuildCloseCouplingTarget is true.
    '** 
    '********************************************************************************
    Sub FillTarget()


#End Region

#Region " Public Read Only Properties "

    '********************************************************************************
    '** 
    '** BusinessContext - Returns the Business Context if any associated 
    '**                   with this search object.
    '** 
    '********************************************************************************
    ReadOnly Property BusinessContext() As BusinessContext

#End Region


#Region " New 4.5 "

    '********************************************************************************
    '** 
    '** IgnoreCount - A boolean property which indicates wether or not to Ignore the
    '**               determination of total records returned by a search query.
    '**                 
    '** 
    '********************************************************************************
    Property IgnoreCount() As Boolean

    '********************************************************************************
    '** 
    '** IgnoreSegmentation - A boolean property which indicates wether or not
    '**                      to bring all the search results back at once,
    '**                      regardless of query size. If true, then paging is off.
    '**                      Setting this to True will cause RowsPerPage and PageNumber
    '**                      to be ignored.
    '** 
    '********************************************************************************
    Property IgnoreSegmentation() As Boolean

    '********************************************************************************
    '** 
    '** RowsPerPage - An integer which represents the maximum number of rows
    '**               visible to the end user. This is useful on the client side
    '**               for "paging".
    '** 
    '********************************************************************************
    Property RowsPerPage() As Integer

    '********************************************************************************
    '** 
    '** PageNumber - An integer which represents the page for which data is to be
    '***             retuned. This value must be greater than 0.
    '** 
    '********************************************************************************
    Property PageNumber() As Integer

    ''' <summary>
    ''' This has no setter, so paging cannot be switched on or off here. Per the comments above,
    ''' IgnoreSegmentation set to True turns paging off whatever RowsPerPage and PageNumber hold.
    ''' </summary>
    ReadOnly Property UsePagination() As Boolean

    '******************************************************************************
    '''' <summary>
    '''' A Boolean property which describes wether or not to apply the default max 
    '''' query limit plus 1 to the error limit if its is not set to something and the 
    '''' enforces limit property is set to true.  This is the default behavior.
    '''' </summary>
    '''' <value></value>
    '''' <remarks></remarks>
    '******************************************************************************
    Property ApplyDefaultMaxQuerySizePlusOneToErrorLimit() As Boolean

    ''' <summary>
    ''' Whether the search parameters are built the legacy way; see SearchPropertyCollection.
    ''' </summary>
    Property IsLegacyMode() As Boolean

#End Region

End Interface
End Namespace
