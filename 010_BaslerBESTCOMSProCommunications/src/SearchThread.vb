' Scans a range of Modbus unit addresses over a single connection, asking each address for its
' product info table and collecting every address that answers. The worker signals Connecting and
' then Searching, and after that sends one progress signal per address. Each signal carries the
' running found count and, when that address answered, its new entry. A failed probe is logged and
' the scan moves on. A stop request ends the loop after the current address, and the addresses
' found so far are returned.
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.Worker
Imports Basler.TracerX

Friend Class SearchThread
	Inherits WorkerBase (Of SearchThreadParams, SearchThreadProgress, IList(Of ModBusAddressEntry))

	Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Communications.SearchThread")

	Public Sub New(searchParams As SearchThreadParams)
		MyBase.New(searchParams)
	End Sub

	Protected Overrides Function DoWork(searchParams As SearchThreadParams) As IList(Of ModBusAddressEntry)
		Using log.VerboseCall()
			Dim addressList As IList(Of ModBusAddressEntry) = New List(Of ModBusAddressEntry)
			Dim prog As New SearchThreadProgress With {.Entry = Nothing, .Found = False, .FoundCount = 0, .CanCancel = False, .State = SearchThreadState.Connecting}

			Me.WorkerProgressSignal(prog)
			Using modbusConn As New ModbusConnection(searchParams.ConnParms)
				'Override the ModbusAddress partially, in order to connect
				modbusConn.ModbusAddress = searchParams.StartAddress
				modbusConn.Connect()
				prog.CanCancel = True
				prog.State = SearchThreadState.Searching
				Me.WorkerProgressSignal(prog)
				' Both ends of the range are included, so 1 to 3 probes addresses 1, 2 and 3; if
				' StartAddress is above EndAddress, no address is probed and an empty list is
				' returned.
				For i As Integer = searchParams.StartAddress To searchParams.EndAddress
					Using log.VerboseCall(String.Format("SearchThread.DoWork addr {0}", i))
						Try
							prog.Found = False
							modbusConn.ModbusAddress = i
							modbusConn.Valid = True 'Don't attempt to execute the leading write unit ID command 
							Dim result As ProductInfoTable = modbusConn.ProductInfoTable

							If result IsNot Nothing Then
								If EventUtils.DebugCommunications = True Then
									log.VerboseFormat("Found modbus address {0}", i)
								End If
								Dim maEntry As New ModBusAddressEntry
								maEntry.Address = i
								maEntry.Description = result.ControllerType
								addressList.Add(maEntry)
								prog.FoundCount += 1
								prog.Found = True
								prog.Entry = maEntry
							End If
							result = Nothing
						Catch ex As Exception
							log.Error(ex)
						End Try
						' The stop check comes before the progress signal, so when interrupted the
						' last probed address is never reported, even if it was found.
						If Me.InterruptionRequested Then
							Exit For
						End If

						Me.WorkerProgressSignal(prog)
						prog.Found = False
					End Using
				Next
			End Using
			Return addressList
		End Using
	End Function
End Class
