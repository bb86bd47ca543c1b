''' <summary>
''' Drives the program's main form by clicking its buttons, with the stand-in driver (stubs/) and a
''' field file written here, and reads what Form1 prints through Debug.Print.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Form1's Debug.Print lines reach this writer through the listener added in the constructor,
    ''' so every status line the form prints can be read back as text.
    ''' </summary>
    Private ReadOnly log As New IO.StringWriter()
    Private ReadOnly listener As New TextWriterTraceListener(log)
    ''' <summary>
    ''' GetTempFileName creates an empty file with a unique name; Connect overwrites it with the
    ''' card lines, and Dispose deletes it.
    ''' </summary>
    Private ReadOnly fieldFile As String = IO.Path.GetTempFileName()
    Private form As Form

    Public Sub New()
        ' Trace.Listeners is shared by the whole process, so each test instance adds its own
        ' listener here and removes it in Dispose; a leftover listener would keep collecting
        ' output from later tests.
        Trace.Listeners.Add(listener)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disconnects through the form before disposing it, so each test ends with the device
        ' closed; the check skips this when no form was shown.
        If form IsNot Nothing Then
            Click("btn_Disconnect")
            form.Dispose()
        End If
        Trace.Listeners.Remove(listener)
        IO.File.Delete(fieldFile)
    End Sub

    ''' <summary>
    ''' Shows the main form that the program's My.Application creates at start.
    ''' </summary>
    Private Shared Function ShowMainForm() As Form
        ' My.MyApplication is not public, so it is located by name in Form1's assembly and created
        ' with the True argument, which allows a nonpublic constructor.
        Dim appType = GetType(CT_NFCm_Demo.Form1).Assembly.GetType("CT_NFCm_Demo.My.MyApplication")
        Dim app = Activator.CreateInstance(appType, True)
        Dim flags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
        ' OnCreateMainForm assigns a new Form1 to MainForm, the step the application framework
        ' takes at start, without running the message loop.
        appType.GetMethod("OnCreateMainForm", flags).Invoke(app, Nothing)
        Dim mainForm = CType(appType.GetProperty("MainForm", flags).GetValue(app), Form)
        ' Showing the form raises its Load event, which sets the title that MainFormIsTitledOnLoad
        ' checks.
        mainForm.Show()
        Return mainForm
    End Function

    Private Function Click(name As String) As String
        ' Clearing the buffer first makes the returned text hold only what this click printed;
        ' Flush pushes any buffered listener output into log before it is read.
        log.GetStringBuilder().Clear()
        ' Find searches nested containers, and the first match is used; an unknown name gives an
        ' empty array, so indexing it throws.
        CType(form.Controls.Find(name, True)(0), Button).PerformClick()
        listener.Flush()
        Return log.ToString()
    End Function

    ''' <summary>
    ''' Puts the given cards (one "TYPE UID [KEYA]" a line) on the reader, then picks the first
    ''' port of Form1's list and connects.
    ''' </summary>
    Private Function Connect(ParamArray cards() As String) As String
        ' Each card string becomes one line of the field file, and with no cards the file is
        ' empty; the reader side finds the file through NFC_FIELD, which must be set before
        ' connecting.
        IO.File.WriteAllLines(fieldFile, cards)
        Environment.SetEnvironmentVariable("NFC_FIELD", fieldFile)
        form = ShowMainForm()
        Dim ports = CType(form.Controls.Find("cmb_ComPort", True)(0), ComboBox)
        ' OnClick is protected on Control, so it is called through reflection to raise the combo
        ' box's Click handler; this must give the list its items, or setting SelectedIndex to 0
        ' throws.
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(ports, {EventArgs.Empty})
        ports.SelectedIndex = 0
        Return Click("btn_Connect")
    End Function

    Private Shared Function Found(text As String, pattern As String) As String()
        ' Returns capture group 1 of each match in order, so patterns need one group; no match
        ' gives an empty array.
        Return Regex.Matches(text, pattern).Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    <Fact>
    Public Sub MainFormIsTitledOnLoad()
        form = ShowMainForm()
        Assert.Equal("CT-NFCm Demo", form.Text)
    End Sub

    <Fact>
    Public Sub ConnectsAndDisconnectsOnAListedPort()
        Assert.Contains("StatusCode:0(Success)", Connect())
        Assert.Contains("StatusCode:0(Success)", Click("btn_Disconnect"))
        ' Once disconnected, the version call fails with status 13.
        Assert.Contains("StatusCode:13(OperationFail)", Click("btn_Get_Version"))
    End Sub

    <Fact>
    Public Sub ConnectsOnATypedPortAndFailsWithNone()
        Connect()
        Click("btn_Disconnect")
        Dim ports = CType(form.Controls.Find("cmb_ComPort", True)(0), ComboBox)
        Dim port = ports.Text
        ' Clearing both the selection and the text gives Form1 an empty port name; restoring only
        ' Text then shows that a typed port also connects.
        ports.SelectedIndex = -1
        ports.Text = ""
        Assert.Contains("StatusCode:9(PortFileNotFound)", Click("btn_Connect"))
        ports.Text = port
        Assert.Contains("StatusCode:0(Success)", Click("btn_Connect"))
    End Sub

    <Fact>
    Public Sub GetsTheVersion()
        Connect()
        Assert.Contains("StatusCode:0(Success) , Ver:NFC stand-in 1.0", Click("btn_Get_Version"))
    End Sub

    <Fact>
    Public Sub RequestFindsTheFirstIso14443aCard()
        ' The request passes over the ISO15693 tag on the first line and reports the second card,
        ' whose 7-byte UID and Ultralight type are checked below.
        Connect("01 E004010012345678", "40 04112233445566", "10 A1B2C3D4")
        Dim text = Click("btn_ISO14443a_Request")
        Assert.Contains("StatusCode:0(Success)", text)
        Assert.Contains("CardID:04112233445566", text)
        Assert.Contains("CardIDLength:7", text)
        Assert.Contains("CardClassSAK:00", text)
        Assert.Contains("CardClassATQA:0044", text)
        Assert.Contains("CardClassType:NXP_Mifare_Ultralight", text)
    End Sub

    <Fact>
    Public Sub RequestFailsOnAnEmptyField()
        Connect()
        Dim text = Click("btn_ISO14443a_Request")
        Assert.Contains("StatusCode:13(OperationFail)", text)
        Assert.DoesNotContain("CardID:", text)
    End Sub

    <Fact>
    Public Sub NtagReadShowsTheWrittenPage()
        Connect("20 04A1B2C3D4E5F6")
        Click("btn_ISO14443a_Request")
        ' Found keeps the single data string Form1 prints for the written page; the read must show
        ' the same data at address 04.
        Dim written = Found(Click("btn_ISO14443a_NtagWriteBlock"), "Memory Data:(\w+)")
        Dim read = Click("btn_ISO14443a_NtagReadBlock")
        Assert.Contains("Memory Address:04", read)
        Assert.Single(written)
        Assert.Equal(written, Found(read, "Memory Data:(\w+)"))
    End Sub

    <Fact>
    Public Sub InventoryCountsTheTagsAndKeepsTheLast()
        ' Two of the three cards are ISO15693 tags, so the count is 2, and the UID shown is that
        ' of the last one listed.
        Connect("01 E004010012345678", "20 04A1B2C3D4E5F6", "01 E0040100ABCDEF01")
        Dim text = Click("btn_ISO15693_Inventory")
        Assert.Contains("Tag Type:ISO15693", text)
        Assert.Contains("Tag Count:2", text)
        Assert.Contains("Tag UID Length:8", text)
        Assert.Contains("Tag UID:E0040100ABCDEF01", text)
    End Sub

    <Fact>
    Public Sub Iso15693ReadShowsTheWrittenBlocks()
        Connect("01 E004010012345678")
        Click("btn_ISO15693_Inventory")
        ' Captures the text after [Success] on each block line; 28 are expected, and the read must
        ' return them in the same order.
        Dim written = Found(Click("btn_ISO15693_WriteBlock"), "Write Block:\[Success\] (.*)")
        Assert.Equal(28, written.Length)
        Assert.Equal(written, Found(Click("btn_ISO15693_ReadBlock"), "Read Block:\[Success\] (.*)"))
    End Sub

    <Fact>
    Public Sub Iso15693ReadBeforeInventoryFails()
        Connect("01 E004010012345678")
        ' Reading before an inventory makes Form1 print an OverflowException and no block lines.
        Dim text = Click("btn_ISO15693_ReadBlock")
        Assert.Contains("OverflowException", text)
        Assert.DoesNotContain("Read Block:", text)
    End Sub

    <Fact>
    Public Sub MifareClassicReadShowsTheWrittenBlock()
        Connect("10 04A1B2C3D4E5F6")
        Click("btn_ISO14443a_Request")
        Dim written = Click("btn_ISO14443a_MF1KWriteBlock")
        Assert.Contains("StatusCode:0(Success)", written)
        Dim read = Click("btn_ISO14443a_MF1KReadBlock")
        Assert.Contains("Block Index:Block1", read)
        Assert.Equal(Found(written, "Write Block Data:(\w+)"), Found(read, "Read Block Data:(\w+)"))
    End Sub

    <Fact>
    Public Sub MifareClassicFailsWithAnotherKeyA()
        ' The third field gives the card a key A other than the one Form1 reads with, so the read
        ' returns status 13 and no data.
        Connect("10 A1B2C3D4 A0A1A2A3A4A5")
        Click("btn_ISO14443a_Request")
        Dim text = Click("btn_ISO14443a_MF1KReadBlock")
        Assert.Contains("StatusCode:13(OperationFail)", text)
        Assert.DoesNotContain("Read Block Data:", text)
    End Sub
End Class
