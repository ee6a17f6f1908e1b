''' <summary>
''' The device is the OpenNETCF stand-in's folder, made by each test.
''' </summary>
Public Class DeviceTests
    Inherits FormTest

    ''' <summary>
    ''' Local folder that the device path "\My Documents\Flash-Cards" maps to under this test's
    ''' Device folder; each test starts with phone.flcd in it.
    ''' </summary>
    ReadOnly DeviceDecks As String

    Sub New()
        ' RAPI reads this variable on every call, so setting it before the form starts points
        ' every device path at this test's folder. Tests run one at a time, so the process-wide
        ' value does not clash.
        Environment.SetEnvironmentVariable("RAPI_DEVICE_FOLDER", Path.Combine(Folder, "Device"))
        DeviceDecks = Directory.CreateDirectory(Path.Combine(Folder, "Device", "My Documents", "Flash-Cards")).FullName
        ' Path.Combine returns the second path when it is rooted, so WriteDeck writes to this
        ' absolute device path and not under Folder.
        WriteDeck(Path.Combine(DeviceDecks, "phone.flcd"), "P1", "A1", "P2", "A2")
    End Sub

    ''' <summary>
    ''' Opens a device file in the Load_Save_Device dialog: a missing name first, which keeps the
    ''' dialog open, then the listed file.
    ''' </summary>
    Private Function OpenOnDevice(ByVal Menu As MenuItem) As List(Of String)
        Dim Listed As New List(Of String), NotFound As DialogAnswer = Nothing
        Dim Dialog As DialogAnswer = Answer(Of Load_Save_Device)(
            Sub(Device)
                For Each Item As Object In Device.Files.Items
                    Listed.Add(CStr(Item))
                Next
                ' The timer starts before the click because the message box runs its own modal
                ' loop inside PerformClick; by the time Check runs, the box has already been
                ' answered.
                NotFound = AnswerMessageBox(DialogResult.OK)
                Device.FileName.Text = "missing"
                Device.Open_Save.PerformClick()
                NotFound.Check()
                Device.Files.SelectedItem = "phone.flcd"
                Device.Open_Save.PerformClick()
            End Sub)
        ' Blocks until the device dialog closes; the Answer timer acts on it from inside its modal
        ' loop.
        Menu.PerformClick()
        Dialog.Check()
        Assert.Contains("was not found", NotFound.Message)
        Return Listed
    End Function

    <Fact>
    Sub LoadDeckFromDevice()
        StartMainForm()
        Assert.True(Form.LoadCardDeckDevice.Enabled)
        ' Moving off the first card first shows that loading returns the view to card 0.
        Form.NEX.PerformClick()
        Assert.Equal({"phone.flcd"}, OpenOnDevice(Form.LoadCardDeckDevice))
        Assert.Equal({"P1", "P2"}, Questions())
        Assert.Equal("P1", Form.Question.Text)
        Form.NEX.PerformClick()
        Assert.Equal("P2", Form.Question.Text)
        ' The copy it was loaded from is gone, so Save asks for a name.
        Assert.Equal("", PrivateField("FileNameSave"))
    End Sub

    <Fact>
    Sub AddDeckFromDevice()
        StartMainForm()
        OpenOnDevice(Form.AddCardDeckDevice)
        ' The 12 help cards plus the 2 device cards; the added cards sit at the end, indices 12
        ' and 13.
        Assert.Equal(14, Form.Deck.Count)
        Assert.Equal({"P1", "P2"}, Questions().GetRange(12, 2))
    End Sub

    <Fact>
    Sub SaveDeckToDeviceAsksBeforeOverwriting()
        StartMainForm()
        Dim Dialog As DialogAnswer = Answer(Of Load_Save_Device)(
            Sub(Device)
                Device.FileName.Text = "help"
                Device.Open_Save.PerformClick()
            End Sub)
        Form.SaveDeckDeviceMnu.PerformClick()
        Dialog.Check()
        ' "help", typed without an extension, becomes help.flcd, with the same text as the
        ' Help.flcd written at start.
        Assert.Equal(File.ReadAllText(Path.Combine(Folder, "Flash-Cards", "Help.flcd")), File.ReadAllText(Path.Combine(DeviceDecks, "help.flcd")))

        Dim Overwrite As DialogAnswer = Nothing
        ' The changed question tells the overwritten file apart from the original, which holds P1.
        Form.Deck.SetQuestion(0, "Changed")
        Dialog = Answer(Of Load_Save_Device)(
            Sub(Device)
                Overwrite = AnswerMessageBox(DialogResult.Yes)
                Device.FileName.Text = "phone"
                Device.Open_Save.PerformClick()
                Overwrite.Check()
            End Sub)
        Form.SaveDeckDeviceMnu.PerformClick()
        Dialog.Check()
        Assert.Contains("already exists. Overwrite the file?", Overwrite.Message)
        Assert.Contains("Changed", File.ReadAllText(Path.Combine(DeviceDecks, "phone.flcd")))
    End Sub

    <Fact>
    Sub DeviceWithoutFlashCardsFolderGivesItsMessage()
        ' Only Flash-Cards goes, so the Device root still exists and the device counts as present;
        ' the error comes from listing the missing folder.
        Directory.Delete(DeviceDecks, True)
        StartMainForm()
        Dim Box As DialogAnswer = AnswerMessageBox(DialogResult.OK)
        Form.LoadCardDeckDevice.PerformClick()
        Box.Check()
        Assert.Contains("There was an error accessing The ""\My Documents\Flash-Cards\"" folder", Box.Message)
        ' The failed listing leaves the 12 help cards in place.
        Assert.Equal(12, Form.Deck.Count)
    End Sub
End Class
