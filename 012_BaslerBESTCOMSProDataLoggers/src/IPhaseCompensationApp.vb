''' <summary>
''' Device-side services the phase compensation tool uses to read and write stabilizer time
''' constants.
''' </summary>
Public Interface IPhaseCompensationApp
   Function GetTimeConstantsFromPSS() As TimeConstants
   Function HasPSS() As Boolean

   ''' <summary>
   ''' Determine if the device is a scalable interface able to calculated phase compensation offsets.
   ''' </summary>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Function IsLegacyDevice() As Boolean

   Sub UpdatePSSTimeConstants(ByVal constants As TimeConstants)
End Interface
