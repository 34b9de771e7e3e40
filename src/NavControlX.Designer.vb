<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NavControlX
    Inherits System.Windows.Forms.UserControl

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FirstRecordButton = New System.Windows.Forms.Button
        Me.RecordPointerTextBox = New System.Windows.Forms.TextBox
        Me.FastForwardButton = New System.Windows.Forms.Button
        Me.NextRecordButton = New System.Windows.Forms.Button
        Me.PreviousRecordButton = New System.Windows.Forms.Button
        Me.FastReverseButton = New System.Windows.Forms.Button
        Me.LastRecordButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'FirstRecordButton
        '
        Me.FirstRecordButton.AccessibleName = "FirstRecordProperties"
        Me.FirstRecordButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.FirstRecordButton.BackgroundImage = My.Resources.Resources.FirstPointer
        Me.FirstRecordButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.FirstRecordButton.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FirstRecordButton.Location = New System.Drawing.Point(3, 2)
        Me.FirstRecordButton.Margin = New System.Windows.Forms.Padding(0)
        Me.FirstRecordButton.MaximumSize = New System.Drawing.Size(100, 100)
        Me.FirstRecordButton.Name = "FirstRecordButton"
        Me.FirstRecordButton.Size = New System.Drawing.Size(38, 38)
        Me.FirstRecordButton.TabIndex = 1
        Me.FirstRecordButton.UseVisualStyleBackColor = True
        '
        'RecordPointerTextBox
        '
        Me.RecordPointerTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.RecordPointerTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.RecordPointerTextBox.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RecordPointerTextBox.Location = New System.Drawing.Point(146, 12)
        Me.RecordPointerTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.RecordPointerTextBox.MaxLength = 20
        Me.RecordPointerTextBox.Name = "RecordPointerTextBox"
        Me.RecordPointerTextBox.Size = New System.Drawing.Size(100, 20)
        Me.RecordPointerTextBox.TabIndex = 0
        Me.RecordPointerTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.RecordPointerTextBox.WordWrap = False
        '
        'FastForwardButton
        '
        Me.FastForwardButton.BackgroundImage = My.Resources.Resources.FastForwardPointer
        Me.FastForwardButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.FastForwardButton.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FastForwardButton.Location = New System.Drawing.Point(83, 2)
        Me.FastForwardButton.Margin = New System.Windows.Forms.Padding(0)
        Me.FastForwardButton.Name = "FastForwardButton"
        Me.FastForwardButton.Size = New System.Drawing.Size(60, 38)
        Me.FastForwardButton.TabIndex = 2
        Me.FastForwardButton.UseVisualStyleBackColor = True
        '
        'NextRecordButton
        '
        Me.NextRecordButton.BackgroundImage = My.Resources.Resources.NextPointer
        Me.NextRecordButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.NextRecordButton.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NextRecordButton.Location = New System.Drawing.Point(43, 2)
        Me.NextRecordButton.Margin = New System.Windows.Forms.Padding(0)
        Me.NextRecordButton.Name = "NextRecordButton"
        Me.NextRecordButton.Size = New System.Drawing.Size(38, 38)
        Me.NextRecordButton.TabIndex = 3
        Me.NextRecordButton.UseCompatibleTextRendering = True
        Me.NextRecordButton.UseVisualStyleBackColor = True
        '
        'PreviousRecordButton
        '
        Me.PreviousRecordButton.BackgroundImage = My.Resources.Resources.Previous
        Me.PreviousRecordButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PreviousRecordButton.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PreviousRecordButton.Location = New System.Drawing.Point(311, 2)
        Me.PreviousRecordButton.Margin = New System.Windows.Forms.Padding(0)
        Me.PreviousRecordButton.Name = "PreviousRecordButton"
        Me.PreviousRecordButton.Size = New System.Drawing.Size(38, 38)
        Me.PreviousRecordButton.TabIndex = 4
        Me.PreviousRecordButton.UseVisualStyleBackColor = True
        '
        'FastReverseButton
        '
        Me.FastReverseButton.BackgroundImage = My.Resources.Resources.FastReversePointer
        Me.FastReverseButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.FastReverseButton.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FastReverseButton.Location = New System.Drawing.Point(249, 2)
        Me.FastReverseButton.Margin = New System.Windows.Forms.Padding(0)
        Me.FastReverseButton.Name = "FastReverseButton"
        Me.FastReverseButton.Size = New System.Drawing.Size(60, 38)
        Me.FastReverseButton.TabIndex = 5
        Me.FastReverseButton.UseVisualStyleBackColor = True
        '
        'LastRecordButton
        '
        Me.LastRecordButton.BackgroundImage = My.Resources.Resources.LastPointer
        Me.LastRecordButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.LastRecordButton.Font = New System.Drawing.Font("Arial", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LastRecordButton.Location = New System.Drawing.Point(351, 2)
        Me.LastRecordButton.Margin = New System.Windows.Forms.Padding(0)
        Me.LastRecordButton.Name = "LastRecordButton"
        Me.LastRecordButton.Size = New System.Drawing.Size(38, 38)
        Me.LastRecordButton.TabIndex = 6
        Me.LastRecordButton.UseVisualStyleBackColor = True
        '
        'NavControlX
        '
        Me.AccessibleDescription = "Control to navigate through a set of data."
        Me.AccessibleName = "NavControlX"
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.BackColor = System.Drawing.Color.Blue
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Controls.Add(Me.FirstRecordButton)
        Me.Controls.Add(Me.NextRecordButton)
        Me.Controls.Add(Me.LastRecordButton)
        Me.Controls.Add(Me.FastReverseButton)
        Me.Controls.Add(Me.PreviousRecordButton)
        Me.Controls.Add(Me.FastForwardButton)
        Me.Controls.Add(Me.RecordPointerTextBox)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.MaximumSize = New System.Drawing.Size(396, 47)
        Me.MinimumSize = New System.Drawing.Size(396, 47)
        Me.Name = "NavControlX"
        Me.Size = New System.Drawing.Size(392, 43)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FastForwardButton As System.Windows.Forms.Button
    Friend WithEvents NextRecordButton As System.Windows.Forms.Button
    Friend WithEvents PreviousRecordButton As System.Windows.Forms.Button
    Friend WithEvents FastReverseButton As System.Windows.Forms.Button
    Friend WithEvents LastRecordButton As System.Windows.Forms.Button
    Friend WithEvents FirstRecordButton As System.Windows.Forms.Button
    Public WithEvents RecordPointerTextBox As System.Windows.Forms.TextBox
End Class
