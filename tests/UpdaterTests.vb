Imports System.IO

''' <summary>
''' DKUP11 writes the help file, the alarm sound and the DATAKINGPC.exe built with it
''' into the installation it finds (here "C:\..." is a file name with backslashes in the working
''' directory).
''' </summary>
Public Class UpdaterTests
    Const INST As String = "C:\Program Files\ELROVIA\DATAKING-PC\"

    Shared Function Same(ByVal written As String, ByVal original As String) As Boolean
        Dim src = Path.Combine(Environment.GetEnvironmentVariable("DK_REPO"), "DATAKINGPC/src", original)
        Return File.ReadAllBytes(INST & written).SequenceEqual(File.ReadAllBytes(src))
    End Function

    Public Sub UpdateWritesTheBuiltFilesIntoTheInstallation()
        File.WriteAllText(INST & "DATAKINGPC.exe", "old")
        Try
            Dim u As New DKUP11.Form1()
            u.Show()
            Check.Equal(INST & "に更新インストールします。 True", u.Label1.Text & " " & u.Button1.Enabled)
            Click(u.Button1)
            Check.Equal("更新インストールは完了しました。", u.Label1.Text)
            Check.Equal("True True True", Same("DATAKINGPC.exe", "bin/Debug/net48/DATAKINGPC.exe") & " " &
                        Same("ALARM.WAV", "ALARM.WAV") & " " & Same("DATAKINGHELP.chm", "DATAKINGHELP.chm"))
        Finally
            For Each n In {"DATAKINGPC.exe", "ALARM.WAV", "DATAKINGHELP.chm"}
                File.Delete(INST & n)
            Next
        End Try
    End Sub

    Public Sub WithoutAnInstallationTheUpdateCannotStart()
        Dim u As New DKUP11.Form1()
        u.Show()
        Check.Equal("ドライブA: B: C: D: にDATAKINGPCのインストールが確認できませんでした。 False", u.Label1.Text & " " & u.Button1.Enabled)
    End Sub
End Class
