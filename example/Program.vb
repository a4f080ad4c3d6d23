Option Explicit On

''' <summary>
''' Uses each job of the shared globals once, as the rest of the program would, and prints what it finds.
''' </summary>
Module Program
    Sub Main()
        Console.WriteLine("MyPath: " & MyPath)
        ' Replace shows each carriage return as the two characters \r, so the console reveals
        ' which commands end with one.
        Console.WriteLine("Sent for cmd_Rd_Firm: " & cmd_Rd_Firm.Replace(vbCr, "\r"))
        Console.WriteLine("Sent for cmd_Rd_Model: " & cmd_Rd_Model.Replace(vbCr, "\r"))
        ' A channel field's address is EEChanStart plus the channel number times SZ_CHANNEL_STRUCT
        ' plus the field's offset, so channel 2 skips two whole channel records before adding
        ' EE_TXFreqTrimOffset.
        Console.WriteLine("Channel 2 TX trim at EEPROM address " & (EEChanStart + 2 * SZ_CHANNEL_STRUCT + EE_TXFreqTrimOffset))
        ' EEModelBand holds hexadecimal text, so it is parsed in base 16 to get a number.
        Console.WriteLine("EEModelBand at EEPROM address " & Convert.ToInt32(EEModelBand, 16))
        Console.WriteLine("Protocol byte 11 is " & CType(CByte(11), ModeProtocols).ToString())
        ' The tests require the tone table entry at CustonDQCIndex(k) to equal k, so the last
        ' value printed here should be 5.
        Console.WriteLine("Custom DQC 5: code " & CustonDQCvalue(5) & ", tone table position " & CustonDQCIndex(5) &
                          ", which holds " & CTCSS_DQCvalue(CustonDQCIndex(5)))
        OpenFileDialog1.Filter = "Radio files (*.dat)|*.dat"
        Console.WriteLine("OpenFileDialog1.Filter read back: " & OpenFileDialog1.Filter)
        IniData.ComPort = 1
        ' IniData is a Structure, so this assignment copies it and setting TempIniData.ComPort to
        ' 2 leaves IniData.ComPort at 1.
        TempIniData = IniData
        TempIniData.ComPort = 2
        Console.WriteLine("IniData.ComPort " & IniData.ComPort & ", TempIniData.ComPort " & TempIniData.ComPort)
    End Sub
End Module
