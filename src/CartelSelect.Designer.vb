<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CartelSelect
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CartelSelect))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbBrisa = New System.Windows.Forms.RadioButton
        Me.rbNorratra900 = New System.Windows.Forms.RadioButton
        Me.rbNorratra700 = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.rbRUPO = New System.Windows.Forms.RadioButton
        Me.rbNE = New System.Windows.Forms.RadioButton
        Me.rbWE = New System.Windows.Forms.RadioButton
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbBrisa)
        Me.GroupBox1.Controls.Add(Me.rbNorratra900)
        Me.GroupBox1.Controls.Add(Me.rbNorratra700)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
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
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbRUPO)
        Me.GroupBox2.Controls.Add(Me.rbNE)
        Me.GroupBox2.Controls.Add(Me.rbWE)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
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
        'Button2
        '
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.Name = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'CartelSelect
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Button2
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CartelSelect"
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbNorratra700 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbNorratra900 As System.Windows.Forms.RadioButton
    Friend WithEvents rbRUPO As System.Windows.Forms.RadioButton
    Friend WithEvents rbNE As System.Windows.Forms.RadioButton
    Friend WithEvents rbWE As System.Windows.Forms.RadioButton
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents rbBrisa As System.Windows.Forms.RadioButton
End Class
