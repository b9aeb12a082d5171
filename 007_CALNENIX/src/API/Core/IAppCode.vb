Namespace API.Core
    ''' <summary>
    '''  The IAppCode interface represents an application code and its related properties.
    ''' </summary>
    ''' <remarks>
    '''
    ''' </remarks>
    <System.ComponentModel.TypeConverter(GetType(CodeConverter))> Public Interface IAppCode
        Inherits ICode

        ''' <summary>
        '''  Sets the subsystem tying an application code to the financial subledger.
        ''' </summary>
        ''' <value>String</value>
        ''' <remarks>
        '''  Once the schema file is loaded, all AppCodes are defaulted to a subsystem O.
        '''  We would expect users to change this value when the want to create G/L transactions.
        '''  MUST BE one of the following Codes:  CR, CO, AV, OP etc.
        ''' </remarks>
        Property Subsystem() As String

        ''' <summary>
        ''' Type has no documentation. The TypeConverter on this interface means binding converts
        ''' any implementer through CodeConverter.
        ''' </summary>
        Property Type() As String
    End Interface
End Namespace
