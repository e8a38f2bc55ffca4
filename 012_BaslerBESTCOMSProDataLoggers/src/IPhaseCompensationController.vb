Imports System.Numerics

''' <summary>
''' Friend, so only code in this assembly can implement or use the controller.
''' </summary>
Friend Interface IPhaseCompensationController

   Event ShowPlots As EventHandler
   ''' <summary>
   ''' Returns magnitude and phase of the compensation at the given frequency.
   ''' </summary>
   Function CalculatePhaseCompensation(ByVal frequency As Double) As MagPhasePoint
   Function LoadDefaults() As TimeConstants
   Function LoadTimeConstantsFromFile() As TimeConstants
   Function LoadTimeConstantsFromPSS() As TimeConstants
   Function IsLegacyDevice() As Boolean

   ReadOnly Property HasPSS() As Boolean

   ''' <summary>
   ''' If true, the interface displays the bode magnitude and phase compensation curves.  If false, only the frequency response is displayed.
   ''' </summary>
   ''' <value></value>
   ''' <returns></returns>
   ''' <remarks></remarks>
   Property ShowPhaseCompensationCurves() As Boolean
   Property TimeConstants() As TimeConstants

   Sub OnShowPlots()
   Sub SaveTimeConstantsToFile()
   Sub SaveTimeConstantsToPSS()

   ''' <summary>
   ''' Nested in the interface, so callers refer to it as
   ''' IPhaseCompensationController.MagPhasePoint.
   ''' </summary>
   Structure MagPhasePoint
      Property Magnitude() As Double
      Property Phase() As Double
   End Structure

End Interface
