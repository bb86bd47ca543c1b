' Defines the enums and fixed-layout structures that the CT_NFCm declarations pass to the native
' library. Each array marked ByValArray is marshaled inline with exactly SizeConst bytes, so a
' managed array should be allocated with that length before a call. Structures without a
' StructLayout attribute use sequential layout in VB, so field order and types set the native
' memory layout. Reordering fields or changing their widths moves every later field.
Imports System.Runtime.InteropServices
Namespace ParaDataStructure
    Public Enum Baudrate As Byte
        _9600 = 0
    End Enum
    ''' <summary>
    ''' The four card classes use distinct single-bit values (0x01, 0x10, 0x20, 0x40), and
    ''' T14443aRequest.CardClassType reports them.
    ''' </summary>
    Public Enum CardCalssType As Byte
        NXP_Mifare_1K = &H10
        NXP_Mifare_Ultralight = &H40
        NXP_NTAG213 = &H20
        ISO15693 = &H1
    End Enum
    Public Enum Define As Integer
        ''' <summary>
        ''' MAX_SZ (512) sets the size of the Ctx.UID and T15693RdWr.Input buffers.
        ''' </summary>
        MAX_SZ = 512
    End Enum
    ''' <summary>
    ''' Only 0, 7, 9 and 13 have names, so any other integer result has no matching member.
    ''' </summary>
    Public Enum StatusCode As Integer
        Success = 0
        SupportedProtocol_ISO14443A_MIFARE_ISO15693 = &H7
        PortFileNotFound = &H9
        OperationFail = &HD
    End Enum
    ''' <summary>
    ''' A is 0 and B is 1, stored in one byte inside MifareS50RdWr.
    ''' </summary>
    Public Enum MifareClassic_KeyType As Byte
        A
        B
    End Enum
    ''' <summary>
    ''' Only block 1 is named; other block numbers must be cast to this type.
    ''' </summary>
    Public Enum MifareClassic1K_BlockIndex As Byte
        Block1 = 1
    End Enum
    Public Enum TagOption As Integer
        SingleCard
        MultiCard
    End Enum
    ''' <summary>
    ''' The layout is a 4-byte handle, 2 ATQA bytes, 512 UID bytes, two Integers and two trailing
    ''' bytes, in that order.
    ''' </summary>
    Public Structure Ctx
        Public m_hCom As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2)>
        Public ATQA() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=Define.MAX_SZ)>
        Public UID() As Byte
        Public CardType As Integer
        Public CardClassSAK As Integer
        Public CardIDLength As Byte
        Public tag_cnt As Byte
    End Structure
    Public Structure T14443aRequest
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)>
        Public CardID() As Byte
        Public CardIDLength As Byte
        Public CardClassSAK As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2)>
        Public CardClassATQA() As Byte
        ''' <summary>
        ''' Because the enum is declared As Byte, this field takes one byte in the layout.
        ''' </summary>
        Public CardClassType As CardCalssType
    End Structure
    Public Structure T15693Inventory
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)>
        Public CardID() As Byte
        Public CardIDLength As Byte
        Public CardDSF As Byte
    End Structure
    Public Structure T15693RdWr
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)>
        Public UID() As Byte
        Public Start As Byte
        Public Blocks As Byte
        Public Index As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=Define.MAX_SZ)>
        Public Input() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=4)>
        Public output() As Byte
        ''' <summary>
        ''' This field is a Byte while the TagOption enum is an Integer, so SingleCard (0) and
        ''' MultiCard (1) need a conversion to be stored here.
        ''' </summary>
        Public Tag_Option As Byte
    End Structure
    Public Structure MifareS50RdWr
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)>
        Public CardID() As Byte
        Public KeyType As MifareClassic_KeyType
        Public Index As MifareClassic1K_BlockIndex
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=6)>
        Public Key() As Byte
    End Structure
End Namespace
