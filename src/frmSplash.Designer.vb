Partial Class frmSplash
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtStatus As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PictureBox07 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox06 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox05 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox04 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox01 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox03 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox10 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox09 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox08 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox02 As System.Windows.Forms.PictureBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSplash))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtStatus = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.PictureBox07 = New System.Windows.Forms.PictureBox
        Me.PictureBox06 = New System.Windows.Forms.PictureBox
        Me.PictureBox05 = New System.Windows.Forms.PictureBox
        Me.PictureBox04 = New System.Windows.Forms.PictureBox
        Me.PictureBox01 = New System.Windows.Forms.PictureBox
        Me.PictureBox03 = New System.Windows.Forms.PictureBox
        Me.PictureBox10 = New System.Windows.Forms.PictureBox
        Me.PictureBox09 = New System.Windows.Forms.PictureBox
        Me.PictureBox08 = New System.Windows.Forms.PictureBox
        Me.PictureBox02 = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Comic Sans MS", 18.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(360, 27)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Digital Music Jukebox"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 540)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(368, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Copyright (c) 2007  J.Miller"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtStatus
        '
        Me.txtStatus.BackColor = System.Drawing.Color.Transparent
        Me.txtStatus.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStatus.Location = New System.Drawing.Point(8, 56)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(368, 320)
        Me.txtStatus.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(80, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(224, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "www.splash-app.example"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox07
        '
        Me.PictureBox07.Image = CType(resources.GetObject("PictureBox07.Image"), System.Drawing.Image)
        Me.PictureBox07.Location = New System.Drawing.Point(88, 456)
        Me.PictureBox07.Name = "PictureBox07"
        Me.PictureBox07.Size = New System.Drawing.Size(65, 55)
        Me.PictureBox07.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox07.TabIndex = 12
        Me.PictureBox07.TabStop = False
        '
        'PictureBox06
        '
        Me.PictureBox06.Image = CType(resources.GetObject("PictureBox06.Image"), System.Drawing.Image)
        Me.PictureBox06.Location = New System.Drawing.Point(8, 456)
        Me.PictureBox06.Name = "PictureBox06"
        Me.PictureBox06.Size = New System.Drawing.Size(65, 55)
        Me.PictureBox06.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox06.TabIndex = 11
        Me.PictureBox06.TabStop = False
        '
        'PictureBox05
        '
        Me.PictureBox05.Image = CType(resources.GetObject("PictureBox05.Image"), System.Drawing.Image)
        Me.PictureBox05.Location = New System.Drawing.Point(312, 392)
        Me.PictureBox05.Name = "PictureBox05"
        Me.PictureBox05.Size = New System.Drawing.Size(65, 55)
        Me.PictureBox05.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox05.TabIndex = 10
        Me.PictureBox05.TabStop = False
        '
        'PictureBox04
        '
        Me.PictureBox04.Image = CType(resources.GetObject("PictureBox04.Image"), System.Drawing.Image)
        Me.PictureBox04.Location = New System.Drawing.Point(240, 392)
        Me.PictureBox04.Name = "PictureBox04"
        Me.PictureBox04.Size = New System.Drawing.Size(65, 55)
        Me.PictureBox04.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox04.TabIndex = 9
        Me.PictureBox04.TabStop = False
        '
        'PictureBox01
        '
        Me.PictureBox01.Image = CType(resources.GetObject("PictureBox01.Image"), System.Drawing.Image)
        Me.PictureBox01.Location = New System.Drawing.Point(8, 392)
        Me.PictureBox01.Name = "PictureBox01"
        Me.PictureBox01.Size = New System.Drawing.Size(65, 55)
        Me.PictureBox01.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox01.TabIndex = 6
        Me.PictureBox01.TabStop = False
        '
        'PictureBox03
        '
        Me.PictureBox03.Image = CType(resources.GetObject("PictureBox03.Image"), System.Drawing.Image)
        Me.PictureBox03.Location = New System.Drawing.Point(168, 392)
        Me.PictureBox03.Name = "PictureBox03"
        Me.PictureBox03.Size = New System.Drawing.Size(65, 55)
        Me.PictureBox03.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox03.TabIndex = 8
        Me.PictureBox03.TabStop = False
        '
        'PictureBox10
        '
        Me.PictureBox10.Image = CType(resources.GetObject("PictureBox10.Image"), System.Drawing.Image)
        Me.PictureBox10.Location = New System.Drawing.Point(312, 456)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(65, 55)
        Me.PictureBox10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox10.TabIndex = 15
        Me.PictureBox10.TabStop = False
        '
        'PictureBox09
        '
        Me.PictureBox09.Image = CType(resources.GetObject("PictureBox09.Image"), System.Drawing.Image)
        Me.PictureBox09.Location = New System.Drawing.Point(240, 456)
        Me.PictureBox09.Name = "PictureBox09"
        Me.PictureBox09.Size = New System.Drawing.Size(65, 55)
        Me.PictureBox09.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox09.TabIndex = 14
        Me.PictureBox09.TabStop = False
        '
        'PictureBox08
        '
        Me.PictureBox08.Image = CType(resources.GetObject("PictureBox08.Image"), System.Drawing.Image)
        Me.PictureBox08.Location = New System.Drawing.Point(168, 456)
        Me.PictureBox08.Name = "PictureBox08"
        Me.PictureBox08.Size = New System.Drawing.Size(65, 55)
        Me.PictureBox08.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox08.TabIndex = 13
        Me.PictureBox08.TabStop = False
        '
        'PictureBox02
        '
        Me.PictureBox02.Image = CType(resources.GetObject("PictureBox02.Image"), System.Drawing.Image)
        Me.PictureBox02.Location = New System.Drawing.Point(88, 392)
        Me.PictureBox02.Name = "PictureBox02"
        Me.PictureBox02.Size = New System.Drawing.Size(65, 55)
        Me.PictureBox02.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox02.TabIndex = 7
        Me.PictureBox02.TabStop = False
        '
        'frmSplash
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Black
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(384, 560)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtStatus)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PictureBox07)
        Me.Controls.Add(Me.PictureBox06)
        Me.Controls.Add(Me.PictureBox05)
        Me.Controls.Add(Me.PictureBox04)
        Me.Controls.Add(Me.PictureBox01)
        Me.Controls.Add(Me.PictureBox03)
        Me.Controls.Add(Me.PictureBox10)
        Me.Controls.Add(Me.PictureBox09)
        Me.Controls.Add(Me.PictureBox08)
        Me.Controls.Add(Me.PictureBox02)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSplash"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Digital Music Jukebox"
        Me.ResumeLayout(False)

    End Sub
End Class
