<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class License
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LicenceNumber = New System.Windows.Forms.TextBox
        Me.LicenceLabel = New System.Windows.Forms.Label
        Me.Submit = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        Me.HostId = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'LicenceNumber
        '
        Me.LicenceNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LicenceNumber.Location = New System.Drawing.Point(98, 35)
        Me.LicenceNumber.Name = "LicenceNumber"
        Me.LicenceNumber.Size = New System.Drawing.Size(215, 22)
        Me.LicenceNumber.TabIndex = 0
        '
        'LicenceLabel
        '
        Me.LicenceLabel.AutoSize = True
        Me.LicenceLabel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LicenceLabel.Location = New System.Drawing.Point(12, 39)
        Me.LicenceLabel.Name = "LicenceLabel"
        Me.LicenceLabel.Size = New System.Drawing.Size(80, 14)
        Me.LicenceLabel.TabIndex = 1
        Me.LicenceLabel.Text = "Enter Licence"
        '
        'Submit
        '
        Me.Submit.BackColor = System.Drawing.Color.DarkGray
        Me.Submit.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Submit.Location = New System.Drawing.Point(238, 63)
        Me.Submit.Name = "Submit"
        Me.Submit.Size = New System.Drawing.Size(75, 23)
        Me.Submit.TabIndex = 2
        Me.Submit.Text = "Submit"
        Me.Submit.UseVisualStyleBackColor = False
        '
        'Cancel
        '
        Me.Cancel.BackColor = System.Drawing.Color.DarkGray
        Me.Cancel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cancel.Location = New System.Drawing.Point(157, 63)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(75, 23)
        Me.Cancel.TabIndex = 3
        Me.Cancel.Text = "Cancel"
        Me.Cancel.UseVisualStyleBackColor = False
        '
        'HostId
        '
        Me.HostId.BackColor = System.Drawing.Color.DarkGray
        Me.HostId.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HostId.Location = New System.Drawing.Point(12, 63)
        Me.HostId.Name = "HostId"
        Me.HostId.Size = New System.Drawing.Size(75, 23)
        Me.HostId.TabIndex = 4
        Me.HostId.Text = "Host Id"
        Me.HostId.UseVisualStyleBackColor = False
        '
        'License
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(324, 98)
        Me.Controls.Add(Me.HostId)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.Submit)
        Me.Controls.Add(Me.LicenceLabel)
        Me.Controls.Add(Me.LicenceNumber)
        Me.MaximumSize = New System.Drawing.Size(332, 125)
        Me.MinimumSize = New System.Drawing.Size(332, 125)
        Me.Name = "License"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Licence"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LicenceNumber As System.Windows.Forms.TextBox
    Friend WithEvents LicenceLabel As System.Windows.Forms.Label
    Friend WithEvents Submit As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents HostId As System.Windows.Forms.Button
End Class
