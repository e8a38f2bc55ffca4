Imports Basler.BESTCOMSPro.Utilities

Partial Friend Class GphChannelHeaderUC
	''' <summary>
	''' This event fires when the user hides/shows the date information listed below the channel 1 info.
	''' </summary>
	''' <param name="hgt">(Int32)-New height of the panel</param>
	Public Event ShowHideTimeWindow(ByVal hgt As Int32)

	Private _ignoreEvents As Boolean = False
	Private _lineScaleList As New List(Of String)				' this is a container to hold the line scale values

	Public Sub New()
		InitializeComponent()
	End Sub

	Public Sub Initialize(ByVal gcuc As IGphChannel)
		_gcuc = gcuc

		' _gcuc must be set before this call, because selecting the default factor raises
		' SelectedIndexChanged, which calls _gcuc.SetOption.
		LoadZoomFactors()
	End Sub

#Region " Form-specific Properties and Events "

	''' <summary>
	''' Sets the contents of the selected channel fields.
	''' </summary>
	''' <param name="idx">(Int32)-Index of the current selection; a negative value clears the fields</param>
	''' <param name="id">(Int32)-Zero-based ID of the selected line</param>
	''' <param name="name">(String)-Name of the selected line</param>
	Public Sub SetSelectedLine(ByVal idx As Int32, ByVal id As Int32, ByVal name As String)

		' if there is no current selection, clear all related fields...
		If idx < 0 Then
			txtSelectedChannelID.Text = String.Empty
			txtSelectedChannel.Text = String.Empty
			uiZoomFactor.Enabled = False
			uiZoomFactor.Text = String.Empty
			Exit Sub
		End If

		Dim zoomVal As String = _gcuc.Lines.GetZoomVal(id)

		' Line IDs are zero-based and shown one-based, so ID 0 displays as "1".
		txtSelectedChannelID.Text = (id + 1).ToString()
		txtSelectedChannel.Text = name
		' Suppresses the ValueChanged handler so loading the stored zoom into the track bar does
		' not send a Zoom action back to the graph.
		_ignoreEvents = True
		uiTBSelChannelZoom.Value = CInt(zoomVal)
		_ignoreEvents = False
		uiZoomFactor.Enabled = True
	End Sub

	Public Sub ShowTimeInformation(ByVal show As Boolean)
		If show Then
			' Showing extends the panel to the bottom of the date panel; hiding cuts it at the top
			' of the time panel, and the host gets the new height either way.
			uiSelChannelPanel.Height = uiTimeInfoPanel.Top + uiDateInfoPanel.Height
			RaiseEvent ShowHideTimeWindow(uiSelChannelPanel.Height)
		Else
			uiSelChannelPanel.Height = uiTimeInfoPanel.Top
			RaiseEvent ShowHideTimeWindow(uiSelChannelPanel.Height)
		End If
	End Sub

	Public Sub StartEndDateChanged(ByVal dtStart As Date, ByVal dtEnd As Date)
		' The start date is kept in Tag so XAxisChanged can compute the window times from it.
		uiDataStart.Text = dtStart.ToString("G") : uiDataStart.Tag = dtStart
		uiDataEnd.Text = dtEnd.ToString("G") : uiDataEnd.Tag = dtEnd
	End Sub

	''' <summary>
	''' This method syncs up the time window labels with the x-axis min/max values.
	''' </summary>
	''' <param name="min">(Single)-New minimum X-axis value</param>
	''' <param name="max">(Single)-New maximum X-axis value</param>
	Public Sub XAxisChanged(ByVal min As Single, ByVal max As Single)
		' Until a start date has been set, the window labels are left unchanged.
		If Not uiDataStart.Tag Is Nothing Then
			Dim dt As Date = CDate(uiDataStart.Tag)
			' min and max are millisecond offsets from the data start, e.g. start 10:00:00 with
			' max 90000 shows 10:01:30.
			uiWindowStart.Text = dt.AddMilliseconds(min).ToString("G")
			uiWindowEnd.Text = dt.AddMilliseconds(max).ToString("G")
		End If
	End Sub

#End Region

#Region " Form Initialization Methods "

	Private Sub LoadZoomFactors()
		Me.uiZoomFactor.Items.Add(".1")
		Me.uiZoomFactor.Items.Add(".25")
		Me.uiZoomFactor.Items.Add(".5")
		Me.uiZoomFactor.Items.Add(".75")
		Me.uiZoomFactor.Items.Add("1")
		Me.uiZoomFactor.Items.Add("5")
		Me.uiZoomFactor.Items.Add("10")
		Me.uiZoomFactor.Items.Add("15")
		Me.uiZoomFactor.Items.Add("25")
		Me.uiZoomFactor.Items.Add("50")
		Me.uiZoomFactor.Items.Add("100")
		Me.uiZoomFactor.Items.Add("250")
		Me.uiZoomFactor.Items.Add("250")
		' Index 4 is "1", so the default factor is 1.
		Me.uiZoomFactor.SelectedIndex = 4
	End Sub

#End Region

#Region " Graph screen event handlers "

	Private Sub XAxisScrollEvent(ByVal min As Single, ByVal max As Single)
		XAxisChanged(min, max)
	End Sub

#End Region

#Region " Command Box Events "

	Private Sub uiSelectChannel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiSelectChannel.Click
		Dim ptHeading As System.Drawing.Point, LnInfoLst As IGphLines
		Dim SelectedLineId As Integer, sedt As SelEdit, SelDataSrc As SelEditChannelController

		ptHeading = Me.uiSelChannelPanel.PointToScreen(Me.txtSelectedChannelID.Location)

		sedt = New SelEdit
		Try
			LnInfoLst = _gcuc.Lines
			sedt.Left = ptHeading.X
			sedt.Top = ptHeading.Y + Me.txtSelectedChannel.Height
			Dim ds As DataTable = LnInfoLst.ExportTable(1)
			SelDataSrc = New SelEditChannelController(ds, _lineScaleList)
			If LnInfoLst.HasSelectedItem Then
				SelectedLineId = LnInfoLst.GetSelectedLineId()

				'Locate the row of the selected line by its enumerated ID.
				Dim irow As Integer = 0
				Dim rowFound As Boolean = False
				For Each r As DataRow In ds.Rows
					If CInt(r("ID")) = (SelectedLineId + 1) Then	'LineId + 1 = ID
						rowFound = True
						Exit For
					End If
					irow += 1
				Next
				If rowFound Then
					' Index 0 of the data source is the "no selection" entry, so row indexes shift
					' by one.
					SelDataSrc.SelectedIndex = irow + 1				'Account for "no selection" index (0)
				End If
			End If
			sedt.Initialize(SelDataSrc)
			sedt.ShowDialog(Me)

			If sedt.DialogResult = Windows.Forms.DialogResult.OK Then
				Dim iSrcIndex As Integer = SelDataSrc.SelectedIndex - 1	'Account for "no selection" index (0)
				Dim dt As DataTable = SelDataSrc.GetDataTable()
				' Applies the dialog's edits to the line list before the new selection is sent.
				LnInfoLst.ImportTable(dt, -1)

				'Obtain selected line's enumerated ID from data table per selected index.
				SelectedLineId = CInt(dt.Rows(iSrcIndex)("ID")) - 1		'subtract 1 (Graph driver is 0-based)
				_gcuc.ProcessAction(GphChannelUCActionEnum.SetSelectedLine, SelectedLineId)
			End If

			LnInfoLst = Nothing
		Finally
			sedt.Dispose()
		End Try
	End Sub

	Private Sub uiTBSelChannelZoom_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiTBSelChannelZoom.ValueChanged
		If Not _ignoreEvents Then
			_gcuc.ProcessAction(GphChannelUCActionEnum.Zoom, uiTBSelChannelZoom.Value)
			' A zoom of 0 is shown as 1, e.g. zoom 20 with factor 5 shows "x 100%".
			Me.uiToolTip.SetToolTip(Me.uiTBSelChannelZoom, String.Format("x {0}%", (If(uiTBSelChannelZoom.Value = 0, 1, uiTBSelChannelZoom.Value)) * CSng(uiZoomFactor.Text)))
		End If
	End Sub

	Private Sub uiZoomFactor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiZoomFactor.SelectedIndexChanged
		_gcuc.SetOption(GraphOption.ZoomFactor, CSng(uiZoomFactor.Text), True)
	End Sub

#End Region

#Region " Properties "

	Private WithEvents _gcuc As IGphChannel

#End Region
End Class
