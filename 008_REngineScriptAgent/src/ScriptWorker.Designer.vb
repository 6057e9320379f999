<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScriptWorker
  Inherits System.Windows.Forms.UserControl

  'UserControl overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.rbtJavascript = New System.Windows.Forms.RadioButton
    Me.rbtSharedObject = New System.Windows.Forms.RadioButton
    Me.lblShredObjName = New System.Windows.Forms.Label
    Me.txtSharedObjName = New System.Windows.Forms.TextBox
    Me.lblTracking_Notes = New System.Windows.Forms.Label
    Me.btnPublish = New RaptivityButton.VistaButton
    Me.SuspendLayout()
    '
    'rbtJavascript
    '
    Me.rbtJavascript.AutoSize = True
    Me.rbtJavascript.Checked = True
    Me.rbtJavascript.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.rbtJavascript.Location = New System.Drawing.Point(11, 53)
    Me.rbtJavascript.Name = "rbtJavascript"
    Me.rbtJavascript.Size = New System.Drawing.Size(84, 19)
    Me.rbtJavascript.TabIndex = 0
    Me.rbtJavascript.TabStop = True
    Me.rbtJavascript.Tag = "Java Script"
    Me.rbtJavascript.Text = "Java Script"
    Me.rbtJavascript.UseVisualStyleBackColor = True
    '
    'rbtSharedObject
    '
    Me.rbtSharedObject.AutoSize = True
    Me.rbtSharedObject.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.rbtSharedObject.Location = New System.Drawing.Point(11, 76)
    Me.rbtSharedObject.Name = "rbtSharedObject"
    Me.rbtSharedObject.Size = New System.Drawing.Size(137, 19)
    Me.rbtSharedObject.TabIndex = 1
    Me.rbtSharedObject.Tag = "Flash Shared Object"
    Me.rbtSharedObject.Text = "Flash Shared Object"
    Me.rbtSharedObject.UseVisualStyleBackColor = True
    '
    'lblShredObjName
    '
    Me.lblShredObjName.AutoSize = True
    Me.lblShredObjName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblShredObjName.Location = New System.Drawing.Point(28, 105)
    Me.lblShredObjName.Name = "lblShredObjName"
    Me.lblShredObjName.Size = New System.Drawing.Size(118, 15)
    Me.lblShredObjName.TabIndex = 5
    Me.lblShredObjName.Text = "Shared object name"
    Me.lblShredObjName.Visible = False
    '
    'txtSharedObjName
    '
    Me.txtSharedObjName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtSharedObjName.Location = New System.Drawing.Point(152, 103)
    Me.txtSharedObjName.Name = "txtSharedObjName"
    Me.txtSharedObjName.Size = New System.Drawing.Size(202, 21)
    Me.txtSharedObjName.TabIndex = 6
    Me.txtSharedObjName.Visible = False
    '
    'lblTracking_Notes
    '
    Me.lblTracking_Notes.BackColor = System.Drawing.Color.Transparent
    Me.lblTracking_Notes.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblTracking_Notes.Location = New System.Drawing.Point(8, 20)
    Me.lblTracking_Notes.Name = "lblTracking_Notes"
    Me.lblTracking_Notes.Size = New System.Drawing.Size(523, 32)
    Me.lblTracking_Notes.TabIndex = 115
    Me.lblTracking_Notes.Text = "Label2"
    '
    'btnPublish
    '
    Me.btnPublish.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnPublish.GlowColor = System.Drawing.Color.FromArgb(CType(CType(6, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(65, Byte), Integer))
    Me.btnPublish.Location = New System.Drawing.Point(523, 120)
    Me.btnPublish.Name = "btnPublish"
    Me.btnPublish.Size = New System.Drawing.Size(84, 23)
    Me.btnPublish.TabIndex = 118
    Me.btnPublish.Text = "&Publish"
    Me.btnPublish.ToolTipText = "Publish"
    Me.btnPublish.UseVisualStyleBackColor = True
    '
    'ScriptWorker
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
    Me.Controls.Add(Me.btnPublish)
    Me.Controls.Add(Me.lblTracking_Notes)
    Me.Controls.Add(Me.txtSharedObjName)
    Me.Controls.Add(Me.lblShredObjName)
    Me.Controls.Add(Me.rbtSharedObject)
    Me.Controls.Add(Me.rbtJavascript)
    Me.Name = CLASSNAME
    Me.Size = New System.Drawing.Size(610, 152)
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Public WithEvents rbtJavascript As System.Windows.Forms.RadioButton
  Public WithEvents rbtSharedObject As System.Windows.Forms.RadioButton
  Friend WithEvents lblShredObjName As System.Windows.Forms.Label
  Public WithEvents txtSharedObjName As System.Windows.Forms.TextBox
  Friend WithEvents lblTracking_Notes As System.Windows.Forms.Label
  Friend WithEvents btnPublish As RaptivityButton.VistaButton
End Class
