Imports System.IO

''' <summary>Job 1: what Main reads before the main screen: settings.xml, the database, the parameters.</summary>
Public Class StartTests

    <Fact>
    Sub Settings_come_from_a_good_file_and_a_missing_or_broken_one_is_refused()
        Assert.True(Settings.LoadSettingsFromFile(Shop.SettingsFile))
        Assert.Contains("Initial Catalog=produzione_test", Settings.ConnectionString)
        Assert.Equal("RACCOLTA", Settings.ParametersGroupName)
        Assert.Equal("Ctrl+Shift+F12", Settings.ActivateShortcut)

        Assert.False(Settings.LoadSettingsFromFile(Path.Combine(Path.GetTempPath(), "no-such-settings.xml")))
        Dim broken As String = Path.GetTempFileName()
        File.WriteAllText(broken, "connectionstring = nothing here")
        Assert.False(Settings.LoadSettingsFromFile(broken))
        File.Delete(broken)
    End Sub

    <Fact>
    Sub Parameters_of_the_group_are_read_from_the_database()
        Shop.Begin()
        Assert.Equal(9, Parameters.ParametersCount("RACCOLTA"))
        Assert.Equal(1, Parameters.GetINTParameterValue("RACCOLTA", "ilav_cau", -1))
        Assert.Equal(120, Parameters.GetINTParameterValue("RACCOLTA", "TIMER_OP", 0))
        Assert.Equal(-1, Parameters.GetINTParameterValue("RACCOLTA", "NO_SUCH_CODE", -1))
        Assert.Equal(0, Parameters.ParametersCount("NO_SUCH_GROUP"))
        ' Read again, the same rows replace the first reading.
        Assert.True(Parameters.LoadParameters(Settings.ConnectionString))
        Assert.Equal(9, Parameters.ParametersCount("RACCOLTA"))
    End Sub

    <Fact>
    Sub New_numbers_follow_each_other_and_a_failed_insert_reaches_the_screen()
        Shop.Begin()
        Dim last As Integer
        Using connection As New SqlConnection(Settings.ConnectionString)
            connection.Open()
            Dim first As Integer = Helpers.NewProgID(connection, "TDA_FEEDBACK")
            last = Helpers.NewProgID(connection, "TDA_FEEDBACK")
            Assert.Equal(first + 1, last)
        End Using

        ' The number that the start of work will take is in use already: PostgreSQL refuses the
        ' insert, and the screen shows its message.
        Shop.Execute("INSERT INTO TDA_FEEDBACK (PROGRESSIVO) VALUES (@p0)", last + 1)
        Dim main As MainForm = Shop.SignIn("1001")
        Shop.StartWork(main, "202600123")
        Dim begin As frmBeginJob = Shop.Shown(Of frmBeginJob)()
        Assert.StartsWith("ERRORE NEL SALVATAGGIO: duplicate key value violates unique constraint ""tda_feedback_pkey""", begin.lblMessages.Text)
        Assert.Empty(Shop.Registrations())

        ' When the last insert, the time row, is refused, no part of the start stays.
        Shop.Execute("DELETE FROM TDA_FEEDBACK")
        Shop.RefusingTimeRows(Sub() Shop.Press(begin, Keys.F10))
        Assert.StartsWith("ERRORE NEL SALVATAGGIO: ", begin.lblMessages.Text)
        Assert.Empty(Shop.Rows("SELECT PROGRESSIVO FROM TDA_FEEDBACK"))
    End Sub

End Class
