''' <summary>
''' Checks the state Form1 starts in and how its settings buttons and tray menu items change the
''' status text, the enabled buttons and the tray tooltip. Each test gets its form from StartForm,
''' which shows it and pumps messages for 300 ms, and disposes it through Using, except the exit
''' test, where the form ends itself. After a click that changes the status, the tests pump for 200
''' ms so that the form's timer can tick before the text is read. SetHotkey answers the form's
''' message box from a timer, so the key it sends is taken as the new hotkey.
''' </summary>
Public Class FormTests

    <Fact>
    Public Sub StartsHiddenInTheTrayActivatedWithSpace()
        Using form = StartForm()
            Assert.False(form.Visible)
            Assert.Equal("Activated", form.txtstatus.Text)
            Assert.Equal("Key: Spc", form.txthotkey.Text)
            ' hotkey is private, so it is read through reflection; 32 is the character code of the
            ' space key, which matches "Key: Spc".
            Assert.Equal(32, GetType(Form1).GetField("hotkey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form))
            Assert.Same(form.Icon, form.trayicon.Icon)
            Assert.Equal("Elrinix Shooter | Activated", form.trayicon.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SetFilenameTogglesNaming()
        Using form = StartForm()
            form.msettings.PerformClick()
            form.setname.PerformClick()
            ' The status text is read only after the pump has let the form's timer tick.
            Pump(200)
            Assert.Equal("settingname", form.txtstatus.Text)
            Assert.True(form.filename.Enabled)
            Assert.False(form.setkey.Enabled)
            Assert.Equal("Done", form.setname.Text)
            form.setname.PerformClick()
            Pump(200)
            Assert.Equal("Activated", form.txtstatus.Text)
            Assert.False(form.filename.Enabled)
            Assert.True(form.setkey.Enabled)
            Assert.Equal("Set filename", form.setname.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SetHotkeyTakesTheNextKeyPress()
        Using form = StartForm()
            form.msettings.PerformClick()
            ' The form must be shown first through Settings, since a hidden form's buttons can't
            ' be clicked.
            SetHotkey(form, "k")
            Assert.Equal("Key: k", form.txthotkey.Text)
            Assert.Equal("Activated", form.txtstatus.Text)
            Assert.True(form.setname.Enabled)
        End Using
    End Sub

    ' Mono reads a form's WindowState back from the X server, which keeps a hidden window Normal,
    ' so only the hiding can be seen here.
    <Fact>
    Public Sub HideHidesTheForm()
        Using form = StartForm()
            form.msettings.PerformClick()
            form.btnhide.PerformClick()
            Assert.False(form.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub TraySettingsShowsTheForm()
        Using form = StartForm()
            form.msettings.PerformClick()
            Assert.True(form.Visible)
            Assert.Equal(FormWindowState.Normal, form.WindowState)
        End Using
    End Sub

    <Fact>
    Public Sub TrayDeactivateAndActivateSwap()
        Using form = StartForm()
            form.mdeactivate.PerformClick()
            Pump(200)
            Assert.Equal("Deactivated", form.txtstatus.Text)
            Assert.False(form.mdeactivate.Visible)
            Assert.True(form.mactivate.Visible)
            Assert.Equal("Elrinix Shooter | Deactivated", form.trayicon.Text)
            ' Setting a name or a key while deactivated leaves it deactivated.
            form.msettings.PerformClick()
            ' Clicking twice enters naming and leaves it again, and leaving must not switch the
            ' form back to Activated.
            form.setname.PerformClick()
            form.setname.PerformClick()
            Pump(200)
            Assert.Equal("Deactivated", form.txtstatus.Text)
            SetHotkey(form, "k")
            Assert.Equal("Deactivated", form.txtstatus.Text)
            form.mactivate.PerformClick()
            Pump(200)
            Assert.Equal("Activated", form.txtstatus.Text)
            Assert.True(form.mdeactivate.Visible)
            Assert.Equal("Deactivate", form.mdeactivate.Text)
            Assert.False(form.mactivate.Visible)
            Assert.Equal("Elrinix Shooter | Activated", form.trayicon.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TrayExitEndsTheProgram()
        Dim form = StartForm()
        form.mexit.PerformClick()
        Pump(200)
        Assert.Empty(Application.OpenForms)
        Assert.True(form.IsDisposed)
    End Sub

End Class
