''' <summary>
''' Checks that each listed image resource loads as a bitmap under two cultures, and that running
''' Main opens MainForm with the favicon as its icon and raises the settings-saving event when it
''' closes.
''' </summary>
Public Class AppTests

    <Fact>
    Public Sub EachImageLoadsAlsoThroughCultureFallback()
        ' Nothing makes the resources use the current UI culture, and fr-FR makes the resource
        ' lookup fall back to the neutral resources.
        For Each culture In {Nothing, New CultureInfo("fr-FR")}
            My.Resources.Culture = culture
            For Each image In {My.Resources.favicon, My.Resources.Glossy_Button_Final_File, My.Resources.Knob_Forward,
                               My.Resources.Knob_Left, My.Resources.Knob_Loop_On, My.Resources.Knob_Orange, My.Resources.mac_os}
                Assert.IsType(Of Bitmap)(image)
            Next
        Next
        ' Reset so that the shared resource culture does not carry over into other tests.
        My.Resources.Culture = Nothing
    End Sub

    <Fact>
    Public Sub StartOpensMainFormAndClosingSavesSettings()
        Dim saved = False
        AddHandler My.Settings.SettingsSaving, Sub() saved = True
        Dim opened As Form = Nothing
        ' Main blocks inside the message loop, so the form is closed from the first idle event
        ' after it is shown.
        Dim closeOnIdle As EventHandler =
            Sub()
                opened = Application.OpenForms(0)
                opened.Close()
            End Sub
        AddHandler Application.Idle, closeOnIdle
        My.MyApplication.Main(New String() {})
        RemoveHandler Application.Idle, closeOnIdle
        Assert.IsType(Of MainForm)(opened)
        Dim favicon = My.Resources.favicon, shown = opened.Icon.ToBitmap()
        Assert.Equal(favicon.Size, shown.Size)
        For x = 0 To favicon.Width - 1
            For y = 0 To favicon.Height - 1
                Assert.Equal(favicon.GetPixel(x, y), shown.GetPixel(x, y))
            Next
        Next
        Assert.True(saved)
    End Sub
End Class
