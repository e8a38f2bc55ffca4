''' <summary>
''' Holds one frequency-response point: a frequency together with its magnitude and phase, each a
''' Double kept in a private field behind plain accessors that do no validation.
''' </summary>
Class FrequencyResponseValue

  Public Property Frequency() As Double

    Get
      Return m_Frequency
    End Get
    Set(value As Double)
      m_Frequency = Value
    End Set
  End Property
  Private m_Frequency As Double

  Public Property Magnitude() As Double

    Get
      Return m_Magnitude
    End Get
    Set(value As Double)
      m_Magnitude = Value
    End Set
  End Property
  Private m_Magnitude As Double

  Public Property Phase() As Double

    Get
      Return m_Phase
    End Get
    Set(value As Double)
      m_Phase = Value
    End Set
  End Property
  Private m_Phase As Double
End Class
