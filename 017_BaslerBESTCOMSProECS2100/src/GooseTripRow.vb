''' <summary>
''' Refreshes the button state each time the base row updates its display.
''' </summary>
Class GooseTripRow

    Public Overrides Sub UpdateUI()
        MyBase.UpdateUI()

        RefreshButtons()
    End Sub

End Class
