''' <summary>One short test for each job of the program, driven through frmMain.</summary>
Public Class JobTests

    <Fact>
    Public Sub StartShowsRelay1AndLoadsTheLastFileWhenAsked()
        Dim sPath As String = Path.GetTempFileName()
        Using f As frmMain = OpenForm()
            ' A fresh form with startup choice 3 starts on relay 1 with relay mode 0 and input
            ' mode 0. In mode 0 the hours box stays disabled.
            Assert.Equal(0, f.cboRelNum.SelectedIndex)
            Assert.Equal(0, f.cboRelMode.SelectedIndex)
            Assert.Equal(0, f.cboInputMode.SelectedIndex)
            Assert.False(f.txtHrs.Enabled)
            Assert.NotNull(f.imgRelay.Image)
            ' Index 15 is relay 16, the last relay, so a non-null map there shows the input maps
            ' are set up out to the end of the array when the form opens.
            Assert.NotNull(RelayField(f, 15, "bInputs"))
            ' Relay 1 gets mode 1 before the save, so the second form can tell a loaded file from
            ' a blank start.
            f.cboRelMode.SelectedIndex = 1
            CallPrivate(f, "SavePrexFile", sPath)
        End Using
        ' Startup choice 2 makes the new form load the file saved last. This shows in the restored
        ' relay mode and in the path added to the window title.
        Using f As frmMain = OpenForm(2)
            Assert.Equal(1, f.cboRelMode.SelectedIndex)
            Assert.Equal("pRex Configuration Manager - " & sPath, f.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ChooseRelayByComboPictureAndMenu()
        Using f As frmMain = OpenForm()
            ' Relay 2 gets mode 1, yet picking relay 1 by menu must show relay 1's own mode 0, so
            ' each relay keeps its mode apart.
            f.cboRelNum.SelectedIndex = 1
            f.cboRelMode.SelectedIndex = 1
            f.mnuEditChangeNum1.PerformClick()
            Assert.Equal(0, f.cboRelNum.SelectedIndex)
            Assert.Equal(0, f.cboRelMode.SelectedIndex)
            ' The chosen relay's menu item is checked, so the menu follows the combo.
            Assert.True(f.mnuEditChangeNum1.Checked)
            ' A click on the relay picture moves from relay 1 to relay 2, and relay 2's mode 1,
            ' set earlier, comes back.
            Raise(f.imgRelay, "OnClick", EventArgs.Empty)
            Assert.Equal(1, f.cboRelNum.SelectedIndex)
            Assert.Equal(1, f.cboRelMode.SelectedIndex)
        End Using
    End Sub

    <Fact>
    Public Sub RelayModeEnablesClosureTimeOrLatchChoice()
        Using f As frmMain = OpenForm()
            ' The Min menu item sets relay mode 6 in both the combo and the stored relay. In that
            ' mode the time boxes are enabled and the unlatch choice is not, while mode 9 turns
            ' both the other way.
            f.mnuEditChangeModeMin.PerformClick()
            Assert.Equal(6, f.cboRelMode.SelectedIndex)
            Assert.Equal(6, RelayField(f, 0, "nRelMode"))
            Assert.True(f.txtHrs.Enabled And f.trbSecs.Enabled)
            Assert.False(f.rbUnlatch.Enabled)
            f.cboRelMode.SelectedIndex = 9
            Assert.False(f.txtHrs.Enabled)
            Assert.True(f.rbLatch.Enabled And f.rbUnlatch.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub InputModeByComboGatePictureAndMenu()
        Using f As frmMain = OpenForm()
            ' Each way of choosing must update both the combo and the relay's stored nInMode.
            ' After index 7, a click on the gate picture leaves 0, and the XOR menu item gives 2.
            f.cboInputMode.SelectedIndex = 7
            Assert.Equal(7, RelayField(f, 0, "nInMode"))
            Raise(f.imgLogicGate, "OnClick", EventArgs.Empty)
            Assert.Equal(0, f.cboInputMode.SelectedIndex)
            Assert.Equal(0, RelayField(f, 0, "nInMode"))
            f.mnuChangeInmodeXor.PerformClick()
            Assert.Equal(2, f.cboInputMode.SelectedIndex)
            Assert.Equal(2, RelayField(f, 0, "nInMode"))
        End Using
    End Sub

    <Fact>
    Public Sub InputMapMenuItemAndPictureSwitchTheInput()
        Dim sPath As String = Path.GetTempFileName()
        Using f As frmMain = OpenForm()
            f.cboRelNum.SelectedIndex = 1
            ' Map item 5 on relay 2 turns on input 5, which is index 4 of bInputs.
            f.mnuChangeMap5.PerformClick()
            Assert.True(RelayField(f, 1, "bInputs")(4))
            CallPrivate(f, "SavePrexFile", sPath)
            ' The saved line writes the input map as 12 binary digits with input 1 rightmost.
            ' Input 5 alone gives BIN 000000010000, with its 1 fifth from the right.
            Assert.Contains(", Relay 2, 0, 0, BIN 000000010000, ", File.ReadAllText(sPath))
            ' A second click on the same item turns the input off again, and the input 12 picture
            ' turns on index 11.
            f.mnuChangeMap5.PerformClick()
            Assert.False(RelayField(f, 1, "bInputs")(4))
            Raise(f.imgInput12, "OnClick", EventArgs.Empty)
            Assert.True(RelayField(f, 1, "bInputs")(11))
        End Using
    End Sub

    <Fact>
    Public Sub ClosureTimeFromTheHoursAndSecondsBoxes()
        Using f As frmMain = OpenForm()
            ' Mode 6 is set first so the time boxes are enabled; the Time menu item then moves
            ' focus into the hours box.
            f.cboRelMode.SelectedIndex = 6
            f.mnuChangeTime.PerformClick()
            Assert.True(f.txtHrs.Focused)
            ' Enter commits a box, and hours above 45 are held at 45. The counter counts
            ' hundredths of a second, so 45 hours is 45 × 3600 × 100 = 45 × 360000.
            PressEnter(f.txtHrs, "50")
            Assert.Equal("45", f.txtHrs.Text)
            Assert.Equal(45, f.trbHrs.Value)
            Assert.Equal(45L * 360000, RelayField(f, 0, "lCntr"))
            ' The seconds slider is kept in hundredths, so 12.34 s gives 1234, which is added to
            ' the hours part of the counter.
            PressEnter(f.txtSecs, "12.34")
            Assert.Equal(1234, f.trbSecs.Value)
            Assert.Equal(45L * 360000 + 1234, RelayField(f, 0, "lCntr"))
            ' The box takes a point whatever the culture's decimal separator.
            Dim ciUser As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
            ' de-DE uses a comma as its decimal separator, so reading 7.89 by the thread culture
            ' would go wrong. Finally restores the user's culture so later code on this thread is
            ' not affected.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            Try
                PressEnter(f.txtSecs, "7.89")
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = ciUser
            End Try
            ' The text stays as typed, and the counter takes 789 hundredths in place of 1234 while
            ' the hours part is kept.
            Assert.Equal("7.89", f.txtSecs.Text)
            Assert.Equal(45L * 360000 + 789, RelayField(f, 0, "lCntr"))
        End Using
    End Sub

    <Fact>
    Public Sub LatchAndUnlatchViewsKeepTheirOwnInputsAndMode()
        Using f As frmMain = OpenForm()
            ' Mode 9 gives the relay separate latch and unlatch views. Input 1 and input mode 1 go
            ' to the latch view, and switching to unlatch shows that view's own mode 0.
            f.cboRelMode.SelectedIndex = 9
            Raise(f.imgInput1, "OnClick", EventArgs.Empty)
            f.cboInputMode.SelectedIndex = 1
            f.rbUnlatch.Checked = True
            Assert.Equal(0, f.cboInputMode.SelectedIndex)
            Raise(f.imgInput2, "OnClick", EventArgs.Empty)
            f.cboInputMode.SelectedIndex = 2
            ' The NAND menu item replaces the combo's 2 with 5 in the unlatch view. Going back to
            ' latch shows mode 1 again, and the two input maps and the unlatch mode stay in their
            ' own fields.
            f.mnuChangeInmodeNand.PerformClick()
            f.rbLatch.Checked = True
            Assert.Equal(1, f.cboInputMode.SelectedIndex)
            Assert.Equal({True, False}, CType(RelayField(f, 0, "bInputs"), Boolean()).Take(2))
            Assert.Equal({False, True}, CType(RelayField(f, 0, "bInputsUnlatch"), Boolean()).Take(2))
            Assert.Equal(5, RelayField(f, 0, "nInModeUnlatch"))
        End Using
    End Sub

    <Fact>
    Public Sub ReadRelayAndReadAllFromTheUnit()
        ' Unit() gives the unit object the form reaches over COM1. This relay's state is set on
        ' the unit before the form reads it.
        Dim prex As PrexUnit.Unit = Unit()
        prex.Relays(4).Mode = 1
        prex.Relays(4).InMode = 2
        prex.Relays(4).Inputs(0) = True
        prex.Relays(4).Inputs(5) = True
        ' &H4D2 is 1234, the value the form must store in lCntr.
        prex.Relays(4).Counter = &H4D2
        Using f As frmMain = OpenForm()
            ' Index 4 is relay 5, the one set up on the unit. Its mode, input mode, inputs 1 and 6
            ' (indices 0 and 5) and counter must all come back.
            f.cboRelNum.SelectedIndex = 4
            f.btnReadRelay.PerformClick()
            Assert.Equal("pREX successfully read.", f.txtStatus.Text)
            Assert.Equal(1, f.cboRelMode.SelectedIndex)
            Assert.Equal(2, f.cboInputMode.SelectedIndex)
            Assert.Equal({True, False, False, False, False, True}, CType(RelayField(f, 4, "bInputs"), Boolean()).Take(6))
            Assert.Equal(1234L, RelayField(f, 4, "lCntr"))
            ' Relay 16 is changed on the unit only after the single read, so mode 7 in the form
            ' shows that Read All fetched relay 16 too.
            prex.Relays(15).Mode = 7
            f.btnReadAll.PerformClick()
            Assert.Equal(7, RelayField(f, 15, "nRelMode"))
        End Using
    End Sub

    <Fact>
    Public Sub ProgramRelayThenReadItBackAndProgramAll()
        Dim prex As PrexUnit.Unit = Unit()
        Using f As frmMain = OpenForm()
            ' Relay 3 is programmed with mode 1, input mode 2 and inputs 1 and 6, then cleared in
            ' the form only. Reading it back restores those values, which shows they reached the
            ' unit.
            f.cboRelNum.SelectedIndex = 2
            f.cboRelMode.SelectedIndex = 1
            f.cboInputMode.SelectedIndex = 2
            Raise(f.imgInput1, "OnClick", EventArgs.Empty)
            Raise(f.imgInput6, "OnClick", EventArgs.Empty)
            f.btnPgmRelay.PerformClick()
            Assert.Equal("pREX successfully programmed.", f.txtStatus.Text)
            f.mnuClearRelay3.PerformClick()
            Assert.Equal(0, f.cboRelMode.SelectedIndex)
            f.btnReadRelay.PerformClick()
            Assert.Equal(1, f.cboRelMode.SelectedIndex)
            Assert.Equal(2, f.cboInputMode.SelectedIndex)
            Assert.True(RelayField(f, 2, "bInputs")(5))
            f.cboRelNum.SelectedIndex = 15
            f.cboRelMode.SelectedIndex = 8
            ' Program All is checked on the unit through WaitFor, since the unit goes on working
            ' after the port closes. Relay 3 keeps what was programmed before, and the progress
            ' bar is back at 0 afterwards.
            f.mnuProgAll.PerformClick()
            Assert.True(WaitFor(Function() prex.Relays(15).Mode = 8))
            Assert.Equal(1, prex.Relays(2).Mode)
            Assert.Equal(0, f.prbRdProgress.Value)
        End Using
    End Sub

    <Fact>
    Public Sub PCControlMomentaryAndLatchInputReachTheUnit()
        Dim prex As PrexUnit.Unit = Unit()
        ' Relay 4 (index 3) starts with PC control off and the relay open, so each change
        ' afterwards comes from the form.
        prex.Relays(3).PCControl = False
        prex.Relays(3).Closed = False
        Dim swLog As New StringWriter
        Dim stdOut As TextWriter = Console.Out
        ' Console output goes into swLog so the momentary-input message can be waited for. Finally
        ' restores the old writer even when an assertion fails.
        Console.SetOut(swLog)
        Try
            Using f As frmMain = OpenForm()
                f.cboRelNum.SelectedIndex = 3
                f.chkPCControl.Checked = True
                Assert.True(WaitFor(Function() prex.Relays(3).PCControl))
                ' The momentary button is enabled once PC control is on. Both buttons are driven
                ' by a raised left mouse-down rather than a click.
                Assert.True(f.btnMoment.Enabled)
                Raise(f.btnMoment, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                Assert.True(WaitFor(Function() swLog.ToString().Contains("Momentary input given to relay 4")))
                Raise(f.btnLatch, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                Assert.True(WaitFor(Function() prex.Relays(3).Closed))
            End Using
        Finally
            Console.SetOut(stdOut)
        End Try
    End Sub

    <Fact>
    Public Sub ClearRelayClearAllAndFileNewResetTheRelays()
        Using f As frmMain = OpenForm()
            ' Clear Relay 1 resets both the mode and input 1 of relay 1; Clear All then resets a
            ' mode set afterwards.
            f.cboRelMode.SelectedIndex = 1
            Raise(f.imgInput1, "OnClick", EventArgs.Empty)
            f.mnuClearRelay1.PerformClick()
            Assert.Equal(0, f.cboRelMode.SelectedIndex)
            Assert.False(RelayField(f, 0, "bInputs")(0))
            f.cboRelMode.SelectedIndex = 2
            f.mnuClearAll.PerformClick()
            Assert.Equal(0, RelayField(f, 0, "nRelMode"))
            f.cboRelNum.SelectedIndex = 9
            f.cboInputMode.SelectedIndex = 3
            ' File New resets relay 10's input mode and leaves Save disabled; Save only becomes
            ' enabled once a save has given the form a path.
            f.mnuFileNew.PerformClick()
            Assert.Equal(0, RelayField(f, 9, "nInMode"))
            Assert.False(f.mnuFileSave.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub OpenReadsAFileAndRefusesAWrongHeader()
        Dim sPath As String = Path.GetTempFileName()
        Using f As frmMain = OpenForm()
            f.cboRelNum.SelectedIndex = 6
            f.cboRelMode.SelectedIndex = 5
            ' Relay 7 with mode 5 is saved so that the second form's load can be checked.
            CallPrivate(f, "SavePrexFile", sPath)
        End Using
        Using f As frmMain = OpenForm()
            ' OpenPrexFile returns 0 on success. A file whose first line is not the expected
            ' header gives 1 and the status Incorrect file format.
            Assert.Equal(0, CallPrivate(f, "OpenPrexFile", sPath))
            Assert.Equal(5, RelayField(f, 6, "nRelMode"))
            File.WriteAllText(sPath, "Some other file," & vbCrLf)
            Assert.Equal(1, CallPrivate(f, "OpenPrexFile", sPath))
            Assert.Equal("Incorrect file format", f.txtStatus.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SaveAsAndSaveWriteHeaderAndSixteenRelayLines()
        Dim sPath As String = Path.GetTempFileName()
        Using f As frmMain = OpenForm()
            CallPrivate(f, "SavePrexFile", sPath)
            Dim sLines As String() = File.ReadAllLines(sPath)
            ' Four header lines plus one line per relay make 20. Index 19 is relay 16, which is
            ' all zero in a blank configuration.
            Assert.Equal(20, sLines.Length)
            Assert.Equal("pRex Configuration File,", sLines(0))
            Assert.Equal("""copyright 2004, SolleZo, Inc."",", sLines(1))
            Assert.StartsWith("Date created: ", sLines(2))
            Assert.Equal(", Relay Number, Relay Mode, Input Mode, InputMap, Counter, PC-Control,", sLines(3))
            Assert.Equal(", Relay 16, 0, 0, BIN 000000000000, 0, BIN 000000000000, HEX 000000, 0,", sLines(19))
            ' SavePrexFile records the path, so Save becomes enabled and writes there. Relay 12 is
            ' the twelfth relay line, after the four header lines.
            Assert.True(f.mnuFileSave.Enabled)
            f.cboRelNum.SelectedIndex = 11
            f.cboRelMode.SelectedIndex = 4
            f.mnuFileSave.PerformClick()
            Assert.StartsWith(", Relay 12, 4, ", File.ReadAllLines(sPath)(15))
            ' A directory in place of the file makes the write fail, which shows in the status
            ' text rather than as an exception.
            File.Delete(sPath)
            Directory.CreateDirectory(sPath)
            f.mnuFileSave.PerformClick()
            Assert.Equal("Unexpected error writing file.", f.txtStatus.Text)
            Directory.Delete(sPath)
        End Using
    End Sub

    <Fact>
    Public Sub OptionsKeepTheChosenPortAndStartupAndCancelKeepsTheOld()
        Using f As frmMain = OpenForm()
            ' The answer is set up before the menu click because the dialog blocks the click. The
            ' 50 ms timer keeps ticking on the dialog's message loop and answers it.
            OnDialog(Of dlgOptions)(Sub(dlg)
                                        ' Combo index 2 is COM3, which shows in nSerPort and the
                                        ' port control, and Load Last sets startup choice 2.
                                        dlg.cboComPorts.SelectedIndex = 2
                                        dlg.rbLoadLast.Checked = True
                                        dlg.btnOkay.PerformClick()
                                    End Sub)
            f.MenuOptions.PerformClick()
            Assert.Equal(3, PrivateField(f, "nSerPort"))
            Assert.Equal(3, f.comSerPort.CommPort)
            Assert.Equal(2, f.nAtStartup)
            ' Cancel must discard the new choices, so port 3 and startup 2 stay.
            OnDialog(Of dlgOptions)(Sub(dlg)
                                        dlg.cboComPorts.SelectedIndex = 0
                                        dlg.rbLoadNew.Checked = True
                                        dlg.btnCancel.PerformClick()
                                    End Sub)
            f.MenuOptions.PerformClick()
            Assert.Equal(3, PrivateField(f, "nSerPort"))
            Assert.Equal(2, f.nAtStartup)
        End Using
    End Sub

    <Fact>
    Public Sub ExitPromptCanKeepTheWindowAndClosingStoresTheSettings()
        ' The form is not in a Using because it must survive the first two Close calls and be
        ' disposed only by the last.
        Dim f As frmMain = OpenForm()
        ' Cancel in the save prompt stops the close, so the window stays visible.
        OnDialog(Of dlgSave)(Sub(dlg)
                                 dlg.rbCancel.Checked = True
                                 dlg.btnOkay.PerformClick()
                             End Sub)
        f.Close()
        Assert.True(f.Visible)
        ' A save on the way out that fails keeps the window and its relays.
        Dim sPath As String = Path.GetTempFileName()
        ' A save gives the form a path, and that path is then turned into a directory. The Yes
        ' answer's save therefore fails, and the close is stopped with the error in the status.
        CallPrivate(f, "SavePrexFile", sPath)
        File.Delete(sPath)
        Directory.CreateDirectory(sPath)
        OnDialog(Of dlgSave)(Sub(dlg)
                                 dlg.rbYes.Checked = True
                                 dlg.btnOkay.PerformClick()
                             End Sub)
        f.Close()
        Assert.True(f.Visible)
        Assert.Equal("Unexpected error writing file.", f.txtStatus.Text)
        Directory.Delete(sPath)
        ' The location, port 4 (combo index 3) and startup 2 are set before a No close, which
        ' skips saving and disposes the form.
        f.Location = New Drawing.Point(123, 45)
        OnDialog(Of dlgOptions)(Sub(dlg)
                                    dlg.cboComPorts.SelectedIndex = 3
                                    dlg.btnOkay.PerformClick()
                                End Sub)
        f.MenuOptions.PerformClick()
        f.nAtStartup = 2
        OnDialog(Of dlgSave)(Sub(dlg)
                                 dlg.rbNo.Checked = True
                                 dlg.btnOkay.PerformClick()
                             End Sub)
        f.Close()
        Assert.True(f.IsDisposed)
        ' Closing writes the startup choice to the registry. The new form is made without
        ' OpenForm, which would overwrite the port setting, and it restores the location and the
        ' port.
        Assert.Equal(2, Registry.CurrentUser.OpenSubKey(APP_KEY & "\\Options").GetValue("At Startup"))
        Using f2 As New frmMain
            f2.Show()
            Assert.Equal(New Drawing.Point(123, 45), f2.Location)
            Assert.Equal(4, f2.comSerPort.CommPort)
        End Using
    End Sub
End Class
