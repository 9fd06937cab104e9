''' <summary>
''' Checks that Options survive a save and read through Configbase, and that saving with Playsound
''' off reads back an empty WavFile. The stored options are read first and restored in Finally,
''' because the test overwrites them.
''' </summary>
Public Class OptionsTests
    <Fact>
    Public Sub OptionsSavedReadBackAndPlaysoundFalseClearsWavFile()
        Dim original As Options = New Configbase(Of Options)().ReadSettings
        Try
            ' Every field gets a value other than its default, so each assertion below shows a
            ' stored value rather than a default.
            Call New Configbase(Of Options)().SaveSettings(New Options With {.TimeInterval = 7, .ApplicationPath = "/usr/bin/true",
                .ExecuteOnStartUp = True, .Playsound = True, .WavFile = "/tmp/new.wav"})
            Dim read As Options = New Configbase(Of Options)().ReadSettings
            Assert.Equal(7, read.TimeInterval)
            Assert.Equal("/usr/bin/true", read.ApplicationPath)
            Assert.True(read.ExecuteOnStartUp)
            Assert.True(read.Playsound)
            Assert.Equal("/tmp/new.wav", read.WavFile)

            ' Playsound is set before WavFile here, so both are stored.
            Call New Configbase(Of Options)().SaveSettings(New Options With {.Playsound = False, .WavFile = "/tmp/new.wav"})
            Assert.Equal(String.Empty, New Configbase(Of Options)().ReadSettings.WavFile)
        Finally
            Call New Configbase(Of Options)().SaveSettings(original)
        End Try
    End Sub
End Class
