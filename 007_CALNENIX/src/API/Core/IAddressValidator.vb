'---------------------------------------------------------
' Curent implementation is based on the SmartMatch Classic 
' see https://services.gbgplc.com/
'-- smartmatch-classic --
' This interface should be used for other validators too
'---------------------------------------------------------
Namespace API.Core
    ''' <summary>
    ''' All options here are typed String, and the remarks list the only accepted words, so a
    ''' misspelled value compiles. AccountId and AccountPassword apply only when ConnectionType is
    ''' CLOUD. Port is a String while ConnectionTimeout is an Integer count of seconds.
    ''' </summary>
    Public Interface IAddressValidator

        ' +++++++++++++++++++++++++++++++
        'Address Validation Methods
        Function Validate() As Boolean
        '''<summary>
        ' Send additional instructions to sotware.    
        ' Refer to Global Address Developer Guide for details
        '''</summary>    
        ''' <param name = "Code">Code (or property name)</param>  
        ''' <param name = "Value">Value (Value of property)</param>
        Sub PutContext(ByVal Code As String, ByVal Value As String)

        '''<summary>
        ' Send additional instructions to sotware.    
        ' Refer to Global Address Developer Guide for details
        '''</summary>    
        ''' <param name = "Code">Code (or property name)</param>  
        ''' <param name = "Value">Value (Value of property)</param>
        Sub PutOption(ByVal Code As String, ByVal Value As String)

        '''<summary>
        ' Send additional instructions to sotware.    
        ' Refer to Global Address Developer Guide for details
        '''</summary>    
        ''' <param name = "Code">Code (or property name)</param>  
        ''' <param name = "Value">Value (Value of property)</param>
        Sub SetConnectionProperty(ByVal Code As String, ByVal Value As String)

        '''<summary>
        ' Send additional instructions to sotware.    
        ' Refer to Global Address Developer Guide for details
        '''</summary>    
        ''' <param name = "Type">Type ("Field","Option","Context","Settings", "PropertyInfo")</param>  
        ''' <param name = "Code">Code (or property name)</param>  
        ''' <param name = "Value">Value (Value of property)</param>
        Sub SetProperty(ByVal Type As String, ByVal Code As String, ByVal Value As String)

        ''' <summary>
        ''' Get or set character used for casing for output values.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>Valid values are UPPER and LOWER</remarks>
        Property OutputCasing() As String

        ''' <summary>
        ''' Get or set option used to specify the output record that should be returned.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>Valid values are BEST, ALIAS, LASTITEM</remarks>
        Property OutputRecordType() As String

        ''' <summary>
        ''' Get or set option that controls whether address should be formatted.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>Valid values are ALWAYS, CLOSEMATCH, NEVER</remarks>
        Property OutputFormattedOnFail() As String

        ''' <summary>
        ''' Get or set option used to control special character removal.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>Valid values are UNICODE, TRANSLITERATED and ASIS</remarks>
        Property OutputMultinationalCharacters() As String

        ''' <summary>
        ''' Get or set option used to denote the postcode separator character.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>Valid values are SPACE and NONE</remarks>
        Property OutputPostalCodeSeparator() As String

        ''' <summary>
        ''' Get or set host name or IP address of the GBGLCEngine cloud server (if CONNECTIONTYPE is CLOUD) or the GBGLCDaemon server (if CONNECTIONTPYE is TCPSERVER). 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>Refer to instructions in INI file</remarks>
        Property Host() As String

        ''' <summary>
        ''' Get or set port number on the GBGLCEngine cloud server (if CONNECTIONTYPE is CLOUD) or the GBGLCDaemon server (if CONNECTIONTPYE is TCPSERVER). 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>Refer to instructions in INI file</remarks>
        Property Port() As String

        ''' <summary>
        ''' Get or set path for to an automation file specifying databases to use.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Property Path() As String

        ''' <summary>
        ''' Get or set Account ID used to validate connection to the GBGLCEngine cloud server. 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>Do not provide a value here if the CONNECTIONTYPE is TCPSERVER.</remarks>
        Property AccountId() As String

        ''' <summary>
        ''' Get or set password used to validate connection to the GBGLCEngine cloud server.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>Do not provide a value here if the CONNECTIONTYPE is TCPSERVER.</remarks>
        Property AccountPassword() As String

        ''' <summary>
        ''' Get or set whether the SDK should connect to the GBGLCEngine cloud server or the GBGLCDaemon server.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>Valid values are CLOUD and TCPSERVER.</remarks>
        Property ConnectionType() As String

        ''' <summary>
        ''' Get or set connection timeout in seconds. 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>
        ''' <para>The default value of 30 causes a 30 second timeout for connecting to the GBGLCEngine cloud server or a 30 second timeout for existing cloud connections.</para>
        ''' </remarks>
        Property ConnectionTimeout() As Integer

        ''' <summary>
        ''' The four address lines, plus state, city, postal code, county and country, are
        ''' read/write, with one line per property.
        ''' </summary>
        Property AddressLine1() As String

        Property AddressLine2() As String

        Property AddressLine3() As String

        Property AddressLine4() As String

        Property State() As String

        Property City() As String

        ''' <summary>
        ''' Named PostalCode here, while ICreditCard calls the same kind of value Zip.
        ''' </summary>
        Property PostalCode() As String

        Property County() As String

        Property Country() As String

        ''' <summary>
        ''' CompanyName is set alongside the address lines and is not one of them.
        ''' </summary>
        Property CompanyName() As String

        ''' <summary>
        ''' Carrier route, delivery point and congressional district are plain strings with no
        ''' declared format.
        ''' </summary>
        Property PostalCarrierRoute() As String

        Property PostalDeliveryPoint() As String

        Property CongressionalDistrict() As String


        ''' <summary>
        ''' Takes the whole address as a single string. Its format is not fixed by this contract.
        ''' </summary>
        Sub Parse(ByVal AddressData As String)

        ''' <summary>
        ''' Gets or sets the validation vendor's error code
        ''' for the verfida GetPostaladdress web service
        ''' </summary>
        ''' <value>GetPostalAddress VendorError Code</value>
        ''' <returns>GetPostalAddress VendorError Code</returns>
        ''' <remarks> </remarks>
        Property PostalErrorCode() As String

        ''' <summary>
        ''' Gets or sets the vendor's Error Description
        ''' for the most recent GetPostalAddress
        ''' </summary>
        ''' <value>VendorError Code Description</value>
        ''' <returns>VendorError Code Description</returns>
        ''' <remarks> </remarks>
        Property PostalErrorDescription() As String

    End Interface
End Namespace
