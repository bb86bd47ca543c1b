' A Windows Forms test bench that drives an NFC reader through the CT_NFCm library, one button per
' operation, and prints each status code and result to the debug output. Every handler passes the
' same form-level Ctx to the library, so connecting must come first. The ISO 15693 read and write
' handlers take the tag index, UID and UID length from the Ctx fields that the inventory handler
' prints, so they depend on an inventory having run. The library calls return a StatusCode, and
' most handlers print card details only when it equals Success.
Imports CT_NFCm_Lib
Public Class Form1
    Dim sp As System.IO.Ports.SerialPort
    Dim CT_NFCm As New CT_NFCm_Lib.CT_NFCm
    Dim Status As ParaDataStructure.StatusCode
    Dim Ctx As ParaDataStructure.Ctx
    Dim Request As ParaDataStructure.T14443aRequest

    Dim MifareS50RdWr As ParaDataStructure.MifareS50RdWr
    ''' <summary>
    ''' Both arrays have 64 elements (indices 0 to 63). Inventory is handed whole to the inventory
    ''' call. In param, only element 0 is filled before the write call.
    ''' </summary>
    Dim Inventory(63) As ParaDataStructure.T15693Inventory
    Dim param(63) As ParaDataStructure.T15693RdWr

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "CT-NFCm Demo"

    End Sub
    ''' <summary>
    ''' The port list is rebuilt on every click, so a port plugged in after start-up shows on the
    ''' next open. The text is cleared so a stale port name is not kept.
    ''' </summary>
    Private Sub cmb_ComPort_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_ComPort.Click
        cmb_ComPort.Text = ""
        cmb_ComPort.Items.Clear()
        cmb_ComPort.Items.AddRange(System.IO.Ports.SerialPort.GetPortNames())
    End Sub
    Private Sub btn_Connect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Connect.Click
        ' The port is the one chosen from the list or typed in. With none, the driver reports it.
        Status = CT_NFCm_Lib.CT_NFCm.connect_Dev(Ctx, cmb_ComPort.Text, 0)
        ' The status is printed as both its number and its enum name.
        Diagnostics.Debug.Print(String.Format("StatusCode:{0}({1})", CInt(Status), Status.ToString))
    End Sub
    Private Sub btn_Disconnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Disconnect.Click
        Status = CT_NFCm_Lib.CT_NFCm.close_Dev(Ctx)
        Diagnostics.Debug.Print(String.Format("StatusCode:{0}({1})", CInt(Status), Status.ToString))
    End Sub
    Private Sub btn_Get_Version_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Get_Version.Click
        ' The buffer holds 21 bytes. ASCII.GetString decodes all 21 of them, so any unused
        ' trailing bytes also appear in the printed string.
        Dim ver(20) As Byte
        Status = CT_NFCm_Lib.CT_NFCm.get_Version(Ctx, ver)
        Diagnostics.Debug.Print(String.Format("StatusCode:{0}({1}) , Ver:{2}", CInt(Status), Status.ToString, System.Text.Encoding.ASCII.GetString(ver)))

    End Sub
    Private Sub btn_ISO14443a_Request_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ISO14443a_Request.Click
        Try
            Status = CT_NFCm_Lib.CT_NFCm.iso14443a_Request(Ctx, Request)
            Diagnostics.Debug.Print(String.Format("StatusCode:{0}({1})", CInt(Status), Status.ToString))
            If Status = ParaDataStructure.StatusCode.Success Then
                ' The ID bytes become hex with no dashes and are cut to CardIDLength bytes, two
                ' characters each. For a 4-byte ID that keeps the first 8 characters. If the
                ' length is larger than the buffer, Substring throws and the Catch below prints
                ' the exception.
                Diagnostics.Debug.Print(String.Format("CardID:{0}", BitConverter.ToString(Request.CardID).Replace("-", "").Substring(0, Request.CardIDLength * 2)))
                Diagnostics.Debug.Print(String.Format("CardIDLength:{0}", Request.CardIDLength))
                Diagnostics.Debug.Print(String.Format("CardClassSAK:{0}", Request.CardClassSAK.ToString("X2")))
                Diagnostics.Debug.Print(String.Format("CardClassATQA:{0}", BitConverter.ToString(Request.CardClassATQA).Replace("-", "")))
                Diagnostics.Debug.Print(String.Format("CardClassType:{0}", Request.CardClassType.ToString))
            End If
        Catch ex As Exception
            Diagnostics.Debug.Print(ex.ToString)
        End Try
    End Sub
    Private Sub btn_ISO14443a_NtagReadBlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ISO14443a_NtagReadBlock.Click
        Try
            ' This reads one Ultralight/NTAG page: address 4 with a 4-byte buffer
            ' (Memory_Data(3)).
            Dim Memory_Addr As Byte = 4
            Dim Memory_Data(3) As Byte

            Status = CT_NFCm_Lib.CT_NFCm.mifareUL_Rd(Ctx, Memory_Addr, Memory_Data)
            Diagnostics.Debug.Print(String.Format("StatusCode:{0}({1})", CInt(Status), Status.ToString))
            If Status = ParaDataStructure.StatusCode.Success Then
                Diagnostics.Debug.Print("Read Block")
                Diagnostics.Debug.Print(String.Format("Memory Address:{0:X2}", Memory_Addr))
                Diagnostics.Debug.Print(String.Format("Memory Data:{0}", BitConverter.ToString(Memory_Data).Replace("-", "")))
            End If
        Catch ex As Exception
            Diagnostics.Debug.Print(ex.ToString)
        End Try

    End Sub
    Private Sub btn_ISO14443a_NtagWriteBlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ISO14443a_NtagWriteBlock.Click
        Try
            Dim Memory_Addr As Byte = 4
            Dim Memory_Data(3) As Byte
            Dim random As New Random()
            ' Four random bytes are written to page 4, so each click leaves different data that a
            ' later read can check.
            random.NextBytes(Memory_Data)
            Status = CT_NFCm_Lib.CT_NFCm.mifareUL_Wr(Ctx, Memory_Addr, Memory_Data)
            Diagnostics.Debug.Print(String.Format("StatusCode:{0}({1})", CInt(Status), Status.ToString))
            If Status = ParaDataStructure.StatusCode.Success Then
                Diagnostics.Debug.Print("Write Block")
                Diagnostics.Debug.Print(String.Format("Memory Address:{0:X2}", Memory_Addr))
                Diagnostics.Debug.Print(String.Format("Memory Data:{0}", BitConverter.ToString(Memory_Data).Replace("-", "")))
            End If
        Catch ex As Exception
            Diagnostics.Debug.Print(ex.ToString)
        End Try
    End Sub

    Private Sub btn_ISO15693_Inventory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ISO15693_Inventory.Click
        Try

            Status = CT_NFCm_Lib.CT_NFCm.iso15693_Inventory(Ctx, Inventory)

            ' Details are printed whenever the status has a positive numeric value, not only on
            ' Success.
            If Status > 0 Then
                Dim cardTypeName As CT_NFCm_Lib.ParaDataStructure.CardCalssType
                ' Ctx.CardType is narrowed to a Byte and cast to the card class enum so that
                ' ToString prints a member name. A value outside the enum prints as a plain
                ' number.
                cardTypeName = CType(CByte(Ctx.CardType), CT_NFCm_Lib.ParaDataStructure.CardCalssType)
                Diagnostics.Debug.Print(String.Format("Tag Type:{0}", cardTypeName.ToString))
                Diagnostics.Debug.Print(String.Format("Tag Count:{0}", Ctx.tag_cnt))
                Diagnostics.Debug.Print(String.Format("Tag UID Length:{0}", Ctx.CardIDLength))
                Diagnostics.Debug.Print(String.Format("Tag UID:{0}", BitConverter.ToString(Ctx.UID).Replace("-", "").Substring(0, Ctx.CardIDLength * 2)))
            End If
        Catch ex As Exception

            Diagnostics.Debug.Print(ex.ToString)
        End Try
    End Sub

    Private Sub btn_ISO15693_ReadBlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ISO15693_ReadBlock.Click
        Try
            Dim t0 As DateTime = DateTime.Now
            Dim ans(3) As Byte
            Dim Index As Byte = 0
            ' This reads blocks 0 to 27, 28 in all, each into the same 4-byte buffer. A failed
            ' block is skipped silently and the loop goes on. The last argument picks the tag at
            ' position tag_cnt - 1, so with one tag found it is 0.
            For Index = 0 To 27
                Status = CT_NFCm_Lib.CT_NFCm.iso15693_Rd(Ctx, Index, ans, Ctx.tag_cnt - 1)
                If Status = ParaDataStructure.StatusCode.Success Then
                    Diagnostics.Debug.Print(String.Format("Read Block:[{0}] Address:[{1}]/Data:[{2}]", Status.ToString, Index.ToString("X2"), BitConverter.ToString(ans).Replace("-", "")))
                End If
            Next
            Dim t1 As DateTime = DateTime.Now
            ' The wall-clock time for the whole 28-block loop is printed in seconds.
            Diagnostics.Debug.Print("總共花費:" & t1.Subtract(t0).TotalSeconds & "秒")
        Catch ex As Exception
            Diagnostics.Debug.Print(ex.ToString)
        End Try
    End Sub
    Private Sub btn_ISO15693_WriteBlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ISO15693_WriteBlock.Click
        Try
            Dim t0 As DateTime = DateTime.Now
            ' The UID is copied into a fresh array of exactly CardIDLength bytes. ReDim Preserve
            ' then grows it to CardIDLength + 2 bytes. For an 8-byte UID that gives 10 bytes, and
            ' the last two are zero.
            ReDim param(0).UID(Ctx.CardIDLength - 1)
            Array.Copy(Ctx.UID, param(0).UID, Ctx.CardIDLength)
            ReDim Preserve param(0).UID(Ctx.CardIDLength + 1)
            ' As in the read handler, this targets the tag at position tag_cnt - 1 found by the
            ' last inventory.
            param(0).Index = Ctx.tag_cnt - 1
            param(0).Tag_Option = 0
            Dim random As New Random()
            Dim Data(3) As Byte
            For Index As Integer = 0 To 27
                random.NextBytes(Data)
                param(0).Blocks = Index
                ' output holds a reference to the same Data array on every pass. NextBytes refills
                ' it before each call, so the printed bytes are the ones sent for that block.
                param(0).output = Data
                ' The whole param array is passed, but this handler only sets element 0.
                Status = CT_NFCm_Lib.CT_NFCm.iso15693_Wr(Ctx, param)
                If Status = ParaDataStructure.StatusCode.Success Then
                    Diagnostics.Debug.Print(String.Format("Write Block:[{0}] Address:[{1}]/Data:[{2}]", Status.ToString, param(0).Blocks.ToString("X2"), BitConverter.ToString(param(0).output).Replace("-", "")))
                End If
            Next
            Dim t1 As DateTime = DateTime.Now
            Diagnostics.Debug.Print("總共花費:" & t1.Subtract(t0).TotalSeconds & "秒")
        Catch ex As Exception
            Diagnostics.Debug.Print(ex.ToString)
        End Try
    End Sub

    Private Sub btn_ISO14443a_MF1KReadBlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ISO14443a_MF1KReadBlock.Click
        Try
            Diagnostics.Debug.Print(String.Format("Mifare Classic / EV1 1K Read Block example"))
            Dim Data(15) As Byte
            ' ReDim Preserve makes CardID 10 bytes and keeps whatever it already held. A UID
            ' length other than 4 or 7 therefore leaves the bytes from an earlier call, or zeros
            ' on the first call.
            ReDim Preserve MifareS50RdWr.CardID(9)
            'Set Auth. Key Type : A or B
            If Ctx.CardIDLength = 4 Then
                Array.Copy(Ctx.UID, MifareS50RdWr.CardID, Ctx.CardIDLength)
            ElseIf Ctx.CardIDLength = 7 Then
                ' For a 7-byte UID, only its last four bytes (indices 3 to 6) go into CardID
                ' positions 0 to 3. For example, 04 11 22 33 44 55 66 gives 33 44 55 66.
                Array.Copy(Ctx.UID, 3, MifareS50RdWr.CardID, 0, Ctx.CardIDLength - 3)
            End If
            MifareS50RdWr.KeyType = ParaDataStructure.MifareClassic_KeyType.A
            MifareS50RdWr.Index = CT_NFCm_Lib.ParaDataStructure.MifareClassic1K_BlockIndex.Block1
            ' Authentication uses key A, given here as six 0xFF bytes, against Block1. A card
            ' whose key A differs makes the call return a non-Success status.
            MifareS50RdWr.Key = New Byte() {&HFF, &HFF, &HFF, &HFF, &HFF, &HFF}
            ' Data is the 16-byte buffer that receives the block contents.
            Status = CT_NFCm_Lib.CT_NFCm.mifareS50_Rd(Ctx, MifareS50RdWr, Data)
            Diagnostics.Debug.Print(String.Format("StatusCode:{0}({1})", CInt(Status), Status.ToString))
            If Status = ParaDataStructure.StatusCode.Success Then
                Diagnostics.Debug.Print(String.Format("Auth. Key Type:{0}", MifareS50RdWr.KeyType.ToString))
                Diagnostics.Debug.Print(String.Format("Key Value:{0}", BitConverter.ToString(MifareS50RdWr.Key).Replace("-", "")))
                Diagnostics.Debug.Print(String.Format("Block Index:{0}", MifareS50RdWr.Index.ToString))
                Diagnostics.Debug.Print(String.Format("Read Block Data:{0}", BitConverter.ToString(Data).Replace("-", "")))
            End If

        Catch ex As Exception
            Diagnostics.Debug.Print(ex.ToString)
        End Try
    End Sub
    Private Sub btn_ISO14443a_MF1KWriteBlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ISO14443a_MF1KWriteBlock.Click
        Try
            Diagnostics.Debug.Print(String.Format("Mifare Classic / EV1 1K Write Block example"))
            Dim Data(15) As Byte
            Dim random As New Random()
            random.NextBytes(Data)
            ' The CardID setup matches the read handler: 10 bytes, a 4-byte UID copied whole, or
            ' the last four bytes of a 7-byte UID.
            ReDim Preserve MifareS50RdWr.CardID(9)
            'Set Auth. Key Type : A or B
            If Ctx.CardIDLength = 4 Then
                Array.Copy(Ctx.UID, MifareS50RdWr.CardID, Ctx.CardIDLength)
            ElseIf Ctx.CardIDLength = 7 Then
                Array.Copy(Ctx.UID, 3, MifareS50RdWr.CardID, 0, Ctx.CardIDLength - 3)
            End If
            MifareS50RdWr.KeyType = ParaDataStructure.MifareClassic_KeyType.A
            MifareS50RdWr.Index = CT_NFCm_Lib.ParaDataStructure.MifareClassic1K_BlockIndex.Block1
            MifareS50RdWr.Key = New Byte() {&HFF, &HFF, &HFF, &HFF, &HFF, &HFF}
            ' The 16 random bytes from above are written to Block1, authenticated with the same
            ' key A of six 0xFF bytes.
            Status = CT_NFCm_Lib.CT_NFCm.mifareS50_Wr(Ctx, MifareS50RdWr, Data)
            Diagnostics.Debug.Print(String.Format("StatusCode:{0}({1})", CInt(Status), Status.ToString))
            If Status = ParaDataStructure.StatusCode.Success Then
                Diagnostics.Debug.Print(String.Format("Auth. Key Type:{0}", MifareS50RdWr.KeyType.ToString))
                Diagnostics.Debug.Print(String.Format("Key Value:{0}", BitConverter.ToString(MifareS50RdWr.Key).Replace("-", "")))
                Diagnostics.Debug.Print(String.Format("Block Index:{0}", MifareS50RdWr.Index.ToString))
                Diagnostics.Debug.Print(String.Format("Write Block Data:{0}", BitConverter.ToString(Data).Replace("-", "")))
            End If

        Catch ex As Exception
            Diagnostics.Debug.Print(ex.ToString)
        End Try
    End Sub


End Class
