<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Audio
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Audio))
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.ProgressBar = New System.Windows.Forms.ProgressBar
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.SerialPort = New System.IO.Ports.SerialPort(Me.components)
        Me.StatusStrip = New System.Windows.Forms.StatusStrip
        Me.Stat = New System.Windows.Forms.ToolStripStatusLabel
        Me.Button3 = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.BkgWorker1 = New System.ComponentModel.BackgroundWorker
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button4 = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.String16 = New System.Windows.Forms.Label
        Me.String15 = New System.Windows.Forms.Label
        Me.String14 = New System.Windows.Forms.Label
        Me.String13 = New System.Windows.Forms.Label
        Me.String12 = New System.Windows.Forms.Label
        Me.String11 = New System.Windows.Forms.Label
        Me.String10 = New System.Windows.Forms.Label
        Me.String9 = New System.Windows.Forms.Label
        Me.String8 = New System.Windows.Forms.Label
        Me.String7 = New System.Windows.Forms.Label
        Me.String6 = New System.Windows.Forms.Label
        Me.String5 = New System.Windows.Forms.Label
        Me.String4 = New System.Windows.Forms.Label
        Me.String3 = New System.Windows.Forms.Label
        Me.String2 = New System.Windows.Forms.Label
        Me.String1 = New System.Windows.Forms.Label
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.StatusStrip.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.AccessibleDescription = Nothing
        Me.Button1.AccessibleName = Nothing
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.BackgroundImage = Nothing
        Me.Button1.Font = Nothing
        Me.Button1.Name = "Button1"
        Me.ToolTip1.SetToolTip(Me.Button1, resources.GetString("Button1.ToolTip"))
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.AccessibleDescription = Nothing
        Me.Button2.AccessibleName = Nothing
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.BackgroundImage = Nothing
        Me.Button2.Font = Nothing
        Me.Button2.Name = "Button2"
        Me.ToolTip1.SetToolTip(Me.Button2, resources.GetString("Button2.ToolTip"))
        Me.Button2.UseVisualStyleBackColor = True
        '
        'ProgressBar
        '
        Me.ProgressBar.AccessibleDescription = Nothing
        Me.ProgressBar.AccessibleName = Nothing
        resources.ApplyResources(Me.ProgressBar, "ProgressBar")
        Me.ProgressBar.BackgroundImage = Nothing
        Me.ProgressBar.Font = Nothing
        Me.ProgressBar.Name = "ProgressBar"
        Me.ToolTip1.SetToolTip(Me.ProgressBar, resources.GetString("ProgressBar.ToolTip"))
        '
        'TextBox1
        '
        Me.TextBox1.AccessibleDescription = Nothing
        Me.TextBox1.AccessibleName = Nothing
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        Me.TextBox1.BackgroundImage = Nothing
        Me.TextBox1.Font = Nothing
        Me.TextBox1.Name = "TextBox1"
        Me.ToolTip1.SetToolTip(Me.TextBox1, resources.GetString("TextBox1.ToolTip"))
        '
        'SerialPort
        '
        Me.SerialPort.BaudRate = 115200
        '
        'StatusStrip
        '
        Me.StatusStrip.AccessibleDescription = Nothing
        Me.StatusStrip.AccessibleName = Nothing
        resources.ApplyResources(Me.StatusStrip, "StatusStrip")
        Me.StatusStrip.BackgroundImage = Nothing
        Me.StatusStrip.Font = Nothing
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Stat})
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.SizingGrip = False
        Me.ToolTip1.SetToolTip(Me.StatusStrip, resources.GetString("StatusStrip.ToolTip"))
        '
        'Stat
        '
        Me.Stat.AccessibleDescription = Nothing
        Me.Stat.AccessibleName = Nothing
        resources.ApplyResources(Me.Stat, "Stat")
        Me.Stat.BackgroundImage = Nothing
        Me.Stat.Name = "Stat"
        '
        'Button3
        '
        Me.Button3.AccessibleDescription = Nothing
        Me.Button3.AccessibleName = Nothing
        resources.ApplyResources(Me.Button3, "Button3")
        Me.Button3.BackgroundImage = Nothing
        Me.Button3.Font = Nothing
        Me.Button3.Name = "Button3"
        Me.ToolTip1.SetToolTip(Me.Button3, resources.GetString("Button3.ToolTip"))
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'BkgWorker1
        '
        Me.BkgWorker1.WorkerReportsProgress = True
        Me.BkgWorker1.WorkerSupportsCancellation = True
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'Button4
        '
        Me.Button4.AccessibleDescription = Nothing
        Me.Button4.AccessibleName = Nothing
        resources.ApplyResources(Me.Button4, "Button4")
        Me.Button4.BackgroundImage = Nothing
        Me.Button4.Font = Nothing
        Me.Button4.Name = "Button4"
        Me.ToolTip1.SetToolTip(Me.Button4, resources.GetString("Button4.ToolTip"))
        Me.Button4.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.AccessibleDescription = Nothing
        Me.GroupBox2.AccessibleName = Nothing
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.BackgroundImage = Nothing
        Me.GroupBox2.Controls.Add(Me.String16)
        Me.GroupBox2.Controls.Add(Me.String15)
        Me.GroupBox2.Controls.Add(Me.String14)
        Me.GroupBox2.Controls.Add(Me.String13)
        Me.GroupBox2.Controls.Add(Me.String12)
        Me.GroupBox2.Controls.Add(Me.String11)
        Me.GroupBox2.Controls.Add(Me.String10)
        Me.GroupBox2.Controls.Add(Me.String9)
        Me.GroupBox2.Controls.Add(Me.String8)
        Me.GroupBox2.Controls.Add(Me.String7)
        Me.GroupBox2.Controls.Add(Me.String6)
        Me.GroupBox2.Controls.Add(Me.String5)
        Me.GroupBox2.Controls.Add(Me.String4)
        Me.GroupBox2.Controls.Add(Me.String3)
        Me.GroupBox2.Controls.Add(Me.String2)
        Me.GroupBox2.Controls.Add(Me.String1)
        Me.GroupBox2.Font = Nothing
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox2, resources.GetString("GroupBox2.ToolTip"))
        '
        'String16
        '
        Me.String16.AccessibleDescription = Nothing
        Me.String16.AccessibleName = Nothing
        resources.ApplyResources(Me.String16, "String16")
        Me.String16.Font = Nothing
        Me.String16.Name = "String16"
        Me.ToolTip1.SetToolTip(Me.String16, resources.GetString("String16.ToolTip"))
        '
        'String15
        '
        Me.String15.AccessibleDescription = Nothing
        Me.String15.AccessibleName = Nothing
        resources.ApplyResources(Me.String15, "String15")
        Me.String15.Font = Nothing
        Me.String15.Name = "String15"
        Me.ToolTip1.SetToolTip(Me.String15, resources.GetString("String15.ToolTip"))
        '
        'String14
        '
        Me.String14.AccessibleDescription = Nothing
        Me.String14.AccessibleName = Nothing
        resources.ApplyResources(Me.String14, "String14")
        Me.String14.Font = Nothing
        Me.String14.Name = "String14"
        Me.ToolTip1.SetToolTip(Me.String14, resources.GetString("String14.ToolTip"))
        '
        'String13
        '
        Me.String13.AccessibleDescription = Nothing
        Me.String13.AccessibleName = Nothing
        resources.ApplyResources(Me.String13, "String13")
        Me.String13.Font = Nothing
        Me.String13.Name = "String13"
        Me.ToolTip1.SetToolTip(Me.String13, resources.GetString("String13.ToolTip"))
        '
        'String12
        '
        Me.String12.AccessibleDescription = Nothing
        Me.String12.AccessibleName = Nothing
        resources.ApplyResources(Me.String12, "String12")
        Me.String12.Font = Nothing
        Me.String12.Name = "String12"
        Me.ToolTip1.SetToolTip(Me.String12, resources.GetString("String12.ToolTip"))
        '
        'String11
        '
        Me.String11.AccessibleDescription = Nothing
        Me.String11.AccessibleName = Nothing
        resources.ApplyResources(Me.String11, "String11")
        Me.String11.Font = Nothing
        Me.String11.Name = "String11"
        Me.ToolTip1.SetToolTip(Me.String11, resources.GetString("String11.ToolTip"))
        '
        'String10
        '
        Me.String10.AccessibleDescription = Nothing
        Me.String10.AccessibleName = Nothing
        resources.ApplyResources(Me.String10, "String10")
        Me.String10.Font = Nothing
        Me.String10.Name = "String10"
        Me.ToolTip1.SetToolTip(Me.String10, resources.GetString("String10.ToolTip"))
        '
        'String9
        '
        Me.String9.AccessibleDescription = Nothing
        Me.String9.AccessibleName = Nothing
        resources.ApplyResources(Me.String9, "String9")
        Me.String9.Font = Nothing
        Me.String9.Name = "String9"
        Me.ToolTip1.SetToolTip(Me.String9, resources.GetString("String9.ToolTip"))
        '
        'String8
        '
        Me.String8.AccessibleDescription = Nothing
        Me.String8.AccessibleName = Nothing
        resources.ApplyResources(Me.String8, "String8")
        Me.String8.Font = Nothing
        Me.String8.Name = "String8"
        Me.ToolTip1.SetToolTip(Me.String8, resources.GetString("String8.ToolTip"))
        '
        'String7
        '
        Me.String7.AccessibleDescription = Nothing
        Me.String7.AccessibleName = Nothing
        resources.ApplyResources(Me.String7, "String7")
        Me.String7.Font = Nothing
        Me.String7.Name = "String7"
        Me.ToolTip1.SetToolTip(Me.String7, resources.GetString("String7.ToolTip"))
        '
        'String6
        '
        Me.String6.AccessibleDescription = Nothing
        Me.String6.AccessibleName = Nothing
        resources.ApplyResources(Me.String6, "String6")
        Me.String6.Font = Nothing
        Me.String6.Name = "String6"
        Me.ToolTip1.SetToolTip(Me.String6, resources.GetString("String6.ToolTip"))
        '
        'String5
        '
        Me.String5.AccessibleDescription = Nothing
        Me.String5.AccessibleName = Nothing
        resources.ApplyResources(Me.String5, "String5")
        Me.String5.Font = Nothing
        Me.String5.Name = "String5"
        Me.ToolTip1.SetToolTip(Me.String5, resources.GetString("String5.ToolTip"))
        '
        'String4
        '
        Me.String4.AccessibleDescription = Nothing
        Me.String4.AccessibleName = Nothing
        resources.ApplyResources(Me.String4, "String4")
        Me.String4.Font = Nothing
        Me.String4.Name = "String4"
        Me.ToolTip1.SetToolTip(Me.String4, resources.GetString("String4.ToolTip"))
        '
        'String3
        '
        Me.String3.AccessibleDescription = Nothing
        Me.String3.AccessibleName = Nothing
        resources.ApplyResources(Me.String3, "String3")
        Me.String3.Font = Nothing
        Me.String3.Name = "String3"
        Me.ToolTip1.SetToolTip(Me.String3, resources.GetString("String3.ToolTip"))
        '
        'String2
        '
        Me.String2.AccessibleDescription = Nothing
        Me.String2.AccessibleName = Nothing
        resources.ApplyResources(Me.String2, "String2")
        Me.String2.Font = Nothing
        Me.String2.Name = "String2"
        Me.ToolTip1.SetToolTip(Me.String2, resources.GetString("String2.ToolTip"))
        '
        'String1
        '
        Me.String1.AccessibleDescription = Nothing
        Me.String1.AccessibleName = Nothing
        resources.ApplyResources(Me.String1, "String1")
        Me.String1.Font = Nothing
        Me.String1.Name = "String1"
        Me.ToolTip1.SetToolTip(Me.String1, resources.GetString("String1.ToolTip"))
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "messagebox_critical.png")
        Me.ImageList1.Images.SetKeyName(1, "AudioRead.png")
        Me.ImageList1.Images.SetKeyName(2, "AudioSave1.png")
        '
        'Audio
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Font = Nothing
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Audio"
        Me.ShowInTaskbar = False
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents SerialPort As System.IO.Ports.SerialPort
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents Stat As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents BkgWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents String1 As System.Windows.Forms.Label
    Friend WithEvents String2 As System.Windows.Forms.Label
    Friend WithEvents String3 As System.Windows.Forms.Label
    Friend WithEvents String4 As System.Windows.Forms.Label
    Friend WithEvents String5 As System.Windows.Forms.Label
    Friend WithEvents String6 As System.Windows.Forms.Label
    Friend WithEvents String7 As System.Windows.Forms.Label
    Friend WithEvents String8 As System.Windows.Forms.Label
    Friend WithEvents String9 As System.Windows.Forms.Label
    Friend WithEvents String10 As System.Windows.Forms.Label
    Friend WithEvents String11 As System.Windows.Forms.Label
    Friend WithEvents String12 As System.Windows.Forms.Label
    Friend WithEvents String13 As System.Windows.Forms.Label
    Friend WithEvents String14 As System.Windows.Forms.Label
    Friend WithEvents String15 As System.Windows.Forms.Label
    Friend WithEvents String16 As System.Windows.Forms.Label
End Class
