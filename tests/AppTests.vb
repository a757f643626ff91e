''' <summary>
''' Starts the application, closes its first open form once the message loop is idle, then asserts
''' settings were saved.
''' </summary>
Public Class AppTests

    <Fact>
    Public Sub SettingsAreSavedWhenTheMainFormCloses()
        Dim saved = False
        AddHandler My.Settings.SettingsSaving, Sub() saved = True
        ' The Idle handler fires after the message loop has started, so the test needs no user
        ' input.
        AddHandler Global.System.Windows.Forms.Application.Idle, Sub() My.Application.OpenForms(0).Close()
        My.Application.Run(New String() {})
        Assert.True(saved)
    End Sub
End Class
