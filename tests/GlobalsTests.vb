Option Explicit On

''' <summary>
''' One test a job of the shared globals, each touching Globals and types as the rest of the
''' program does. One class, so that the shared state is never touched by two tests at once.
''' </summary>
Public Class GlobalsTests
    ''' <summary>
    ''' GetFields returns the public fields of Globals, and IsLiteral keeps only its Const members.
    ''' Each name that starts with any given prefix is mapped to its compile-time value, which
    ''' GetRawConstantValue reads without needing an instance.
    ''' </summary>
    Private Shared Function ConstantsNamed(ParamArray prefixes() As String) As Dictionary(Of String, Object)
        Return GetType(Globals).GetFields().Where(Function(f) f.IsLiteral AndAlso prefixes.Any(Function(p) f.Name.StartsWith(p))) _
            .ToDictionary(Function(f) f.Name, Function(f) f.GetRawConstantValue())
    End Function

    <Fact>
    Public Sub SharedStateLoadsWithDialogsPathAndInclusiveBuffers()
        Assert.NotNull(OpenFileDialog1)
        Assert.NotNull(SaveFileDialog1)
        ' MyPath must be the fixed subfolder under the user's roaming application data folder.
        Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\DTXM_PCPS_FIPS", MyPath)
        Assert.Equal(9217, inBuf.Length)
        Assert.Equal(9217, outBuf.Length)
    End Sub

    <Fact>
    Public Sub SharedDialogsKeepWhatOneCallerLeftAndOpen()
        ' The dialogs are shared objects, so whatever one caller sets here is still there for the
        ' next caller until it is overwritten.
        OpenFileDialog1.Filter = "Radio files (*.dat)|*.dat"
        OpenFileDialog1.InitialDirectory = MyPath
        OpenFileDialog1.FileName = "radio.dat"
        SaveFileDialog1.Filter = "Text files (*.txt)|*.txt"
        Assert.Equal("Radio files (*.dat)|*.dat", OpenFileDialog1.Filter)
        Assert.Equal(MyPath, OpenFileDialog1.InitialDirectory)
        Assert.Equal("radio.dat", OpenFileDialog1.FileName)
        Assert.Equal("Text files (*.txt)|*.txt", SaveFileDialog1.Filter)

        ' ShowDialog blocks the test, but the modal dialog keeps pumping messages, so this Windows
        ' Forms timer still ticks. The handler stops the timer first so it runs once, then records
        ' how many forms are open and closes them. The test expects the dialog to return Cancel
        ' and at least one form to have been open.
        Dim closer As New Timer With {.Interval = 300}
        Dim seen As Integer = 0
        AddHandler closer.Tick, Sub()
                                    closer.Stop()
                                    seen = Application.OpenForms.Count
                                    ' ToList takes a copy, so closing forms does not change the
                                    ' collection while it is being looped over.
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        f.Close()
                                    Next
                                End Sub
        closer.Start()
        Assert.Equal(DialogResult.Cancel, OpenFileDialog1.ShowDialog())
        Assert.True(seen > 0)
    End Sub

    <Fact>
    Public Sub CommandsAreCompleteOrPrefixAndPairsDifferAfterTheirPrefix()
        Dim commands = ConstantsNamed("cmd_", "cms_")
        Assert.NotEmpty(commands)
        For Each entry In commands
            Dim text As String = entry.Value
            ' Every cmd_ and cms_ constant must begin with an asterisk followed by two digits.
            Assert.Matches("^\*\d\d", text)
            ' The first carriage return must sit at Length - 1, which rules out an earlier one. A
            ' command is either complete, with one carriage return at its end, or holds no
            ' carriage return at all.
            If text.EndsWith(vbCr) Then
                Assert.Equal(text.Length - 1, text.IndexOf(vbCr))
            Else
                Assert.DoesNotContain(vbCr, text)
            End If
        Next
        Assert.EndsWith(vbCr, cmd_Rd_Firm)
        Assert.EndsWith(vbCr, cmd_Rd_Model)
        Assert.DoesNotContain(vbCr, cmd_Rd_RAM)
        ' Each triple gives two commands and the prefix they share. cmd_ActivatKeyData appears in
        ' two triples, so it must differ from both cmd_ZeroKeyData and cmd_DeActivatKeyData.
        For Each pair In {({cmd_Pos_Freq_Trm, cmd_Neg_Freq_Trm, "*16"}), ({cmd_Set_Norm_SQ, cmd_Set_Open_SQ, "*48"}),
                          ({cmd_ZeroKeyData, cmd_ActivatKeyData, "*58"}), ({cmd_ActivatKeyData, cmd_DeActivatKeyData, "*58"})}
            Assert.StartsWith(pair(2), pair(0))
            Assert.StartsWith(pair(2), pair(1))
            Assert.NotEqual(pair(0), pair(1))
        Next
    End Sub

    <Fact>
    Public Sub ChannelFieldsStayInsideTheirChannelAndModelAndHpAddressesLineUp()
        ' The offsets must be distinct and each must lie in 0 to SZ_CHANNEL_STRUCT - 1, so no
        ' field overlaps another or spills into the next channel record.
        Dim offsets = ConstantsNamed("EE_").Where(Function(c) c.Key.EndsWith("Offset")).Select(Function(c) CInt(c.Value)).ToList()
        Assert.NotEmpty(offsets)
        Assert.Equal(offsets.Count, offsets.Distinct().Count())
        For Each offset In offsets
            Assert.InRange(offset, 0, SZ_CHANNEL_STRUCT - 1)
        Next

        Dim models = {EEModelBand, EEModelSubBand, EEModelConn, EEModelChBw, EEModelMaxPwr_Reg, EEModelReg}
        ' The six model strings are parsed as hex and must give 7438 through 7443, in the order
        ' listed.
        Assert.Equal(Enumerable.Range(7438, 6), models.Select(Function(m) Convert.ToInt32(m, 16)))

        Dim hp = ConstantsNamed("HP_Ram_")
        Dim seconds = hp.Where(Function(c) c.Key.EndsWith("_2")).ToList()
        Assert.Equal(6, seconds.Count)
        For Each field2 In seconds
            ' Each HP_Ram_ name ending in _2 must sit exactly 8 above the same name without _2.
            ' The dictionary lookup throws if that base name is missing.
            Assert.Equal(CInt(hp(field2.Key.Substring(0, field2.Key.Length - 2))) + 8, CInt(field2.Value))
        Next
    End Sub

    <Fact>
    Public Sub RawBytesConvertToTheirEnumMembers()
        ' inBuf is shared, so these writes at the RAM offsets stay in place for later tests.
        ' Casting the bytes back must give byte 11 as MODE_NXDN, 3 as BR_4800 and 2 as
        ' MODE_XON_XOFF.
        inBuf(Ram_u8protocol) = 11
        inBuf(Ram_modem_baud_rate) = 3
        inBuf(Ram_Flow_Control) = 2
        Assert.Equal(ModeProtocols.MODE_NXDN, CType(inBuf(Ram_u8protocol), ModeProtocols))
        Assert.Equal(Modem_Baud_Rate.BR_4800, CType(inBuf(Ram_modem_baud_rate), Modem_Baud_Rate))
        Assert.Equal(FlowCntlModes.MODE_XON_XOFF, CType(inBuf(Ram_Flow_Control), FlowCntlModes))

        ' The Old_ members reuse the values of other members. A cast byte cannot tell them apart,
        ' and ToString on such a value may return either name.
        Assert.Equal(FlowCntlModes.MODE_FC_NONE, FlowCntlModes.Old_MODE_XON_XOFF)
        Assert.Equal(FlowCntlModes.MODE_CTS_RTS, FlowCntlModes.Old_MODE_FC_NONE)
        Assert.Equal(ModeProtocols.MODE_600HzModSetup, ModeProtocols.Old_MODE_RALREDOR_2_00)
        Assert.Equal(Modem_Baud_Rate.BR_38400, Modem_Baud_Rate.Old_BR_9600)
        Assert.Equal(Modem_Baud_Rate.BR_19200, Modem_Baud_Rate.Old_BR_4800)
        Assert.Equal(Modem_Baud_Rate.BR_9600, Modem_Baud_Rate.Old_BR_2400)
    End Sub

    <Fact>
    Public Sub EveryCustomDqcCodeLinksToItsPlaceInTheToneTable()
        Assert.Equal(21, CustonDQCIndex.Length)
        Assert.Equal(CustonDQCIndex.Length, CustonDQCvalue.Length)
        For k = 0 To 20
            ' Indexes 0 to 20 must each survive the round trip: the table entry at
            ' CustonDQCIndex(k) must equal k.
            Assert.Equal(k, CTCSS_DQCvalue(CustonDQCIndex(k)))
        Next
        ' The DirectCast only works if CustonDQCvalue is an Integer array, and Distinct then
        ' checks that all 21 codes differ.
        Assert.Equal(21, DirectCast(CustonDQCvalue, Integer()).Distinct().Count())
    End Sub

    <Fact>
    Public Sub RecordsAreStructuresSoAssignmentCopies()
        ' GetType on each record must report a value type, which is what makes assignment copy
        ' them.
        For Each record In {IniData.GetType(), SourceRadio.GetType(), DestRadio.GetType(), P_Data.GetType(), KeyData.GetType()}
            Assert.True(record.IsValueType)
        Next
        IniData.ComPort = 3
        TempIniData = IniData
        TempIniData.ComPort = 4
        Assert.Equal(3, IniData.ComPort)
        Assert.Equal(4, TempIniData.ComPort)
    End Sub
End Class
