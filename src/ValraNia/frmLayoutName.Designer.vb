<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLayoutName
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLayoutName))
        Me.TxtLayoutName = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.btExit = New DevExpress.XtraEditors.SimpleButton()
        Me.btSave = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.TxtLayoutName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TxtLayoutName
        '
        Me.TxtLayoutName.Location = New System.Drawing.Point(163, 30)
        Me.TxtLayoutName.Name = "TxtLayoutName"
        Me.TxtLayoutName.Size = New System.Drawing.Size(275, 20)
        Me.TxtLayoutName.TabIndex = 4
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(33, 33)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(69, 13)
        Me.LabelControl1.TabIndex = 5
        Me.LabelControl1.Text = "Layount Name"
        '
        'btExit
        '
        Me.btExit.ImageOptions.Image = My.Resources.Resources._32_Exit
        Me.btExit.Location = New System.Drawing.Point(315, 111)
        Me.btExit.Name = "btExit"
        Me.btExit.Size = New System.Drawing.Size(108, 46)
        Me.btExit.TabIndex = 10
        Me.btExit.Text = "Exit"
        '
        'btSave
        '
        Me.btSave.ImageOptions.Image = My.Resources.Resources._32_Save
        Me.btSave.Location = New System.Drawing.Point(163, 111)
        Me.btSave.Name = "btSave"
        Me.btSave.Size = New System.Drawing.Size(108, 46)
        Me.btSave.TabIndex = 11
        Me.btSave.Text = "Save"
        '
        'frmLayoutName
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(499, 188)
        Me.ControlBox = False
        Me.Controls.Add(Me.btSave)
        Me.Controls.Add(Me.btExit)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.TxtLayoutName)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLayoutName"
        Me.Text = "Layout Name"
        CType(Me.TxtLayoutName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TxtLayoutName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btExit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btSave As DevExpress.XtraEditors.SimpleButton
End Class
