Imports System.Windows.Forms
Imports Xunit

''' <summary>Funktioner > Indstillinger: the standard portal address as frmOptions gives it back.</summary>
Public Class SettingsUrlTests
    <Fact>
    Public Sub UnchangedPortalShowsNoRestartMessageAndAChangedOneDoes()
        Dim settings As New Velvotro.Settings
        ' Counts and closes each message box (the restart message) while it is up.
        Dim messages As Integer = 0
        ' The setter shows its restart message as a modal box; the box keeps dispatching UI
        ' messages, so this timer's ticks run while it is up, then count it and close it.
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name.Contains("MessageBox")).ToList()
                                        messages += 1
                                        box.Close()
                                    Next
                                End Sub
        closer.Start()
        Try
            ' OK with nothing changed: the form hands back the text the getter gave it.
            settings.DefaultWeb = settings.DefaultWeb
            Assert.Equal(0, messages)
            settings.DefaultWeb = "www.other.example"
            Assert.Equal(1, messages)
            Assert.Equal("http://www.other.example/", settings.DefaultWeb)
        Finally
            closer.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Indstillinger opened on a stored Basisbeskrivelse mode and prefetch, and left with OK: no
    ''' password is asked and both stay on.
    ''' </summary>
    <Fact>
    Public Sub OkKeepsTheStoredModeAndPrefetchWithoutAskingThePassword()
        Dim stored As New Velvotro.Settings
        Dim settings As New Velvotro.Settings With {.TortalinMode = True, .PrefetchBuildingParts = True}
        Dim asked As Integer = 0
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    ' Matches the password prompt by form name and only while it
                                    ' is visible, so a hidden instance is not counted.
                                    For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Name = "frmTortalinPassword" AndAlso f.Visible).ToList()
                                        asked += 1
                                        box.Close()
                                    Next
                                End Sub
        Dim frm As Form = CType(Activator.CreateInstance(GetType(ObvaFen.LicenseReservedPersister).Assembly.GetType("ObvaFen.frmOptions"), True), Form)
        closer.Start()
        Try
            ' The settings are handed over before Show, so the form opens on the stored mode and
            ' prefetch.
            CallByName(frm, "Settings", CallType.Let, settings)
            frm.Show()
            CType(frm.Controls.Find("btnOK", True)(0), Button).PerformClick()
            Assert.Equal(0, asked)
            Assert.True(settings.TortalinMode)
            Assert.True(settings.PrefetchBuildingParts)
        Finally
            closer.Dispose()
            frm.Dispose()
            ' Saves the instance built before the changes, so the values it held then are written
            ' back whatever OK stored.
            stored.Save()
        End Try
    End Sub

    <Fact>
    Public Sub IndexWarningSavedOnIsReadOnInALaterSession()
        Try
            Dim earlier As New Velvotro.Settings With {.ShowDatabaseIndexWarning = True}
            ' A fresh instance reads the value as on, so the setter stores it as it is assigned,
            ' with no Save call.
            Assert.True(New Velvotro.Settings().ShowDatabaseIndexWarning)
        Finally
            ' Turns the warning off again through a new instance so later tests find it off.
            Dim reset As New Velvotro.Settings With {.ShowDatabaseIndexWarning = False}
        End Try
    End Sub

    <Fact>
    Public Sub SecondPortalKeepsASecureAddressAndItsPort()
        Dim settings As New Velvotro.Settings With {.DefaultWeb2 = "https://www.other.example:8443"}
        ' The https scheme and port 8443 read back exactly as assigned.
        Assert.Equal("https://www.other.example:8443", settings.DefaultWeb2)
    End Sub
End Class
