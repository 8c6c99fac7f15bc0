Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If Not Svr Is Nothing Then
            'Release reference to group object in .NET wrapper object
            AsyncRefrGroup.Dispose()
            ReadWriteGroup.Dispose()
            Svr.Disconnect()
            Svr = Nothing
        End If

        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents label5 As System.Windows.Forms.Label
    Friend WithEvents label6 As System.Windows.Forms.Label
    Friend WithEvents label7 As System.Windows.Forms.Label
    Friend WithEvents label8 As System.Windows.Forms.Label
    Friend WithEvents About As System.Windows.Forms.Button
    Friend WithEvents btnConnect As System.Windows.Forms.Button
    Friend WithEvents btnDisconnect As System.Windows.Forms.Button
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents btnWrite As System.Windows.Forms.Button
    Friend WithEvents tbReadValue As System.Windows.Forms.TextBox
    Friend WithEvents tbWriteValue As System.Windows.Forms.TextBox
    Friend WithEvents tbQuality As System.Windows.Forms.TextBox
    Friend WithEvents tbTimestamp As System.Windows.Forms.TextBox
    Friend WithEvents tbTagId As System.Windows.Forms.TextBox
    Friend WithEvents tbServerName As System.Windows.Forms.TextBox
    Friend WithEvents tvTags As System.Windows.Forms.TreeView
    Friend WithEvents opclisticons As System.Windows.Forms.ImageList
    Friend WithEvents opctreeicons As System.Windows.Forms.ImageList

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.About = New System.Windows.Forms.Button
        Me.tbQuality = New System.Windows.Forms.TextBox
        Me.label8 = New System.Windows.Forms.Label
        Me.tbTimestamp = New System.Windows.Forms.TextBox
        Me.label7 = New System.Windows.Forms.Label
        Me.label6 = New System.Windows.Forms.Label
        Me.tbWriteValue = New System.Windows.Forms.TextBox
        Me.tbReadValue = New System.Windows.Forms.TextBox
        Me.label5 = New System.Windows.Forms.Label
        Me.btnWrite = New System.Windows.Forms.Button
        Me.btnRead = New System.Windows.Forms.Button
        Me.tbTagId = New System.Windows.Forms.TextBox
        Me.tvTags = New System.Windows.Forms.TreeView
        Me.opctreeicons = New System.Windows.Forms.ImageList(Me.components)
        Me.btnDisconnect = New System.Windows.Forms.Button
        Me.btnConnect = New System.Windows.Forms.Button
        Me.tbServerName = New System.Windows.Forms.TextBox
        Me.label1 = New System.Windows.Forms.Label
        Me.opclisticons = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'About
        '
        Me.About.BackColor = System.Drawing.Color.Gainsboro
        Me.About.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.About.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.About.Location = New System.Drawing.Point(431, 323)
        Me.About.Name = "About"
        Me.About.Size = New System.Drawing.Size(64, 24)
        Me.About.TabIndex = 50
        Me.About.Text = "About"
        '
        'tbQuality
        '
        Me.tbQuality.BackColor = System.Drawing.Color.Gainsboro
        Me.tbQuality.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbQuality.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbQuality.Location = New System.Drawing.Point(319, 285)
        Me.tbQuality.Name = "tbQuality"
        Me.tbQuality.ReadOnly = True
        Me.tbQuality.Size = New System.Drawing.Size(176, 21)
        Me.tbQuality.TabIndex = 48
        Me.tbQuality.Text = ""
        Me.tbQuality.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'label8
        '
        Me.label8.BackColor = System.Drawing.Color.Gainsboro
        Me.label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label8.Location = New System.Drawing.Point(247, 285)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(64, 16)
        Me.label8.TabIndex = 49
        Me.label8.Text = "Quality"
        Me.label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbTimestamp
        '
        Me.tbTimestamp.BackColor = System.Drawing.Color.Gainsboro
        Me.tbTimestamp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbTimestamp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbTimestamp.Location = New System.Drawing.Point(319, 242)
        Me.tbTimestamp.Name = "tbTimestamp"
        Me.tbTimestamp.ReadOnly = True
        Me.tbTimestamp.Size = New System.Drawing.Size(176, 21)
        Me.tbTimestamp.TabIndex = 46
        Me.tbTimestamp.Text = ""
        Me.tbTimestamp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'label7
        '
        Me.label7.BackColor = System.Drawing.Color.Gainsboro
        Me.label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label7.Location = New System.Drawing.Point(231, 242)
        Me.label7.Name = "label7"
        Me.label7.Size = New System.Drawing.Size(80, 16)
        Me.label7.TabIndex = 47
        Me.label7.Text = "Timestamp"
        Me.label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'label6
        '
        Me.label6.BackColor = System.Drawing.Color.Gainsboro
        Me.label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label6.Location = New System.Drawing.Point(239, 198)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(72, 16)
        Me.label6.TabIndex = 45
        Me.label6.Text = "Write Value"
        Me.label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbWriteValue
        '
        Me.tbWriteValue.BackColor = System.Drawing.Color.Gainsboro
        Me.tbWriteValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbWriteValue.Location = New System.Drawing.Point(319, 198)
        Me.tbWriteValue.Name = "tbWriteValue"
        Me.tbWriteValue.Size = New System.Drawing.Size(176, 21)
        Me.tbWriteValue.TabIndex = 44
        Me.tbWriteValue.Text = ""
        Me.tbWriteValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbReadValue
        '
        Me.tbReadValue.BackColor = System.Drawing.Color.Gainsboro
        Me.tbReadValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbReadValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbReadValue.Location = New System.Drawing.Point(319, 155)
        Me.tbReadValue.Name = "tbReadValue"
        Me.tbReadValue.ReadOnly = True
        Me.tbReadValue.Size = New System.Drawing.Size(176, 21)
        Me.tbReadValue.TabIndex = 42
        Me.tbReadValue.Text = ""
        Me.tbReadValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'label5
        '
        Me.label5.BackColor = System.Drawing.Color.Gainsboro
        Me.label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label5.Location = New System.Drawing.Point(231, 153)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(80, 24)
        Me.label5.TabIndex = 43
        Me.label5.Text = "Read Value"
        Me.label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnWrite
        '
        Me.btnWrite.BackColor = System.Drawing.Color.Gainsboro
        Me.btnWrite.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnWrite.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWrite.Location = New System.Drawing.Point(415, 107)
        Me.btnWrite.Name = "btnWrite"
        Me.btnWrite.Size = New System.Drawing.Size(80, 24)
        Me.btnWrite.TabIndex = 39
        Me.btnWrite.Text = "Write"
        '
        'btnRead
        '
        Me.btnRead.BackColor = System.Drawing.Color.Gainsboro
        Me.btnRead.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRead.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRead.Location = New System.Drawing.Point(263, 107)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(80, 24)
        Me.btnRead.TabIndex = 37
        Me.btnRead.Text = "Read"
        '
        'tbTagId
        '
        Me.tbTagId.BackColor = System.Drawing.Color.Gainsboro
        Me.tbTagId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbTagId.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbTagId.Location = New System.Drawing.Point(263, 67)
        Me.tbTagId.Name = "tbTagId"
        Me.tbTagId.ReadOnly = True
        Me.tbTagId.Size = New System.Drawing.Size(232, 21)
        Me.tbTagId.TabIndex = 41
        Me.tbTagId.Text = ""
        Me.tbTagId.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tvTags
        '
        Me.tvTags.BackColor = System.Drawing.Color.White
        Me.tvTags.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tvTags.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tvTags.ImageList = Me.opctreeicons
        Me.tvTags.ItemHeight = 12
        Me.tvTags.Location = New System.Drawing.Point(15, 67)
        Me.tvTags.Name = "tvTags"
        Me.tvTags.SelectedImageIndex = 1
        Me.tvTags.Size = New System.Drawing.Size(216, 280)
        Me.tvTags.Sorted = True
        Me.tvTags.TabIndex = 40
        '
        'opctreeicons
        '
        Me.opctreeicons.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.opctreeicons.ImageSize = New System.Drawing.Size(12, 12)
        Me.opctreeicons.ImageStream = CType(resources.GetObject("opctreeicons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.opctreeicons.TransparentColor = System.Drawing.Color.White
        '
        'btnDisconnect
        '
        Me.btnDisconnect.BackColor = System.Drawing.Color.LightSkyBlue
        Me.btnDisconnect.Enabled = False
        Me.btnDisconnect.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnDisconnect.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDisconnect.Location = New System.Drawing.Point(415, 27)
        Me.btnDisconnect.Name = "btnDisconnect"
        Me.btnDisconnect.Size = New System.Drawing.Size(80, 28)
        Me.btnDisconnect.TabIndex = 35
        Me.btnDisconnect.Text = "Disconnect"
        '
        'btnConnect
        '
        Me.btnConnect.BackColor = System.Drawing.Color.LightSkyBlue
        Me.btnConnect.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnConnect.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConnect.Location = New System.Drawing.Point(263, 27)
        Me.btnConnect.Name = "btnConnect"
        Me.btnConnect.Size = New System.Drawing.Size(80, 28)
        Me.btnConnect.TabIndex = 34
        Me.btnConnect.Text = "Connect"
        '
        'tbServerName
        '
        Me.tbServerName.BackColor = System.Drawing.Color.Gainsboro
        Me.tbServerName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbServerName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbServerName.Location = New System.Drawing.Point(15, 27)
        Me.tbServerName.Name = "tbServerName"
        Me.tbServerName.ReadOnly = True
        Me.tbServerName.Size = New System.Drawing.Size(216, 21)
        Me.tbServerName.TabIndex = 38
        Me.tbServerName.TabStop = False
        Me.tbServerName.Text = "Server Name"
        Me.tbServerName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'label1
        '
        Me.label1.BackColor = System.Drawing.Color.Gainsboro
        Me.label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label1.Location = New System.Drawing.Point(15, 5)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(80, 16)
        Me.label1.TabIndex = 36
        Me.label1.Text = "Server name"
        '
        'opclisticons
        '
        Me.opclisticons.ImageSize = New System.Drawing.Size(16, 16)
        Me.opclisticons.ImageStream = CType(resources.GetObject("opclisticons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.opclisticons.TransparentColor = System.Drawing.Color.Gainsboro
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(510, 352)
        Me.Controls.Add(Me.About)
        Me.Controls.Add(Me.tbQuality)
        Me.Controls.Add(Me.label8)
        Me.Controls.Add(Me.tbTimestamp)
        Me.Controls.Add(Me.label7)
        Me.Controls.Add(Me.label6)
        Me.Controls.Add(Me.tbWriteValue)
        Me.Controls.Add(Me.tbReadValue)
        Me.Controls.Add(Me.label5)
        Me.Controls.Add(Me.btnWrite)
        Me.Controls.Add(Me.btnRead)
        Me.Controls.Add(Me.tbTagId)
        Me.Controls.Add(Me.tvTags)
        Me.Controls.Add(Me.btnDisconnect)
        Me.Controls.Add(Me.btnConnect)
        Me.Controls.Add(Me.tbServerName)
        Me.Controls.Add(Me.label1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "VBOPCClient_Demo"
        Me.ResumeLayout(False)

    End Sub

End Class
