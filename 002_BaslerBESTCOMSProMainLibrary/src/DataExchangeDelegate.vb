''' <summary>   Definition of a delegate for binding process. </summary>
''' <param name="obj">  RTData object. </param>
Public Delegate Sub DataExchangeDelegate(ByVal obj As RTData)
