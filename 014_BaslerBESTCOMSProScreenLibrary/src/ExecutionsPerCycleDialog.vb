' Modal dialog for choosing how many times per cycle a block executes: ShowDialog fills the
' choices from the block, and OK sends the block name, slot number and chosen count to the
' controller.
Imports Basler.BESTCOMSPro.ccTool

Friend Class ExecutionsPerCycleDialog
	Private _controller As ExecutionController
	Private _block As App.Block
	Private _slotNumber As Integer

	Public Overloads Function ShowDialog(ByVal owner As Form, ByVal controller As ExecutionController, ByVal block As App.Block, ByVal slotNumber As Integer) As DialogResult
		_controller = controller
		_block = block
		_slotNumber = slotNumber

		' Choices are powers of two from 1 up to MaxExecutionsPerCycle, e.g. a maximum of 6 gives
		' 1, 2, 4; the current count is preselected only if it is one of them.
		Dim i As Integer = 1
		Do While i <= block.MaxExecutionsPerCycle
			cboExecutionsPerCycle.Items.Add(i)
			If i = block.get_ExecutionStrategy(controller.ConfigurationType).CurrentExecutionsPerCycle Then cboExecutionsPerCycle.SelectedItem = i
			i = i * 2
		Loop

		Return MyBase.ShowDialog(owner)
	End Function

	Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
		_controller.SetExecutionsPerCycle(_block.BlockName, _slotNumber, CType(cboExecutionsPerCycle.SelectedItem, Integer))
	End Sub

End Class
