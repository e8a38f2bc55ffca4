''' <summary>
''' Values the ECM2 screens share.
''' </summary>
Friend Module ECM2Constants

    ''' <summary>Refresh interval of the screens that read device tables (MEL, MFEL).</summary>
    Friend Const DEVICE_TABLE_REFRESH_INTERVAL_MS As Integer = 3000

End Module

''' <summary>
''' Bits of the SSE block's test mode select value: the swept sine (frequency/time response)
''' modes in the low bits, white noise response in the high bit.
''' </summary>
Friend Enum BS_SSEModeMask
    BS_SSEMode = &H7F
    WhiteNoiseResponse = &H80
End Enum
