Imports Basler.BESTCOMSPro.CustomControls

''' <summary>
''' Setting controls: a setting the device does not support stays disabled; numbers shown in
''' display units are kept in the device's base units.
''' </summary>
Public Class ControlTests

    <Fact>
    Public Sub UnsupportedSettingStaysDisabledUntilCompatibleAgain()
        Using box As New BaslerCheckBox()
            box.IsCompatible = False
            box.Enabled = True
            Assert.False(box.Enabled)
            box.IsCompatible = True
            Assert.True(box.Enabled)
            box.Enabled = False
            box.IsCompatible = False
            box.IsCompatible = True
            Assert.False(box.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub DisplayValueConvertsToBaseUnitsAndBack()
        Dim special As INumericControl.SpecialConversionDelegate =
            Function(name, e) If(e.FromBaseUnits, e.Value / 1000, e.Value * 1000)
        Dim settings As New ControlHelpers.ConversionSettings(2, 10, special, False)
        Dim baseValue As Double = ControlHelpers.ConvertToBaseUnits("uiValue", 10, settings)
        Assert.Equal(30000, baseValue)
        Assert.Equal(10, ControlHelpers.ConvertFromBaseUnits("uiValue", baseValue, settings))
    End Sub

End Class
