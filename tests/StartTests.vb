''' <summary>
''' Raises the port, baud rate and modem settings by one, runs the application until its first form
''' closes on idle, then reloads settings to confirm the new values were saved.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub SettingsChangedWhileRunningAreSavedOnExit()
        Dim portNum = My.Settings.PortNum + 1, baudRate = My.Settings.BaudRate + 1, modem = My.Settings.Modem + 1
        My.Settings.PortNum = portNum
        My.Settings.BaudRate = baudRate
        My.Settings.Modem = modem
        ' Closing the first form once the message loop goes idle ends Run, so the test does not
        ' wait for a user.
        AddHandler Application.Idle, Sub() If Application.OpenForms.Count > 0 Then Application.OpenForms(0).Close()
        My.Application.Run(New String() {})
        ' Reload rereads the stored values, so the comparison passes only if exit saved them.
        My.Settings.Reload()
        Assert.Equal({portNum, baudRate, modem}, {My.Settings.PortNum, My.Settings.BaudRate, My.Settings.Modem})
    End Sub
End Class
