<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btn_Get_Version = New System.Windows.Forms.Button()
        Me.btn_Connect = New System.Windows.Forms.Button()
        Me.btn_Disconnect = New System.Windows.Forms.Button()
        Me.btn_ISO14443a_Request = New System.Windows.Forms.Button()
        Me.btn_ISO15693_Inventory = New System.Windows.Forms.Button()
        Me.btn_ISO15693_ReadBlock = New System.Windows.Forms.Button()
        Me.btn_ISO15693_WriteBlock = New System.Windows.Forms.Button()
        Me.btn_ISO14443a_NtagReadBlock = New System.Windows.Forms.Button()
        Me.btn_ISO14443a_NtagWriteBlock = New System.Windows.Forms.Button()
        Me.cmb_ComPort = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.btn_ISO14443a_MF1KReadBlock = New System.Windows.Forms.Button()
        Me.btn_ISO14443a_MF1KWriteBlock = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_Get_Version
        '
        Me.btn_Get_Version.Location = New System.Drawing.Point(6, 139)
        Me.btn_Get_Version.Name = "btn_Get_Version"
        Me.btn_Get_Version.Size = New System.Drawing.Size(180, 34)
        Me.btn_Get_Version.TabIndex = 0
        Me.btn_Get_Version.Text = "Get_Version"
        Me.btn_Get_Version.UseVisualStyleBackColor = True
        '
        'btn_Connect
        '
        Me.btn_Connect.Location = New System.Drawing.Point(56, 59)
        Me.btn_Connect.Name = "btn_Connect"
        Me.btn_Connect.Size = New System.Drawing.Size(87, 34)
        Me.btn_Connect.TabIndex = 1
        Me.btn_Connect.Text = "Connect"
        Me.btn_Connect.UseVisualStyleBackColor = True
        '
        'btn_Disconnect
        '
        Me.btn_Disconnect.Location = New System.Drawing.Point(56, 99)
        Me.btn_Disconnect.Name = "btn_Disconnect"
        Me.btn_Disconnect.Size = New System.Drawing.Size(87, 34)
        Me.btn_Disconnect.TabIndex = 2
        Me.btn_Disconnect.Text = "Disconnect"
        Me.btn_Disconnect.UseVisualStyleBackColor = True
        '
        'btn_ISO14443a_Request
        '
        Me.btn_ISO14443a_Request.Location = New System.Drawing.Point(6, 21)
        Me.btn_ISO14443a_Request.Name = "btn_ISO14443a_Request"
        Me.btn_ISO14443a_Request.Size = New System.Drawing.Size(180, 34)
        Me.btn_ISO14443a_Request.TabIndex = 3
        Me.btn_ISO14443a_Request.Text = "ISO14443a_Request"
        Me.btn_ISO14443a_Request.UseVisualStyleBackColor = True
        '
        'btn_ISO15693_Inventory
        '
        Me.btn_ISO15693_Inventory.Location = New System.Drawing.Point(6, 21)
        Me.btn_ISO15693_Inventory.Name = "btn_ISO15693_Inventory"
        Me.btn_ISO15693_Inventory.Size = New System.Drawing.Size(180, 34)
        Me.btn_ISO15693_Inventory.TabIndex = 5
        Me.btn_ISO15693_Inventory.Text = "ISO15693_Inventory"
        Me.btn_ISO15693_Inventory.UseVisualStyleBackColor = True
        '
        'btn_ISO15693_ReadBlock
        '
        Me.btn_ISO15693_ReadBlock.Location = New System.Drawing.Point(6, 61)
        Me.btn_ISO15693_ReadBlock.Name = "btn_ISO15693_ReadBlock"
        Me.btn_ISO15693_ReadBlock.Size = New System.Drawing.Size(180, 34)
        Me.btn_ISO15693_ReadBlock.TabIndex = 6
        Me.btn_ISO15693_ReadBlock.Text = "ISO15693_ReadBlock"
        Me.btn_ISO15693_ReadBlock.UseVisualStyleBackColor = True
        '
        'btn_ISO15693_WriteBlock
        '
        Me.btn_ISO15693_WriteBlock.Location = New System.Drawing.Point(6, 101)
        Me.btn_ISO15693_WriteBlock.Name = "btn_ISO15693_WriteBlock"
        Me.btn_ISO15693_WriteBlock.Size = New System.Drawing.Size(180, 34)
        Me.btn_ISO15693_WriteBlock.TabIndex = 7
        Me.btn_ISO15693_WriteBlock.Text = "ISO15693_WriteBlock"
        Me.btn_ISO15693_WriteBlock.UseVisualStyleBackColor = True
        '
        'btn_ISO14443a_NtagReadBlock
        '
        Me.btn_ISO14443a_NtagReadBlock.Location = New System.Drawing.Point(6, 21)
        Me.btn_ISO14443a_NtagReadBlock.Name = "btn_ISO14443a_NtagReadBlock"
        Me.btn_ISO14443a_NtagReadBlock.Size = New System.Drawing.Size(168, 34)
        Me.btn_ISO14443a_NtagReadBlock.TabIndex = 8
        Me.btn_ISO14443a_NtagReadBlock.Text = "ISO14443a_NtagReadBlock"
        Me.btn_ISO14443a_NtagReadBlock.UseVisualStyleBackColor = True
        '
        'btn_ISO14443a_NtagWriteBlock
        '
        Me.btn_ISO14443a_NtagWriteBlock.Location = New System.Drawing.Point(6, 61)
        Me.btn_ISO14443a_NtagWriteBlock.Name = "btn_ISO14443a_NtagWriteBlock"
        Me.btn_ISO14443a_NtagWriteBlock.Size = New System.Drawing.Size(168, 34)
        Me.btn_ISO14443a_NtagWriteBlock.TabIndex = 9
        Me.btn_ISO14443a_NtagWriteBlock.Text = "ISO14443a_NtagWriteBlock"
        Me.btn_ISO14443a_NtagWriteBlock.UseVisualStyleBackColor = True
        '
        'cmb_ComPort
        '
        Me.cmb_ComPort.Font = New System.Drawing.Font("新細明體", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.cmb_ComPort.FormattingEnabled = True
        Me.cmb_ComPort.Location = New System.Drawing.Point(87, 21)
        Me.cmb_ComPort.Name = "cmb_ComPort"
        Me.cmb_ComPort.Size = New System.Drawing.Size(99, 32)
        Me.cmb_ComPort.TabIndex = 10
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cmb_ComPort)
        Me.GroupBox1.Controls.Add(Me.btn_Connect)
        Me.GroupBox1.Controls.Add(Me.btn_Disconnect)
        Me.GroupBox1.Controls.Add(Me.btn_Get_Version)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(194, 190)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Reader"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 12)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Selected COM:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox5)
        Me.GroupBox2.Controls.Add(Me.GroupBox4)
        Me.GroupBox2.Controls.Add(Me.btn_ISO14443a_Request)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 208)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(194, 285)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "ISO14443A Function"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btn_ISO15693_Inventory)
        Me.GroupBox3.Controls.Add(Me.btn_ISO15693_ReadBlock)
        Me.GroupBox3.Controls.Add(Me.btn_ISO15693_WriteBlock)
        Me.GroupBox3.Location = New System.Drawing.Point(212, 208)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(193, 146)
        Me.GroupBox3.TabIndex = 13
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "ISO15693 Function"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btn_ISO14443a_NtagReadBlock)
        Me.GroupBox4.Controls.Add(Me.btn_ISO14443a_NtagWriteBlock)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 61)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(180, 106)
        Me.GroupBox4.TabIndex = 10
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "NTag"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.btn_ISO14443a_MF1KWriteBlock)
        Me.GroupBox5.Controls.Add(Me.btn_ISO14443a_MF1KReadBlock)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 174)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(180, 104)
        Me.GroupBox5.TabIndex = 11
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Mifare Classic"
        '
        'btn_ISO14443a_MF1KReadBlock
        '
        Me.btn_ISO14443a_MF1KReadBlock.Location = New System.Drawing.Point(6, 21)
        Me.btn_ISO14443a_MF1KReadBlock.Name = "btn_ISO14443a_MF1KReadBlock"
        Me.btn_ISO14443a_MF1KReadBlock.Size = New System.Drawing.Size(168, 34)
        Me.btn_ISO14443a_MF1KReadBlock.TabIndex = 10
        Me.btn_ISO14443a_MF1KReadBlock.Text = "ISO14443a_MF1KReadBlock"
        Me.btn_ISO14443a_MF1KReadBlock.UseVisualStyleBackColor = True
        '
        'btn_ISO14443a_MF1KWriteBlock
        '
        Me.btn_ISO14443a_MF1KWriteBlock.Location = New System.Drawing.Point(6, 61)
        Me.btn_ISO14443a_MF1KWriteBlock.Name = "btn_ISO14443a_MF1KWriteBlock"
        Me.btn_ISO14443a_MF1KWriteBlock.Size = New System.Drawing.Size(168, 34)
        Me.btn_ISO14443a_MF1KWriteBlock.TabIndex = 11
        Me.btn_ISO14443a_MF1KWriteBlock.Text = "ISO14443a_MF1KWriteBlock"
        Me.btn_ISO14443a_MF1KWriteBlock.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(417, 504)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_Get_Version As System.Windows.Forms.Button
    Friend WithEvents btn_Connect As System.Windows.Forms.Button
    Friend WithEvents btn_Disconnect As System.Windows.Forms.Button
    Friend WithEvents btn_ISO14443a_Request As System.Windows.Forms.Button
    Friend WithEvents btn_ISO15693_Inventory As System.Windows.Forms.Button
    Friend WithEvents btn_ISO15693_ReadBlock As System.Windows.Forms.Button
    Friend WithEvents btn_ISO15693_WriteBlock As System.Windows.Forms.Button
    Friend WithEvents btn_ISO14443a_NtagReadBlock As System.Windows.Forms.Button
    Friend WithEvents btn_ISO14443a_NtagWriteBlock As System.Windows.Forms.Button
    Friend WithEvents cmb_ComPort As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_ISO14443a_MF1KWriteBlock As System.Windows.Forms.Button
    Friend WithEvents btn_ISO14443a_MF1KReadBlock As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox

End Class
