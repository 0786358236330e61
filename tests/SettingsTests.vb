Imports DATAKINGPC

''' <summary>What a copy of the program saves at close is what that copy reads at its next start.</summary>
Public Class SettingsTests
    Public Sub SecondCopySavesUnderItsOwnKeys()
        Dim f = Behind()
        Poke(f, "KIDOSU", 1)
        Poke(f, "RDIRECTORY", "D:\data")
        SLBNSET = 1
        f.FORM_CLOSE(f, EventArgs.Empty)
        Check.Equal("D:\data 1", GetSetting("DTKING", "FILE", "DIRECTORY2") & " " & GetSetting("DTKING", "SETC", "SLBNSET2"))
    End Sub
End Class
