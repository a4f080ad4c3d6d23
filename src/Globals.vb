Option Explicit On

Imports System.IO
Imports System.IO.Path


Module Globals
    Public NewBoot As Boolean = True
    Public debugBoot As Boolean = False
    Public RadioPresent As Boolean = False
    Public LoadingFormData As Boolean = True
    Public debugEn As Boolean = False
    Public EOT_Hide As Boolean = False
    Public NXDNmodel As Boolean = True

    ''' <summary>
    ''' Old_ members reuse the numbers of current members. Old_MODE_XON_XOFF is 0 like MODE_FC_NONE,
    ''' and Old_MODE_FC_NONE is 1 like MODE_CTS_RTS. A raw byte alone cannot show which set it came
    ''' from, and ToString or [Enum].GetName on a shared value may return either name.
    ''' </summary>
    Public Enum FlowCntlModes As Byte   'bytes are backwards order so top mode is lowest byte
        MODE_FC_NONE = 0
        MODE_CTS_RTS = 1
        MODE_XON_XOFF = 2
        Old_MODE_CTS_RTS = &HFF
        Old_MODE_XON_XOFF = &H0
        Old_MODE_FC_NONE = &H1
    End Enum


    '----------------------------------------------------------------------Bandwidth
    Public Const Narrow As Integer = 1
    Public Const Wide As Integer = 0

    '----------------------------------------------------------------------Password

    Public Const BD_PW As String = "<BD_PASSWORD>"                 'BD Password
    Public LastPW As String
    Public StoredPW As String
    '----------------------------------------------------------------------  Firmware Revision
    Public fwrev As Single
    Public fwrevSTR As String
    Public Upgradefwrev As String

    '-------------------radio types
    Public RadioType As Byte
    Public Const SST454 As Integer = 1      'don't care
    Public Const RTX454 As Integer = 2      'don't care
    Public Const JMX444 As Integer = 3      'don't care
    Public Const JMX141 As Integer = 4      'don't care
    Public Const SST444 As Integer = 5
    Public Const SST444D As Integer = 6     'not supported
    Public Const JMX141D As Integer = 7     'don't care         'sst444 dtxm
    Public Const PBS446D As Integer = 9      'don't care
    Public Const JMX141X As Integer = 14      'don't care         'sst444 dtxm
    Public Const SST444X As Integer = 15      'don't care         'sst444 dtxm
    Public Const PBS446X As Integer = 16      'don't care         'sst444 dtxm
    Public Const RQX456 As Integer = 18        '---------------- PCPS dmr
    Public Const RQX457 As Integer = 20        '--------------- analog
    Public Const RQT151_451 As Integer = 32

    Public Const SZ_CHANNEL_STRUCT As Integer = 80

    Public MemMapId As Integer
    '   Mind that the ModelName and RadioModel should ALWAYS hold the same data. 
    '      But it's easier to read as strings in file layout and data structures
    Public ModelName As String              'Removed Radio Model
    Public RadioModel As Byte
    Public VHFmodel As Boolean
    Public MixedModemodel As Boolean = False
    Public Disable_RS232PreAmble As Boolean = False
    Public ModelDescription As String
    Public Model As String   'n/a ?
    Public EEModelNum(6) As Byte            'EEModelNum(0) is a Position holder, not valid data. Not needed for DTXM
    '----------------------------------------------------------------------
    Public FileName As String
    ''' <summary>
    ''' 9 rows by 3 columns.
    ''' </summary>
    Public FreqCh(8, 2) As Long
    Public ChanIndex As Integer
    Public OldValue As String
    Public TempRamChan As Byte = 0
    Public TempRamChan2 As Byte = 0
    Public AdjRXFreq As Boolean
    Public FreqToolTipText As String
    Public CustModBAL As Byte           'Don't Care
    Public CustDevA As Byte             'Don't Care
    Public CustDevN As Byte             'Don't Care
    Public CustDevS As Byte             'Don't Care
    Public LastChannel As Integer       'Don't Care
    Public HighPower As Boolean = True
    Public CD_CAL_LOW As Single         'Don't Care
    Public CD_CAL_HI As Single          'Don't Care

    ''' <summary>
    ''' One shared instance of each dialog, created on first use of this module. Filter,
    ''' InitialDirectory and FileName left by one caller carry over to the next.
    ''' </summary>
    Public OpenFileDialog1 As New OpenFileDialog
    Public SaveFileDialog1 As New SaveFileDialog

    ''' <summary>
    ''' Built once at module start from the per-user ApplicationData folder. Nothing here creates
    ''' the folder.
    ''' </summary>
    Public MyPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\DTXM_PCPS_FIPS"
    '   GetFolderPath(Environment.SpecialFolder.ApplicationData)          'MINGW32 or AppData\Roaming
    '   Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)          'ALLUSERSPROFILE = ProgramData

    Public PwrTblFreq(5) As String          'Don't Care
    ''' <summary>
    ''' Together with PwrTblFreq this gives 6 frequencies, 14 power levels and a 6 by 14 pot table.
    ''' </summary>
    Public PwrTblPwrLvl(13) As Double       'Don't Care
    Public PwrTblPot(5, 13) As Integer      'Don't Care ?
    '----------------------------------------------------------------------
    ''' <summary>
    ''' VB array bounds are inclusive, so inBuf and outBuf hold 9217 bytes each (0 to 9216). The
    ''' same +1 applies to every array here: Srec_image(45000, 3) holds 45001 x 4 = 180004 bytes.
    ''' </summary>
    Public inBuf(9216) As Byte
    Public outBuf(9216) As Byte
    Public EEString As String
    '----------------------------------------------------------------------
    Public address As Integer                       'two byte URCU address used for BL
    Public BootInProcess As Boolean = False
    '----------------------------------------------------------------------
    Public EndofSRecord As Integer
    Public EndofPLRecord As Integer
    Public alignwarn As Boolean = True
    Public Warnformtxt As String
    Public tcMainIndex As Integer

    '----------------------------------FIPS
    ''' <summary>
    ''' Key_image(32) holds 33 bytes, indices 0 to 32.
    ''' </summary>
    Public Key_image(32) As Byte                                'DTXM contains 1?
    Public Keystr As String                                     'DTXM contains 1?
    Public CRC32str As String                                   'DTXM contains 1?
    Public Srec_image(45000, 3) As Byte                         'DTXM contains 1?

    Public IniData As types.IniDataStructure
    Public TempIniData As types.IniDataStructure
    Public SourceRadio As types.RadioDataStructure
    Public DestRadio As types.Radio2DataStructure
    Public SourceRadio2 As types.Radio2DataStructure
    Public P_Data As types.Print_Data
    Public KeyData As types.KeyDataStructure
    ''' <summary>
    ''' Only Old_MODE_RALREDOR_2_00 overlaps a current member (2, the same as MODE_600HzModSetup).
    ''' The other Old_ values start at &amp;H80 and clash with nothing.
    ''' </summary>
    Public Enum ModeProtocols As Byte           'bytes are backwards order so top mode is lowest byte
        MODE_UNASSIGNED = 0
        MODE_VSP = 1
        MODE_600HzModSetup = 2
        MODE_ANALOG = 3
        MODE_1KHZ_TEST = 4
        MODE_SINE_GEN = 5
        MODE_TX_CARRIER = 6
        MODE_TX_VOICE = 7
        MODE_NXDN = 11
        MODE_Analog_wTone = 14
        Old_MODE_RALREDOR_2_00 = &H2                  'DO NOT CHANGE THESE TO FF
        Old_MODE_RX_BER = &H80                      'DO NOT CHANGE THESE TO FF
        Old_MODE_TX_BER = &H81
        Old_MODE_NORMAL_SYNC = &H82
        Old_MODE_FAST_SYNC_3 = &H83
        Old_MODE_TX_CARRIER = &H84
        Old_MODE_TONE_GEN = &HA0
    End Enum
    ''' <summary>
    ''' Old_BR_9600, Old_BR_4800 and Old_BR_2400 equal BR_38400, BR_19200 and BR_9600, so the same
    ''' byte gives a different rate depending on which set is assumed. Old_BR_19200 is &amp;HFF,
    ''' which still fits the Byte base type.
    ''' </summary>
    Public Enum Modem_Baud_Rate As Byte         'bytes are backwards order so top mode is lowest byte
        BR_38400 = 0
        BR_19200 = 1
        BR_9600 = 2
        BR_4800 = 3
        BR_2400 = 4
        Old_BR_19200 = &HFF
        Old_BR_9600 = 0
        Old_BR_4800 = 1
        Old_BR_2400 = 2
    End Enum

    Public Enum Radio_Model As Byte         'This could become a second parameter for a master MemMapId ? 884? , 885, 886(454)...  803
        Plus = 1
    End Enum
    Public JMX141QcTbl(52) As Byte                      'DTXM   contains?
    Public SearchResult As Integer
    Public outBufCtr As Integer
    Public MyFileName As String
    Public Echo As String
    Public Echo2 As String

    ''' <summary>
    ''' 257 slots, indices 0 to 256.
    ''' </summary>
    Public AvComPorts(256) As String
    Public comavail As Boolean
    Public CurrComPort As Integer
    Public CurrFingerCode As String
    Public ComSpeed As Integer

    Public iniCfg1 As Byte
    Public iniCfg2 As Byte
    Public Splash As Boolean = True
    Public Reading As Boolean
    Public startup As Boolean = True
    Public ChangesMade As Integer = 0
    Public ProgramWait As Integer = 0
    Public ProgBar1Num As Integer

    Public CompLocation As String
    Public PwrTblFreqIndex As Short
    Public PwrTblPwrLvlIndex As Short
    Public LastFreq As Short
    Public LastPower As Short
    Public tcAlignIndex As Short
    Public MonitorBeforeTx As Boolean

    Public EEFlag1_0 As Byte
    Public RNET_Enabled As Boolean
    Public NXDN_Mic_PreAmp_Disable As Boolean
    Public Analog_Mic_PreAmp_Disable As Boolean
    Public CTSPol As Boolean
    Public RXDef_En As Boolean
    Public Audio_PA_En As Boolean

    Public EEFlag1_1 As Byte
    Public TX_PreEmph_En As Boolean
    Public RX_SQ_En As Boolean
    Public CarDetPolOut As Boolean
    Public PTT_Pol As Boolean       '  PTT Polarity
    Public TX_Aud_In_Mute_En As Boolean
    Public RX_Aud_Out_Mute_En As Boolean
    Public SyncMethod As Boolean

    Public TestPinMode As Byte

    Public full_restore As Boolean
    Public Restore As Boolean
    Public Init As Boolean = False
    Public TX_TimeOut As UShort
    Public RedLedCntl As UShort
    Public GreenLedCntl As UShort
    Public RadioOnTime As String
    Public Total_TX_Time As String
    Public NumofPTTs As String
    Public MaxTemp As String
    Public MinTemp As String
    Public TimeOver75 As String
    Public TimeOverFBTemp As String
    Public TOT_Act As String        '  software timer
    Public RXSynthOOL As String
    Public TXSynthOOL As String
    Public TimesTurnOn As String
    Public TimesTurnOff As String
    Public SaveDataErrorCheck As String = ""
    Public AlignBandWidth As Integer    '  narrow or wide bandwidth so far
    '------------------------------------------------------------------FIPS version globals
    Public NewKeys As Byte = 0
    Public mo As Short
    Public day As Short
    Public year As Short
    Public hour As Short
    Public minute As Short
    Public KeyIndex As Short
    Public MyLength As Integer

    Public EnSerialLineProt As Boolean
    Public msgtext As String
    Public msgtitle As String

    '--------------------------------------------------------------------------------------------------Constant "Write commands"      
    Public Const cmd_Reset As String = "*00" & vbCr                                         '1024 bytes 13
    ''' <summary>
    ''' Constants ending in vbCr are complete strings. The others, like this one, hold only the
    ''' command prefix with no vbCr.
    ''' </summary>
    Public Const cmd_Wrt_RAM_wRst As String = "*02"                                         '     1037 ICB A Heading and First Record of Flash Down Load File
    Public Const cmd_Update_EE As String = "*04" & vbCr                                     '  1046
    Public Const cmd_Rd_RAM As String = "*05"                                               '  1056
    Public Const cmd_Rd_Firm As String = "*06" & vbCr                                       '     1064
    Public Const cmd_Rd_Model As String = "*07" & vbCr                                      '     1077 response saved as byte 
    Public Const cmd_Dmp_EE_Term As String = "*08" & vbCr                                   '     1091
    Public Const cmd_Wrt_Freq As String = "*09"                                             '     1101
    Public Const cmd_Aux_Out_Lvl As String = "*10"                                          '     1111
    Public Const cmd_CD_On As String = "*11"                                                '     1122
    Public Const cmd_CD_Off As String = "*12"                                               '     1131
    Public Const cmd_KEY_PTT As String = "*13" & vbCr                                       '     1140

    Public Const cmd_UN_KEY_PTT As String = "*14" & vbCr                                    '1152
    Public Const cmd_Aux_In_Lvl As String = "*15"                                           '  1164
    ''' <summary>
    ''' Both trim commands share "*16" and differ only in the sign character.
    ''' </summary>
    Public Const cmd_Pos_Freq_Trm As String = "*16+"
    Public Const cmd_Neg_Freq_Trm As String = "*16-"
    Public Const cmd_Hi_Power As String = "*17"
    Public Const cmd_Bal As String = "*19"                                                  '     1238
    Public Const cmd_Dev As String = "*20"
    Public Const cmd_Algn_BAL_Lo As String = "*24"
    Public Const cmd_Algn_BAL_Hi As String = "*26"
    Public Const cmd_Algn_Dev_Lo As String = "*27"
    Public Const cmd_Algn_Dev_Hi As String = "*29"
    Public Const cmd_Set_Red_LED As String = "*41"
    Public Const cmd_Set_Grn_LED As String = "*42"
    Public Const cmd_CD_Hi_Cal_Pnt As String = "*44"
    Public Const cmd_CD_Lo_Cal_Pnt As String = "*45"

    Public Const cmd_Set_Pwr_Pot As String = "*46"                                          '         1471 Sets Power Pot value. 
    ''' <summary>
    ''' Normal and open squelch share "*48", differ in the last digit, and already end in vbCr.
    ''' </summary>
    Public Const cmd_Set_Norm_SQ As String = "*480" & vbCr                                  '1483
    Public Const cmd_Set_Open_SQ As String = "*481" & vbCr                                  '1492

    Public Const cmd_Set_Backup As String = "*50" & vbCr
    Public Const cmd_Get_Backup As String = "*51" & vbCr                                          '1505

    Public Const cmd_KeyTag As String = "*52"   'optionally adds the Diffie-Hellman KeyTAG parameter KEYTAGLENGTH
    Public Const cmd_KeyTX_Encrypt As String = "*54"   'This command turns on or off the KeyTXEncrypt flag in the FIPS approved IC boundary key structure. 
    Public Const cmd_KeyLoad As String = "*57k"
    ''' <summary>
    ''' Zeroize, activate and deactivate share the "*58" prefix and differ only in the word that
    ''' follows it.
    ''' </summary>
    Public Const cmd_ZeroKeyData As String = "*58Zeroizek"                                  '  1557
    Public Const cmd_ActivatKeyData As String = "*58Activatek"   'This command sets the ActivatedKeyData shadow variable to One instructing the Boundary to activate and place the Key Image in a protected global data variable.  This Global Key Image variable is in the form of a linked list where each KEY on the link contains the following lay out
    Public Const cmd_DeActivatKeyData As String = "*58DeActivatek"    'This command instructs the Boundary to "Zeroize" and remove the decrypted KeyImage stored in the protected global variable.  This sets the Activedata shadow variable to Zero indicating that no data is active.

    Public Const cmd_Set_Freq_Idx As String = "*60"
    Public Const cmd_Set_Pwr_Idx As String = "*61"                                      '1566
    Public Const cmd_Set_Pwr_Freq As String = "*64"
    Public Const cmd_Set_Pwr_Ary_Val As String = "*65"
    Public Const cmd_Wr_Pwr_Val As String = "*68"                                           '1568
    Public Const cmd_Set_Bandwidth_Mode As String = "*70"   'Sets Narrow and Wide banwidth Modes
    Public Const cms_Set_DateLastProgrammed As String = "*72"
    Public Const cms_Set_ChannelBW As String = "*73"   ' Set Narrow mode per channel
    Public Const cmd_Bootloader As String = "*77"
    '-------------------------------------------------------------------------Constant "Read commands"      
    Public Const cmd_Dmp_RadioUsage As String = "*89" & vbCr
    Public Const cmd_Radio_Status As String = "*96" & vbCr                              '1573 Reads Radio Status in Bin format
    Public Const cmd_Radio_SoftwareChannel As String = "*99"

    '-----------------------------------------------------COMMON_RAM   from ConfigData_Plus.h  RADIO_CONFIG_WRITE_DATA config;
    Public Com_Ram_packet_total_size As Integer
    Public Com_Ram_preamble_size As Integer
    Public Com_Ram_FSW As Integer
    Public Com_Ram_Flow_Control As Integer
    Public Com_Ram_RP_ProtocolCfg As Integer
    Public Com_Ram_PartPacketTimeOut As Integer
    Public Com_Ram_RXGroupVoice_2 As Integer
    Public Com_Ram_DestID_2 As Integer
    Public Com_Ram_TX_CallType_2 As Integer
    Public Com_Ram_SQ_CallType_2 As Integer
    Public Com_Ram_RXRAN_2 As Integer
    Public Com_Ram_TXRAN_2 As Integer

    '-----------------------------------------------------COMMON_EEPROM 

    Public Com_EETXchCypher As Integer
    Public Com_EERXCypher As Integer
    Public Com_EEstHIDEFrate As Integer

    '-----------------------------------------------------Radio_EEPROM

    Public Com_EEchTXkeyDLP As Integer
    Public Com_EEchkeyDLP As Integer
    Public Com_EEstCypher As Integer
    Public Com_IfOffset As Integer
    Public Const Plus_EEstCypher As Integer = &H0                               'Don't Care
    Public Const Plus_EE_CMACkey As Integer = &H1B00                            'Don't Care                

    Public Const NXDNCallbackTimer As Integer = &H1BA1
    Public Const MixedSignalResetTimer As Integer = &H1BA2
    Public Const EE_MonitorBeforeTx As Integer = &H1BA3
    Public Const Plus_EETXchCypher As Integer = &H1BA4
    Public Const Plus_EERXCypher As Integer = &H1BA8
    Public Const Plus_EEchTXkeyDLP As Integer = &H1BB0
    Public Const Plus_EEchkeyDLP As Integer = &H1BC0

    ''' <summary>
    ''' StROMFlags through IfOffset are five consecutive 2-byte words, &amp;H1CC0 to &amp;H1CC9.
    ''' </summary>
    Public Const StROMFlags As Integer = &H1CC0
    Public Const StROMFlags1 As Integer = &H1CC2

    Public Const ROMRedLedCntl As Integer = &H1CC4
    Public Const ROMGreenLedCntl As Integer = &H1CC6
    '-----------------------------------------------------------------------EEPROM STO list 4/24/2020   "JMX444_spread_sheet.xls"   JMXlist.txt  "JMXtext.txt" 

    Public Const IfOffset As Integer = &H1CC8
    ''' <summary>
    ''' The serial number field spans 12 bytes up to EETXTOUT (&amp;H1CCA to &amp;H1CD6). EEFREQLOW
    ''' and EEFREQHI are 4 bytes apart, and AFREQ1 to AFREQ3 are 3 bytes apart.
    ''' </summary>
    Public Const EE_SerNumb As Integer = &H1CCA
    Public Const EETXTOUT As Integer = &H1CD6
    Public Const EEFREQLOW As Integer = &H1CD8
    Public Const EEFREQHI As Integer = &H1CDC
    Public Const AFREQ1 As Integer = &H1CEC
    Public Const AFREQ2 As Integer = &H1CEF
    Public Const AFREQ3 As Integer = &H1CF2
    Public Const EE_ABAL As Integer = &H1CF6
    Public Const EE_ABAH As Integer = &H1CF8
    Public Const EE_u16AutoDevNLo As Integer = &H1CFA
    Public Const EE_u16AutoDevNHi As Integer = &H1CFC
    Public Const EE_u16AutoDevSLo As Integer = &H1CFE
    Public Const EE_u16AutoDevSHi As Integer = &H1D00
    Public Const EE_ADEVL As Integer = &H1D02
    Public Const EE_ADEVH As Integer = &H1D04

    Public Const EE_RS232PreAmble As Integer = &H1D06

    ''' <summary>
    ''' These model addresses are hex text, unlike the Integer addresses around them, so they need a
    ''' base-16 parse before use as numbers. "1D0E" is 7438, and the six entries run consecutively
    ''' to "1D13".
    ''' </summary>
    Public Const EEModelBand As String = "1D0E"                               'New to DTXM, not used currently
    Public Const EEModelSubBand As String = "1D0F"
    Public Const EEModelConn As String = "1D10"
    Public Const EEModelChBw As String = "1D11"
    Public Const EEModelMaxPwr_Reg As String = "1D12"   'DTXM
    Public Const EEModelReg As String = "1D13"   ' DTXM
    Public Const s8aManYr As Integer = &H1D1C               'man year                     'currently NOT used for data validation
    Public Const s8aManWk As Integer = &H1D1E           'man week           
    Public Const u8CustomerIDNum As Integer = &H1D20

    ' End DTXM
    '-----------------------------------------------Ram EEPROM Absolute addresses
    Public Const EEChanStart As Integer = &H1D48
    ''' <summary>
    ''' The offsets below run from &amp;H30 to &amp;H4E and all stay below SZ_CHANNEL_STRUCT (80);
    ''' the largest is 78. EEChanStart itself is 7496.
    ''' </summary>
    Public Const EE_TXFreqTrimOffset As Integer = &H30                           ' 48
    Public Const EE_RXFreqTrimOffset As Integer = &H32                           ' 50
    Public Const EE_ModBalOffset As Integer = &H34                               ' 52
    Public Const EE_DeviationOffset As Integer = &H36                            ' 54
    Public Const EE_AuxInGainOffset As Integer = &H38                            ' 56
    Public Const EE_AuxOutGainOffset As Integer = &H3C
    Public Const EE_AfPaGainOffset As Integer = &H40
    Public Const EE_PowLowOffset As Integer = &H42
    Public Const EE_PowHiOffset As Integer = &H44
    Public Const EE_u16DeviationS As Integer = &H46
    Public Const EE_u16DeviationN As Integer = &H48
    ''' <summary>
    ''' Off is at &amp;H4C and On at &amp;H4A, the reverse of the order they are listed in. Aux in
    ''' gain gets 4 bytes (&amp;H38 to &amp;H3C), where its neighbours get 2.
    ''' </summary>
    Public Const EE_CarDetOffOffset As Integer = &H4C                                'new Squelch
    Public Const EE_CarDetOnOffset As Integer = &H4A
    Public Const EE_ChanBandWidthOffset As Integer = &H4E                             ' 78
    'EE_Chan Data Variables for Copy Functions
    Public Const Ram_u16StmonPwrLow As Integer = &H1F04 '7940
    Public Const Ram_u16CommonPwrHigh As Integer = &H1F06 '7942

    Public Const Ram_s16CdLowCal As Integer = &H1F28 '7976
    Public Const Ram_s16CdHiCal As Integer = &H1F2C '7980

    Public Const EE_s8PassWord As Integer = &H1E88
    ''' <summary>
    ''' Room up to the next address: 26 bytes for power levels (thirteen 16-bit words), 68 bytes for
    ''' pot values, and 20 bytes for pot frequencies (five 32-bit values up to &amp;H1F04).
    ''' </summary>
    Public Const EE_u16aPowerLevels As Integer = &H1E92
    Public Const EE_u8aPowerPotValues As Integer = &H1EAC
    Public Const EE_u32PotFrequencys As Integer = &H1EF0
    Public Const Ram_u32dop As Integer = &H1F30    '7984 'rtc
    ''' <summary>
    ''' Protocol, baud rate and flow control take one byte each (&amp;H1F34 to &amp;H1F36), the same
    ''' width as the Byte enums above.
    ''' </summary>
    Public Const Ram_u8protocol As Integer = &H1F34         '7988
    Public Const Ram_modem_baud_rate As Integer = &H1F35    '7989
    Public Const Ram_Flow_Control As Integer = &H1F36       '7990
    Public Const Ram_Data_u8rx_gain As Integer = &H1F37     '7991
    Public Const Ram_Data_u8rx_offset As Integer = &H1F38   '7992
    Public Const Ram_SUID As Integer = &H1F3A       '7994
    Public Const Ram_RXGroupVoice As Integer = &H1F3C       '7996
    Public Const Ram_DestID As Integer = &H1F3E             '7998
    Public Const Ram_CallType As Integer = &H1F40           '8000
    Public Const Ram_SQ_Type As Integer = &H1F41
    Public Const Ram_RXRAN As Integer = &H1F42
    Public Const Ram_TXRAN As Integer = &H1F43              '8003
    '                       User and EEPROM 2 way ANALOG data for RamToEE and EEtoRam transfers
    Public Const st2wayAnalog0_stFlags As Integer = &H1F62      '8034
    Public Const st2wayAnalog1_stFlags As Integer = &H1F6A      '8042
    Public Const st2wayAnalog2_stFlags As Integer = &H1F72     '8050
    Public Const st2wayAnalog3_stFlags As Integer = &H1F7A   ' 8058
    Public Const u16toneLevelAttenuation As Integer = &H1F7C    '8060 +
    '------------------------------------------------------------HP fields 
    Public Const HP_Ram_Data_u8rx_gain As Integer = &H4AE         '1198
    Public Const HP_Ram_Data_u8rx_offset As Integer = &H4AF       '1199
    Public Const HP_Ram_RP_ProtocolCfg As Integer = &H4C6         '1222

    ''' <summary>
    ''' SUID, group voice, destination, call type, squelch type and the two RAN bytes keep the same
    ''' order and spacing (2, 2, 2, 1, 1, 1) as Ram_SUID through Ram_TXRAN at &amp;H1F3A.
    ''' </summary>
    Public Const HP_Ram_SUID As Integer = &H4CC                 '  HP data only
    Public Const HP_Ram_RXGroupVoice As Integer = &H4CE         '1230   HP data only
    Public Const HP_Ram_DestID As Integer = &H4D0               '  HP data only
    Public Const HP_Ram_TX_CallType As Integer = &H4D2          '  HP data only
    Public Const HP_Ram_SQ_CallType As Integer = &H4D3
    Public Const HP_Ram_RXRAN As Integer = &H4D4
    Public Const HP_Ram_TXRAN As Integer = &H4D5
    ''' <summary>
    ''' Each _2 field sits exactly 8 bytes after its first-set counterpart, for example &amp;H4CE to
    ''' &amp;H4D6 and &amp;H4D5 to &amp;H4DD, so the two sets share one layout.
    ''' </summary>
    Public Const HP_Ram_RXGroupVoice_2 As Integer = &H4D6       '1238   HP data only
    Public Const HP_Ram_DestID_2 As Integer = &H4D8             '  HP data only
    Public Const HP_Ram_TX_CallType_2 As Integer = &H4DA        '  HP data only
    Public Const HP_Ram_SQ_CallType_2 As Integer = &H4DB
    Public Const HP_Ram_RXRAN_2 As Integer = &H4DC
    Public Const HP_Ram_TXRAN_2 As Integer = &H4DD

    ''' <summary>
    ''' These flag records are 8 bytes apart, eight of them here against four at
    ''' st2wayAnalog0_stFlags. In both layouts the tone attenuation word sits 2 bytes after the last
    ''' flag record (&amp;H54C to &amp;H54E here, &amp;H1F7A to &amp;H1F7C there).
    ''' </summary>
    Public Const HP_st2wayAnalog0_stFlags As Integer = &H514    '1300
    Public Const HP_st2wayAnalog1_stFlags As Integer = &H51C    '1308
    Public Const HP_st2wayAnalog2_stFlags As Integer = &H524    '1316
    Public Const HP_st2wayAnalog3_stFlags As Integer = &H52C    '1324
    Public Const HP_st2wayAnalog4_stFlags As Integer = &H534    '1332
    Public Const HP_st2wayAnalog5_stFlags As Integer = &H53C    '1340
    Public Const HP_st2wayAnalog6_stFlags As Integer = &H544    '1348
    Public Const HP_st2wayAnalog7_stFlags As Integer = &H54C    '1356
    Public Const HP_u16toneLevelAttenuation As Integer = &H54E  '1358
    '-------------------------------------------------------------------------------------EEPROM STO list 2/18/22  DTXM values????!
    Public Const HP_EETXchCypher As Integer = &H554     '1364
    ''' <summary>
    ''' The HP and Plus cypher and key fields are not one fixed shift apart. TX to RX cypher is 8
    ''' bytes in HP (&amp;H554, &amp;H55C) but 4 in Plus (&amp;H1BA4, &amp;H1BA8). TX to RX key DLP
    ''' is &amp;H20 in HP but &amp;H10 in Plus. Each layout therefore needs its own constants.
    ''' </summary>
    Public Const HP_EERXCypher As Integer = &H55C       '1372
    Public Const HP_EEstHIDEFrate As Integer = &H564       '1380
    Public Const HP_EEchTXkeyDLP As Integer = &H56C   '1388  need EElayout.txt file from OEM
    Public Const HP_EEchkeyDLP As Integer = &H58C   ' &H20 apart    1420
    Public Const HP_EEstCypher As Integer = &H68C       '1676

    ''' <summary>
    ''' This value, Plus_sizeof_uFactory0, HP_EEstCypher and END_OF_DATA are all &amp;H68C (1676).
    ''' HP_EEchkeyDLP to HP_EEstCypher is &amp;H100 (256) bytes.
    ''' </summary>
    Public Const HP_sizeof_uFactory0 As Integer = &H68C
    Public Const Plus_sizeof_uFactory0 As Integer = &H68C
    '----------------------------------------------------------------------  Basically the same as the DTXM
    Public Read_Keys As Boolean = False
    '-------------------------------------------------------------------------------------EEPROM Flag definitions
    Public Const EEFLAG1 As Integer = &H0
    Public Const EEFLAG2 As Integer = &H1
    Public Const EEFLAG3 As Integer = &H2
    Public Const EEFLAG5 As Integer = &H11
    Public Const AFREQ1_ As Integer = &H13
    Public Const AFREQ2_ As Integer = &H16
    Public Const AFREQ3_ As Integer = &H19
    Public Const EE_ABAL_ As Integer = &H1C
    Public Const EE_ADEV_ As Integer = &H1F
    Public Const SNUM As Integer = &H27
    ''' <summary>
    ''' TxFreqArray, RxFreqArray and EE_TXFrequencyTrim_ are 72 bytes apart. The trim and gain
    ''' entries after them step by 8, except for a 16-byte step from EE_Deviation_ to EE_TXGain.
    ''' </summary>
    Public Const TxFreqArray As Integer = &H56
    Public Const RxFreqArray As Integer = &H9E
    Public Const EE_TXFrequencyTrim_ As Integer = &HE6
    Public Const EE_RXFrequencyTrim_ As Integer = &HEE
    Public Const EE_ModBalTrim_ As Integer = &HF6
    Public Const EE_Deviation_ As Integer = &HFE
    Public Const EE_TXGain As Integer = &H10E
    Public Const EE_RXGain As Integer = &H116
    Public Const EE_AudioPAGain As Integer = &H11E
    Public Const EE_HiPower As Integer = &H126
    Public Const EE_LowPower As Integer = &H12E
    Public Const EE_LowSqSet As Integer = &H136
    Public Const EE_UpSqSet As Integer = &H13E
    Public Const EETXTOUTArray As Integer = &H146
    Public Const EEMODE1 As Integer = &H156
    Public Const EEMODE3 As Integer = &H15A
    Public Const EEMODE5 As Integer = &H15C
    Public Const EETIMOUT1 As Integer = &H15D

    Public Const RP_SYSTEM_ID As Integer = &H15E
    Public Const RP_GROUP_ID As Integer = &H15F
    Public Const RP_UNIT_ID As Integer = &H160
    Public Const RP_SUBUNIT_ID As Integer = &H161
    ''' <summary>
    ''' The DD IDs repeat the four ID bytes 6 bytes further on (&amp;H15E to &amp;H164).
    ''' </summary>
    Public Const RP_DD_SYSTEM_ID As Integer = &H164
    Public Const RP_DD_GROUP_ID As Integer = &H165
    Public Const RP_DD_UNIT_ID As Integer = &H166
    Public Const RP_DD_SUBUNIT_ID As Integer = &H167
    Public Const DCARRIER As Integer = &H170
    Public Const RP_RETRY_LIMIT As Integer = &H175
    Public Const RP_MODE As Integer = &H177
    Public Const RP_TIMOUT As Integer = &H178
    Public Const RP_SYSTEM_MASK As Integer = &H179
    Public Const RP_GROUP_MASK As Integer = &H17A
    Public Const RP_UNIT_MASK As Integer = &H17B
    Public Const RP_SUBUNIT_MASK As Integer = &H17C

    Public Const BAUD_RATE As Integer = &H17D
    '                                                                                               Exactly the same as the DTXM   
    '-------------------------------------------------------------------------ctcssvalues dqc and factory
    ''' <summary>
    ''' CTCSS_DQCvalue has 156 entries (0 to 155). It holds 0 at indices 0, 44 and 57, and values 1
    ''' to 20 appear twice in it. CustonDQCvalue and CustonDQCIndex are parallel, with 21 entries
    ''' each. CustonDQCIndex(k) is the position in CTCSS_DQCvalue that holds k: CustonDQCIndex(1) is
    ''' 61 and CTCSS_DQCvalue(61) is 1, and CustonDQCIndex(0) is 57, where the value is 0.
    ''' Inserting, removing or reordering an entry in any of the three arrays breaks that link. All
    ''' three are declared As Object, so indexing them is late-bound at runtime.
    ''' </summary>
    Public CTCSS_DQCvalue As Object = New Integer() {0, 201, 202, 203, 204, 205, 206, 207, 208, 209, 210, 211, 212, 213, 214, 215, 216, 217, 218, 219,
        220, 221, 222, 223, 224, 225, 226, 227, 228, 229, 230, 231, 232, 233, 234, 235, 236, 237, 238, 239,
        241, 242, 243, 244, 0, 245, 246, 247, 248, 249, 250, 251, 1, 2, 3, 4, 5, 0, 6, 7,
        8, 1, 9, 10, 11, 12, 13, 14, 15, 16, 17, 2, 18, 19, 20, 21, 22, 3, 23, 24,
        25, 26, 27, 28, 29, 30, 4, 31, 5, 32, 33, 34, 35, 6, 36, 7, 8, 37, 38, 39,
        9, 40, 10, 41, 42, 43, 11, 44, 12, 45, 46, 47, 13, 48, 49, 50, 51, 52, 53, 54,
        55, 56, 57, 14, 15, 16, 17, 18, 58, 59, 60, 61, 62, 63, 19, 64, 65, 66, 67, 68,
        69, 70, 71, 72, 20, 73, 74, 75, 76, 77, 78, 79, 80, 81, 82, 83}
    Public CustonDQCvalue As Object = New Integer() {36, 53, 122, 145, 212, 225, 246, 252, 255, 266, 274, 325, 332, 356, 446, 452, 454, 455, 462, 523, 645}
    Public CustonDQCIndex As Object = New Integer() {57, 61, 71, 77, 86, 88, 93, 95, 96, 100, 102, 106, 108, 112, 123, 124, 125, 126, 127, 134, 144}
    Public Const END_OF_DATA As Integer = &H68C
    Public Const START_OF_DATA As Integer = &H0
    '-------------------------------------------------  different character types for validating data ? ****************
    Public Const Tonestr As String = "123456789"
    ''' <summary>
    ''' IDstr2, IDstr3 and IDstr4 add ".", "-" or both to the digits. Tonestr has no "0", and HEXstr
    ''' lists upper-case letters only.
    ''' </summary>
    Public Const IDstr As String = "0123456789"
    Public Const IDstr2 As String = "0123456789."
    Public Const IDstr3 As String = "0123456789-"
    Public Const IDstr4 As String = "0123456789.-"
    Public Const HEXstr As String = "0123456789ABCDEF"
    Public AFreqHigh As Long
    Public AFreqLow As Long
    Public AFreqMid As Long
    Public Password As String

    '-------------------------------------------------------------------------
    ''' <summary>
    ''' TX equals CInt(True) (-1) and RX equals CInt(False) (0), so a Boolean converted to Integer
    ''' lands on one of them. UHF_BAND and VHF_BAND use 1 and 0 instead.
    ''' </summary>
    Public Const TX As Integer = -1
    Public Const RX As Integer = &H0
    Public Const UHF_BAND As Integer = &H1
    Public Const VHF_BAND As Integer = &H0

    '--------------------------------------------------------------------------DTXM- Number of expected tabs in each capability
    Public Const NTABS As Integer = 14                '14
    Public Const NTABS2 As Integer = 32              '32
    Public Const NTABS3 As Integer = 25              '25
    Public Const NTABS4 As Integer = 55

    Public FileCancel As Boolean

    ''' <summary>
    ''' inbuffer(560) holds 561 bytes and is a separate array from inBuf.
    ''' </summary>
    Public inbuffer(560) As Byte


End Module
