<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ErrorMessage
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
        Me.ErrorTB = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'ErrorTB
        '
        Me.ErrorTB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ErrorTB.Location = New System.Drawing.Point(0, 0)
        Me.ErrorTB.Multiline = True
        Me.ErrorTB.Name = "ErrorTB"
        Me.ErrorTB.ReadOnly = True
        Me.ErrorTB.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.ErrorTB.Size = New System.Drawing.Size(584, 261)
        Me.ErrorTB.TabIndex = 0
        Me.ErrorTB.WordWrap = False
        '
        'ErrorMessage
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(584, 261)
        Me.Controls.Add(Me.ErrorTB)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ErrorMessage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Installation Errors"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ErrorTB As System.Windows.Forms.TextBox
End Class
