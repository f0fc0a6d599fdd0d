<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits MicroFour.StrataFrame.UI.Windows.Forms.StandardForm

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container
        Me.OrdersBO1 = New DateTimePickerNullIssue.OrdersBO(Me.components)
        Me.MaintenanceFormToolStrip1 = New MicroFour.StrataFrame.UI.Windows.Forms.MaintenanceFormToolStrip
        Me.DateTimePicker1 = New MicroFour.StrataFrame.UI.Windows.Forms.DateTimePicker
        Me.DateTimePicker2 = New MicroFour.StrataFrame.UI.Windows.Forms.DateTimePicker
        Me.Label1 = New MicroFour.StrataFrame.UI.Windows.Forms.Label
        Me.Label2 = New MicroFour.StrataFrame.UI.Windows.Forms.Label
        Me.lblIsDirty = New MicroFour.StrataFrame.UI.Windows.Forms.Label
        Me.Label3 = New MicroFour.StrataFrame.UI.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'OrdersBO1
        '
        Me.OrdersBO1.ParentContainer = Me
        Me.OrdersBO1.SynchronizingObject = Me
        '
        'MaintenanceFormToolStrip1
        '
        Me.MaintenanceFormToolStrip1.AllowMerge = False
        Me.MaintenanceFormToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MaintenanceFormToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MaintenanceFormToolStrip1.Name = "MaintenanceFormToolStrip1"
        Me.MaintenanceFormToolStrip1.ParentContainer = Me
        Me.MaintenanceFormToolStrip1.Size = New System.Drawing.Size(578, 25)
        Me.MaintenanceFormToolStrip1.TabIndex = 0
        Me.MaintenanceFormToolStrip1.Text = "MaintenanceFormToolStrip1"
        Me.MaintenanceFormToolStrip1.UseAlternateThemeColors = True
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.BindingField = "or_Created"
        Me.DateTimePicker1.BusinessObject = Me.OrdersBO1
        Me.DateTimePicker1.BusinessObjectEvaluated = True
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker1.Location = New System.Drawing.Point(101, 46)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(97, 20)
        Me.DateTimePicker1.TabIndex = 6
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.BindingField = "ReceivedDate"
        Me.DateTimePicker2.BusinessObject = Me.OrdersBO1
        Me.DateTimePicker2.BusinessObjectEvaluated = True
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker2.Location = New System.Drawing.Point(101, 83)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(97, 20)
        Me.DateTimePicker2.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.IgnoreManageReadOnlyState = True
        Me.Label1.Location = New System.Drawing.Point(33, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.ParentContainer = Me
        Me.Label1.Size = New System.Drawing.Size(47, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Created:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.IgnoreManageReadOnlyState = True
        Me.Label2.Location = New System.Drawing.Point(33, 87)
        Me.Label2.Name = "Label2"
        Me.Label2.ParentContainer = Me
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Received:"
        '
        'lblIsDirty
        '
        Me.lblIsDirty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblIsDirty.IgnoreManageReadOnlyState = True
        Me.lblIsDirty.Location = New System.Drawing.Point(98, 139)
        Me.lblIsDirty.Name = "lblIsDirty"
        Me.lblIsDirty.ParentContainer = Me
        Me.lblIsDirty.Size = New System.Drawing.Size(100, 22)
        Me.lblIsDirty.TabIndex = 9
        Me.lblIsDirty.Text = "False"
        Me.lblIsDirty.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.IgnoreManageReadOnlyState = True
        Me.Label3.Location = New System.Drawing.Point(33, 144)
        Me.Label3.Name = "Label3"
        Me.Label3.ParentContainer = Me
        Me.Label3.Size = New System.Drawing.Size(34, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Dirty?"
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(578, 359)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblIsDirty)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.DateTimePicker2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.MaintenanceFormToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.[Sizable]
        Me.Name = "MainForm"
        Me.PrimaryBusinessObject = Me.OrdersBO1
        Me.ShowInTaskbar = True
        Me.Text = "DateTimePicker - NULL Date Test App"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OrdersBO1 As DateTimePickerNullIssue.OrdersBO
    Friend WithEvents MaintenanceFormToolStrip1 As MicroFour.StrataFrame.UI.Windows.Forms.MaintenanceFormToolStrip
    Friend WithEvents DateTimePicker1 As MicroFour.StrataFrame.UI.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker2 As MicroFour.StrataFrame.UI.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As MicroFour.StrataFrame.UI.Windows.Forms.Label
    Friend WithEvents Label2 As MicroFour.StrataFrame.UI.Windows.Forms.Label
    Friend WithEvents lblIsDirty As MicroFour.StrataFrame.UI.Windows.Forms.Label
    Friend WithEvents Label3 As MicroFour.StrataFrame.UI.Windows.Forms.Label

End Class
