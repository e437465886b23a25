<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Preferences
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
        Me.btnChooseFont = New System.Windows.Forms.Button()
        Me.cbDisplayHex = New System.Windows.Forms.CheckBox()
        Me.cbSkipClusters = New System.Windows.Forms.CheckBox()
        Me.cbExpandAll = New System.Windows.Forms.CheckBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblCurrentFont = New System.Windows.Forms.Label()
        Me.cbHexEdit = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'btnChooseFont
        '
        Me.btnChooseFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChooseFont.Location = New System.Drawing.Point(12, 12)
        Me.btnChooseFont.Name = "btnChooseFont"
        Me.btnChooseFont.Size = New System.Drawing.Size(134, 32)
        Me.btnChooseFont.TabIndex = 1
        Me.btnChooseFont.Text = "Choose Font"
        Me.btnChooseFont.UseVisualStyleBackColor = True
        '
        'cbDisplayHex
        '
        Me.cbDisplayHex.AutoSize = True
        Me.cbDisplayHex.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDisplayHex.Location = New System.Drawing.Point(21, 132)
        Me.cbDisplayHex.Name = "cbDisplayHex"
        Me.cbDisplayHex.Size = New System.Drawing.Size(125, 22)
        Me.cbDisplayHex.TabIndex = 2
        Me.cbDisplayHex.Text = "Display as Hex"
        Me.cbDisplayHex.UseVisualStyleBackColor = True
        '
        'cbSkipClusters
        '
        Me.cbSkipClusters.AutoSize = True
        Me.cbSkipClusters.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSkipClusters.Location = New System.Drawing.Point(21, 165)
        Me.cbSkipClusters.Name = "cbSkipClusters"
        Me.cbSkipClusters.Size = New System.Drawing.Size(115, 22)
        Me.cbSkipClusters.TabIndex = 3
        Me.cbSkipClusters.Text = "Skip Clusters"
        Me.cbSkipClusters.UseVisualStyleBackColor = True
        '
        'cbExpandAll
        '
        Me.cbExpandAll.AutoSize = True
        Me.cbExpandAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbExpandAll.Location = New System.Drawing.Point(21, 198)
        Me.cbExpandAll.Name = "cbExpandAll"
        Me.cbExpandAll.Size = New System.Drawing.Size(143, 22)
        Me.cbExpandAll.TabIndex = 4
        Me.cbExpandAll.Text = "Expand All Nodes"
        Me.cbExpandAll.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(21, 230)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(87, 32)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(146, 230)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(87, 32)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblCurrentFont
        '
        Me.lblCurrentFont.AutoSize = True
        Me.lblCurrentFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentFont.Location = New System.Drawing.Point(18, 59)
        Me.lblCurrentFont.Name = "lblCurrentFont"
        Me.lblCurrentFont.Size = New System.Drawing.Size(86, 18)
        Me.lblCurrentFont.TabIndex = 7
        Me.lblCurrentFont.Text = "Current font"
        '
        'cbHexEdit
        '
        Me.cbHexEdit.AutoSize = True
        Me.cbHexEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbHexEdit.Location = New System.Drawing.Point(21, 102)
        Me.cbHexEdit.Name = "cbHexEdit"
        Me.cbHexEdit.Size = New System.Drawing.Size(136, 22)
        Me.cbHexEdit.TabIndex = 8
        Me.cbHexEdit.Text = "Open Hex Editor"
        Me.cbHexEdit.UseVisualStyleBackColor = True
        '
        'Preferences
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(256, 296)
        Me.Controls.Add(Me.cbHexEdit)
        Me.Controls.Add(Me.lblCurrentFont)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cbExpandAll)
        Me.Controls.Add(Me.cbSkipClusters)
        Me.Controls.Add(Me.cbDisplayHex)
        Me.Controls.Add(Me.btnChooseFont)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Preferences"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Preferences"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnChooseFont As System.Windows.Forms.Button
    Friend WithEvents cbDisplayHex As System.Windows.Forms.CheckBox
    Friend WithEvents cbSkipClusters As System.Windows.Forms.CheckBox
    Friend WithEvents cbExpandAll As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblCurrentFont As System.Windows.Forms.Label
    Friend WithEvents cbHexEdit As System.Windows.Forms.CheckBox
End Class
