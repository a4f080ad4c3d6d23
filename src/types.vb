Option Explicit On

''' <summary>
''' The record types that Globals declares IniData, TempIniData, SourceRadio, DestRadio,
''' SourceRadio2, P_Data and KeyData with. Being Structures, an assignment copies them.
''' </summary>
Module types
    Public Structure IniDataStructure
        Public ComPort As Integer                   'the settings file's port, beside CurrComPort
    End Structure

    Public Structure RadioDataStructure
        Public EEData() As Byte                     'the radio's EEPROM image, for the copy functions
    End Structure

    Public Structure Radio2DataStructure
        Public EEData() As Byte                     'the radio's EEPROM image, for the copy functions
    End Structure

    Public Structure Print_Data
        Public Text As String
    End Structure

    Public Structure KeyDataStructure
        Public Key_image() As Byte
    End Structure
End Module
