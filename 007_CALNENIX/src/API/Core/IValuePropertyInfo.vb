#Region " Imports "

Imports CALNENIX.Enumerations

Namespace API.Core

#End Region

    Public Interface IValuePropertyInfo
        Inherits IPropertyInfo

#Region " Public Properties "

        '**************************************************************************
        '** 
        '** Unicode %CATEGORY% - Specifies how to store the property Value 
        '**                      within the database.(Ascii/Unicode)
        '** 
        '** ColumnName %CATEGORY% - A String which identifies the column name
        '**                         of the property in the database table.
        '** 
        '** IsAutoNumbered %CATEGORY% - A boolean that tells us wether a number 
        '**                             should be generated when attempting to 
        '**                             save a business object.
        '** 
        '** IsNumberGeneratedUpfront - A boolean value which tells if the new number 
        '**                            should be generated before attemping to Add
        '**                            a NEW Business Object to the database or not.
        '**                           The default is set to False and the number is 
        '**                           generated before the ADD.
        '** 
        '** KeyPosition %CATEGORY% - An integer used to index-order properties 
        '                            for the key generation function.
        '**                          When creating new keys, if no value is
        '**                          provided for a given column, these columns
        '**                          will be hit against the key generator 
        '**                          in ascending key order.
        '** 
        '** IsQBEEnabled %CATEGORY% - A boolean value which tells wether 
        '**                           the UI sholud show this property as an option
        '**                           when Query By Example is used.
        '** 
        '** QBEOperator %CATEGORY% - A QueryOperatorEnum value which tells what type
        '**                          of query by example can be performed using this property.
        '** 
        '** DefaultValue %CATEGORY% - An object property which represents the default
        '**                           value of this property when it is not specified.
        '** 
        '** Unique %CATEGORY% - A boolean value which determines if this property
        '**                     can be used to uniquely identify a business object
        '**                     in combination of other UniqueID properties.
        '** 
        '** ValueChanged %CATEGORY% - A boolean that tells us wether 
        '**                           the value of the property has changed
        '**                           since the last time data was fecthed.
        '** 
        '************************************************************************* *
        Property Unicode() As Boolean
        ''' <summary>
        ''' ISchema's column maps store column names in upper case. Look a name up there in upper
        ''' case, whatever casing ColumnName holds.
        ''' </summary>
        Property ColumnName() As String
        Property IsAutoNumbered() As Boolean
        Property IsNumberGeneratedUpfront() As Boolean
        ''' <summary>
        ''' Example: two key columns left empty, with KeyPosition 1 and 2, go to the key generator
        ''' in that order, position 1 first.
        ''' </summary>
        Property KeyPosition() As Integer
        Property IsQBEEnabled() As Boolean
        Property QBEOperator() As QueryOperatorEnum
        Property DefaultValue() As Object
        Property Unique() As Boolean
        Property ValueChanged() As Boolean

        Property PropertySequenceNumber() As Integer

        ''' <summary>
        ''' This uses the same enum that ISchema.GetPriorityBasedColumnList takes when it selects
        ''' columns by fill priority.
        ''' </summary>
        Property DatabaseFillPriority() As DatabasePropertyLoadPriority

#End Region

#Region " Public Methods "

        '**************************************************************************
        '** 
        '** FormattedValue - This method is used format an object value
        '**                  to this properties datatype.
        '** 
        '** SQLValue - This method is used to convert a given value to 
        '**            properly formatted SQL value, given its datatype.
        '** 
        '** QuotedValue - This method is used to add single quotes (if it applies 
        '**               to the current property) to a given property value.
        '** 
        '** UnicodeQuotedValue - This method is used to add "N" (for 
        '**                      Unicode formatting) and single quotes 
        '**                      (if it appliesto the current property) to a 
        '**                      given property value.
        '** 
        '**************************************************************************
        Function FormattedValue(ByVal Value As Object) As String
        Function SQLValue(ByVal Value As Object) As String
        ''' <summary>
        ''' Example: a string value ABC comes back as 'ABC' when quoting applies to this property.
        ''' </summary>
        Function QuotedValue(ByVal Value As Object) As String
        ''' <summary>
        ''' The same value comes back as N'ABC', the SQL Server form of a Unicode string literal.
        ''' </summary>
        Function UnicodeQuotedValue(ByVal Value As Object) As String

        '**************************************************************************
        '** 
        '** GetColumnValue - A method which will invoke converting the property
        '**                  value to it's corersponding database value counter
        '**                  part if any. 
        '** 
        '** SetColumnValue - This method is used to assign a value 
        '**                  from the database to a BusinessObject,
        '**                  through object reflection.
        '** 
        '**************************************************************************
        Function GetColumnValue(ByVal Row As DataRow) As Object
        Function GetOriginalColumnValue(ByVal Row As DataRow) As Object
        ''' <summary>
        ''' This takes the concrete BusinessObject, not IBusinessObject, so other implementations of
        ''' that interface cannot be passed in.
        ''' </summary>
        Sub SetColumnValue(ByVal Obj As BusinessObject, ByVal Row As DataRow, ByVal Value As Object)

#End Region

    End Interface

End Namespace
