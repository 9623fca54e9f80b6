<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CartelConf
    Inherits System.Windows.Forms.Form

    'Form esremplaza a Dispose para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CartelConf))
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TrackBar1 = New System.Windows.Forms.TrackBar
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.TrackBar2 = New System.Windows.Forms.TrackBar
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btRestore = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.rbBrisa = New System.Windows.Forms.RadioButton
        Me.rbNorratra900 = New System.Windows.Forms.RadioButton
        Me.rbNorratra700 = New System.Windows.Forms.RadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.rbRUPO = New System.Windows.Forms.RadioButton
        Me.rbNE = New System.Windows.Forms.RadioButton
        Me.rbWE = New System.Windows.Forms.RadioButton
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'TextBox1
        '
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        Me.TextBox1.Name = "TextBox1"
        '
        'TextBox2
        '
        resources.ApplyResources(Me.TextBox2, "TextBox2")
        Me.TextBox2.Name = "TextBox2"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'TrackBar1
        '
        Me.TrackBar1.LargeChange = 2
        resources.ApplyResources(Me.TrackBar1, "TrackBar1")
        Me.TrackBar1.Maximum = 255
        Me.TrackBar1.Name = "TrackBar1"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'TrackBar2
        '
        Me.TrackBar2.LargeChange = 2
        resources.ApplyResources(Me.TrackBar2, "TrackBar2")
        Me.TrackBar2.Maximum = 255
        Me.TrackBar2.Name = "TrackBar2"
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.Name = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TrackBar1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Controls.Add(Me.TrackBar2)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TextBox2)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'btRestore
        '
        resources.ApplyResources(Me.btRestore, "btRestore")
        Me.btRestore.Name = "btRestore"
        Me.btRestore.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbBrisa)
        Me.GroupBox2.Controls.Add(Me.rbNorratra900)
        Me.GroupBox2.Controls.Add(Me.rbNorratra700)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'rbBrisa
        '
        resources.ApplyResources(Me.rbBrisa, "rbBrisa")
        Me.rbBrisa.Name = "rbBrisa"
        Me.rbBrisa.TabStop = True
        Me.rbBrisa.UseVisualStyleBackColor = True
        '
        'rbNorratra900
        '
        resources.ApplyResources(Me.rbNorratra900, "rbNorratra900")
        Me.rbNorratra900.Name = "rbNorratra900"
        Me.rbNorratra900.TabStop = True
        Me.rbNorratra900.UseVisualStyleBackColor = True
        '
        'rbNorratra700
        '
        resources.ApplyResources(Me.rbNorratra700, "rbNorratra700")
        Me.rbNorratra700.Name = "rbNorratra700"
        Me.rbNorratra700.TabStop = True
        Me.rbNorratra700.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rbRUPO)
        Me.GroupBox3.Controls.Add(Me.rbNE)
        Me.GroupBox3.Controls.Add(Me.rbWE)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'rbRUPO
        '
        resources.ApplyResources(Me.rbRUPO, "rbRUPO")
        Me.rbRUPO.Name = "rbRUPO"
        Me.rbRUPO.TabStop = True
        Me.rbRUPO.UseVisualStyleBackColor = True
        '
        'rbNE
        '
        resources.ApplyResources(Me.rbNE, "rbNE")
        Me.rbNE.Name = "rbNE"
        Me.rbNE.TabStop = True
        Me.rbNE.UseVisualStyleBackColor = True
        '
        'rbWE
        '
        resources.ApplyResources(Me.rbWE, "rbWE")
        Me.rbWE.Name = "rbWE"
        Me.rbWE.TabStop = True
        Me.rbWE.UseVisualStyleBackColor = True
        '
        'CartelConf
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Button2
        Me.Controls.Add(Me.btRestore)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CartelConf"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.TopMost = True
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TrackBar2 As System.Windows.Forms.TrackBar
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btRestore As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbNorratra900 As System.Windows.Forms.RadioButton
    Friend WithEvents rbNorratra700 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents rbRUPO As System.Windows.Forms.RadioButton
    Friend WithEvents rbNE As System.Windows.Forms.RadioButton
    Friend WithEvents rbWE As System.Windows.Forms.RadioButton
    Friend WithEvents rbBrisa As System.Windows.Forms.RadioButton
End Class
