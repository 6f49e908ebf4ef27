<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChooseMapImport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChooseMapImport))
        Me.btreplace = New System.Windows.Forms.Button()
        Me.btAppend = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btreplace
        '
        Me.btreplace.Location = New System.Drawing.Point(28, 68)
        Me.btreplace.Name = "btreplace"
        Me.btreplace.Size = New System.Drawing.Size(191, 23)
        Me.btreplace.TabIndex = 0
        Me.btreplace.Text = "Replace"
        Me.btreplace.UseVisualStyleBackColor = True
        '
        'btAppend
        '
        Me.btAppend.Location = New System.Drawing.Point(250, 68)
        Me.btAppend.Name = "btAppend"
        Me.btAppend.Size = New System.Drawing.Size(191, 23)
        Me.btAppend.TabIndex = 1
        Me.btAppend.Text = "Append"
        Me.btAppend.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.Location = New System.Drawing.Point(472, 68)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(191, 23)
        Me.btCancel.TabIndex = 2
        Me.btCancel.Text = "Cancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(120, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(335, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Do you wish to replace or append to existing mapping ?"
        '
        'frmChooseMapImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(691, 131)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btAppend)
        Me.Controls.Add(Me.btreplace)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmChooseMapImport"
        Me.Text = "Import Options"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btreplace As System.Windows.Forms.Button
    Friend WithEvents btAppend As System.Windows.Forms.Button
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
