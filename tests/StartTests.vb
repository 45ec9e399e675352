Imports System.Windows.Forms
Imports Xunit

Public Class StartTests

    <Fact>
    Public Sub ClosingTheMainWindowSavesSettingsOnce()
        Dim saves = 0
        AddHandler My.Settings.SettingsSaving, Sub() saves += 1
        Assert.Same(My.Settings, My.MySettings.Default)
        ' Whenever the message loop goes idle, close the first open form so the run ends and Main
        ' returns.
        AddHandler Application.Idle, Sub() If Application.OpenForms.Count > 0 Then Application.OpenForms(0).Close()
        ' Blocks inside the message loop until that form closes.
        My.MyApplication.Main(New String() {})
        Assert.Equal(1, saves)
    End Sub
End Class
