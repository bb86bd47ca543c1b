' Declares the native functions of the CT-NFCk.dll reader library so managed code can call them
' directly. Every function takes a Ctx by reference, so one Ctx variable is passed through all
' calls, and the native side can read and update it. Card data moves through caller-allocated byte
' arrays or the parameter structures from ParaDataStructure.
Imports CT_NFCm_Lib.ParaDataStructure
Public Class CT_NFCm
    ''' <summary>
    ''' Baudrate is a one-byte code, not a bit rate: passing Baudrate._9600 sends 0.
    ''' </summary>
    Declare Auto Function connect_Dev Lib "CT-NFCk.dll" (ByRef Ctx As Ctx, ByVal Port As String, ByVal Baudrate As Byte) As Integer
    Declare Auto Function close_Dev Lib "CT-NFCk.dll" (ByRef Ctx As Ctx) As Integer
    Declare Auto Function get_Version Lib "CT-NFCk.dll" (ByRef Ctx As Ctx, ByVal ver() As Byte) As Integer
    Declare Auto Function iso14443a_Request Lib "CT-NFCk.dll" (ByRef Ctx As Ctx, ByRef Request As T14443aRequest) As Integer
    ''' <summary>
    ''' The Ultralight read and write names are bound through Alias to the native entry points
    ''' mifare_Rd and mifare_Wr.
    ''' </summary>
    Declare Auto Function mifareUL_Rd Lib "CT-NFCk.dll" Alias "mifare_Rd" (ByRef Ctx As Ctx, ByVal Addr As Byte, ByVal buff() As Byte) As Integer
    Declare Auto Function mifareUL_Wr Lib "CT-NFCk.dll" Alias "mifare_Wr" (ByRef Ctx As Ctx, ByVal Addr As Byte, ByVal buff() As Byte) As Integer
    Declare Auto Function iso15693_Inventory Lib "CT-NFCk.dll" (ByRef Ctx As Ctx, ByVal Inventory() As T15693Inventory) As Integer
    ''' <summary>
    ''' The target tag is chosen by the one-byte UID_idx index, while iso15693_Wr carries a full UID
    ''' inside T15693RdWr.
    ''' </summary>
    Declare Auto Function iso15693_Rd Lib "CT-NFCk.dll" (ByRef Ctx As Ctx, ByVal Addr As Byte, ByVal buff() As Byte, ByVal UID_idx As Byte) As Integer
    Declare Auto Function iso15693_Wr Lib "CT-NFCk.dll" (ByRef Ctx As Ctx, ByVal param() As T15693RdWr) As Integer
    ''' <summary>
    ''' The card ID, key type, block index and 6-byte key go in param, and block data moves through
    ''' buff.
    ''' </summary>
    Declare Auto Function mifareS50_Rd Lib "CT-NFCk.dll" (ByRef Ctx As Ctx, ByRef param As MifareS50RdWr, ByVal buff() As Byte) As Integer
    Declare Auto Function mifareS50_Wr Lib "CT-NFCk.dll" (ByRef Ctx As Ctx, ByRef param As MifareS50RdWr, ByVal buff() As Byte) As Integer
End Class
