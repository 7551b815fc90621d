Imports DrabeVia.DorreLio.TagInit

Public Class SettingsTests

    <Fact>
    Public Sub SavedSettings_AreReadBackOnTheNextStart()
        Dim saved As New TagInitConfiguration
        saved.Initialize()
        Dim before = saved.StationName
        Try
            saved.StationName = "Station 7"
            saved.Write()
            ' A second instance reads the settings afresh, which proves Write saved them. Finally
            ' writes the old name back for later tests.
            Dim restarted As New TagInitConfiguration
            restarted.Initialize()
            Assert.Equal("Station 7", restarted.StationName)
        Finally
            saved.StationName = before
            saved.Write()
        End Try
    End Sub

End Class
