Imports Basler.BESTCOMSPro.CustomControls
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.TracerX

''' <summary>
''' Static helper that writes one event document as three COMTRADE files, always in the order
''' header, configuration, data.
''' </summary>
Public NotInheritable Class EventFileExportComtrade

  Private Shared ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.DataLoggers.EventFileExportComtrade")

  Private Sub New()
    'No instances of this class needed.
  End Sub

  ''' <summary> Saves an EventDocument to COMTRADE file. </summary>
  ''' <param name="fileName"> The name of the file to save to. </param>
  ''' <param name="eventDoc"> The EventDocument to save. </param>
  Public Shared Sub Save(fileName As String, eventDoc As IEventDocument)
    ThrowIfNullOrEmpty(fileName, "fileName")
    eventDoc.ThrowIfNull("eventDoc")

    ' One entry per channel, indexed by channel number in GetConfigChannel; a document with no
    ' channels gives an empty array.
    Dim units(eventDoc.GetChannelCount() - 1) As String

    'COMTRADE .hdr file content is up to user. Here we are listing software info.
    Dim hdrData As New Dictionary(Of String, String)
    hdrData.Add("Software", ":BESTCOMSPro")
    hdrData.Add("ControllerID", String.Concat(": ", eventDoc.ControllerID))
    hdrData.Add("Block", String.Concat(vbTab & ": ", eventDoc.BlockName))
    hdrData.Add("Created", String.Concat(vbTab & ": ", DateTime.Now.ToString))
    SaveComtradeHdrFile(fileName, hdrData)

    ' SaveComtradeCfgFile logs and rethrows any error from building or saving the configuration,
    ' so the data file is not written in that case.
    Dim cfg = SaveComtradeCfgFile(fileName, eventDoc, units)
    SaveComtradeDataFile(fileName, cfg, eventDoc)
  End Sub

  Private Shared Sub SaveComtradeHdrFile(fileName As String, data As Dictionary(Of String, String))
    ComTradeUtils.HeaderFile.Save(fileName, data)
  End Sub

  ''' <summary> Saves the configuration file. </summary>
  Private Shared Function SaveComtradeCfgFile(fileName As String, eventDoc As IEventDocument, units As String()) As _
              ComTradeUtils.ConfigFile
    Try
      'Create channel list
      Dim channels As New List(Of ComTradeUtils.ConfigChannel)()
      Dim ptsCnt As Integer = 0

      ' A channel that fails to convert comes back as Nothing and is left out of the list.
      For i As Integer = 0 To eventDoc.GetChannelCount - 1
        Dim chl As ComTradeUtils.ConfigChannel = GetConfigChannel(i, eventDoc, units)
        If (chl IsNot Nothing) Then
          channels.Add(chl)
          ' The point count is set by the first added channel with at least one point; a channel
          ' with zero points leaves it at 0 for the next one.
          If (ptsCnt = 0) Then ptsCnt = chl.PointCount
        End If
      Next

      'Create config file
      Dim cfg As New ComTradeUtils.ConfigFile
      cfg.ControllerName = eventDoc.ControllerID
      cfg.DataDate = DateTime.Now
      cfg.PointCount = ptsCnt
      cfg.SampleRateSec = CSng(eventDoc.SampleRate.TotalSeconds)
      ' Needs both the sample rate and the point count, so it must stay after those two
      ' assignments.
      cfg.TimeStampFactor = ComTradeUtils.ConfigFile.CalcTimeStampFactor(cfg.SampleRateSec, cfg.PointCount)

      'Save the config file
      cfg.Save(fileName, channels)
      Return cfg
    Catch ex As Exception
      log.Error(ex)
      Throw
    End Try
  End Function

  ''' <summary> Creates a config channel from event channel. </summary>
  Private Shared Function GetConfigChannel(i As Integer, eventDoc As IEventDocument, units As String()) _
    As Utilities.ComTradeUtils.ConfigChannel
    Try
      Dim chl As New ComTradeUtils.ConfigChannel
      With chl
        With eventDoc.Channels(i)
          chl.MinValue = .MinValue
          chl.MaxValue = .MaxValue

          If Not String.IsNullOrEmpty(.AssignedOutputName) Then
            chl.Name = .AssignedOutputName 'This has precendence.
          Else
            chl.Name = .ChannelName
          End If

          ' Derived from the range, so MinValue and MaxValue must be assigned before this line.
          chl.Multiplier = ComTradeUtils.ConfigChannel.CalcMultipler(chl.MinValue, chl.MaxValue)
          chl.PointCount = .ChannelData.Count
          chl.Units = units(i)
        End With
      End With
      Return chl
    Catch ex As Exception
      log.Error(ex)
    End Try
    Return Nothing
  End Function

  ''' <summary> Saves the comtrade data file. </summary>
  Private Shared Sub SaveComtradeDataFile(fileName As String, cfg As ComTradeUtils.ConfigFile, eventDoc As IEventDocument)
    'Write the data
    ComTradeUtils.DataFile.Save(fileName, eventDoc, AddressOf GetComTradeChannelData, cfg)
  End Sub

  ''' <summary> Gets the next data point for the specified channel. </summary>
  Private Shared Function GetComTradeChannelData(chl As Integer, i As Integer, ByRef data As Double, ByRef eod As Boolean, userObj As Object) As Boolean
    ' Returns True with eod set once i passes this channel's last sample, so each channel ends on
    ' its own count; it returns False only after a logged exception.
    Try
      ' userObj must be an IEventDocument; any other type throws here and the call returns False.
      Dim src As IEventDocument = DirectCast(userObj, IEventDocument)
      Dim ch = src.Channels(chl)
      If (i > (ch.ChannelData.Count - 1)) Then
        eod = True
        Return True
      End If

      data = ch.ChannelData(i)
      Return True
    Catch ex As Exception
      log.Error(ex)
    End Try
    Return False
  End Function

End Class
