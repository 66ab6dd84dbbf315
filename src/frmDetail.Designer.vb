Partial Class frmDetail
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lvDetails As System.Windows.Forms.ListView
    Friend WithEvents Age As System.Windows.Forms.ColumnHeader
    Friend WithEvents Number As System.Windows.Forms.ColumnHeader
    Friend WithEvents Weight As System.Windows.Forms.ColumnHeader
    Friend WithEvents Length As System.Windows.Forms.ColumnHeader

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnClose = New System.Windows.Forms.Button
        Me.lvDetails = New System.Windows.Forms.ListView
        Me.Age = New System.Windows.Forms.ColumnHeader
        Me.Number = New System.Windows.Forms.ColumnHeader
        Me.Weight = New System.Windows.Forms.ColumnHeader
        Me.Length = New System.Windows.Forms.ColumnHeader
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(192, 312)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Close"
        '
        'lvDetails
        '
        Me.lvDetails.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Age, Me.Number, Me.Weight, Me.Length})
        Me.lvDetails.Location = New System.Drawing.Point(8, 8)
        Me.lvDetails.Name = "lvDetails"
        Me.lvDetails.Size = New System.Drawing.Size(256, 296)
        Me.lvDetails.TabIndex = 2
        Me.lvDetails.View = System.Windows.Forms.View.Details
        '
        'Age
        '
        Me.Age.Text = "Age"
        '
        'Number
        '
        Me.Number.Text = "Number"
        '
        'Weight
        '
        Me.Weight.Text = "Weight"
        '
        'Length
        '
        Me.Length.Text = "Length"
        '
        'frmDetail
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CausesValidation = False
        Me.ClientSize = New System.Drawing.Size(274, 344)
        Me.Controls.Add(Me.lvDetails)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDetail"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Sampling Details"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

End Class
